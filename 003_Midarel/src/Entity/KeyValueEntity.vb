' Holds a string key and value pair that sorts by key alone but counts as equal only when both key
' and value match. The comparison members let collections sort and binary-search entries by key,
' and Clone returns a separate copy.
Imports System.ComponentModel

Namespace Entity
    ''' <summary>
    ''' Defines the key value pair entity class 
    ''' </summary>
    ''' <remarks></remarks>
    Public Class KeyValueEntity
        Implements ICloneable, IComparable, IComparable(Of KeyValueEntity), IEquatable(Of KeyValueEntity)

#Region " \ Constructors "

        ''' <summary>
        ''' Starts both fields empty rather than Nothing, so CompareTo, Equals and GetHashCode can
        ''' call methods on them.
        ''' </summary>
        Public Sub New()
            Me.New(String.Empty, String.Empty)
        End Sub

        ''' <summary>
        ''' Writes the auto-property backing fields directly; if Nothing is passed, the comparison,
        ''' equality and hashing members will throw when they call methods on it.
        ''' </summary>
        Public Sub New(key As String, value As String)
            Me._Key = key
            Me._Value = value
        End Sub

#End Region

#Region " \ \ Pubic Property "
        ''' <summary>
        ''' Gets or sets the key.
        ''' </summary>
        ''' <value>String</value>
        ''' <returns>String</returns>
        ''' <remarks></remarks>
        <DefaultValue("")>
        Public Property Key As String = String.Empty

        ''' <summary>
        ''' Gets or sets the value.
        ''' </summary>
        ''' <value>String</value>
        ''' <returns>String</returns>
        ''' <remarks></remarks>
        <DefaultValue("")>
        Public Property Value As String = String.Empty
#End Region

#Region " \ Pubic Functions "
        ''' <summary>
        ''' Shadows exposes a strongly typed Clone, while ICloneable.Clone stays reachable through
        ''' the interface.
        ''' </summary>
        Public Shadows Function Clone() As KeyValueEntity
            Return CType(CloneableClone(), KeyValueEntity)
        End Function

        Private Function CloneableClone() As Object Implements ICloneable.Clone
            ' Strings are immutable, so copying the two references gives a fully independent
            ' entry.
            Return New KeyValueEntity(Me._Key, Me._Value)
        End Function

        Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
            If TypeOf obj Is KeyValueEntity = False Then Throw New ArgumentException("obj")
            Return CompareTo(CType(obj, KeyValueEntity))
        End Function

        Public Function CompareTo(other As KeyValueEntity) As Integer _
            Implements IComparable(Of KeyValueEntity).CompareTo
            If other Is Nothing Then Throw New ArgumentNullException("other")
            ' Compares only keys, culture-sensitively; entries with the same key but different
            ' values compare as 0 even though Equals returns False.
            Return Me.Key.CompareTo(other.Key)
        End Function

        Public Overrides Function Equals(obj As Object) As Boolean
            If TypeOf obj Is KeyValueEntity = False Then Return False
            Return Equals(CType(obj, KeyValueEntity))
        End Function

        Public Overloads Function Equals(other As KeyValueEntity) As Boolean _
            Implements IEquatable(Of KeyValueEntity).Equals
            If other Is Nothing Then Return False
            ' Both key and value must match, compared ordinally and case-sensitively.
            Return Me.Key.Equals(other.Key) And _
                   Me.Value.Equals(other.Value)
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' Equal entries hash alike; because of Xor, swapping key and value gives the same
            ' hash.
            Return Me.Key.GetHashCode() Xor _
                   Me.Value.GetHashCode()
        End Function
#End Region

        Public Shared Operator =(x As KeyValueEntity, y As KeyValueEntity) As Boolean
            ' Two Nothing operands are equal; with Nothing only on the right, Equals returns
            ' False.
            If Object.ReferenceEquals(x, Nothing) Then
                Return Object.ReferenceEquals(y, Nothing)
            End If
            Return x.Equals(y)
        End Operator

        Public Shared Operator <>(x As KeyValueEntity, y As KeyValueEntity) As Boolean
            ' Defined as the negation of = so the two operators always agree.
            Return Not (x = y)
        End Operator

    End Class
End Namespace
