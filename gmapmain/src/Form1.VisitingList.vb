Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The column order set here fixes the SubItems indexes 0 to 3 that ListView1_DoubleClick
    ''' reads, the fourth column holding a worksheet row number.
    ''' </summary>
    Private Sub InitializeListView()

        '全行選択
        ListView1.FullRowSelect = True
        ' グリッド線を表示 
        ListView1.GridLines = True
        'Details表示にする 
        ListView1.View = View.Details

        columnID = New ColumnHeader
        columnIDO = New ColumnHeader
        columnKeido = New ColumnHeader
        columngyo = New ColumnHeader

        'キャプションのテキストを決定する 
        columnID.Text = "ID"
        columnID.Width = 50

        columnIDO.Text = "緯度"
        columnIDO.Width = 100

        columnKeido.Text = "経度"
        columnKeido.Width = 100

        columngyo.Text = "行"
        columngyo.Width = 25

        ' ListViewにカラムヘッダを追加する 
        Dim colArray() As ColumnHeader = {columnID, columnIDO, columnKeido, columngyo}
        ListView1.Columns.AddRange(colArray)
    End Sub

    Private Sub ListView1_DoubleClick(sender As Object, e As EventArgs) Handles ListView1.DoubleClick
        If ListView1.Items.Count = 0 Then
            Exit Sub
        End If

        Dim selitem As ListViewItem = Me.ListView1.SelectedItems(0)
        Dim selindex As Integer = Me.ListView1.SelectedItems(0).Index
        ' Joins the four columns as ID*latitude,longitude*row, so ID 3, 35.6, 139.7 and row 12
        ' give "3*35.6,139.7*12".
        Dim google As String = selitem.SubItems(0).Text + "*" + selitem.SubItems(1).Text + "," + selitem.SubItems(2).Text + "*" + selitem.SubItems(3).Text

        ListView1.Items.RemoveAt(selindex)
        ' Uses the row text from the removed item to blank column 14 of that row in the active
        ' sheet.
        myXLs.Parent.ActiveSheet.cells(selitem.SubItems(3).Text, 14).value = ""
        ' Refreshes the count label once the item is gone.
        listviewdatacount()

        ' Hands the joined string to the page's "address" element, then clicks the first "btnG"
        ' element.
        WebBrowser1.Document.GetElementById("address").InnerText = google
        WebBrowser1.Document.All.GetElementsByName("btnG")(0).InvokeMember("click")
    End Sub

    Private Sub listviewdatacount()
        Label13.Text = ListView1.Items.Count & "件"
    End Sub

    Private Sub ComboBox1_Click(sender As Object, e As EventArgs) Handles ComboBox1.Click
        ' Reads column 1 of the sheet "担当者" from row 2 down and stops at the first empty cell,
        ' rebuilding the list on every click.
        Dim i As Integer = 2
        ComboBox1.Items.Clear()
        While Not (myXLs.Parent.worksheets("担当者").cells(i, 1).value) = ""
            ComboBox1.Items.Add(myXLs.Parent.worksheets("担当者").cells(i, 1).value)
            i = i + 1
        End While
    End Sub

End Class
