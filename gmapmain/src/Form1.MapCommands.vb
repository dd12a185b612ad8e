' Turns navigations of the embedded map page into commands for the linked Excel workbook. The last
' six characters of the URL name the command, and most commands split the URL on "*" into fields
' that carry sheet rows, coordinates and names. Rows on the "サークルポリゴン" sheet are placed relative
' to a base row kept in its cell A1. The polygon and colour commands take their bulk data from
' text the page has put on the clipboard, and clear it afterwards. Each handled command sets
' e.Cancel so the page stays loaded, while any other URL navigates normally.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub WebBrowser1_Navigating1(sender As Object, e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles WebBrowser1.Navigating

        Dim utf As New System.Text.UTF8Encoding()
        Dim command As String
        Dim id As String

        ' The branches below are separate Ifs, but at most one can run because each compares this
        ' same suffix.
        command = Microsoft.VisualBasic.Right(e.Url.ToString(), 6)

        '緯度経度をクリック→エクセルへセット→住所を表示
        If command = "ADRESS" Then
            '選択した座標を書き込み
            mydata = Split(e.Url.ToString, "*")
            ' Field 0 is whatever precedes the first "*", and field 4 is the sheet row: for
            ' "x*a*b*c*12*ADRESS", Label1 shows "c" and the boxes read row 12.
            Label1.Text = mydata(3)
            ' Columns 5 and 6 hold the coordinate pair that REGEOC, zyukai and LATLNG write,
            ' joined here with a comma.
            Label2.Text = myXLs.Parent.ActiveSheet.cells(mydata(4), 5).value & "," & myXLs.Parent.ActiveSheet.cells(mydata(4), 6).value
            TextBox1.Text = myXLs.Parent.ActiveSheet.cells(mydata(4), 3).value
            TextBox2.Text = myXLs.Parent.ActiveSheet.cells(mydata(4), 4).value
            TextBox3.Text = myXLs.Parent.ActiveSheet.cells(mydata(4), 7).value
            TextBox4.Text = myXLs.Parent.ActiveSheet.cells(mydata(4), 8).value
            TextBox5.Text = myXLs.Parent.ActiveSheet.cells(mydata(4), 9).value
            TextBox6.Text = myXLs.Parent.ActiveSheet.cells(mydata(4), 10).value
            TextBox7.Text = myXLs.Parent.ActiveSheet.cells(mydata(4), 11).value
            TextBox8.Text = myXLs.Parent.ActiveSheet.cells(mydata(4), 12).value

            e.Cancel = True

        End If

        '座標をクリック→座標をダブルクリック→住所を表示
        If command = "REGEOC" Then
            mydata = Split(e.Url.ToString, "*")
            ' A blank ID in column 2 is set to 0 before the coordinates are stored, and only in
            ' that case is Label1 updated.
            id = myXLs.Parent.ActiveSheet.cells(mydata(4), 2).value
            Label2.Text = mydata(5) & "," & mydata(6)

            If id = "" Then
                myXLs.Parent.ActiveSheet.cells(mydata(4), 2).value = 0
                Label1.Text = myXLs.Parent.ActiveSheet.cells(mydata(4), 2).value
            End If

            ' This command sends the coordinates in fields 5 and 6, whereas zyukai and LATLNG send
            ' them in fields 1 and 2.
            myXLs.Parent.ActiveSheet.cells(mydata(4), 5).value = mydata(5)
            myXLs.Parent.ActiveSheet.cells(mydata(4), 6).value = mydata(6)
            ' The address loses the "日本, " prefix, and its minus signs become full-width ones,
            ' before it is shown; the sheet never receives this text.
            mydata(1) = Replace(mydata(1), "日本, ", "")
            mydata(1) = mydata(1).Replace("−", "－")
            TextBox2.Text = mydata(1)
            e.Cancel = True
        End If

        '日本住所をクリック→住所をダブルクリック→住所を表示
        If command = "zyukai" Then
            mydata = Split(e.Url.ToString, "*")
            ''↓↓↓↓↓日本住所相互表示↓↓↓↓↓
            Dim mylist(3) As String

            ' The list row holds the ID, both coordinate fields and the sheet row, so each entry
            ' leads back to its row; listviewdatacount runs only after both the list and the sheet
            ' are updated.
            mylist(0) = myXLs.Parent.ActiveSheet.cells(mydata(4), 2).value
            mylist(1) = mydata(1)
            mylist(2) = mydata(2)
            mylist(3) = mydata(4)
            ListView1.Items.Add(New ListViewItem(mylist))

            myXLs.Parent.ActiveSheet.cells(mydata(4), 5).value = mydata(1)
            myXLs.Parent.ActiveSheet.cells(mydata(4), 6).value = mydata(2)
            listviewdatacount()
            e.Cancel = True
        End If

        '日本住所をクリック→座標系をダブルクリック→住所を表示
        If command = "LATLNG" Then
            mydata = Split(e.Url.ToString, "*")
            ' Only the coordinates are stored, and the labels and the list are left unchanged.
            myXLs.Parent.ActiveSheet.cells(mydata(4), 5).value = mydata(1)
            myXLs.Parent.ActiveSheet.cells(mydata(4), 6).value = mydata(2)
            e.Cancel = True

        End If

        If command = "circle" Then
            ' A local array, so the text boxes keep writing to the location that is shown.
            Dim mydata() As String = Split(e.Url.ToString, "*")
            ''↓↓↓↓↓サークルポリゴン↓↓↓↓↓
            myrow = myXLs.Parent.workSheets("サークルポリゴン").cells(1, 1).value

            ' A field 6 of 0 means a new shape, stored three rows below the base row in A1, and
            ' any other value is the existing row to overwrite. The text field is compared as a
            ' number.
            If mydata(6) = 0 Then
                myXLs.Parent.worksheets("サークルポリゴン").cells(myrow + 3, 2).value = mydata(5)
                myXLs.Parent.worksheets("サークルポリゴン").cells(myrow + 3, 3).value = mydata(3)
                ' The radius is divided by 1000, so "1500" is stored as 1.5, and CInt rounds any
                ' fraction in the field first.
                myXLs.Parent.worksheets("サークルポリゴン").cells(myrow + 3, 4).value = CInt(mydata(4)) / 1000
                myXLs.Parent.worksheets("サークルポリゴン").cells(myrow + 3, 6).value = mydata(1) & "," & mydata(2)
            Else
                myXLs.Parent.worksheets("サークルポリゴン").cells(mydata(6), 2).value = mydata(5)
                myXLs.Parent.worksheets("サークルポリゴン").cells(mydata(6), 3).value = mydata(3)
                myXLs.Parent.worksheets("サークルポリゴン").cells(mydata(6), 4).value = CInt(mydata(4)) / 1000
                myXLs.Parent.worksheets("サークルポリゴン").cells(mydata(6), 6).value = mydata(1) & "," & mydata(2)
            End If

            e.Cancel = True

        End If

        If command = "polygo" Then
            ' A local array, so the text boxes keep writing to the location that is shown.
            Dim mydata() As String = Split(e.Url.ToString, "*")
            Dim myData2 As IDataObject
            Dim myRenkei As String
            Dim myCount As Integer
            Dim arry() As Object

            ' The page must have placed the vertex text on the clipboard before navigating, and it
            ' is split on "*" like the URL.
            myData2 = System.Windows.Forms.Clipboard.GetDataObject()
            myRenkei = myData2.GetData(DataFormats.Text).ToString()
            arry = Split(myRenkei, "*")

            myrow = myXLs.Parent.workSheets("サークルポリゴン").cells(1, 1).value

            ' As with circle, a field 3 of 0 appends at base row + 3 and otherwise overwrites that
            ' row, but here field 2 goes to column 2 and field 1 to column 3.
            If mydata(3) = 0 Then
                myCount = UBound(arry)
                myXLs.Parent.worksheets("サークルポリゴン").cells(myrow + 3, 2).value = mydata(2)
                myXLs.Parent.worksheets("サークルポリゴン").cells(myrow + 3, 3).value = mydata(1)
                Dim cnt As Integer
                ' Element 0 is skipped and element n goes to column n + 5, so "p*A*B*C" puts A, B
                ' and C in columns 6 to 8.
                For cnt = 1 To myCount
                    myXLs.Parent.worksheets("サークルポリゴン").cells(myrow + 3, cnt + 5).value = arry(cnt)
                Next cnt
            Else
                myCount = UBound(arry)
                myXLs.Parent.worksheets("サークルポリゴン").cells(mydata(3), 2).value = mydata(2)
                myXLs.Parent.worksheets("サークルポリゴン").cells(mydata(3), 3).value = mydata(1)
                Dim cnt As Integer
                For cnt = 1 To myCount
                    myXLs.Parent.worksheets("サークルポリゴン").cells(mydata(3), cnt + 5).value = arry(cnt)
                Next cnt
            End If

            ' Clearing stops a later polygo or mycout from reusing the same text.
            System.Windows.Forms.Clipboard.Clear()
            e.Cancel = True
        End If

        If command = "marker" Then
            mydata = Split(e.Url.ToString, "*")
            myrow = myXLs.Parent.workSheets("サークルポリゴン").cells(1, 1).value

            ' Markers use base row + 2, one row above where circle and polygo append, and fill
            ' only column 5, after which 領域名入力 is called.
            If mydata(1) = 0 Then

                myXLs.Parent.worksheets("サークルポリゴン").cells(myrow + 2, 5).value = mydata(2)
            Else
                myXLs.Parent.worksheets("サークルポリゴン").cells(mydata(1), 5).value = mydata(2)
            End If
            領域名入力()
            e.Cancel = True
        End If

        If command = "mycout" Then
            Dim myData2 As IDataObject
            Dim myRenkei As String
            Dim colorIndex As Integer
            Dim myCount As Double
            Dim loop_no As Double


            ' The clipboard holds the rows to mark, separated by "*", and the URL carries only the
            ' colour string in field 1.
            myData2 = System.Windows.Forms.Clipboard.GetDataObject()
            myRenkei = myData2.GetData(DataFormats.Text).ToString()
            mycolor = Split(e.Url.ToString, "*")
            Select Case mycolor(1)
                Case "#ff0000" : colorIndex = 3
                Case "#0000FF" : colorIndex = 5
                Case "#008000" : colorIndex = 10
                Case "#A0522D" : colorIndex = 9
                Case "#FFD700" : colorIndex = 6
                ' An unlisted colour string leaves colorIndex at 0, so the loop writes no symbol
                ' but still sets the font colour index to 0.
                Case Else
            End Select

            ' A local array, so the text boxes keep writing to the location that is shown.
            Dim mydata() As String = Split(myRenkei, "*")
            myCount = UBound(mydata)
            ' Only element 1 is checked as numeric, and every element from 1 to the last is used
            ' as an active-sheet row marked in column 19, so "x*4*7" marks rows 4 and 7.
            If myCount > 0 AndAlso IsNumeric(mydata(1)) Then
                For loop_no = 1 To myCount
                    Select Case colorIndex
                        Case 3
                            myXLs.Parent.ActiveSheet.cells(mydata(loop_no), 19).value = "○"
                        Case 5
                            myXLs.Parent.ActiveSheet.cells(mydata(loop_no), 19).value = "△"
                        Case 10
                            myXLs.Parent.ActiveSheet.cells(mydata(loop_no), 19).value = "□"
                        Case 9
                            myXLs.Parent.ActiveSheet.cells(mydata(loop_no), 19).value = "◇"
                        Case 6
                            myXLs.Parent.ActiveSheet.cells(mydata(loop_no), 19).value = "▽"
                        Case Else
                    End Select
                    ' The symbol and its font colour both use the same colorIndex value, so each
                    ' colour keeps its own shape.
                    myXLs.Parent.ActiveSheet.cells(mydata(loop_no), 19).font.ColorIndex = colorIndex

                Next
            End If

            ' Cleared so that the same row list cannot be applied twice.
            System.Windows.Forms.Clipboard.Clear()
            e.Cancel = True
        End If

        If command = "MYPASS" Then
            ' The value is placed in the page element with id "mypass" rather than being returned
            ' through a URL.
            WebBrowser1.Document.GetElementById("mypass").InnerText = mypass
            e.Cancel = True

        End If

    End Sub


End Class
