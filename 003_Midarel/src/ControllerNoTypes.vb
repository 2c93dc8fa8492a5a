''' <summary>
''' 集中官理機器接続番号
''' </summary>
Public Enum ControllerNoTypes
  ''' <summary>
  ''' Values run from 1 to 5 and match the connection number. No member has the value 0.
  ''' </summary>
  No1 = 1
  No2 = 2
  No3 = 3
  No4 = 4
  No5 = 5
End Enum
