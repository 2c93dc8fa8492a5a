''' <summary>
''' Defines integer message codes whose values repeat the digits in their names, grouped by
''' hundreds: the leading digit picks the group and the last two digits count within it, so M203 =
''' 203 is the third code of group 2. Every member carries a ValueAttribute whose argument is
''' Nothing.
''' </summary>
Public Enum MessageID As Integer
    <PSC.Framework.Attribute.ValueAttribute(Nothing)>
    M001 = 1
    <PSC.Framework.Attribute.ValueAttribute(Nothing)>
    M002 = 2
    <PSC.Framework.Attribute.ValueAttribute(Nothing)>
    M101 = 101
    <PSC.Framework.Attribute.ValueAttribute(Nothing)>
    M102 = 102
    <PSC.Framework.Attribute.ValueAttribute(Nothing)>
    M201 = 201
    <PSC.Framework.Attribute.ValueAttribute(Nothing)>
    M202 = 202
    <PSC.Framework.Attribute.ValueAttribute(Nothing)>
    M203 = 203
    <PSC.Framework.Attribute.ValueAttribute(Nothing)>
    M204 = 204
    <PSC.Framework.Attribute.ValueAttribute(Nothing)>
    M301 = 301
    <PSC.Framework.Attribute.ValueAttribute(Nothing)>
    M302 = 302
    <PSC.Framework.Attribute.ValueAttribute(Nothing)>
    M401 = 401
    <PSC.Framework.Attribute.ValueAttribute(Nothing)>
    M402 = 402
    <PSC.Framework.Attribute.ValueAttribute(Nothing)>
    M403 = 403
    <PSC.Framework.Attribute.ValueAttribute(Nothing)>
    M404 = 404
    <PSC.Framework.Attribute.ValueAttribute(Nothing)>
    M501 = 501
End Enum
