' Base for report rows, holding a key, an Integer data type and a ReportType. Two helpers read and
' write an unsigned integer of count bytes in a byte buffer, in either byte order.
Option Strict On

Imports System
Imports PSC.Framework.Common

Namespace Entity
''' <summary>
''' 帳票データ
''' </summary>
''' <remarks></remarks>
Public Class ReportEntity

#Region " Private Fields "

  Private _key As String
  Private _dataType As Integer
  Private _reportType As ReportType

#End Region

#Region " Public Constructors "

  ''' <summary>
  ''' Chains to the typed constructor, so an entity built without arguments has ReportType None.
  ''' </summary>
  Public Sub New()
    Me.New(Midarel.ReportType.None)
  End Sub

  Public Sub New(ByVal reportType As ReportType)
    Me._reportType = reportType
  End Sub

#End Region

#Region " Public Properties "

  Public Property Key() As String
    Get
      Return Me._key
    End Get
    Set(ByVal value As String)
      Me._key = value
    End Set
  End Property

  Public Property DataType() As Integer
    Get
      Return Me._dataType
    End Get
    Set(ByVal value As Integer)
      Me._dataType = value
    End Set
  End Property

  Public Property ReportType() As ReportType
    Get
      Return Me._reportType
    End Get
    Set(ByVal value As ReportType)
      Me._reportType = value
    End Set
  End Property

#End Region

#Region " Public Methods "

  Public Function GetValue(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer, ByVal order As ByteOrders) As Long
    Dim result As Long = 0&
    ' Motorola order walks the bytes first to last, most significant first, and any other order
    ' walks last to first. For bytes 12 34 hex with count 2, Motorola gives 4660 and the other
    ' order gives 13330; count 0 gives 0.
    Dim iStart As Integer = CInt(IIf(order = Midarel.ByteOrders.Motorola, 0, count - 1))
    Dim iFinish As Integer = CInt(IIf(order = Midarel.ByteOrders.Motorola, count - 1, 0))
    Dim iStep As Integer = CInt(IIf(order = Midarel.ByteOrders.Motorola, 1, -1))
    For i As Integer = iStart To iFinish Step iStep
      ' Bytes are unsigned, so no sign extension happens; more than 8 bytes, or 8 bytes with a top
      ' byte of 80 hex or above, overflows Long.
      result = result * 256L + buffer(i + offset)
    Next
    Return result
  End Function

  Public Sub SetValue(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer, ByVal order As ByteOrders, ByVal value As Long)
    Dim iStart As Integer = CInt(IIf(order = Midarel.ByteOrders.Motorola, count - 1, 0))
    Dim iFinish As Integer = CInt(IIf(order = Midarel.ByteOrders.Motorola, 0, count - 1))
    Dim iStep As Integer = CInt(IIf(order = Midarel.ByteOrders.Motorola, -1, 1))
    For i As Integer = iStart To iFinish Step iStep
      ' The low byte is written first, to the last slot in Motorola order and to the first slot
      ' otherwise, so 4660 in 2 Motorola bytes becomes 12 34 hex; bits above count bytes are
      ' dropped.
      buffer(i + offset) = Convert.ToByte(value And &HFFL)
      value >>= 8
    Next
  End Sub

#End Region

End Class
End Namespace
