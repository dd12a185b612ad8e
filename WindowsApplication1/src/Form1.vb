Imports System.Drawing.Imaging.ImageFormat

Public Class Form1

    ''' <summary>
    ''' Late-bound workbook opened in the constructor; every cell read and write goes through it,
    ''' and cells(row, column) takes the row first, so cells(4, 3) is column 3 of row 4.
    ''' </summary>
    Dim xlBook As Object
    ''' <summary>
    ''' Lines of the decrypted settings file in file order; index 0 joined with index 9 is the map
    ''' page address, and index 7 is the argument passed to IExplore after export.
    ''' </summary>
    Dim al As New ArrayList

    Dim Coutdata As Integer
    ''' <summary>
    ''' Fields of the last ADRESS or zyukai command split on "*": 1 and 2 are the position, 3 the id
    ''' and 4 the sheet row; it stays Nothing until the first such command, which the edit handlers
    ''' check for.
    ''' </summary>
    Dim mydata() As String
    ''' <summary>
    ''' Screen capture shared with pd_PrintPage, which draws whatever this holds when the preview
    ''' renders.
    ''' </summary>
    Dim bmp As Bitmap
    ''' <summary>
    ''' Both are untyped, so they hold Object; password is passed as a String to DecryptFile and
    ''' EncryptFile, and mypass is what the MYPASS command writes into the page.
    ''' </summary>
    Dim mypass, password

    ''' <summary>
    ''' The password is set before ReAngou runs, and the settings file must be decrypted before it
    ''' is read; the plaintext copy is deleted as soon as its lines are in al.
    ''' </summary>
    Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        password = 99556677
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        Dim s As String = ""
        Dim al2 As New ArrayList
        Using sr As New IO.StreamReader("./Excel/booknameR.txt",
System.Text.Encoding.GetEncoding("shift-jis"))


            s = sr.ReadLine()
            Do While s IsNot Nothing

                al2.Add(s)
                s = sr.ReadLine()

            Loop


        End Using
        ' Produces the 初期設定.txt that the next block reads, so it must stay before it.
        ReAngou()
        Dim s2 As String = ""


        Using sr As New IO.StreamReader("初期設定.txt",
System.Text.Encoding.GetEncoding("utf-8"))


            s2 = sr.ReadLine()
            Do While s2 IsNot Nothing

                al.Add(s2)
                s2 = sr.ReadLine()

            Loop

        End Using

        ' Deleting right after reading leaves only the encrypted copy on disk while the form runs.
        IO.File.Delete("初期設定.txt")
        al2(1) = al2(1).Replace(ControlChars.Quote, "")


        mypass = CStr(al2(1))

        ' The two settings lines are joined with no separator, so any slash between them must end
        ' al(0).
        WebBrowser1.Navigate(al(0) & al(9))

        al2(0) = al2(0).Replace(ControlChars.Quote, "")
        ' The workbook is looked up in the Planed folder beside the executable, not in the current
        ' directory.
        Dim myFP As String = Application.StartupPath & "\Planed\" & al2(0)

        '指定したエクセルファイルを開く

        xlBook = GetObject(myFP)

        ' The Excel application and the workbook's first window are both made visible, so the
        ' sheet that the handlers edit is on screen.
        xlBook.application.Visible = True
        xlBook.Parent.Windows(1).Visible = True

        Coutdata = Me.xlBook.Parent.ActiveSheet.cells(1, 1).value

    End Sub

    ''' <summary>
    ''' The map page signals by navigating to a URL whose last six characters name a command and
    ''' whose other fields are separated by "*"; each handled command cancels the navigation so the
    ''' page stays loaded, and any other URL navigates normally.
    ''' </summary>
    Private Sub WebBrowser1_Navigating1(sender As Object, e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles WebBrowser1.Navigating

        'マーカーをクリックしたら
        Select Case Microsoft.VisualBasic.Right(e.Url.ToString, 6)
            Case "ADRESS"
                mydata = Split(e.Url.ToString, "*")
                ' For "*35.6812361*139.7671259*101*3*ADRESS" the label shows 35.68123,139.76712:
                ' the first 8 and 9 characters, cut rather than rounded.
                Label2.Text = Microsoft.VisualBasic.Left(mydata(1), 8) + "," + Microsoft.VisualBasic.Left(mydata(2), 9)
                Label1.Text = mydata(3)
                ' mydata is assigned before these boxes are filled, so the TextChanged handlers
                ' they fire write the same values back into the same row.
                TextBox1.Text = xlBook.ActiveSheet.cells(mydata(4), 3).value '連番
                TextBox2.Text = xlBook.ActiveSheet.cells(mydata(4), 4).value '住所
                TextBox3.Text = xlBook.ActiveSheet.cells(mydata(4), 7).value '名称
                TextBox4.Text = xlBook.ActiveSheet.cells(mydata(4), 8).value '情報1
                TextBox5.Text = xlBook.ActiveSheet.cells(mydata(4), 9).value '情報2
                TextBox6.Text = xlBook.ActiveSheet.cells(mydata(4), 10).value '備考

                ' The picker parses the cell's text, and its own handler then writes the picker's
                ' formatted Text back to column 11.
                DateTimePicker1.Text = xlBook.ActiveSheet.cells(mydata(4), 11).value '月
                e.Cancel = True

            Case "zyukai"

                mydata = Split(e.Url.ToString, "*")
                ' Label1 holds the id shown by the last ADRESS command; the text is compared as a
                ' number, and only when it is 0 is column 2 set to 0, otherwise the row keeps its
                ' id.
                If Label1.Text = 0 Then
                    Me.xlBook.Parent.ActiveSheet.cells(mydata(4), 2).value = 0
                End If
                ' Columns 5 and 6 take the first and second position fields, which createKML
                ' writes as column 6 then column 5.
                Me.xlBook.ActiveSheet.cells(mydata(4), 5).value = mydata(1)
                Me.xlBook.ActiveSheet.cells(mydata(4), 6).value = mydata(2)
                e.Cancel = True

            Case "distan"

                ' A local array, so the text boxes keep writing to the stop that is shown.
                Dim distance() As String = Split(e.Url.ToString, "*")
                ' For "*12.5*30*1*distan" field 3 is 1, so row 4 gets 12.5 in column 15 and 30 in
                ' column 16.
                Me.xlBook.ActiveSheet.cells(CDbl(distance(3)) + 3, 15).value = distance(1)
                Me.xlBook.ActiveSheet.cells(CDbl(distance(3)) + 3, 16).value = distance(2)

                e.Cancel = True

            Case "MYPASS"
                WebBrowser1.Document.GetElementById("mypass").InnerText = mypass
                e.Cancel = True
        End Select

    End Sub

    ''' <summary>
    ''' Every text box and the picker write to the row in mydata(4), so the last ADRESS or zyukai
    ''' command decides which row they change; before either, edits touch no cell.
    ''' </summary>
    Private Sub TextBox1_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox1.TextChanged
        If IsArray(mydata) Then
            Me.xlBook.Parent.ActiveSheet.cells(mydata(4), 3).value = TextBox1.Text
        End If
    End Sub

    Private Sub TextBox2_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox2.TextChanged
        If IsArray(mydata) Then

            Me.xlBook.Parent.ActiveSheet.cells(mydata(4), 4).value = TextBox2.Text
        End If
    End Sub

    Private Sub TextBox3_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox3.TextChanged
        If IsArray(mydata) Then

            Me.xlBook.Parent.ActiveSheet.cells(mydata(4), 7).value = TextBox3.Text
        End If
    End Sub

    Private Sub TextBox4_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox4.TextChanged
        If IsArray(mydata) Then
            Me.xlBook.Parent.ActiveSheet.cells(mydata(4), 8).value = TextBox4.Text
        End If
    End Sub

    Private Sub TextBox5_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox5.TextChanged
        If IsArray(mydata) Then
            Me.xlBook.Parent.ActiveSheet.cells(mydata(4), 9).value = TextBox5.Text
        End If
    End Sub

    Private Sub TextBox6_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox6.TextChanged
        If IsArray(mydata) Then
            Me.xlBook.Parent.ActiveSheet.cells(mydata(4), 10).value = TextBox6.Text
        End If
    End Sub

    ''' <summary>
    ''' Handles both TextChanged and ValueChanged, so one change can write the same text twice; the
    ''' cell receives the displayed text, not a Date.
    ''' </summary>
    Private Sub DateTimePicker1_TextChanged(sender As Object, e As System.EventArgs) Handles DateTimePicker1.TextChanged, DateTimePicker1.ValueChanged

        If IsArray(mydata) Then

            Me.xlBook.Parent.ActiveSheet.cells(mydata(4), 11).value = DateTimePicker1.Text
        End If
    End Sub

    ''' <summary>
    ''' Builds a print document and preview but never shows them; the work that lasts is the capture
    ''' of the browser area saved as 経路.bmp in the current directory.
    ''' </summary>
    Private Sub 画像保存ToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles 画像保存ToolStripMenuItem.Click

        ' PrintDocument オブジェクトの作成
        Dim pd As New Printing.PrintDocument()
        ' PrintPage イベントハンドラの追加
        AddHandler pd.PrintPage, AddressOf pd_PrintPage
        ' カスタムサイズ (Width:21.0cm Height:29.7cm)
        pd.DefaultPageSettings.Landscape = True
        ' PaperSize takes hundredths of an inch, so 827 by 1169 is 8.27 by 11.69 inches; Landscape
        ' then swaps the printable width and height.
        pd.DefaultPageSettings.PaperSize = New Printing.PaperSize("A4", 827, 1169)
        ' PrintPreviewDialog オブジェクトの作成
        Dim ppd As New PrintPreviewDialog()
        ppd.Document = pd
        ' プレビューダイアログのサイズ等の設定
        ppd.SetBounds(0, 0, 1024, 768)
        ' ダイアログのタイトル (Text) はそのままでは、下のように反映さ
        ' れない (ドキュメントタイトルに置き換えられる) ため、ここで即
        ' 設定
        ppd.Document.DocumentName = "サンプル"
        ' フォームのキャプチャと保存
        Dim rect As Rectangle
        ' フォームの内側の寸法を取得
        rect = Me.RectangleToScreen(Me.WebBrowser1.Bounds)
        ' rectと同じサイズのBitmap(bmp)オブジェクトを作成する
        bmp = New Bitmap(rect.Width, _
                         rect.Height, _
                         Imaging.PixelFormat.Format32bppArgb)
        ' GraphicsオブジェクトにbmpからGraphicsを作成
        Dim g As Graphics = Graphics.FromImage(bmp)
        ' 画面をコピーする
        g.CopyFromScreen(rect.X, rect.Y, _
                         0, 0, rect.Size, CopyPixelOperation.SourceCopy)
        ' CopyFromScreen takes screen pixels, so any window covering the browser ends up in the
        ' image; the Graphics is released before the bitmap is saved.
        g.Dispose()
        ' 保存
        bmp.Save("経路.bmp")
        bmp.Dispose()
        ppd.Dispose()
        pd.Dispose()


    End Sub

    ''' <summary>
    ''' Draws bmp once at the page origin at its own pixel size and leaves HasMorePages false, so
    ''' each document has one page; bmp must be set and not yet disposed while the preview renders.
    ''' </summary>
    Private Sub pd_PrintPage(ByVal sender As Object, ByVal e As Printing.PrintPageEventArgs)
        ' Graphics オブジェクトを取得
        Dim g As Graphics = e.Graphics
        ' 画像を描画
        g.DrawImage(bmp, New Point(0, 0))
    End Sub

    ''' <summary>
    ''' Same document setup and capture as 画像保存, but the preview is shown and renders through
    ''' pd_PrintPage.
    ''' </summary>
    Private Sub 印刷ToolStripMenuItem1_Click(sender As Object, e As System.EventArgs) Handles 印刷ToolStripMenuItem1.Click

        ' PrintDocument オブジェクトの作成
        Dim pd As New Printing.PrintDocument()
        ' PrintPage イベントハンドラの追加
        AddHandler pd.PrintPage, AddressOf pd_PrintPage
        ' カスタムサイズ (Width:21.0cm Height:29.7cm)
        pd.DefaultPageSettings.Landscape = True
        pd.DefaultPageSettings.PaperSize = New Printing.PaperSize("A4", 827, 1169)
        ' PrintPreviewDialog オブジェクトの作成
        Dim ppd As New PrintPreviewDialog()
        ppd.Document = pd
        ' プレビューダイアログのサイズ等の設定
        ppd.SetBounds(0, 0, 1024, 768)
        ' ダイアログのタイトル (Text) はそのままでは、下のように反映さ
        ' れない (ドキュメントタイトルに置き換えられる) ため、ここで即
        ' 設定
        ppd.Document.DocumentName = "サンプル"
        ' フォームのキャプチャと保存
        Dim rect As Rectangle
        ' フォームの内側の寸法を取得
        rect = Me.RectangleToScreen(Me.WebBrowser1.Bounds)
        ' rectと同じサイズのBitmap(bmp)オブジェクトを作成する
        bmp = New Bitmap(rect.Width, _
                         rect.Height, _
                         Imaging.PixelFormat.Format32bppArgb)
        ' GraphicsオブジェクトにbmpからGraphicsを作成
        Dim g As Graphics = Graphics.FromImage(bmp)
        ' 画面をコピーする
        g.CopyFromScreen(rect.X, rect.Y, _
                         0, 0, rect.Size, CopyPixelOperation.SourceCopy)
        g.Dispose()

        ' The open preview renders its page from bmp, so bmp is disposed only after ShowDialog
        ' returns.
        ppd.ShowDialog()
        ppd.Dispose()
        bmp.Dispose()

    End Sub

    Private Sub 終了ToolStripMenuItem2_Click(sender As Object, e As System.EventArgs) Handles 終了ToolStripMenuItem2.Click

        WebBrowser1.Refresh()
        'FTP送信のプログラムを起動
        'カレントディレクトリ設定
        ChDir(Application.StartupPath & "\FTP")
        Dim myID As Long
        ' Shell returns the started program's process id; only an id of 0 shows the failure
        ' message, and the form closes either way.
        myID = Shell(Application.StartupPath & "\FTP\Ftp_del2.exe", AppWinStyle.MinimizedFocus)
        If myID = 0 Then
            MsgBox("起動に失敗しました")
        End If
        Close()

    End Sub
    ''' <summary>
    ''' Walks the route rows from row 3 down, stopping at the first row whose column 2 is empty, and
    ''' writes one Placemark per row into MyRoute.kml beside the executable; if row 3 is already
    ''' empty an empty Folder is still saved.
    ''' </summary>
    Private Sub createKML()
        'xml形式のファイルを出力する
        Dim xmlDoc As System.Xml.XmlDocument = New System.Xml.XmlDocument

        '名前空間
        Dim XML_NAMESPACE As String = "http://earth.google.com/kml/2.0"

        '「<?xml version="1.0" encoding="UTF-8"?>」を出力
        Dim Node As System.Xml.XmlProcessingInstruction = xmlDoc.CreateProcessingInstruction(
"xml",
"version='1.0' encoding='UTF-8'"
)
        xmlDoc.AppendChild(
Node
)

        'kml要素
        Dim KMLElement As System.Xml.XmlElement
        ' Every element is created in the KML namespace, so the children share it and are saved
        ' without an empty xmlns.
        KMLElement = xmlDoc.CreateNode(
System.Xml.XmlNodeType.Element,
"kml",
XML_NAMESPACE
)
        '改行を出力
        KMLElement.AppendChild(xmlDoc.CreateTextNode(ControlChars.CrLf))

        'Folder要素
        Dim FolderElement As System.Xml.XmlElement
        FolderElement = xmlDoc.CreateNode(
System.Xml.XmlNodeType.Element,
"Folder",
XML_NAMESPACE
)
        '改行を出力
        FolderElement.AppendChild(xmlDoc.CreateTextNode(ControlChars.CrLf))

        'row
        Dim k As Integer = 3


        Do Until CStr(xlBook.ActiveSheet.cells(k, 2).value) = ""
            'Placemark
            Dim PlacemarkElement As System.Xml.XmlElement
            PlacemarkElement = xmlDoc.CreateNode(
System.Xml.XmlNodeType.Element,
"Placemark",
XML_NAMESPACE
)
            ' The CrLf text nodes only break lines in the saved file; anything reading the values
            ' has to trim them.
            PlacemarkElement.AppendChild(xmlDoc.CreateTextNode(ControlChars.CrLf))


            'name
            Dim NAMEElement As System.Xml.XmlElement
            NAMEElement = xmlDoc.CreateNode(
System.Xml.XmlNodeType.Element,
"name",
XML_NAMESPACE
)
            ' InnerText is set before the CrLf node is appended, because setting it afterwards
            ' would replace that node.
            NAMEElement.InnerText = xlBook.ActiveSheet.cells(k, 3).value
            NAMEElement.AppendChild(xmlDoc.CreateTextNode(ControlChars.CrLf))
            'description
            Dim DESCElement As System.Xml.XmlElement
            DESCElement = xmlDoc.CreateNode(
System.Xml.XmlNodeType.Element,
"description",
XML_NAMESPACE
)
            ' Columns 4, 7 and 8 are joined by two full-width spaces each; an empty middle cell
            ' leaves both gaps, giving four spaces in a row.
            DESCElement.InnerText = CStr(xlBook.ActiveSheet.cells(k, 4).value) & "　　" & CStr(xlBook.ActiveSheet.cells(k, 7).value) & "　　" & CStr(xlBook.ActiveSheet.cells(k, 8).value)

            DESCElement.AppendChild(xmlDoc.CreateTextNode(ControlChars.CrLf))


            'coordinates
            Dim CoordinatesElement As System.Xml.XmlElement
            Dim PointElement As System.Xml.XmlElement
            PointElement = xmlDoc.CreateNode(
System.Xml.XmlNodeType.Element,
"Point",
XML_NAMESPACE
)
            PointElement.AppendChild(xmlDoc.CreateTextNode(ControlChars.CrLf))

            CoordinatesElement = xmlDoc.CreateNode(
System.Xml.XmlNodeType.Element,
"coordinates",
XML_NAMESPACE
)
            ' KML puts longitude first, so column 6 comes before column 5, which zyukai filled
            ' from the second and first position fields.
            CoordinatesElement.InnerText = CStr(xlBook.ActiveSheet.cells(k, 6).value) & "," & CStr(xlBook.ActiveSheet.cells(k, 5).value)
            CoordinatesElement.AppendChild(xmlDoc.CreateTextNode(ControlChars.CrLf))
            PointElement.AppendChild(
CoordinatesElement
)

            PlacemarkElement.AppendChild(
NAMEElement
)
            PlacemarkElement.AppendChild(
DESCElement
)
            PlacemarkElement.AppendChild(
PointElement
)

            FolderElement.AppendChild(
PlacemarkElement
)
            k += 1
        Loop
        KMLElement.AppendChild(
FolderElement
)

        xmlDoc.AppendChild(
KMLElement
)


        ' Overwrites any earlier export at the same path.
        xmlDoc.Save(
Application.StartupPath & "\MyRoute.kml"
)
        MsgBox("ルートを書き出しました。")
    End Sub
    Private Sub 書き出しToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles 書き出しToolStripMenuItem.Click
        createKML()

        ' Runs only after the export message box is closed, passing al(7) to IExplore as its
        ' argument.
        Process.Start("IExplore", al(7))

    End Sub
#Region "暗号化ルーチン"
    ''' <summary>
    ''' Recreates the plaintext settings file that the constructor reads and then deletes.
    ''' </summary>
    Public Sub ReAngou()
        DecryptFile("初期設定.enc", "初期設定.txt",
password
)
    End Sub


    ''' <summary>
    ''' The plaintext is deleted only after EncryptFile returns, so a failure while encrypting
    ''' leaves it in place.
    ''' </summary>
    Public Sub angou()
        EncryptFile("初期設定.txt", "初期設定.enc",
password
)
        IO.File.Delete("初期設定.txt")

    End Sub

    ''' <summary>
    ''' Rfc2898DeriveBytes with a fixed salt and 1000 iterations yields the same bytes for the same
    ''' password, which lets DecryptFile rebuild EncryptFile's key and IV; the key is the first
    ''' keySize/8 bytes and the IV the next blockSize/8, so with RijndaelManaged's 256 and 128 bits
    ''' that is 32 then 16 bytes, and the two calls must keep this order.
    ''' </summary>
    Private Shared Sub GenerateKeyFromPassword(ByVal password As String, ByVal keySize As Integer, ByRef key() As Byte, ByVal blockSize As Integer, ByRef iv() As Byte)
        Dim salt() As Byte = System.Text.Encoding.UTF8.GetBytes("saltは必ず8バイト以上")
        Dim gen As New System.Security.Cryptography.Rfc2898DeriveBytes(password, salt)
        gen.IterationCount = 1000
        key = gen.GetBytes(keySize \ 8)
        iv = gen.GetBytes(blockSize \ 8)
    End Sub

    ''' <summary>
    ''' ファイルを暗号化する
    ''' </summary>
    ''' <param name="sourceFile">暗号化するファイルのパス</param>
    ''' <param name="destFile">暗号化されたファイルが保存されるファイルのパス</param>
    ''' <param name="password">パスワード</param>
    Public Shared Sub EncryptFile(ByVal sourceFile As String, ByVal destFile As String, ByVal password As String)
        Dim rijn As New System.Security.Cryptography.RijndaelManaged
        Dim key As Byte() = Nothing
        Dim iv As Byte() = Nothing
        GenerateKeyFromPassword(password, rijn.KeySize, key, rijn.BlockSize, iv)
        rijn.Key = key
        rijn.IV = iv

        ' The file to encrypt is opened first, so a missing one leaves the encrypted file as it was.
        Dim sourceStream As New System.IO.FileStream(sourceFile, IO.FileMode.Open, IO.FileAccess.Read)
        ' FileMode.Create truncates an existing encrypted file before any data is written.
        Dim enStream As New System.IO.FileStream(destFile, IO.FileMode.Create, IO.FileAccess.Write)
        Dim encryptor As System.Security.Cryptography.ICryptoTransform = rijn.CreateEncryptor()
        Dim cryptStream As New System.Security.Cryptography.CryptoStream(enStream, encryptor, System.Security.Cryptography.CryptoStreamMode.Write)

        Dim data(1024 - 1) As Byte
        Do
            Dim readSize As Integer = sourceStream.Read(data, 0, data.Length)
            If readSize = 0 Then Exit Do '読み込んだ長さが0なら終了
            cryptStream.Write(data, 0, readSize)
        Loop
        sourceStream.Close()
        ' Closing the CryptoStream writes the final padded block and closes enStream too, so the
        ' output is complete only after this line.
        cryptStream.Close()
        encryptor.Dispose()
        enStream.Close()
    End Sub

    ''' <summary>
    ''' ファイルを復号化する
    ''' </summary>
    ''' <param name="sourceFile">復号化するファイルのパス</param>
    ''' <param name="destFile">復号化されたファイルが保存されるファイルのパス</param>
    ''' <param name="password">パスワード</param>
    Public Shared Sub DecryptFile(ByVal sourceFile As String, ByVal destFile As String, ByVal password As String)
        Dim rijn As New System.Security.Cryptography.RijndaelManaged()
        Dim key As Byte() = Nothing
        Dim iv As Byte() = Nothing
        GenerateKeyFromPassword(password, rijn.KeySize, key, rijn.BlockSize, iv)
        rijn.Key = key
        rijn.IV = iv

        Dim enStream As New System.IO.FileStream(sourceFile, IO.FileMode.Open, IO.FileAccess.Read)
        Dim decryptor As System.Security.Cryptography.ICryptoTransform = rijn.CreateDecryptor()
        Dim cryptStream As New System.Security.Cryptography.CryptoStream(enStream, decryptor, System.Security.Cryptography.CryptoStreamMode.Read)
        ' The output file is created before any byte is decrypted, so a wrong password still
        ' creates or truncates destFile before the final read throws.
        Dim destStream As New System.IO.FileStream(destFile, System.IO.FileMode.Create, System.IO.FileAccess.Write)

        Dim data(1024 - 1) As Byte
        Do
            ' Only a read of 0 ends the loop, since a CryptoStream read can return fewer bytes
            ' than asked before the end.
            Dim readSize As Integer = cryptStream.Read(data, 0, data.Length)
            If readSize = 0 Then Exit Do
            destStream.Write(data, 0, readSize)
        Loop
        destStream.Close()
        cryptStream.Close()
        decryptor.Dispose()
        enStream.Close()
    End Sub
#End Region

End Class
