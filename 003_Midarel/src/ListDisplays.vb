''' <summary>
''' NotDisplay is 0, so an unset value hides the item from the list.
''' </summary>
Public Enum ListDisplays
  ''' <summary>
  ''' 一覧表示否
  ''' </summary>
  NotDisplay

  ''' <summary>
  ''' 一覧表示可
  ''' </summary>
  Display
End Enum
