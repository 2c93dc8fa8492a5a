' Cancelable event data pairing an INetDevice with an ActionEntity. Both values are read-only
' after construction, and the initial Cancel state is the constructor's flag.
Imports System.ComponentModel
Imports PSC.Framework.Net
Imports PSC.Framework.Net.Scripts

Namespace Net.Scripts

Public Class ActionCancelEventArgs
  Inherits CancelEventArgs

  Private _device As INetDevice
  Private _action As ActionEntity

  Public ReadOnly Property Device() As INetDevice
    Get
      Return _device
    End Get
  End Property

  Public ReadOnly Property Action() As ActionEntity
    Get
      Return _action
    End Get
  End Property

  Public Sub New(ByVal device As INetDevice, ByVal action As ActionEntity, ByVal cancel As Boolean)
    ' The cancel argument sets the base Cancel property.
    MyBase.New(cancel)
    _device = device
    _action = action
  End Sub

End Class

End Namespace
