' Stand-in for PSC.Framework.Attribute.InvokeAttribute (the maker's framework, not to be had):
' marks a method that a script step calls by its identifier.
Namespace Attribute

    <AttributeUsage(AttributeTargets.Method, AllowMultiple:=False)>
    Public Class InvokeAttribute
        Inherits System.Attribute

        Public Sub New(ByVal identifier As String)
            Me.Identifier = identifier
        End Sub

        Public ReadOnly Property Identifier As String

    End Class

End Namespace
