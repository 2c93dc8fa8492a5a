Namespace Entity
    ''' <summary>
    ''' A truncate setting of a device, found in its TruncateCollection by Group.
    ''' </summary>
    Public Class TruncateEntity
        Inherits PSC.Framework.AbstractEntity

        Public Property Group As Integer

    End Class
End Namespace
