' Represents a single level: a Use flag and a name, both serialized as XML attributes. A new level
' is in use and unnamed unless the two-argument constructor says otherwise. Clone returns a new
' instance holding the same two values.
Imports System.Xml.Serialization

Namespace Entity
    Public Class LevelEntity
        Implements ICloneable

        Private _use As Boolean = True
        <XmlAttribute()> _
        Public Property Use() As Boolean
            Get
                Return _use
            End Get
            Set(ByVal value As Boolean)
                _use = value
            End Set
        End Property

        Private _name As String = String.Empty
        <XmlAttribute()> _
        Public Property Name() As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = value
            End Set
        End Property

        Public Sub New()
            Me.New(True, String.Empty)
        End Sub

        Public Sub New(ByVal use As Boolean, ByVal name As String)
            _use = use
            _name = name
        End Sub

        Public Shadows Function Clone() As LevelEntity
            Return CType(Me.CloneableClone(), LevelEntity)
        End Function

        ''' <summary>
        ''' Explicit ICloneable implementation kept Private. Outside code reaches it only through an
        ''' ICloneable reference and otherwise sees the typed Clone.
        ''' </summary>
        Private Function CloneableClone() As Object Implements System.ICloneable.Clone
            Return New LevelEntity(_use, _name)
        End Function
    End Class
End Namespace
