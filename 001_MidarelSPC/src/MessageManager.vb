''' <summary>
''' Shows the user messages by their number. The text of a number is the ValueAttribute of its
''' MessageID member where it has one, else the member's name.
''' </summary>
Public Class MessageManager

    Private ReadOnly _owner As IWin32Window

    Public Sub New(ByVal owner As IWin32Window)
        _owner = owner
    End Sub

    Public Function GetMessage(ByVal id As Integer) As String
        Dim name As String = [Enum].GetName(GetType(MessageID), id)
        Dim attribute As PSC.Framework.Attribute.ValueAttribute = DirectCast(System.Attribute.GetCustomAttribute( _
            GetType(MessageID).GetField(name), GetType(PSC.Framework.Attribute.ValueAttribute)), PSC.Framework.Attribute.ValueAttribute)
        If attribute Is Nothing OrElse attribute.Value Is Nothing Then
            Return name
        End If
        Return attribute.Value.ToString()
    End Function

    Public Function Show(ByVal id As Integer, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon) As DialogResult
        Return MessageBox.Show(_owner, GetMessage(id), Application.ProductName, buttons, icon)
    End Function

End Class
