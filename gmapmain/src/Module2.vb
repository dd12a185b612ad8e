''' <summary>
''' Module-wide state shared by the forms: the open workbook, the map's command fields, the row and
''' the browser.
''' </summary>
Module Module2

    '開いているエクセルファイル
    Public myXLs As Object
    '地図から届いたコマンドの項目
    Public mydata() As String
    Public myrow As Integer
    Public WebBrowser1 As WebBrowser

End Module
