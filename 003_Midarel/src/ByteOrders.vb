''' <summary>
''' Intel is little-endian and Motorola is big-endian, the usual names for these byte orders.
''' </summary>
Public Enum ByteOrders
  ''' <summary>
  ''' Intel格式
  ''' </summary>
  Intel

  ''' <summary>
  ''' Motorola格式
  ''' </summary>
  Motorola
End Enum
