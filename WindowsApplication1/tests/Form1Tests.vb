Imports WindowsApplication1

' Each test runs in the programs' folder that the build lays out in bin/: the sample route
' Planed/route1.xlsm (stops in rows 3 to 5) and the sample settings.
Public Class Form1Tests
    ''' <summary>
    ''' Commands are this page address followed by "*" fields and a six-letter command name, the
    ''' shape that WebBrowser1_Navigating1 splits.
    ''' </summary>
    Const Page As String = "http://localhost/gmap/route.html?"

    ''' <summary>
    ''' Shown so the form has a handle and the browser is on screen for the capture test.
    ''' </summary>
    Shared Function Opened() As Form1
        Dim f As New Form1
        f.Show()
        Return f
    End Function

    ''' <summary>
    ''' Reads the form's private workbook through Field, so assertions see what the handlers wrote.
    ''' </summary>
    Shared Function Cell(f As Form1, row As Integer, column As Integer) As String
        Return CStr(Field(f, "xlBook").ActiveSheet.cells(row, column).value)
    End Function

    <Fact>
    Public Sub StartReadsTheSettingsAndOpensTheRoute()
        ' In the test host this runs the test again in a child process and returns True; in that
        ' child it returns False and the body runs.
        If Spawned(Me) Then Return
        Dim f = Opened()
        ' The constructor deletes the decrypted settings once it has read them.
        Assert.False(IO.File.Exists("初期設定.txt"))
        Assert.Equal("http://localhost/gmap/", Field(f, "al")(0))
        Assert.Equal("route.html", Field(f, "al")(9))
        Assert.Equal("route1.xml", Field(f, "mypass"))
        Assert.Equal(3, Field(f, "Coutdata"))
        Assert.Equal("中央公民館", Cell(f, 3, 3))
    End Sub

    <Fact>
    Public Sub AdressShowsTheStopsRow()
        If Spawned(Me) Then Return
        Dim f = Opened()
        Command(f.WebBrowser1, Page & "*35.6812361*139.7671259*101*3*ADRESS")
        Assert.Equal("101", f.Label1.Text)
        ' Latitude is cut to 8 characters and longitude to 9.
        Assert.Equal("35.68123,139.76712", f.Label2.Text)
        Assert.Equal({"中央公民館", "東京都千代田区丸の内1-1", "午前", "駐車場あり", "", ""},
                     {f.TextBox1.Text, f.TextBox2.Text, f.TextBox3.Text, f.TextBox4.Text, f.TextBox5.Text, f.TextBox6.Text})
        Assert.Equal(New Date(2026, 12, 16), f.DateTimePicker1.Value.Date)
    End Sub

    <Fact>
    Public Sub EditsWriteBackToTheStopsRow()
        If Spawned(Me) Then Return
        Dim f = Opened()
        ' Selecting row 4 first makes the edits that follow write there.
        Command(f.WebBrowser1, Page & "*35.69*139.75*102*4*ADRESS")
        f.TextBox1.Text = "名称"
        f.TextBox2.Text = "住所"
        f.TextBox3.Text = "情報1"
        f.TextBox4.Text = "情報2"
        f.TextBox5.Text = "備考1"
        f.TextBox6.Text = "備考2"
        f.DateTimePicker1.Value = New Date(2027, 1, 5)
        Assert.Equal({"名称", "住所", "情報1", "情報2", "備考1", "備考2"}, {Cell(f, 4, 3), Cell(f, 4, 4), Cell(f, 4, 7), Cell(f, 4, 8), Cell(f, 4, 9), Cell(f, 4, 10)})
        Assert.Equal(f.DateTimePicker1.Text, Cell(f, 4, 11))
    End Sub

    <Fact>
    Public Sub ZyukaiWritesThePositionAndZeroesTheIdOfANewPoint()
        If Spawned(Me) Then Return
        Dim f = Opened()
        ' With a non-zero label, column 2 keeps the row's existing id, 102 in the sample; with "0"
        ' it is set to 0.
        f.Label1.Text = "102"
        Command(f.WebBrowser1, Page & "*35.7*139.8*102*4*zyukai")
        Assert.Equal({"102", "35.7", "139.8"}, {Cell(f, 4, 2), Cell(f, 4, 5), Cell(f, 4, 6)})
        f.Label1.Text = "0"
        Command(f.WebBrowser1, Page & "*35.5*139.5*0*6*zyukai")
        Assert.Equal({"0", "35.5", "139.5"}, {Cell(f, 6, 2), Cell(f, 6, 5), Cell(f, 6, 6)})
    End Sub

    <Fact>
    Public Sub DistanWritesDistanceAndTimeAtTheStopIndexPlusThree()
        If Spawned(Me) Then Return
        Dim f = Opened()
        Command(f.WebBrowser1, Page & "*35.69*139.75*102*4*ADRESS")
        ' Stop index 1 plus 3 gives row 4; distan leaves mydata alone, so TextBox1 still writes to
        ' row 4.
        Command(f.WebBrowser1, Page & "*12.5*30*1*distan")
        Assert.Equal({"12.5", "30"}, {Cell(f, 4, 15), Cell(f, 4, 16)})
        f.TextBox1.Text = "名称"
        Assert.Equal("名称", Cell(f, 4, 3))
    End Sub

    <Fact>
    Public Sub ImageSavesTheMapAndPrintShowsItsPreview()
        If Spawned(Me) Then Return
        Dim f = Opened()
        ' Deleting first shows that this click wrote the file.
        IO.File.Delete("経路.bmp")
        f.画像保存ToolStripMenuItem.PerformClick()
        Using b As New Drawing.Bitmap("経路.bmp")
            Assert.Equal(f.WebBrowser1.Size, b.Size)
        End Using
        ' The preview is the only modal dialog, and cancelling it lets the click return.
        Assert.Single(Answer(DialogResult.Cancel, Sub() f.印刷ToolStripMenuItem1.PerformClick()))
    End Sub

    <Fact>
    Public Sub ExitStartsFtpDel2AndCloses()
        If Spawned(Me) Then Return
        Dim f = Opened()
        ' The FTP stub writes this log when it starts; WaitFor polls because it runs as a separate
        ' process.
        IO.File.Delete("FTP/stub.log")
        f.終了ToolStripMenuItem2.PerformClick()
        Assert.True(f.IsDisposed)
        WaitFor(Application.StartupPath & "/FTP/stub.log", "Ftp_del2.exe ran")
    End Sub

    <Fact>
    Public Sub ExportWritesOnePlacemarkPerRouteRowAndOpensMyMaps()
        If Spawned(Me) Then Return
        Dim f = Opened()
        IO.File.Delete("stub.log")
        ' OK answers the export message box, and Process.Start runs only after it.
        Assert.Single(Answer(DialogResult.OK, Sub() f.書き出しToolStripMenuItem.PerformClick()))
        Dim kml = XDocument.Load("MyRoute.kml")
        Dim k As XNamespace = "http://earth.google.com/kml/2.0"
        Dim marks = kml.Descendants(k + "Placemark").ToList()
        ' Sample rows 3 to 5 give three placemarks.
        Assert.Equal(3, marks.Count)
        Assert.Equal("中央公民館", marks(0).Element(k + "name").Value.Trim())
        Assert.Equal("東京都千代田区丸の内1-1　　午前　　駐車場あり", marks(0).Element(k + "description").Value.Trim())
        ' Column 6 is written before column 5.
        Assert.Equal("139.745433,35.658581", marks(2).Descendants(k + "coordinates").Single().Value.Trim())
        WaitFor("stub.log", "IExplore ran in " & Application.StartupPath & " with: http://localhost/mymaps/")
    End Sub

    <Fact>
    Public Sub SettingsFileEncryptsAndDecryptsBack()
        If Spawned(Me) Then Return
        Dim f = Opened()
        ' A fresh temp folder keeps the sample settings in the program folder intact.
        IO.Directory.SetCurrentDirectory(IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName)
        IO.File.WriteAllText("初期設定.txt", "http://localhost/gmap/" & vbCrLf & "127.0.0.1")
        f.angou()
        Assert.False(IO.File.Exists("初期設定.txt"))
        Assert.DoesNotContain("127.0.0.1", IO.File.ReadAllText("初期設定.enc"))
        f.ReAngou()
        Assert.Equal("http://localhost/gmap/" & vbCrLf & "127.0.0.1", IO.File.ReadAllText("初期設定.txt"))
        ' Another password yields a different key, so decryption throws.
        Assert.ThrowsAny(Of Exception)(Sub() Form1.DecryptFile("初期設定.enc", "other.txt", "12345678"))
        IO.File.Delete("初期設定.txt")
        Dim enc = IO.File.ReadAllBytes("初期設定.enc")
        ' With no plaintext, EncryptFile fails when opening the source, before the encrypted file
        ' is truncated.
        Assert.Throws(Of IO.FileNotFoundException)(Sub() f.angou())
        Assert.Equal(enc, IO.File.ReadAllBytes("初期設定.enc"))
    End Sub
End Class
