' Plain stand-in for Excel, a host program that is not on this machine: only the members that
' gmapmain and WindowsApplication1 call. Each workbook's cells live in ClosedXML, read from the
' real file; SaveAs writes the real file.
Imports System.Runtime.InteropServices
Imports ClosedXML.Excel

<ComVisible(True), ProgId("Excel.Application")>
Public Class Application
    Public ReadOnly Property Workbooks As New Workbooks(Me)
    Public Property Visible As Boolean
    Public Property DisplayAlerts As Boolean = True
    ReadOnly window As New Window

    Public ReadOnly Property Worksheets As Sheets
        Get
            Return Workbooks.Active.Worksheets
        End Get
    End Property

    Public ReadOnly Property ActiveSheet As Object
        Get
            Return Workbooks.Active.ActiveSheet
        End Get
    End Property

    Public ReadOnly Property Windows(Index As Object) As Window
        Get
            Return window
        End Get
    End Property

    Public Sub Quit()
    End Sub
End Class

Public Class Window
    Public Property Visible As Boolean
End Class

Public Class Workbooks
    ReadOnly app As Application
    Friend Active As Workbook

    Friend Sub New(app As Application)
        Me.app = app
    End Sub

    Public Function Open(Filename As String) As Workbook
        Active = New Workbook(app, New XLWorkbook(Filename))
        Return Active
    End Function
End Class

Public Class Workbook
    Public ReadOnly Property Application As Application
    Public ReadOnly Property Worksheets As Sheets
    ReadOnly book As XLWorkbook

    Friend Sub New(app As Application, book As XLWorkbook)
        Application = app
        Worksheets = New Sheets(book)
        Me.book = book
    End Sub

    Public ReadOnly Property Parent As Application
        Get
            Return Application
        End Get
    End Property

    Public ReadOnly Property ActiveSheet As Object
        Get
            Return New Worksheet(If(book.Worksheets.FirstOrDefault(Function(s) s.TabActive), book.Worksheet(1)))
        End Get
    End Property

    Public Sub Close(Optional SaveChanges As Object = Nothing)
        book.Dispose()
    End Sub
End Class

Public Class Sheets
    ReadOnly book As XLWorkbook

    Friend Sub New(book As XLWorkbook)
        Me.book = book
    End Sub

    ' A number is the sheet's position, anything else its name.
    Default Public ReadOnly Property Item(Index As Object) As Object
        Get
            If TypeOf Index Is String Then Return New Worksheet(book.Worksheet(CStr(Index)))
            Return New Worksheet(book.Worksheet(CInt(Index)))
        End Get
    End Property
End Class

Public Class Worksheet
    ReadOnly sheet As IXLWorksheet

    Friend Sub New(sheet As IXLWorksheet)
        Me.sheet = sheet
    End Sub

    Public ReadOnly Property Cells As Range
        Get
            Return New Range(sheet.Cell(1, 1))
        End Get
    End Property

    ' Saves the whole workbook under the new name, as Excel does.
    Public Sub SaveAs(Filename As String)
        sheet.Workbook.SaveAs(Filename)
    End Sub
End Class

Public Class Range
    ReadOnly cell As IXLCell

    Friend Sub New(cell As IXLCell)
        Me.cell = cell
    End Sub

    ' Row and column count from this range's first cell, as numbers or numeric strings.
    Default Public ReadOnly Property Item(RowIndex As Object, ColumnIndex As Object) As Object
        Get
            Return New Range(cell.Worksheet.Cell(cell.Address.RowNumber + CInt(RowIndex) - 1, cell.Address.ColumnNumber + CInt(ColumnIndex) - 1))
        End Get
    End Property

    ' An empty cell gives Nothing, as Excel's Empty; a value is kept as given, text as text.
    Public Property Value As Object
        Get
            If cell.IsEmpty() Then Return Nothing
            Return cell.Value
        End Get
        Set(value As Object)
            cell.SetValue(value)
        End Set
    End Property

    Public ReadOnly Property Font As Font
        Get
            Return New Font(cell)
        End Get
    End Property
End Class

Public Class Font
    ReadOnly cell As IXLCell

    Friend Sub New(cell As IXLCell)
        Me.cell = cell
    End Sub

    ' Excel's colour index n is entry n + 7 of the workbook's indexed palette.
    Public Property ColorIndex As Object
        Get
            Return cell.Style.Font.FontColor.Indexed - 7
        End Get
        Set(value As Object)
            cell.Style.Font.FontColor = XLColor.FromIndex(CInt(value) + 7)
        End Set
    End Property
End Class
