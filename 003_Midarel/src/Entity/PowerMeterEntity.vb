' Carries one power-meter report row: a number and a Long pulse value beside the inherited
' ReportEntity fields; ReportFactory creates it for the "powermeter" type.
Option Strict On

#Region " Imports "

Imports System.Xml.Serialization
Imports PSC.Framework.Common

#End Region

Namespace Entity
Public Class PowerMeterEntity
  Inherits ReportEntity

#Region " Private Fields "

  Private _no As Integer
  ''' <summary>
  ''' Long, the same type ReportEntity.GetValue returns, so a decoded value can be assigned without
  ''' conversion under Option Strict.
  ''' </summary>
  Private _pulse As Long

#End Region

#Region " Public Constructors "
  ''' <summary>
  ''' コンストラクタ
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub New()
  End Sub

  Public Sub New(ByVal reportType As ReportType)
    Me.ReportType = reportType
  End Sub

#End Region

#Region " Public Properties "

  Public Property No() As Integer
    Get
      Return Me._no
    End Get
    Set(ByVal value As Integer)
      Me._no = value
    End Set
  End Property

  Public Property Pulse() As Long
    Get
      Return Me._pulse
    End Get
    Set(ByVal value As Long)
      Me._pulse = value
    End Set
  End Property

#End Region

End Class
End Namespace
