' Describes a system model entity that sorts by SystemType, then DeviceType, and compares for
' equality across all six properties. SystemType starts as SystemTypes.None, DeviceType as 0 and
' the strings as empty. The strings may still be set to Nothing, which Equals and GetHashCode
' accept. The = and <> operators route through Equals.
Imports System
Imports System.Xml.Serialization
Imports PSC.Framework

Namespace Entity

    Public Class SystemModel
        Inherits AbstractEntity
        Implements IComparable, IComparable(Of SystemModel)
        Implements IEquatable(Of SystemModel)

#Region " publicプロパティ "

        Public Property SystemType() As SystemTypes = SystemTypes.None

        Public Property DeviceType() As Integer = 0

        Public Property Name() As String = String.Empty

        Public Property ModelName() As String = String.Empty

        Public Property Image() As String = String.Empty

        Public Property Metafile() As String = String.Empty

#End Region

#Region " IComparable(Of SystemModel) "

        Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo

            If (TypeOf obj Is SystemModel) = False Then
                Throw New System.ArgumentException("obj")
            End If

            Return Me.CompareTo(DirectCast(obj, SystemModel))

        End Function

        Public Function CompareTo(ByVal other As SystemModel) As Integer Implements System.IComparable(Of SystemModel).CompareTo
            If other Is Nothing Then
                Throw New System.ArgumentNullException("other")
            End If

            ' SystemType decides first, and only a tie falls through to DeviceType. Two models of
            ' the same SystemType with DeviceType 2 and 5 give a negative result.
            Dim result = Me.SystemType.CompareTo(other.SystemType)
            If result <> 0 Then
                Return result
            End If

            Return Me.DeviceType.CompareTo(other.DeviceType)
        End Function

#End Region

#Region " IEquatable(Of SystemModel) "

        Public Overloads Overrides Function Equals(ByVal obj As Object) As Boolean

            If (TypeOf obj Is SystemModel) = False Then
                Return False
            End If

            Return Me.Equals(DirectCast(obj, SystemModel))

        End Function

        Public Overloads Function Equals(ByVal other As SystemModel) As Boolean Implements System.IEquatable(Of SystemModel).Equals
            If other Is Nothing Then
                Return False
            End If

            ' The shared String.Equals compares the four strings without throwing on Nothing, and
            ' And evaluates every term.
            Return Me.SystemType.Equals(other.SystemType) _
                         And Me.DeviceType.Equals(other.DeviceType) _
                         And String.Equals(Me.Name, other.Name) _
                         And String.Equals(Me.ModelName, other.ModelName) _
                         And String.Equals(Me.Image, other.Image) _
                         And String.Equals(Me.Metafile, other.Metafile)
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' Nothing strings are hashed as empty before being combined.
            Return Me.SystemType.GetHashCode() Xor _
                     Me.DeviceType.GetHashCode() Xor _
                     If(Me.Name, "").GetHashCode() Xor _
                     If(Me.ModelName, "").GetHashCode() Xor _
                     If(Me.Image, "").GetHashCode() And If(Me.Metafile, "").GetHashCode()
        End Function

        Public Overloads Shared Operator =(ByVal x As SystemModel, ByVal y As SystemModel) As Boolean
            ' A Nothing left operand is resolved here: Nothing = Nothing is True and Nothing =
            ' object is False.
            If x Is Nothing Then
                Return y Is Nothing
            End If
            Return x.Equals(y)
        End Operator

        Public Overloads Shared Operator <>(ByVal x As SystemModel, ByVal y As SystemModel) As Boolean
            ' Defined as the negation of =, so the two operators never disagree.
            Return (x = y) = False
        End Operator

#End Region

    End Class

End Namespace
