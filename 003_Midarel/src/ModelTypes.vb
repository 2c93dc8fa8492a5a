Imports PSC.Framework.Attribute

''' <summary>
''' Values 0 to 23 are explicit, so stored numbers stay fixed if members move. ValueAttribute holds
''' the display text, and several of those texts are Japanese.
''' </summary>
Public Enum ModelTypes

  ''' <summary>
  ''' No Information.
  ''' </summary>
  None = 0

  ''' <summary>
  ''' 4-way Air Discharge Cassette.
  ''' </summary>
  <ValueAttribute("4-way Air Discharge Cassette")>
  FourWay = 1

  ''' <summary>
  ''' 4-way Mini Air Discharge Cassette Model.
  ''' </summary>
  <ValueAttribute("Compact 4-way Air Discharge Cassette Type")>
  FourWayCompact = 2

  ''' <summary>
  ''' 2-way Air Discharge Model.
  ''' </summary>
  <ValueAttribute("2-way Air discharge Cassette type")>
  TwoWay = 3

  ''' <summary>
  ''' 1-way Air Discharge Cassette Model.
  ''' </summary>
  <ValueAttribute("1-way Air discharge Cassette type")>
  OneWay = 4

  ''' <summary>
  ''' Concealed Duct Model.
  ''' </summary>
  <ValueAttribute("Concealed Duct Standard Type")>
  ConcealedDuct = 5

  ''' <summary>
  ''' Concealed Duct High Static Pressure Model.
  ''' </summary>
  <ValueAttribute("Concealed Duct High Static Pressure Type")>
  ConcealedDuctHSP = 6

  ''' <summary>
  ''' Super Slim Duct Model.
  ''' </summary>
  <ValueAttribute("Slim Duct Type")>
  SlimDuct = 7

  ''' <summary>
  ''' Ceiling Suspended Model.
  ''' </summary>
  <ValueAttribute("Under Ceiling Type")>
  UnderCeiling = 8

  ''' <summary>
  ''' Wall Mounted-Horizontal Air Discharge Model.(1series)
  ''' </summary>
  <ValueAttribute("High Wall Type (1series)")>
  HighWall1 = 9

  ''' <summary>
  ''' Wall Mounted-Horizontal Air Discharge Model.(2series)
  ''' </summary>
  <ValueAttribute("High Wall Type (2series)")>
  HighWall2 = 10

  ''' <summary>
  ''' Floor Standing Cabinet Model.
  ''' </summary>
  <ValueAttribute("Floor Standing Cabinet Type")>
  FSCabinet = 11

  ''' <summary>
  ''' Floor Standing Concealed Model.
  ''' </summary>
  <ValueAttribute("Floor Standing Concealed Type")>
  FSConcealed = 12

  ''' <summary>
  ''' Floor Standing Model.
  ''' </summary>
  <ValueAttribute("Floor Standing Type")>
  FloorStanding = 13

  ''' <summary>
  ''' This member has ValueAttribute text but no summary.
  ''' </summary>
  <ValueAttribute("Fresh Air Intake Indoor Unit")>
  FAIntake = 14

  ''' <summary>
  ''' 天カセ1方向 小型
  ''' </summary>
  <ValueAttribute("天カセ1方向 小型")>
  OneWayCompact = 15

  ''' <summary>
  ''' 床置大容量直吹
  ''' </summary>
  <ValueAttribute("床置大容量直吹")>
  FSDirect = 16

  ''' <summary>
  ''' 床置大容量ダクト
  ''' </summary>
  <ValueAttribute("床置大容量ダクト")>
  FSDuct = 17

  ''' <summary>
  ''' 厨房用天吊
  ''' </summary>
  <ValueAttribute("厨房用天吊")>
  UCKitchen = 18

  ''' <summary>
  ''' 設備用パッケージ
  ''' </summary>
  <ValueAttribute("設備用パッケージ")>
  EquipmentPackage = 19

  ''' <summary>
  ''' 汎用機器
  ''' </summary>
  <ValueAttribute("汎用機器")>
  GeneralPurpose = 20

  ''' <summary>
  ''' 全熱交換機
  ''' </summary>
  <ValueAttribute("全熱交換機")>
  HeatExchange = 21

  ''' <summary>
  ''' ホテルカスタム
  ''' </summary>
  <ValueAttribute("ホテルカスタム")>
  HotelCustom = 22

  ''' <summary>
  ''' HighWall3 is 23, placed after the Japanese-named models, while HighWall1 and HighWall2 are 9
  ''' and 10. Keep this value as it is.
  ''' </summary>
  <ValueAttribute("High Wall Type (3series)")>
  HighWall3 = 23

End Enum
