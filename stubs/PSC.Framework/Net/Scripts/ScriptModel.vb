' Stand-ins for the script model of PSC.Framework.Net.Scripts (the maker's framework, not to be
' had): a script is a list of actions, each run by one service against a device; XmlSerializer
' reads and writes them.
Imports System.Xml.Serialization

Namespace Net.Scripts

    ''' <summary>The service that runs an action.</summary>
    Public Enum Service
        Ping
        Ftp
        Telnet
        Common
        UserProcess
    End Enum

    ''' <summary>One step of a script.</summary>
    Public Class ActionEntity

        Public Property Service As Service
        Public Property Request As String
        Public Property Response As String
        Public Property Progress As String
        Public Property Identifier As String
        Public Property Retry As Integer
        Public Property IgnoreException As Boolean

        ''' <summary>A copy whose later changes leave this action as it is.</summary>
        Public Function Clone() As ActionEntity
            Return DirectCast(Me.MemberwiseClone(), ActionEntity)
        End Function

    End Class

    Public Class ActionCollection
        Inherits Collections.GenericCollection(Of ActionEntity)
    End Class

    ''' <summary>The actions of one operation.</summary>
    Public Class ScriptEntity

        <XmlArrayItem(GetType(ActionEntity))>
        Public Property ActionCollection As New ActionCollection

    End Class

    ''' <summary>The scripts of a device, one for each operation number.</summary>
    Public Class ScriptCollection
        Inherits Collections.GenericCollection(Of ScriptEntity)
    End Class

    ''' <summary>An action of a script failed.</summary>
    Public Class ScriptException
        Inherits Exception

        Public Sub New(ByVal action As ActionEntity)
            MyBase.New(String.Format("The {0} action ""{1}"" failed.", action.Service, action.Request))
            Me.Action = action
        End Sub

        Public ReadOnly Property Action As ActionEntity

    End Class

    Public Class ActionExecutionEventArgs
        Inherits EventArgs

        Public Sub New(ByVal device As INetDevice, ByVal action As ActionEntity)
            Me.New(device, action, Nothing)
        End Sub

        Public Sub New(ByVal device As INetDevice, ByVal action As ActionEntity, ByVal exception As Exception)
            Me.Device = device
            Me.Action = action
            Me.Exception = exception
        End Sub

        Public ReadOnly Property Device As INetDevice
        Public ReadOnly Property Action As ActionEntity
        ''' <summary>Nothing when the action went well.</summary>
        Public ReadOnly Property Exception As Exception

    End Class

    Public Delegate Sub ActionExecutionEventHandler(ByVal sender As Object, ByVal e As ActionExecutionEventArgs)

    Public Class StatusChangedEventArgs
        Inherits EventArgs

        Public Sub New(ByVal eventType As Integer, ByVal device As INetDevice, ByVal exception As Exception)
            Me.EventType = eventType
            Me.Device = device
            Me.Exception = exception
        End Sub

        Public ReadOnly Property EventType As Integer
        Public ReadOnly Property Device As INetDevice
        Public ReadOnly Property Exception As Exception

    End Class

    Public Delegate Sub StatusChangedEventHandler(ByVal sender As Object, ByVal e As StatusChangedEventArgs)

End Namespace
