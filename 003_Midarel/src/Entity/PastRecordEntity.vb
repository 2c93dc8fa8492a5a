' Carries one past-record report row with a group number, a temperature and an operation mode, all
' Integer, on top of the fields inherited from ReportEntity; ReportFactory creates it for the
' "pastrecord" type.
Option Strict On

#Region " Imports "

Imports System.Xml.Serialization
Imports PSC.Framework.Common

#End Region

Namespace Entity
Public Class PastRecordEntity
  Inherits ReportEntity

#Region " Private Fields "

  Private _groupNo As Integer
  Private _temperature As Integer
  Private _operationMode As Integer

#End Region

#Region " Public Constructors "
  ''' <summary>
  ''' コンストラクタ
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub New()
  End Sub

  ''' <summary>
  ''' Runs after the base constructor has set ReportType to None and overwrites it with the given
  ''' type.
  ''' </summary>
  Public Sub New(ByVal reportType As ReportType)
    Me.ReportType = reportType
  End Sub

#End Region

#Region " Public Properties "

  Public Property GroupNo() As Integer
    Get
      Return Me._groupNo
    End Get
    Set(ByVal value As Integer)
      Me._groupNo = value
    End Set
  End Property

  Public Property Temperature() As Integer
    Get
      Return Me._temperature
    End Get
    Set(ByVal value As Integer)
      Me._temperature = value
    End Set
  End Property

  Public Property OperationMode() As Integer
    Get
      Return Me._operationMode
    End Get
    Set(ByVal value As Integer)
      Me._operationMode = value
    End Set
  End Property

#End Region

End Class
End Namespace
