' Writes hourly dry-bulb temperature records of several cities to an Excel workbook and reads one
' city's records back. Each operation is offered as an asynchronous Begin/End pair. BeginExport
' and BeginImport wrap the private worker in a delegate and start it with BeginInvoke, which runs
' it on a thread-pool thread. The caller must later pass the returned IAsyncResult to the matching
' End method, whose EndInvoke waits for completion and rethrows any exception the worker raised.
' Export writes the same four-column header that Import checks, so a file written by Export can be
' read back.
Imports System.Runtime.Remoting.Messaging
Imports Infragistics.Excel
Imports Midarel.SPC.Entity

Namespace Controller
Public Class TemperatureController
    Inherits AbstractController

    Private Delegate Sub ExportDelegate(fileName As String, items As Dictionary(Of String, CityInformationEntity))
    Public Function BeginExport(fileName As String, items As Dictionary(Of String, CityInformationEntity)) As IAsyncResult
        Dim d = New ExportDelegate(AddressOf Export)
        Return d.BeginInvoke(fileName, items, AddressOf OnExportCompleted, Nothing)
    End Function
    Private Sub OnExportCompleted(ar As IAsyncResult)
    End Sub
    Public Sub EndExport(ar As IAsyncResult)
        ' Only an IAsyncResult returned by BeginExport works here, because the cast recovers the
        ' ExportDelegate that started the call; EndInvoke is meant to be called once per
        ' BeginExport.
        Dim d = CType(CType(ar, AsyncResult).AsyncDelegate, ExportDelegate)
        d.EndInvoke(ar)
    End Sub
    Private Sub Export(fileName As String, items As Dictionary(Of String, CityInformationEntity))
        Dim workBook As New Workbook
        Dim total = 0
        For Each kvp In items
            total += kvp.Value.Records.Count
        Next
        Dim pCity = 0
        For Each kvp In items
            ' Each dictionary key becomes a sheet name. Row 0 holds the header, and record i goes
            ' to row i + 1, so the first record lands on row 1.
            Dim workSheet = workBook.Worksheets.Add(kvp.Key)
            workSheet.Rows(0).Cells(0).Value = "Month"
            workSheet.Rows(0).Cells(1).Value = "Day"
            workSheet.Rows(0).Cells(2).Value = "Hour"
            workSheet.Rows(0).Cells(3).Value = "DBT (C)"
            For index = 0 To kvp.Value.Records.Count - 1
                workSheet.Rows(index + 1).Cells(0).Value = kvp.Value.Records(index).Month
                workSheet.Rows(index + 1).Cells(1).Value = kvp.Value.Records(index).Day
                workSheet.Rows(index + 1).Cells(2).Value = kvp.Value.Records(index).Hour
                workSheet.Rows(index + 1).Cells(3).Value = kvp.Value.Records(index).Value
                pCity += 1
            Next
        Next
        workBook.Save(fileName)
    End Sub

    Private Delegate Sub ImportDelegate(fileName As String, items As CityInformationEntity)
    Public Function BeginImport(fileName As String, items As CityInformationEntity) As IAsyncResult
        Dim d = New ImportDelegate(AddressOf Import)
        Return d.BeginInvoke(fileName, items, AddressOf OnImportCompleted, Nothing)
    End Function
    Private Sub OnImportCompleted(ar As IAsyncResult)
    End Sub
    Public Sub EndImport(ar As IAsyncResult)
        Dim d = CType(CType(ar, AsyncResult).AsyncDelegate, ImportDelegate)
        d.EndInvoke(ar)
    End Sub
    Private Sub Import(fileName As String, items As CityInformationEntity)
        ' Only the first worksheet is read, so importing a multi-city export loads just the city
        ' on the first sheet.
        Dim workBook = Infragistics.Excel.Workbook.Load(fileName)
        If workBook.Worksheets.Count = 0 Then
            Throw New ApplicationException
        End If
        Dim workSheet = workBook.Worksheets(0)
        If CStr(workSheet.Rows(0).Cells(0).Value) <> "Month" OrElse _
            CStr(workSheet.Rows(0).Cells(1).Value) <> "Day" OrElse _
            CStr(workSheet.Rows(0).Cells(2).Value) <> "Hour" OrElse _
            CStr(workSheet.Rows(0).Cells(3).Value) <> "DBT (C)" Then
            Throw New ApplicationException
        End If
        Dim total = 8760
        Dim progress = 0
        ' 8760 rows is 365 days × 24 hours. Anything past row 8760 is ignored; an empty cell before
        ' it is rejected like a wrong header.
        For index = 1 To total
            For column = 0 To 3
                ' A missing cell throws before its row is added, but rows already read stay in
                ' items.Records. Records are appended to whatever the list already held, not
                ' replacing it.
                If workSheet.Rows(index).Cells(column).Value Is Nothing Then Throw New ApplicationException
            Next
            ' CInt and CDbl throw InvalidCastException when a cell holds text that is not numeric.
            items.Records.Add(New RecordEntity( _
                              CInt(workSheet.Rows(index).Cells(0).Value), _
                              CInt(workSheet.Rows(index).Cells(1).Value), _
                              CInt(workSheet.Rows(index).Cells(2).Value), _
                              CDbl(workSheet.Rows(index).Cells(3).Value)))
            progress += 1
        Next
    End Sub
End Class
End Namespace
