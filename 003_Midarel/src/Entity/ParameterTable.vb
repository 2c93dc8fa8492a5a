' Holds a numbered parameter row with X1, X2 and an integer array. Rows can be sorted by No and
' cloned with their own copy of the array.
Imports System
Imports System.Xml.Serialization

Namespace Entity

    Public Class ParameterTable
        Implements IComparable, ICloneable

#Region " publicフィールド "

        <XmlAttribute()> Public Property No As Integer = 0

        Public Property X1 As Integer = 0

        Public Property X2 As Integer = 0

        Public Property Epc As Integer() = New Integer() {}

#End Region

#Region " Clone "

        Public Function Clone() As ParameterTable
            Return DirectCast(Me.CloneableClone, ParameterTable)
        End Function

        Private Function CloneableClone() As Object Implements System.ICloneable.Clone

            Dim clone = New ParameterTable()

            With clone
                ' _no, _x1, _x2 and _epc are the auto-property backing fields, so these reads
                ' bypass the property getters.
                .No = Me._no
                .X1 = Me._x1
                .X2 = Me._x2

                Dim ep = New List(Of Integer)()
                ' A Nothing Epc gives an upper bound of -1, so the loop is skipped and the clone
                ' gets an empty array. Otherwise every value is copied into a new array.
                For index As Integer = 0 To If(Me._epc Is Nothing, 0, Me._epc.Length) - 1
                    ep.Add(Me._epc(index))
                Next
                .Epc = ep.ToArray()
            End With

            Return clone
        End Function

#End Region

#Region " IComparable "
        Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
            ' The difference of No sets the order: 7 against 4 gives 3, so 4 sorts first.
            Return Me.No - (DirectCast(obj, ParameterTable)).No
        End Function
#End Region

    End Class

End Namespace
