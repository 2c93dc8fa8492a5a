' ScriptException subtype that only forwards an ActionEntity to its base constructor.
Imports PSC.Framework.Net
Imports PSC.Framework.Net.Scripts

Namespace Net.Scripts

Public Class ActionCancelException
  Inherits ScriptException

  Public Sub New(ByVal action As ActionEntity)
    MyBase.New(action)
  End Sub

End Class

End Namespace
