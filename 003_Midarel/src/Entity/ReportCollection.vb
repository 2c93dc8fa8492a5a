' Groups report rows with the period they cover, holding a start date and a final date as six
' separate Integer parts, plus a List of ReportEntity. The list can hold any mix of ReportEntity
' subclasses, such as those ReportFactory creates. No member checks the date parts against each
' other or against calendar ranges.
Option Strict On

Imports System.Collections.Generic
Imports PSC.Framework.Common

Namespace Entity
''' <summary>
''' 帳票情報クラス
''' </summary>
''' <remarks></remarks>
Public Class ReportCollection

#Region " Public Fields "

  ''' <summary>
  ''' All six date parts start at 0, which is not a valid month or day; passing them unset to the
  ''' Date constructor would throw ArgumentOutOfRangeException.
  ''' </summary>
  Private _startYear As Integer = 0
  Private _startMonth As Integer = 0
  Private _startDay As Integer = 0
  Private _finalYear As Integer = 0
  Private _finalMonth As Integer = 0
  Private _finalDay As Integer = 0
  ''' <summary>
  ''' Created with the object and exposed only through a read-only property, so callers add and
  ''' remove rows on this one list rather than replacing it.
  ''' </summary>
  Private _items As New List(Of ReportEntity)

#End Region

#Region " Public Properties "

  ''' <summary>
  ''' 開始年を取得または設定
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property StartYear() As Integer
    Get
      Return Me._startYear
    End Get
    Set(ByVal value As Integer)
      Me._startYear = value
    End Set
  End Property

  ''' <summary>
  ''' 開始月を取得または設定
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property StartMonth() As Integer
    Get
      Return Me._startMonth
    End Get
    Set(ByVal value As Integer)
      Me._startMonth = value
    End Set
  End Property

  ''' <summary>
  ''' 開始日を取得または設定
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property StartDay() As Integer
    Get
      Return Me._startDay
    End Get
    Set(ByVal value As Integer)
      Me._startDay = value
    End Set
  End Property

  ''' <summary>
  ''' 終了年を取得または設定
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property FinalYear() As Integer
    Get
      Return Me._finalYear
    End Get
    Set(ByVal value As Integer)
      Me._finalYear = value
    End Set
  End Property

  ''' <summary>
  ''' 終了月を取得または設定
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property FinalMonth() As Integer
    Get
      Return Me._finalMonth
    End Get
    Set(ByVal value As Integer)
      Me._finalMonth = value
    End Set
  End Property

  ''' <summary>
  ''' 終了日を取得または設定
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property FinalDay() As Integer
    Get
      Return Me._finalDay
    End Get
    Set(ByVal value As Integer)
      Me._finalDay = value
    End Set
  End Property

  ''' <summary>
  ''' データの集まりを取得
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public ReadOnly Property Items() As List(Of ReportEntity)
    Get
      ' Returns the live list, not a copy, so changes made through it are seen by every holder of
      ' this collection.
      Return Me._items
    End Get
  End Property

#End Region

End Class
End Namespace
