''' <summary>
''' None is 0, and Pattern1 to Pattern9 take 1 to 9 in declaration order. Add new patterns only at
''' the end.
''' </summary>
Public Enum DateTimeFormats
  ''' <summary>
  ''' 未设定
  ''' </summary>
  None

  ''' <summary>
  ''' YY/MM/DD
  ''' </summary>
  Pattern1

  ''' <summary>
  ''' YY/MM/DD hh:mm:ss
  ''' </summary>
  Pattern2

  ''' <summary>
  ''' YYYY/MM/DD
  ''' </summary>
  Pattern3

  ''' <summary>
  ''' YYYY/MM/DD hh:mm:ss
  ''' </summary>
  Pattern4

  ''' <summary>
  ''' YY/MM/DD hh:mm
  ''' </summary>
  Pattern5

  ''' <summary>
  ''' YYYY/MM/DD hh:mm
  ''' </summary>
  Pattern6

  ''' <summary>
  ''' YYYY/MM/DD-hh:mm:ss
  ''' </summary>
  Pattern7

  ''' <summary>
  ''' YY/MM/DD-hh:mm:ss
  ''' </summary>
  Pattern8

  ''' <summary>
  ''' YYYY-MM-DD hh:mm:ss
  ''' </summary>
  Pattern9
End Enum
