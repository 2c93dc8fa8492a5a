''' <summary>
''' Function kinds: None is 0, then Pulse, ControllerIO, DigitalIO and IOKit as 1 to 4.
''' </summary>
Public Enum IFFunctions
  None
  Pulse
  ControllerIO
  DigitalIO
  IOKit
End Enum
