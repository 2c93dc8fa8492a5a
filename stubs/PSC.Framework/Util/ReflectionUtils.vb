' Stand-in for PSC.Framework.Util.ReflectionUtils (the maker's framework, not to be had): reads and
' writes a public property named by a path, "Name" or "Inner.Name".
Imports System.Globalization
Imports System.Reflection

Namespace Util

    Public NotInheritable Class ReflectionUtils

        Private Sub New()
        End Sub

        Public Shared Function GetPropertyValue(ByVal path As String, ByVal obj As Object) As Object
            Dim value As Object = obj
            For Each name As String In path.Split("."c)
                value = GetProperty(value, name).GetValue(value, Nothing)
            Next
            Return value
        End Function

        ''' <summary>A value of another type is converted to the property's type first.</summary>
        Public Shared Sub SetPropertyValue(ByVal path As String, ByVal target As Object, ByVal value As Object)
            Dim names() As String = path.Split("."c)
            Dim owner As Object = target
            For i As Integer = 0 To names.Length - 2
                owner = GetProperty(owner, names(i)).GetValue(owner, Nothing)
            Next
            Dim prop As PropertyInfo = GetProperty(owner, names(names.Length - 1))
            If value IsNot Nothing AndAlso Not prop.PropertyType.IsInstanceOfType(value) Then
                value = Convert.ChangeType(value, prop.PropertyType, CultureInfo.InvariantCulture)
            End If
            prop.SetValue(owner, value, Nothing)
        End Sub

        Private Shared Function GetProperty(ByVal obj As Object, ByVal name As String) As PropertyInfo
            Dim prop As PropertyInfo = obj.GetType().GetProperty(name, BindingFlags.Public Or BindingFlags.Instance)
            If prop Is Nothing Then
                Throw New MissingMemberException(obj.GetType().FullName, name)
            End If
            Return prop
        End Function

    End Class

End Namespace
