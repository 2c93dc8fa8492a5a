' Stand-in for PSC.Framework.Attribute.ValueAttribute (the maker's framework, not to be had):
' a value attached to an enum member or type.
Namespace Attribute

    <AttributeUsage(AttributeTargets.All, AllowMultiple:=False)>
    Public Class ValueAttribute
        Inherits System.Attribute

        Private ReadOnly _value As Object

        Public Sub New(ByVal value As Object)
            _value = value
        End Sub

        Public ReadOnly Property Value() As Object
            Get
                Return _value
            End Get
        End Property

    End Class

End Namespace
