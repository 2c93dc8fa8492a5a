' Maps a type name to a new ReportEntity subclass carrying the given ReportType.
Option Strict On

Imports System
Imports PSC.Framework.Common

Namespace Entity
''' <summary>
''' データモデルを作成するクラス
''' </summary>
''' <remarks></remarks>
Public Class ReportFactory

  Public Function CreateReport(ByVal type As String, ByVal reportType As ReportType) As ReportEntity
    Dim report As ReportEntity = Nothing
    ' Matching is case-insensitive because the name is lowered first; an unrecognised name returns
    ' Nothing, and a Nothing name throws before any match.
    Select Case type.ToLower
      Case "lastpulse"
        report = New LastPulseEntity(reportType)
      Case "meaterreader"
        ' Uses an object initializer, so ReportType is set after the parameterless constructor
        ' runs.
        report = New MeaterReaderEntity With {.ReportType = reportType}
      Case "operation"
        report = New OperationEntity(reportType)
      Case "outdoorheater"
        report = New OutdoorHeaterEntity(reportType)
      Case "pastrecord"
        report = New PastRecordEntity(reportType)
      Case "powermeter"
        report = New PowerMeterEntity(reportType)
    End Select
    Return report
  End Function

End Class
End Namespace
