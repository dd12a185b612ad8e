Imports gmapmain

' Each test runs in the programs' folder that the build lays out in bin/: the sample locations
' Excel/Google緯度経度.xlsm (rows 3 to 5; one area in サークルポリゴン), the route template and the
' sample settings.
Public Class Form1Tests
    ''' <summary>
    ''' Each map command is this page plus '*'-separated fields, with the command name last. For
    ''' example, "*35.69*139.75*102*4*ADRESS" carries a latitude, a longitude, an id, the locations
    ''' row and the command.
    ''' </summary>
    Const Page As String = "http://localhost/gmap/plan.html?"

    ''' <summary>
    ''' Show runs Form1's Load, which the first test shows reads the settings and opens the
    ''' locations workbook into Module2.myXLs.
    ''' </summary>
    Shared Function Opened() As Form1
        Dim f As New Form1
        f.Show()
        Return f
    End Function

    ''' <summary>
    ''' Appending "" turns an empty cell (Nothing) into "" and a number into its text, so every
    ''' assert compares strings. Without a sheet name it reads the active sheet, the locations list.
    ''' </summary>
    Shared Function Cell(row As Integer, column As Integer, Optional sheet As String = Nothing) As String
        If sheet Is Nothing Then Return Module2.myXLs.Parent.ActiveSheet.cells(row, column).value & ""
        Return Module2.myXLs.Parent.worksheets(sheet).cells(row, column).value & ""
    End Function

    ''' <summary>
    ''' Gives one row's cells for the listed columns in the order given, so Row(5, 2, 4, 5, 6)
    ''' returns columns B, D, E and F of row 5.
    ''' </summary>
    Shared Function Row(index As Integer, ParamArray columns() As Integer) As String()
        Return columns.Select(Function(c) Cell(index, c)).ToArray()
    End Function

    <Fact>
    Public Sub StartReadsTheSettingsAndOpensTheLocations()
        If Spawned(Me) Then Return
        Dim f = Opened()
        Assert.False(IO.File.Exists("初期設定.txt"))
        Assert.Equal("route.xml", Field(f, "mypass"))
        ' Three location rows, 3 to 5, are in the sample.
        Assert.Equal(3, Field(f, "Coutdata"))
        Assert.Equal({"本社", "35.6812", "139.7671"}, {Field(f, "出発地点名"), Field(f, "出発緯度"), Field(f, "出発経度")})
        Assert.Equal(Application.StartupPath, Field(f, "mypath"))
        Assert.Equal(4, f.ListView1.Columns.Count)
        ' Moves to a new, empty temp folder. With only 初期設定.enc there, angou throws
        ' FileNotFoundException and leaves the .enc text as it was.
        IO.Directory.SetCurrentDirectory(IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName)
        IO.File.WriteAllText("初期設定.enc", "enc")
        Assert.Throws(Of IO.FileNotFoundException)(Sub() f.angou())
        Assert.Equal("enc", IO.File.ReadAllText("初期設定.enc"))
    End Sub

    <Fact>
    Public Sub AdressShowsTheLocationsRow()
        If Spawned(Me) Then Return
        Dim f = Opened()
        Command(f.WebBrowser1, Page & "*35.69*139.75*102*4*ADRESS")
        Assert.Equal("102", f.Label1.Text)
        ' Label2 shows the position stored in row 4 (35.690921,139.75036), not the clicked
        ' 35.69,139.75.
        Assert.Equal("35.690921,139.75036", f.Label2.Text)
        Assert.Equal({"北図書館", "東京都千代田区北の丸公園2-1", "午後", "", "要予約", "", "", ""},
                     {f.TextBox1.Text, f.TextBox2.Text, f.TextBox3.Text, f.TextBox4.Text, f.TextBox5.Text, f.TextBox6.Text, f.TextBox7.Text, f.TextBox8.Text})
    End Sub

    <Fact>
    Public Sub EditsWriteBackToTheLocationsRow()
        If Spawned(Me) Then Return
        Dim f = Opened()
        Command(f.WebBrowser1, Page & "*35.69*139.75*102*4*ADRESS")
        Dim boxes = {f.TextBox1, f.TextBox2, f.TextBox3, f.TextBox4, f.TextBox5, f.TextBox6, f.TextBox7, f.TextBox8}
        For i = 0 To 7
            boxes(i).Text = "値" & i
        Next
        ' Once ADRESS has picked row 4, each box writes to its own column: boxes 1 to 8 go to
        ' columns 3, 4, 7, 8, 9, 10, 11 and 12.
        Assert.Equal({"値0", "値1", "値2", "値3", "値4", "値5", "値6", "値7"}, Row(4, 3, 4, 7, 8, 9, 10, 11, 12))
        ' The area commands must not move the row the boxes write to, so after each one TextBox1
        ' still lands in row 4, column 3.
        For Each area In {"*35.6*139.6*#0000FF*2500*C*0*circle", "*#008000*P*0*polygo", "*#0000FF*mycout"}
            ' The clipboard is filled again before every command because polygo empties it, as the
            ' area test checks.
            Clipboard.SetText("x*3*5*6*7")
            Command(f.WebBrowser1, Page & area)
            f.TextBox1.Text = area
            Assert.Equal(area, Cell(4, 3))
        Next
    End Sub

    <Fact>
    Public Sub RegeocWritesThePositionAndAddressAndZeroesAnEmptyId()
        If Spawned(Me) Then Return
        Dim f = Opened()
        ' Fields are the address, two zeros, the row, the latitude, the longitude and the command.
        ' Row 5 keeps its id 103, and the address drops the leading "日本, ". Its dash in 4−2 is
        ' stored as the full-width －.
        Command(f.WebBrowser1, Page & "*日本, 東京都港区芝公園4−2*0*0*5*35.66*139.75*REGEOC")
        Assert.Equal({"103", "東京都港区芝公園4－2", "35.66", "139.75"}, Row(5, 2, 4, 5, 6))
        Assert.Equal("35.66,139.75", f.Label2.Text)
        ' Row 6 lies past the sample rows, so its id is empty and is written as "0". Label1 shows
        ' that "0".
        Command(f.WebBrowser1, Page & "*日本, 東京都中央区*0*0*6*35.67*139.77*REGEOC")
        Assert.Equal({"0", "東京都中央区", "35.67", "139.77"}, Row(6, 2, 4, 5, 6))
        Assert.Equal("0", f.Label1.Text)
    End Sub

    <Fact>
    Public Sub ZyukaiAddsAStopAndDoubleClickTakesItOffBeforeThePage()
        If Spawned(Me) Then Return
        Dim f = Opened()
        Command(f.WebBrowser1, Page & "*35.7*139.8*0*4*zyukai")
        ' The new stop's subitems are the row's id, the clicked position and the row number. The
        ' position is also written to columns E and F of row 4.
        Assert.Equal({"102", "35.7", "139.8", "4"}, f.ListView1.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))
        Assert.Equal({"35.7", "139.8"}, Row(4, 5, 6))
        Assert.Equal("1件", f.Label13.Text)
        ' Column N of the stop's row is filled first, so the asserts below can show that the
        ' double-click clears it.
        Module2.myXLs.Parent.ActiveSheet.cells(4, 14).value = 1
        f.ListView1.Items(0).Selected = True
        ' The handler raises an exception, yet by then the stop is gone, the count reads 0件 and
        ' column N of row 4 is empty.
        Assert.ThrowsAny(Of Exception)(Sub() Raise(f.ListView1, "DoubleClick", EventArgs.Empty))
        Assert.Empty(f.ListView1.Items)
        Assert.Equal("0件", f.Label13.Text)
        Assert.Equal("", Cell(4, 14))
    End Sub

    <Fact>
    Public Sub LatlngWritesThePosition()
        If Spawned(Me) Then Return
        Dim f = Opened()
        Command(f.WebBrowser1, Page & "*35.1*139.1*0*5*LATLNG")
        Assert.Equal({"35.1", "139.1"}, Row(5, 5, 6))
    End Sub

    <Fact>
    Public Sub CircleAndPolygoAppendANewAreaOrOverwriteTheirRow()
        If Spawned(Me) Then Return
        Dim f = Opened()
        Const Areas = "サークルポリゴン"
        ' Fields are the centre, the colour, the radius in metres, the type, the area row (0 means
        ' a new area) and the command. The 2500 m radius is stored as 2.5 in the first free row,
        ' 4, and A1 counts the areas: 1 + 1 = 2.
        Command(f.WebBrowser1, Page & "*35.6*139.6*#0000FF*2500*C*0*circle")
        Assert.Equal({"C", "#0000FF", "2.5", "35.6,139.6"}, {Cell(4, 2, Areas), Cell(4, 3, Areas), Cell(4, 4, Areas), Cell(4, 6, Areas)})
        Assert.Equal("2", Cell(1, 1, Areas))
        ' The first clipboard field is dropped; each later "lat,lng" point fills one column from F
        ' on.
        Clipboard.SetText("x*35.1,139.1*35.2,139.2*35.3,139.3")
        Command(f.WebBrowser1, Page & "*#008000*P*0*polygo")
        Assert.Equal({"P", "#008000", "35.1,139.1", "35.2,139.2", "35.3,139.3"}, {Cell(5, 2, Areas), Cell(5, 3, Areas), Cell(5, 6, Areas), Cell(5, 7, Areas), Cell(5, 8, Areas)})
        Assert.False(Clipboard.ContainsText())
        ' Row 3 is overwritten in place: the name 駅前 stays, 1000 m becomes "1", and A1 does not
        ' grow.
        Command(f.WebBrowser1, Page & "*35.9*139.9*#ff0000*1000*C*3*circle")
        Assert.Equal({"駅前", "C", "#ff0000", "1", "35.9,139.9"}, {Cell(3, 1, Areas), Cell(3, 2, Areas), Cell(3, 3, Areas), Cell(3, 4, Areas), Cell(3, 6, Areas)})
        Clipboard.SetText("x*35.4,139.4")
        Command(f.WebBrowser1, Page & "*#A0522D*P*4*polygo")
        Assert.Equal({"P", "#A0522D", "35.4,139.4"}, {Cell(4, 2, Areas), Cell(4, 3, Areas), Cell(4, 6, Areas)})
        ' Two appends and two overwrites take the count from 1 to 3.
        Assert.Equal("3", Cell(1, 1, Areas))
    End Sub

    <Fact>
    Public Sub MarkerWritesItsTextAndForm3NamesTheArea()
        If Spawned(Me) Then Return
        Dim f = Opened()
        ' A field of 0 lands the marker text in row 3, column E of サークルポリゴン, and Form3 opens over
        ' Form1 with that row's name.
        Command(f.WebBrowser1, Page & "*0*駅前広場*marker")
        Assert.Equal("駅前広場", Cell(3, 5, "サークルポリゴン"))
        Dim name = f.OwnedForms.OfType(Of Form3).Single()
        Assert.Equal("駅前", name.TextBox1.Text)
        name.TextBox1.Text = "駅北口"
        ' Button1 writes the edited name to column A of that row and disposes Form3.
        name.Button1.PerformClick()
        Assert.Equal("駅北口", Cell(3, 1, "サークルポリゴン"))
        Assert.True(name.IsDisposed)
    End Sub

    <Fact>
    Public Sub MycoutMarksEachRowOnTheClipboardUnlessTheFirstIsNoNumber()
        If Spawned(Me) Then Return
        Dim f = Opened()
        ' Rows 3 and 5 from the clipboard get "△" in column S; row 4, not listed, stays blank. For
        ' #0000FF the mark's colour index is 5.
        Clipboard.SetText("x*3*5")
        Command(f.WebBrowser1, Page & "*#0000FF*mycout")
        Assert.Equal({"△", "", "△"}, {Cell(3, 19), Cell(4, 19), Cell(5, 19)})
        Assert.Equal(5, Module2.myXLs.Parent.ActiveSheet.cells(5, 19).font.ColorIndex)
        ' The first entry after "x" is not a number, so no row is marked, including row 4.
        Clipboard.SetText("x*よん*4")
        Command(f.WebBrowser1, Page & "*#ff0000*mycout")
        Assert.Equal("", Cell(4, 19))
    End Sub

    <Fact>
    Public Sub ComboBoxListsTheStaff()
        If Spawned(Me) Then Return
        Dim f = Opened()
        Raise(f.ComboBox1, "Click", EventArgs.Empty)
        Assert.Equal({"北コース", "南コース"}, f.ComboBox1.Items.Cast(Of String))
    End Sub

    <Fact>
    Public Sub ConfirmingWritesTheStopsAndSavesThePlan()
        If Spawned(Me) Then Return
        Dim f = Opened()
        Command(f.WebBrowser1, Page & "*35.7*139.8*0*5*zyukai")
        Command(f.WebBrowser1, Page & "*35.6*139.7*0*3*zyukai")
        ' The course text is typed with a space; the plan file name below uses it without the
        ' space, along with the date and the stop count 2.
        f.ComboBox1.Text = "北 コース"
        Dim plan = "Plan/" & f.DateTimePicker1.Text & "_2_0_北コース.xlsm"
        ' The old plan is deleted so the workbook opened below is the one this confirmation saves.
        IO.File.Delete(plan)
        ' Confirming with stops shows two prompts, each answered Yes.
        Assert.Equal(2, Answer(DialogResult.Yes, Sub() f.確定処理ToolStripMenuItem.PerformClick()).Count)
        ' Stops are numbered in the order they were added: row 5 came first, so it gets order 1,
        ' and row 3 gets order 2.
        Assert.Equal({f.DateTimePicker1.Text, "1", "北 コース", "True"}, Row(5, 13, 14, 15, 16))
        Assert.Equal({f.DateTimePicker1.Text, "2", "北 コース", "True"}, Row(3, 13, 14, 15, 16))
        Assert.Equal("0件", f.Label13.Text)
        Dim route = New ClosedXML.Excel.XLWorkbook(plan).Worksheet(1)
        ' The plan's first row holds the starting point from the settings in columns D to F.
        Assert.Equal({"本社", "35.6812", "139.7671"}, {route.Cell(1, 4).GetString(), route.Cell(1, 5).GetString(), route.Cell(1, 6).GetString()})
        ' Row 3 of the plan holds the first stop: its id, name, address, position, three blank
        ' columns, note, date, order and course. Its address carries the sheet's plain hyphen.
        Assert.Equal({"103", "南会館", "東京都港区芝公園4-2", "35.7", "139.8", "", "", "", "受付裏口", f.DateTimePicker1.Text, "1", "北 コース"},
                     Enumerable.Range(2, 12).Select(Function(c) route.Cell(3, c).GetString()))
        Assert.Equal({"101", "2"}, {route.Cell(4, 2).GetString(), route.Cell(4, 12).GetString()})
        ' The stops end at row 4, so row 5 stays empty.
        Assert.True(route.Cell(5, 2).IsEmpty())
    End Sub

    <Fact>
    Public Sub ConfirmingAsksNothingForNoStopsAndWritesNothingOnNo()
        If Spawned(Me) Then Return
        Dim f = Opened()
        ' With no stops, confirming asks nothing.
        Assert.Empty(Answer(DialogResult.No, Sub() f.確定処理ToolStripMenuItem.PerformClick()))
        Command(f.WebBrowser1, Page & "*35.7*139.8*0*5*zyukai")
        Dim plans = IO.Directory.GetFiles("Plan").Length
        ' Answering No to the one prompt leaves columns M to P blank, keeps the stop listed and
        ' adds no plan file.
        Assert.Single(Answer(DialogResult.No, Sub() f.確定処理ToolStripMenuItem.PerformClick()))
        Assert.Equal({"", "", "", ""}, Row(5, 13, 14, 15, 16))
        Assert.Single(f.ListView1.Items)
        Assert.Equal(plans, IO.Directory.GetFiles("Plan").Length)
    End Sub

    <Fact>
    Public Sub AreasListsTheAreasInForm2()
        If Spawned(Me) Then Return
        Dim f = Opened()
        f.領域再表示ToolStripMenuItem.PerformClick()
        Dim list = f.OwnedForms.OfType(Of Form2).Single().ListView1
        ' Each area lists its name, type, row, radius in kilometres, colour and centre.
        Assert.Equal({"駅前", "C", "3", "1", "#ff0000", "35.681236,139.767125"}, list.Items.Cast(Of ListViewItem).Single().SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))
        Module2.myXLs.Parent.worksheets("サークルポリゴン").cells(3, 3).value = ""
        f.領域再表示ToolStripMenuItem.PerformClick()
        ' Each click opens another Form2, so the newest one is read. A blanked colour cell shows
        ' as "".
        list = f.OwnedForms.OfType(Of Form2).Last().ListView1
        Assert.Equal({"駅前", "C", "3", "1", "", "35.681236,139.767125"}, list.Items.Cast(Of ListViewItem).Single().SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))
    End Sub

    <Fact>
    Public Sub ImageSavesNumberedMapsAndPrintShowsThePreview()
        If Spawned(Me) Then Return
        Dim f = Opened()
        ' Old bitmaps are removed so the numbering starts again at 1: two clicks give 画像1.bmp and
        ' 画像2.bmp, each the browser's size.
        For Each bmp In IO.Directory.GetFiles(".", "*.bmp")
            IO.File.Delete(bmp)
        Next
        f.画像ToolStripMenuItem.PerformClick()
        f.画像ToolStripMenuItem.PerformClick()
        Using b As New Drawing.Bitmap("画像2.bmp")
            Assert.Equal(f.WebBrowser1.Size, b.Size)
        End Using
        Assert.True(IO.File.Exists("画像1.bmp"))
        ' Printing shows one preview dialog, which is cancelled.
        Assert.Single(Answer(DialogResult.Cancel, Sub() f.印刷ToolStripMenuItem.PerformClick()))
    End Sub

    <Fact>
    Public Sub ExitStartsFtpDelAndCloses()
        If Spawned(Me) Then Return
        Dim f = Opened()
        ' The log is deleted first so that only this exit's run of Ftp_del.exe can write it.
        IO.File.Delete("FTP/stub.log")
        f.終了ToolStripMenuItem.PerformClick()
        Assert.True(f.IsDisposed)
        Assert.Null(Module2.myXLs)
        ' Ftp_del.exe runs apart from the closed form, so the test waits for the log rather than
        ' reading it once.
        WaitFor(Application.StartupPath & "/FTP/stub.log", "Ftp_del.exe ran")
    End Sub
End Class
