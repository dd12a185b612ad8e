' Stand-in for the run-time's GetObject(PathName), which fails here ("Cannot create ActiveX
' component"): opens the file in a new Excel (stubs/Excel), as GetObject does on Windows, and
' returns the workbook. Compiled into gmapmain and WindowsApplication1.
Module GetObjectStandIn

    Function GetObject(PathName As String) As Object
        Return New Microsoft.Office.Interop.Excel.Application().Workbooks.Open(PathName)
    End Function
End Module
