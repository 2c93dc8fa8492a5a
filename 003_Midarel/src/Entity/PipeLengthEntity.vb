' Holds one pipe length as a pair of values, the actual length and the equivalent length, both
' Doubles that default to 0. OutdoorSetting keeps these in fixed slots for its T-shape and outdoor
' pipe runs and clones them when it is cloned.
Namespace Entity

    ''' <summary>
    ''' 配管長データのエンティティ単体を表します。
    ''' </summary>
    ''' <remarks></remarks>
    Public Class PipeLengthEntity
        Inherits PSC.Framework.AbstractEntity

#Region " INTERNAL VARIABLES "

        Private _actual As Double
        Private _equivalent As Double

#End Region

#Region " PROPERTIES "

        Public Property Actual() As Double
            Get
                Return _actual
            End Get
            Set(ByVal value As Double)
                _actual = value
            End Set
        End Property

        Public Property Equivalent() As Double
            Get
                Return _equivalent
            End Get
            Set(ByVal value As Double)
                _equivalent = value
            End Set
        End Property

#End Region

#Region " CONSTRUCTORS "

        Public Sub New()
            Me.New(0, 0)
        End Sub

        Public Sub New(ByVal actual As Double, ByVal equivalent As Double)
            Me._actual = actual
            Me._equivalent = equivalent
        End Sub

#End Region

#Region " METHODS "

        ''' <summary>
        ''' Casts the result of the base class's ShallowClone back to this type.
        ''' </summary>
        Public Function Clone() As Entity.PipeLengthEntity
            Return DirectCast(Me.ShallowClone, Entity.PipeLengthEntity)
        End Function

        Public Overrides Function ToString() As String
            ' Formats both values with the current culture; for example, Actual 12.5 and
            ' Equivalent 15 give "12.5 / 15" where a period is the decimal mark.
            Return String.Format("{0} / {1}", Me._actual, Me._equivalent)
        End Function

#End Region

    End Class

End Namespace
