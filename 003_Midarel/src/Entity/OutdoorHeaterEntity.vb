' Carries one outdoor-heater report row: a group number and six Long values, three In and three
' Out, on top of the key, data type and report type inherited from ReportEntity. It is plain data
' with no validation; ReportFactory creates it for the "outdoorheater" type, and callers fill it
' through the property setters.
Option Strict On

#Region " Imports "

Imports System.Xml.Serialization
Imports PSC.Framework.Common

#End Region

Namespace Entity
Public Class OutdoorHeaterEntity
  Inherits ReportEntity

#Region " Private Fields "

  Private _groupNo As Integer
  ''' <summary>
  ''' Long rather than Integer, the same type ReportEntity.GetValue returns, so a decoded value can
  ''' be assigned without conversion under Option Strict.
  ''' </summary>
  Private _inElectricityHours1 As Long
  Private _inElectricityHours2 As Long
  Private _inElectricityHours3 As Long
  Private _outElectricityHours1 As Long
  Private _outElectricityHours2 As Long
  Private _outElectricityHours3 As Long

#End Region

#Region " Public Constructors "
  ''' <summary>
  ''' コンストラクタ
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub New()
  End Sub

  ''' <summary>
  ''' The base parameterless constructor first sets ReportType to None, then this assignment
  ''' replaces it with the given type through the inherited property.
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

  Public Property InElectricityHours1() As Long
    Get
      Return Me._inElectricityHours1
    End Get
    Set(ByVal value As Long)
      Me._inElectricityHours1 = value
    End Set
  End Property

  Public Property InElectricityHours2() As Long
    Get
      Return Me._inElectricityHours2
    End Get
    Set(ByVal value As Long)
      Me._inElectricityHours2 = value
    End Set
  End Property

  Public Property InElectricityHours3() As Long
    Get
      Return Me._inElectricityHours3
    End Get
    Set(ByVal value As Long)
      Me._inElectricityHours3 = value
    End Set
  End Property

  Public Property OutElectricityHours1() As Long
    Get
      Return Me._outElectricityHours1
    End Get
    Set(ByVal value As Long)
      Me._outElectricityHours1 = value
    End Set
  End Property

  Public Property OutElectricityHours2() As Long
    Get
      Return Me._outElectricityHours2
    End Get
    Set(ByVal value As Long)
      Me._outElectricityHours2 = value
    End Set
  End Property

  Public Property OutElectricityHours3() As Long
    Get
      Return Me._outElectricityHours3
    End Get
    Set(ByVal value As Long)
      Me._outElectricityHours3 = value
    End Set
  End Property

#End Region

End Class
End Namespace
