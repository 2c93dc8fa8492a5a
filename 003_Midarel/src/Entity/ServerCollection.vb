' Typed collection of ServerEntity items whose Clone builds a new collection holding each item's
' own Clone.
Option Strict On

Imports System
Imports PSC.Framework.Common

Namespace Entity
''' <summary>
''' サーバエンティティの集合体クラス
''' </summary>
''' <remarks></remarks>
Public Class ServerCollection
  Inherits PSC.Framework.Collections.GenericCollection(Of ServerEntity)
  Implements ICloneable

#Region " Public Constructors "
  ''' <summary>
  ''' コンストラクタ
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub New()
  End Sub

#End Region

#Region " Public Methods "

  ''' <summary>
  ''' 複数作成(Deep Copy)
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function Clone() As ServerCollection
    ' This typed Clone and the ICloneable.Clone implementation both go through CloneableClone, so
    ' the two produce the same copy.
    Return CType(CloneableClone(), ServerCollection)
  End Function

  Protected Function CloneableClone() As Object
    Dim entity As New ServerCollection
    For Each item As ServerEntity In Me
      ' Items are added in source order, each as the result of ServerEntity.Clone.
      entity.Add(item.Clone)
    Next
    Return entity
  End Function

  Private Function Clone1() As Object Implements ICloneable.Clone
    Return Me.CloneableClone
  End Function

#End Region

End Class
End Namespace
