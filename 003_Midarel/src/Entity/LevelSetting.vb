' Holds a fixed-size array of levels, counts and lists the ones in use, and carries a subtotal
' level number. The constructor fills all five slots and enables only the first three. Every read
' assumes each slot is non-Nothing. Cloning copies each LevelEntity into a new array, so a clone
' can be changed without touching the original's levels.
Imports System.Xml.Serialization

Namespace Entity
    Public Class LevelSetting
        Implements ICloneable

        ''' <summary>
        ''' An upper bound of 4 gives five slots, indices 0 to 4. The Levels setter can replace this
        ''' array with one of any length.
        ''' </summary>
        Private _levels() As LevelEntity = New LevelEntity(4) {}
        Public Property Levels() As LevelEntity()
            Get
                Return _levels
            End Get
            Set(ByVal value As LevelEntity())
                _levels = value
            End Set
        End Property

        Public ReadOnly Property EnableLevel() As Integer
            Get
                Dim count As Integer = 0
                ' With the constructor's defaults this returns 3. A Nothing slot would throw
                ' NullReferenceException here.
                For Each level As LevelEntity In Me.Levels
                    If level.Use Then
                        count = count + 1
                    End If
                Next
                Return count
            End Get
        End Property

        ''' <summary>
        ''' Returns the same LevelEntity objects, not copies, in array order, so changing an item
        ''' through the result changes this setting.
        ''' </summary>
        Public ReadOnly Property EnableLevelCollection() As LevelEntity()
            Get
                Dim levelList As New List(Of LevelEntity)
                For Each level As LevelEntity In Me.Levels
                    If level.Use Then
                        levelList.Add(level)
                    End If
                Next
                Return levelList.ToArray()
            End Get
        End Property

        ''' <summary>
        ''' Starts at 3, the same as the number of levels enabled by default. Nothing checks it
        ''' against Levels.
        ''' </summary>
        Private _subTotalLevel As Integer = 3
        Public Property SubTotalLevel() As Integer
            Get
                Return _subTotalLevel
            End Get
            Set(ByVal value As Integer)
                _subTotalLevel = value
            End Set
        End Property

        ''' <summary>
        ''' Indexes the backing array directly, so an index outside its bounds throws
        ''' IndexOutOfRangeException.
        ''' </summary>
        Default Public Property Items(ByVal index As Integer) As LevelEntity
            Get
                Return _levels(index)
            End Get
            Set(ByVal value As LevelEntity)
                _levels(index) = value
            End Set
        End Property

        Public Sub New()
            For i As Integer = 0 To _levels.Length - 1
                Me._levels(i) = New LevelEntity()
                ' Indices 3 and 4 are switched off, so a new setting has three of its five levels
                ' in use.
                If i >= 3 Then
                    Me._levels(i).Use = False
                End If
            Next
        End Sub

        Public Shadows Function Clone() As LevelSetting
            Return CType(Me.CloneableClone(), LevelSetting)
        End Function

        Protected Shadows Function CloneableClone() As Object

            Dim copy As New LevelSetting
            With copy
                ' Sized from the source array, so a replaced array of another length is copied at
                ' that length rather than the default five.
                Dim newLevels(Me._levels.Length - 1) As LevelEntity
                For i As Integer = 0 To Me._levels.Length - 1
                    newLevels(i) = Me._levels(i).Clone()
                Next
                .Levels = newLevels
                .SubTotalLevel = Me._subTotalLevel
            End With
            Return copy

        End Function

        Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
            Return Me.CloneableClone()
        End Function
    End Class

End Namespace
