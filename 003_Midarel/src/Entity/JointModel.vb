' Holds one joint model record for XML serialization, ordered by No and compared by value over all
' nine properties. No and UnitType are written as attributes and the rest as elements. Sorting
' looks only at No, while Equals, GetHashCode and the = and <> operators all use the full field
' set. Two records with the same No therefore sort together yet can still be unequal.
Imports System
Imports System.ComponentModel
Imports System.Xml.Serialization


Namespace Entity

    Public Class JointModel
        Implements IComparable, IComparable(Of JointModel)
        Implements IEquatable(Of JointModel)

#Region " publicフィールド "

        <XmlAttribute()> Public Property No() As Integer

        <XmlAttribute()> Public Property UnitType() As Integer

        Public Property Name() As String = String.Empty

        Public Property Branch() As Integer

        Public Property Pipe() As Integer

        Public Property MinHorsePower() As Double

        Public Property MaxHorsePower() As Double

        ''' <summary>
        ''' With DefaultValue(""), XmlSerializer omits this element when it is empty. On read, a
        ''' missing element leaves the initializer's empty string in place.
        ''' </summary>
        <DefaultValue("")> Public Property Image() As String = String.Empty

        <DefaultValue("")> Public Property Metafile() As String = String.Empty

#End Region

#Region " IComparable(Of JointModel) "

        ''' <summary>
        ''' Anything that is not a JointModel, Nothing included, throws ArgumentException before the
        ''' typed overload is reached.
        ''' </summary>
        Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo

            If (TypeOf obj Is JointModel) = False Then
                Throw New System.ArgumentException("obj")
            End If

            Return Me.CompareTo(DirectCast(obj, JointModel))

        End Function

        Public Function CompareTo(ByVal other As JointModel) As Integer Implements IComparable(Of JointModel).CompareTo
            If other Is Nothing Then
                Throw New System.ArgumentNullException("other")
            End If

            ' The sign of the difference gives the order: No 3 against No 5 returns -2, so 3 sorts
            ' first, and equal numbers return 0.
            Return Me.No - other.No

        End Function

#End Region

#Region " IEquatable(Of JointModel) "

        Public Overloads Overrides Function Equals(ByVal obj As Object) As Boolean

            If (TypeOf obj Is JointModel) = False Then
                Return False
            End If

            Return Me.Equals(DirectCast(obj, JointModel))

        End Function

        Public Overloads Function Equals(ByVal other As JointModel) As Boolean Implements IEquatable(Of JointModel).Equals
            If other Is Nothing Then
                Return False
            End If

            ' And, not AndAlso, so every comparison runs. The shared String.Equals lets a Nothing
            ' Name, Image or Metafile compare without throwing, and Nothing matches only Nothing.
            Return Me.No.Equals(other.No) _
                         And Me.UnitType.Equals(other.UnitType) _
                         And String.Equals(Me.Name, other.Name) _
                         And Me.Branch.Equals(other.Branch) _
                         And Me.Pipe.Equals(other.Pipe) _
                         And Me.MinHorsePower.Equals(other.MinHorsePower) _
                         And Me.MaxHorsePower.Equals(other.MaxHorsePower) _
                         And String.Equals(Me.Image, other.Image) _
                         And String.Equals(Me.Metafile, other.Metafile)

        End Function

        Public Overrides Function GetHashCode() As Integer
            ' Xor over the same nine fields Equals checks, with Nothing strings read as empty, so
            ' equal records hash alike.
            Return Me.No.GetHashCode() Xor _
                     Me.UnitType.GetHashCode() Xor _
                     If(Me.Name, "").GetHashCode() Xor _
                     Me.Branch.GetHashCode() Xor _
                     Me.Pipe.GetHashCode() Xor _
                     Me.MinHorsePower.GetHashCode() Xor _
                     Me.MaxHorsePower.GetHashCode() Xor _
                     If(Me.Image, "").GetHashCode() Xor _
                     If(Me.Metafile, "").GetHashCode()
        End Function

        Public Overloads Shared Operator =(ByVal x As JointModel, ByVal y As JointModel) As Boolean
            ' A Nothing left side is handled here, since calling Equals on it would fail; Nothing
            ' = Nothing is True.
            If x Is Nothing Then
                Return y Is Nothing
            End If
            Return x.Equals(y)
        End Operator

        Public Overloads Shared Operator <>(ByVal x As JointModel, ByVal y As JointModel) As Boolean
            Return (x = y) = False
        End Operator

#End Region

    End Class

End Namespace
