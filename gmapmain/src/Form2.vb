' Lists the rows of the サークルポリゴン worksheet in a detail-view list and sends a double-clicked row to
' the owning Form1's web page. The constructor must build the columns before the rows are added,
' because each row carries one value per column. Each row keeps its sheet row number, which
' travels with the other fields in the starred string sent to the page.
Option Explicit On

Public Class Form2

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        InitializeListView()
        AddListView()
    End Sub

    ''' <summary>
    ''' One header per list column. Their order in the column array must match the order of values
    ''' in each added row.
    ''' </summary>
    Private columnRyouiki As System.Windows.Forms.ColumnHeader
    Private columnhankei As System.Windows.Forms.ColumnHeader
    Private columnIro As System.Windows.Forms.ColumnHeader
    Private columnZahyou As System.Windows.Forms.ColumnHeader
    Private columnGyou As System.Windows.Forms.ColumnHeader
    Private columnCorP As System.Windows.Forms.ColumnHeader

    '***************************************************************************
    '*ListViewの初期化を行うプロシージャです.
    '*
    '***************************************************************************
    Private Sub InitializeListView()
        '***********************************************************************
        '*"詳細"表示にします.
        '***********************************************************************
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.View = View.Details

        '***********************************************************************
        '*ColumnHeaderのインスタンス.
        '***********************************************************************
        Me.columnRyouiki = New System.Windows.Forms.ColumnHeader()
        Me.columnCorP = New System.Windows.Forms.ColumnHeader()
        Me.columnGyou = New System.Windows.Forms.ColumnHeader()
        Me.columnhankei = New System.Windows.Forms.ColumnHeader()
        Me.columnIro = New System.Windows.Forms.ColumnHeader()
        Me.columnZahyou = New System.Windows.Forms.ColumnHeader()

        '***********************************************************************
        '*見出しテキストと幅の設定をします.
        '***********************************************************************
        Me.columnRyouiki.Text = "領域名"
        Me.columnRyouiki.Width = 100
        Me.columnCorP.Text = "C:P"
        Me.columnCorP.Width = 30
        Me.columnGyou.Text = "行"
        Me.columnGyou.Width = 30
        Me.columnIro.Text = "領域色"
        Me.columnIro.Width = 60
        Me.columnhankei.Text = "半径"
        Me.columnhankei.Width = 50
        Me.columnZahyou.Text = "領域座標"
        ' The coordinates column is made very wide because it holds every coordinate cell of a
        ' row, joined into one string.
        Me.columnZahyou.Width = 2000

        '***********************************************************************
        '*ListViewに表示列を追加.
        '***********************************************************************
        Dim columnHeaderAry() As System.Windows.Forms.ColumnHeader = _
            New System.Windows.Forms.ColumnHeader() {Me.columnRyouiki, _
                                                     Me.columnCorP, _
                                                     Me.columnGyou, _
                                                     Me.columnhankei, _
                                                     Me.columnIro, _
                                                     Me.columnZahyou}
        Me.ListView1.Columns.AddRange(columnHeaderAry)

    End Sub

    ''' <summary>
    ''' Turns the selected row into one string joined by "*": C:P, row, radius, colour and
    ''' coordinates, leaving out the area name. For example, C, 5, 300, red and a@b give
    ''' "C*5*300*red*a@b".
    ''' </summary>
    Private Sub ListView1_DoubleClick(sender As Object, e As EventArgs) Handles ListView1.DoubleClick


        ' An empty list has nothing to hand back. Otherwise a row is expected to be selected,
        ' since SelectedItems(0) is read below.
        If ListView1.Items.Count = 0 Then
            Exit Sub
        End If

        Dim ryouikiData As String
        Dim i As Integer
        Dim LVertemp As ListViewItem

        LVertemp = ListView1.SelectedItems(0)
        i = ListView1.SelectedItems(0).Index
        ryouikiData = LVertemp.SubItems(1).Text & "*" & LVertemp.SubItems(2).Text & "*" & LVertemp.SubItems(3).Text & "*" & LVertemp.SubItems(4).Text & "*" & LVertemp.SubItems(5).Text

        ' The row is taken out of the list once its data has been captured, so each row can be
        ' sent to the page only once.
        ListView1.Items.RemoveAt(i)

        ' Owner must be a Form1. The page reads the starred string from its "address" element when
        ' its btnSaihyouzi button is clicked.
        DirectCast(Owner, Form1).WebBrowser1.Document.GetElementById("address").InnerText = ryouikiData
        DirectCast(Owner, Form1).WebBrowser1.Document.All.GetElementsByName("btnSaihyouzi")(0).InvokeMember("click")

        Exit Sub

    End Sub
    '***************************************************************************
    '*ListViewにデータを追加するメソッドです.
    '***************************************************************************
    Private Sub AddListView()
        Dim corP As String
        Dim p As Integer = 0
        Dim adrp As Integer = 0
        Dim hankei As Integer
        Dim adr() As String
        Dim gyouNo As Integer
        Dim ryouiki, adr2, iro As String

        ' Row 3 is the first data row. The column B and column F values seed the two loop
        ' conditions.
        iro = Module2.myXLs.Parent.worksheets("サークルポリゴン").cells(3, 2).value
        adr2 = Module2.myXLs.Parent.worksheets("サークルポリゴン").cells(3, 6).value

        ' A row is read while its column B cell is non-empty. The first empty column B cell ends
        ' the list.
        Do While iro <> ""

            ryouiki = Module2.myXLs.Parent.worksheets("サークルポリゴン").cells(3 + p, 1).value
            corP = Module2.myXLs.Parent.worksheets("サークルポリゴン").cells(3 + p, 2).value
            iro = Module2.myXLs.Parent.worksheets("サークルポリゴン").cells(3 + p, 3).value
            hankei = Module2.myXLs.Parent.worksheets("サークルポリゴン").cells(3 + p, 4).value
            ' The sheet row number is stored so a double-click can report which row the data came
            ' from.
            gyouNo = 3 + p

            ' Coordinates are read from column F to the right until an empty cell is found. After
            ' the first row, adr2 still holds the previous joined string, so column F is read for
            ' every later row.
            Do While adr2 <> ""

                ReDim Preserve adr(adrp)

                adr(adrp) = Module2.myXLs.Parent.worksheets("サークルポリゴン").cells(3 + p, 6 + adrp).value
                adrp = adrp + 1
                adr2 = Module2.myXLs.Parent.worksheets("サークルポリゴン").cells(3 + p, 6 + adrp).value
            Loop

            adr2 = String.Join("@", adr)

            ' The counter is reset for the next row, and ReDim Preserve then resizes the array to
            ' that row's cell count.
            Array.Clear(adr, 0, adr.Length)
            adrp = 0

            Me.ListView1.Items.Add(New ListViewItem(New String() {ryouiki, _
                                                                  corP, _
                                                                  CStr(gyouNo), _
                                                                  CStr(hankei), _
                                                                  iro, _
                                                                  adr2}))

            p = p + 1

            iro = Module2.myXLs.Parent.worksheets("サークルポリゴン").cells(3 + p, 2).value

        Loop
        Exit Sub
    End Sub



    ''' <summary>
    ''' Writes 1 into the page's "address" element and clicks btnG on Module2's browser.
    ''' </summary>
    Private Sub 再表示()
        'ルートをブラウザーに表示させる
        Module2.WebBrowser1.Document.GetElementById("address").InnerText = 1

        Module2.WebBrowser1.Document.All.GetElementsByName("btnG")(0).InvokeMember("click")
        Exit Sub
    End Sub

End Class
