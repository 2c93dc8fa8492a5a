''' <summary>
''' Kg is 0 and is the default. Lbs is 1.
''' </summary>
Public Enum GravityUnits
  ''' <summary>
  ''' 公斤
  ''' </summary>
  Kg

  ''' <summary>
  ''' 英磅
  ''' </summary>
  Lbs
End Enum
