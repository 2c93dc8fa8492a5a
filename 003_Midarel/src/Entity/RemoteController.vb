' Describes a remote controller entry for XML serialization: number, name, a wireless flag and two
' lists of file names. Entries sort by No. Equals compares every property and walks both lists in
' order. The lists are created once per instance and exposed without setters, so callers and
' deserialization add to them in place.
Imports System
Imports System.Collections.Generic

Namespace Entity

    Public Class RemoteController
        Implements IComparable, IComparable(Of RemoteController)
        Implements IEquatable(Of RemoteController)

#Region " privateフィールド "

        ''' <summary>
        ''' Backing list for Images, created with the object and not reassigned anywhere in this
        ''' class.
        ''' </summary>
        Private _images As New List(Of String)

        Private _metafiles As New List(Of String)

#End Region

#Region " publicフィールド "

        <Xml.Serialization.XmlAttribute()> Public Property No() As Integer

        ''' <summary>
        ''' Has no initializer, so Name is Nothing until set; Equals and GetHashCode both accept
        ''' that.
        ''' </summary>
        Public Property Name() As String

        Public Property Wireless() As Boolean = False

        ''' <summary>
        ''' Each string in the list serializes as an element named Image.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItem("Image", GetType(String))> Public ReadOnly Property Images() As List(Of String)
            Get
                Return _images
            End Get
        End Property

        <System.Xml.Serialization.XmlArrayItem("Image", GetType(String))> Public ReadOnly Property Metafiles() As List(Of String)
            Get
                Return _metafiles
            End Get
        End Property

#End Region

#Region " IComparable(Of RemoteController) "

        Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo

            If (TypeOf obj Is RemoteController) = False Then
                Throw New System.ArgumentException("obj")
            End If

            Return Me.CompareTo(DirectCast(obj, RemoteController))

        End Function

        Public Function CompareTo(ByVal other As RemoteController) As Integer Implements System.IComparable(Of RemoteController).CompareTo
            If other Is Nothing Then
                Throw New System.ArgumentNullException("other")
            End If

            ' The difference of No gives the order: 2 against 9 returns -7, so 2 sorts first.
            Return Me.No - other.No

        End Function

#End Region

#Region " IEquatable(Of RemoteController) "

        Public Overloads Overrides Function Equals(ByVal obj As Object) As Boolean

            If (TypeOf obj Is RemoteController) = False Then
                Return False
            End If

            Return Me.Equals(DirectCast(obj, RemoteController))

        End Function

        Public Overloads Function Equals(ByVal other As RemoteController) As Boolean Implements System.IEquatable(Of RemoteController).Equals
            If other Is Nothing Then
                Return False
            End If

            ' Images and Metafiles must match element by element in the same order, and string
            ' elements compare by ordinal value.
            Return Me.No.Equals(other.No) _
                         And String.Equals(Me.Name, other.Name) _
                         And Me.Wireless.Equals(other.Wireless) _
                         And Me.Images.SequenceEqual(other.Images) _
                         And Me.Metafiles.SequenceEqual(other.Metafiles)
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' The lists add only their Counts, which equal lists share, so equal controllers hash
            ' alike.
            Return Me.No.GetHashCode() Xor _
                     If(Me.Name, "").GetHashCode() Xor _
                     Me.Wireless.GetHashCode() Xor _
                     Me.Images.Count.GetHashCode() Xor _
                     Me.Metafiles.Count.GetHashCode()
        End Function

        Public Overloads Shared Operator =(ByVal x As RemoteController, ByVal y As RemoteController) As Boolean
            ' Nothing on the left is handled here, since Equals cannot be called on it; Nothing =
            ' Nothing is True.
            If x Is Nothing Then
                Return y Is Nothing
            End If
            Return x.Equals(y)
        End Operator

        Public Overloads Shared Operator <>(ByVal x As RemoteController, ByVal y As RemoteController) As Boolean
            Return (x = y) = False
        End Operator

#End Region

    End Class

End Namespace
