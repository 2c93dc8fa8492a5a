''' <summary>
''' The value equals the kit count, 1 or 2. No member has the value 0.
''' </summary>
Public Enum IOKitChannelCountTypes

  ''' <summary>
  ''' IOKit*1
  ''' </summary>
  IOKit1 = 1

  ''' <summary>
  ''' IOKit*2
  ''' </summary>
  IOKit2 = 2

End Enum
