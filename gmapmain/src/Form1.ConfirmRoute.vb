' Confirms the visiting order shown in ListView1. After a Yes/No prompt it opens an Excel template
' from the startup folder. It marks each listed row on the sheet reached through myXLs with the
' date, the sequence number, the combo text and a flag, and copies those rows in list order into
' the template's first sheet. The starting point goes into row 1, and the result is saved under
' Plan with a name built from the date, the item count and the combo text. Answering No closes
' Excel without writing anything.
Imports Microsoft.Office.Interop

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub 確定処理ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 確定処理ToolStripMenuItem.Click
        ' An empty list has nothing to confirm, so Excel is never started.
        If ListView1.Items.Count() = 0 Then
            Exit Sub
        End If
        Dim myStartupPath As String
        Dim i As Integer
        Dim savePath As String
        Dim saveName As String

        myStartupPath = Application.StartupPath

        Dim dataNum As Integer
        ' The count is taken before the loop empties the list, because it bounds the loop and also
        ' appears in the saved file name.
        dataNum = ListView1.Items.Count
        Dim answer As DialogResult = MessageBox.Show("この順番で確定しますか？", _
                                                        "巡回順番確定", _
                                                        MessageBoxButtons.YesNo, _
                                                        MessageBoxIcon.Warning, _
                                                        MessageBoxDefaultButton.Button2)


        '***Excel関係の定義***
        Dim xlsxFullPath As String
        Dim myXLsBks As Excel.Workbooks, myXLsApp As Excel.Application, _
        myXLsBk As Excel.Workbook, myXLsSts As Excel.Sheets, myXLsSt As Excel.Worksheet
        Dim myRng As Excel.Range

        ' Excel starts before the answer is checked, so the No branch must close the workbook and
        ' quit the application itself.
        myXLsApp = New Excel.Application()

        '使用するエクセルファイルを開く
        myXLsBks = myXLsApp.Workbooks
        xlsxFullPath = myStartupPath & "\Excel\Google緯度経度計画済.xlsm"
        myXLsBk = myXLsBks.Open(xlsxFullPath)

        'エクセルシートの定義
        myXLsSts = myXLsBk.Worksheets
        myXLsSt = myXLsSts.Item(1)
        'エクセルの画面表示: 画面のチラツキを無くす Ver.2
        myXLsApp.Visible = False
        '***Excel関係の定義***

        '「はい」が選択された時
        If answer = DialogResult.Yes Then
            Dim rng As Excel.Range
            Dim lvi As ListViewItem
            rng = myXLsSt.Cells
            For i = 0 To dataNum - 1
                ' Index 0 is read on every pass because each pass removes that item, so the list
                ' drains in its displayed order.
                lvi = ListView1.Items(0)
                ' Sub-item 3 holds the row number on the source sheet. Columns 13 to 16 of that
                ' row receive the date, the 1-based order, the combo text and "True".
                myXLs.Parent.ActiveSheet.cells(lvi.SubItems(3).Text, 13).value = DateTimePicker1.Text
                myXLs.Parent.ActiveSheet.cells(lvi.SubItems(3).Text, 14).value = i + 1
                myXLs.Parent.ActiveSheet.cells(lvi.SubItems(3).Text, 15).value = ComboBox1.Text
                myXLs.Parent.ActiveSheet.cells(lvi.SubItems(3).Text, 16).value = "True"
                ListView1.Items.RemoveAt(0)
                '件数表示更新
                listviewdatacount()

                ' Target rows start at 3, so the third item (i = 2) lands in row 5. Columns 2 to
                ' 10 are copied unchanged.
                myRng = rng(i + 3, 2)
                myRng.Value = myXLs.Parent.ActiveSheet.cells(lvi.SubItems(3).Text, 2).value
                MRComObject(myRng)

                myRng = rng(i + 3, 3)
                myRng.Value = myXLs.Parent.ActiveSheet.cells(lvi.SubItems(3).Text, 3).value
                MRComObject(myRng)

                myRng = rng(i + 3, 4)
                myRng.Value = myXLs.Parent.ActiveSheet.cells(lvi.SubItems(3).Text, 4).value
                MRComObject(myRng)

                myRng = rng(i + 3, 5)
                myRng.Value = myXLs.Parent.ActiveSheet.cells(lvi.SubItems(3).Text, 5).value
                MRComObject(myRng)

                myRng = rng(i + 3, 6)
                myRng.Value = myXLs.Parent.ActiveSheet.cells(lvi.SubItems(3).Text, 6).value
                MRComObject(myRng)

                myRng = rng(i + 3, 7)
                myRng.Value = myXLs.Parent.ActiveSheet.cells(lvi.SubItems(3).Text, 7).value
                MRComObject(myRng)

                myRng = rng(i + 3, 8)
                myRng.Value = myXLs.Parent.ActiveSheet.cells(lvi.SubItems(3).Text, 8).value
                MRComObject(myRng)

                myRng = rng(i + 3, 9)
                myRng.Value = myXLs.Parent.ActiveSheet.cells(lvi.SubItems(3).Text, 9).value
                MRComObject(myRng)

                myRng = rng(i + 3, 10)
                myRng.Value = myXLs.Parent.ActiveSheet.cells(lvi.SubItems(3).Text, 10).value
                MRComObject(myRng)

                myRng = rng(i + 3, 11)
                ' Columns 11 to 13 of the target take the values just written to source columns 13
                ' to 15, so each copied row carries its date, order and combo text.
                myRng.Value = myXLs.Parent.ActiveSheet.cells(lvi.SubItems(3).Text, 13).value
                MRComObject(myRng)

                myRng = rng(i + 3, 12)
                myRng.Value = myXLs.Parent.ActiveSheet.cells(lvi.SubItems(3).Text, 14).value
                MRComObject(myRng)

                myRng = rng(i + 3, 13)
                myRng.Value = myXLs.Parent.ActiveSheet.cells(lvi.SubItems(3).Text, 15).value
                MRComObject(myRng)

            Next

            ' Row 1, columns 4 to 6, record the starting point name, latitude and longitude.
            myRng = rng(1, 4)
            myRng.Value = 出発地点名
            MRComObject(myRng)
            myRng = rng(1, 5)
            myRng.Value = 出発緯度
            MRComObject(myRng)
            myRng = rng(1, 6)
            myRng.Value = 出発経度
            MRComObject(myRng)
            MRComObject(rng)
        ElseIf answer = DialogResult.No Then
            MRComObject(myXLsSt)
            MRComObject(myXLsSts)
            myXLsBk.Close(False)
            MRComObject(myXLsBk)
            MRComObject(myXLsBks)
            myXLsApp.Quit()
            MRComObject(myXLsApp)
            Exit Sub
        End If

        ' Alerts are off only around SaveAs, so an existing file with the same name is replaced
        ' without a prompt.
        myXLsApp.DisplayAlerts = False
        saveName = ComboBox1.Text
        saveName = saveName.Replace(" ", "")
        saveName = saveName.Replace("　", "")
        ' Half-width and full-width spaces are stripped first, and an empty combo falls back to
        ' GmapRoute. For example, three items with no name are saved as the date text followed by
        ' _3_0_GmapRoute.xlsm.
        If ComboBox1.Text = "" Then
            saveName = "GmapRoute"
        End If
        savePath = myStartupPath & _
                    "\Plan\" & _
                    Me.DateTimePicker1.Text & "_" & _
                    dataNum & "_0_" & _
                    saveName & ".xlsm"
        myXLsSt.SaveAs(savePath)
        myXLsApp.DisplayAlerts = True
        'エクセルファイルオブジェクトのリリース
        MRComObject(myXLsSt)
        MRComObject(myXLsSts)
        'エクセルファイルを保存せずに閉じる
        myXLsBk.Close(False)
        MRComObject(myXLsBk)
        MRComObject(myXLsBks)
        myXLsApp.Quit()
        '解放を促す
        MRComObject(myXLsApp)
        ' When the For loop finishes, i equals dataNum, so the message reports how many items were
        ' confirmed.
        MsgBox(i & "件を確定しました。")

    End Sub
End Class
