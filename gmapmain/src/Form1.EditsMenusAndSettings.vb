' Handles the main form's edit boxes, its menu commands and its settings file. Each of TextBox1 to
' TextBox8 writes its text into a fixed column of the row held in mydata(4), on the active sheet
' of myXLs's parent. The image and print commands capture the on-screen area of WebBrowser1 into
' the shared bmp field, which pd_PrintPage draws. ReAngou and angou decrypt and encrypt the
' settings file with the password field, through DecryptFile and EncryptFile. Both of those get
' their key and IV from GenerateKeyFromPassword, so the same password always yields the same key
' and IV.
Imports System.Drawing.Printing
Imports System.Security.Cryptography
Imports System.IO
Imports System.Text


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes the reference ByRef so the Finally block can clear the caller's own variable, even if
    ''' a release throws. Objects that are not COM objects are only set to Nothing. With force,
    ''' FinalReleaseComObject drops the whole reference count at once; otherwise ReleaseComObject
    ''' removes one reference.
    ''' </summary>
    Shared Sub MRComObject(Of T As Class)(ByRef objCom As T, Optional force As Boolean = False)
        'T型をclassに制限
        If objCom Is Nothing Then Exit Sub
        Try
            'COMオブジェクトでない場合例外が発生するので、
            'Try～Catchを使っても良い
            If Runtime.InteropServices.Marshal.IsComObject(objCom) Then
                If force Then
                    '強制的に解放する場合
                    Runtime.InteropServices.Marshal.FinalReleaseComObject(objCom)
                Else
                    '解放不可になると0が返される
                    '解放できればマイナスの数が返される
                    Dim releaseCount As Integer = _
                        Runtime.InteropServices.Marshal.ReleaseComObject(objCom)
                End If
            End If
        Finally
            'NothingにするとGCの対象となる
            '(再代入しないと不可)
            objCom = Nothing
        End Try
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

        ' Until mydata holds an array, edits stay in the box only. mydata(4) is the sheet row, and
        ' this box writes column 3. The other boxes use columns 4 and 7 to 12, so columns 5 and 6
        ' are never written from these handlers. Every keystroke writes the cell again.
        If IsArray(mydata) Then
            myXLs.Parent.ActiveSheet.cells(mydata(4), 3).value = TextBox1.Text
        End If

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

        If IsArray(mydata) Then
            myXLs.Parent.ActiveSheet.cells(mydata(4), 4).value = TextBox2.Text
        End If
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        If IsArray(mydata) Then
            myXLs.Parent.ActiveSheet.cells(mydata(4), 7).value = TextBox3.Text
        End If

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        If IsArray(mydata) Then
            myXLs.Parent.ActiveSheet.cells(mydata(4), 8).value = TextBox4.Text
        End If
    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged
        If IsArray(mydata) Then
            myXLs.Parent.ActiveSheet.cells(mydata(4), 9).value = TextBox5.Text
        End If
    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged
        If IsArray(mydata) Then
            myXLs.Parent.ActiveSheet.cells(mydata(4), 10).value = TextBox6.Text
        End If
    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged
        ' Same pattern as the other boxes, written on one line, targeting column 11.
        If IsArray(mydata) Then myXLs.Parent.ActiveSheet.cells(mydata(4), 11).value = TextBox7.Text
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
        If IsArray(mydata) Then
            myXLs.Parent.ActiveSheet.cells(mydata(4), 12).value = TextBox8.Text
        End If

    End Sub


    Private Sub 終了ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 終了ToolStripMenuItem.Click
        WebBrowser1.Refresh()
        myXLs = Nothing
        ' Changes the process's current directory to the FTP folder before launching Ftp_del.exe.
        ' Any relative file name used afterwards, such as the bitmaps saved by the image command,
        ' resolves against that folder.
        ChDir(Application.StartupPath & "\FTP")
        Dim myID As Long
        ' Shell returns the new process ID, and a zero ID is reported as a start failure. The form
        ' closes either way.
        myID = Shell(Application.StartupPath & "\FTP\Ftp_del.exe", vbMinimizedFocus)
        If myID = 0 Then
            MsgBox("起動に失敗しました")
        End If

        Me.Close()        '終了
    End Sub
    Private Sub 画像ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 画像ToolStripMenuItem.Click

        Dim pd As New System.Drawing.Printing.PrintDocument
        AddHandler pd.PrintPage, AddressOf pd_PrintPage

        pd.DefaultPageSettings.Landscape = True
        pd.DefaultPageSettings.PaperSize = New PaperSize("A4", 827, 1169)

        Dim dlg As PrintPreviewDialog = New PrintPreviewDialog()

        dlg.Document = pd

        dlg.SetBounds(0, 0, 1024, 768)

        dlg.Document.DocumentName = "サンプル"
        ' RectangleToScreen turns the browser's bounds from form client coordinates into screen
        ' coordinates. CopyFromScreen then copies whatever pixels are visible there, including any
        ' window lying over the browser.
        Dim r As Rectangle = RectangleToScreen(WebBrowser1.Bounds)
        'Bitmapオブジェクトの作成
        bmp = New Bitmap(r.Width, r.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        'Graphicsオブジェクトの作成
        Dim g As Graphics = Graphics.FromImage(bmp)

        'スクリーンのキャプチャー
        g.CopyFromScreen(r.X, r.Y, 0, 0, r.Size, CopyPixelOperation.SourceCopy)
        g.Dispose()

        ' Counts the .bmp files in mypath to choose the next number: with three matches the image
        ' is saved as 画像4.bmp. EndsWith is case-sensitive, so names ending in .BMP are not
        ' counted.
        Dim lFiles = From lFile In IO.Directory.GetFiles(mypath & "\")
                     Where lFile.EndsWith(".bmp")
        Dim num As Integer = lFiles.Count
        ' The bare file name resolves against the current directory.
        bmp.Save("画像" & num + 1 & ".bmp")

        'Imageオブジェクトのリソースを解放する
        bmp.Dispose()
        dlg.Dispose()
        pd.Dispose()

    End Sub
    '描画
    Private Sub pd_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        ' Draws the shared bmp at the page origin without scaling. bmp must therefore still be
        ' undisposed while the preview renders pages; the print command sets it just before
        ' showing the dialog.
        e.Graphics.DrawImage(bmp, New Point(0, 0))
    End Sub
    Private Sub 印刷ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 印刷ToolStripMenuItem.Click

        Dim pd As New System.Drawing.Printing.PrintDocument
        AddHandler pd.PrintPage, AddressOf pd_PrintPage

        pd.DefaultPageSettings.Landscape = True
        ' PaperSize takes hundredths of an inch, so 827 by 1169 is 8.27 by 11.69 inches, the A4
        ' size. Landscape then turns it sideways.
        pd.DefaultPageSettings.PaperSize = New PaperSize("A4", 827, 1169)

        Dim dlg As PrintPreviewDialog = New PrintPreviewDialog()

        dlg.Document = pd

        dlg.SetBounds(0, 0, 1024, 768)

        dlg.Document.DocumentName = "サンプル"
        Dim r As Rectangle = RectangleToScreen(WebBrowser1.Bounds)
        'Bitmapオブジェクトの作成
        bmp = New Bitmap(r.Width, r.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        'Graphicsオブジェクトの作成
        Dim g As Graphics = Graphics.FromImage(bmp)

        'スクリーンのキャプチャー
        g.CopyFromScreen(r.X, r.Y, 0, 0, r.Size, CopyPixelOperation.SourceCopy)
        g.Dispose()

        ' ShowDialog blocks until the preview closes and raises PrintPage while rendering, which
        ' is why bmp is disposed only after this returns.
        dlg.ShowDialog()
        dlg.Dispose()
        bmp.Dispose()

    End Sub

    Private Sub 領域再表示ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 領域再表示ToolStripMenuItem.Click
        '画面2を作成し表示
        form2Instance = New Form2
        ' AddOwnedForm keeps the new form above this one and minimizes and closes it together with
        ' this form. Each click creates another instance and replaces the reference held in
        ' form2Instance.
        Me.AddOwnedForm(form2Instance)
        form2Instance.Show()
    End Sub

    Private Sub 領域名入力()
        '画面3を作成し表示
        form3Instance = New Form3
        ' Same ownership as the Form2 command; a new Form3 replaces whatever form3Instance held
        ' before.
        Me.AddOwnedForm(form3Instance)
        form3Instance.Show()

    End Sub

    'ID
    ''' <summary>
    ''' The file names are relative, so they resolve against the current directory, which ChDir in
    ''' the close handler changes.
    ''' </summary>
    Public Sub ReAngou()
        ' Needs the password that angou encrypted with; any other password derives a different key
        ' and IV.
        DecryptFile("初期設定.enc", "初期設定.txt", password)
    End Sub

    '暗号化
    Public Sub angou()
        '「初期設定.txt」を暗号化して「初期設定.enc」を作る
        EncryptFile("初期設定.txt", "初期設定.enc", password)
        '暗号化に使った「初期設定.txt」は削除

        System.IO.File.Delete("初期設定.txt")
    End Sub

    ''' <summary>
    ''' Both the key and the IV come from one Rfc2898DeriveBytes stream, so the IV is the bytes that
    ''' follow the key. With the RijndaelManaged defaults of a 256-bit key and a 128-bit block, the
    ''' first 32 bytes become the key and the next 16 the IV. The salt and iteration count are
    ''' fixed, so EncryptFile and DecryptFile derive identical values from the same password.
    ''' </summary>
    Private Shared Sub GenerateKeyFromPassword( _
        ByVal password As String, _
        ByVal keySize As Integer, _
        ByRef key() As Byte, _
        ByVal blockSize As Integer, _
        ByRef iv() As Byte)

        'パスワードから共有キーと初期化ベクタを作成する
        'saltを決める
        Dim salt() As Byte = System.Text.Encoding.UTF8.GetBytes("saltは必ず8バイト以上")
        'Rfc2898DeriveBytesオブジェクトを作成する
        Dim deriveBytes As New System.Security.Cryptography.Rfc2898DeriveBytes( _
            password, salt)
        'イテレータ数を指定する
        deriveBytes.IterationCount = 1000
        '共有キーと初期化ベクタを生成する
        key = deriveBytes.GetBytes(keySize \ 8)
        ' Must follow the key request, because swapping the two calls would hand out different
        ' bytes to each.
        iv = deriveBytes.GetBytes(blockSize \ 8)
    End Sub

    '暗号化ファイル作成   初期設定.txt
    Public Shared Sub EncryptFile( _
        ByVal sourceFile As String, _
        ByVal destFile As String, _
        ByVal password As String)
        'RijndaelManagedオブジェクトを作成する
        Dim rijndael As New System.Security.Cryptography.RijndaelManaged()

        'パスワードから共有キーと初期化ベクタを作成
        Dim key() As Byte, iv() As Byte
        ' Key and IV are assigned before CreateEncryptor, which builds the transform from them.
        GenerateKeyFromPassword(password, rijndael.KeySize, key, _
            rijndael.BlockSize, iv)
        rijndael.Key = key
        rijndael.IV = iv

        ' The file to encrypt is opened first, so a missing one leaves the encrypted file as it was.
        '暗号化するファイルを開く
        Dim inFile As New System.IO.FileStream(sourceFile, _
            System.IO.FileMode.Open, System.IO.FileAccess.Read)

        '暗号化されたファイルを書き込む
        Dim outFile As New System.IO.FileStream(destFile, _
            System.IO.FileMode.Create, System.IO.FileAccess.Write)

        '暗号化するためのICryptoTransformを作成する
        Dim encryptor As System.Security.Cryptography.ICryptoTransform = _
            rijndael.CreateEncryptor()

        'CryptoStreamオブジェクトを作成する
        Dim cs As New System.Security.Cryptography.CryptoStream( _
            outFile, encryptor, _
            System.Security.Cryptography.CryptoStreamMode.Write)

        '読み込んで暗号化する
        Dim data(1024 - 1) As Byte
        ' Reads up to 1024 bytes per pass. A 2500-byte file goes through as 1024, 1024 and 452
        ' bytes, after which Read returns 0 and the loop ends.
        While True
            Dim len As Integer = inFile.Read(data, 0, data.Length)
            If len = 0 Then
                Exit While
            End If
            cs.Write(data, 0, len)
        End While

        '閉じる
        inFile.Close()
        ' Closing cs writes the final padded block, so it has to happen before outFile is closed;
        ' closing outFile first would cut that block off.
        cs.Close()
        encryptor.Dispose()
        outFile.Close()
    End Sub

    Public Shared Sub DecryptFile( _
        ByVal sourceFile As String, _
        ByVal destFile As String, _
        ByVal password As String)
        'RijndaelManagedオブジェクトを作成する
        Dim rijndael As New System.Security.Cryptography.RijndaelManaged()

        'パスワードから共有キーと初期化ベクタを作成
        Dim key() As Byte, iv() As Byte
        ' Must receive the same password as EncryptFile so the derived key and IV match.
        GenerateKeyFromPassword(password, rijndael.KeySize, key, _
            rijndael.BlockSize, iv)
        rijndael.Key = key
        rijndael.IV = iv

        '復号化するファイルを開く
        Dim inFile As New System.IO.FileStream(sourceFile, _
            System.IO.FileMode.Open, System.IO.FileAccess.Read)

        '復号化するためのICryptoTransformを作成する
        Dim decryptor As System.Security.Cryptography.ICryptoTransform = _
            rijndael.CreateDecryptor()

        'CryptoStreamオブジェクトを作成する
        Dim cs As New System.Security.Cryptography.CryptoStream( _
            inFile, decryptor, _
            System.Security.Cryptography.CryptoStreamMode.Read)

        '復号化されたファイルを書き込む
        Dim outFile As New System.IO.FileStream(destFile, _
            System.IO.FileMode.Create, System.IO.FileAccess.Write)

        '読み込んで復号化する
        Dim data(1024 - 1) As Byte
        While True
            ' cs.Read returns decrypted bytes, and returns 0 only once the encrypted input is
            ' exhausted and its padding removed.
            Dim len As Integer = cs.Read(data, 0, data.Length)
            If len = 0 Then
                Exit While
            End If
            outFile.Write(data, 0, len)
        End While
        '閉じる
        outFile.Close()
        cs.Close()
        decryptor.Dispose()
        inFile.Close()
    End Sub


End Class
