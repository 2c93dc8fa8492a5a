' Integer codes for remote-controller kinds, which XmlSerializer writes as their member names. The
' values are distinct codes, not independent bit flags: CABLE_SLAVE_1RM equals CABLE_WIRE_1RM Or
' CABLE_GEMERAL_1RM.
Imports System.Xml.Serialization

Namespace Entity
Public Enum RemoteTypes As Integer
    ''' <summary>
    ''' Zero is also the value an unassigned RemoteTypes field holds.
    ''' </summary>
    None = &H0
    ''' <summary>1室（標準マスタ電話）</summary>
    CABLE_WIRE_1RM = &H1
    ''' <summary>1室（標準マスタ一般的）</summary>
    CABLE_GEMERAL_1RM = &H2
    ''' <summary>1室（標準子リモコン）</summary>
    CABLE_SLAVE_1RM = &H3
    ''' <summary>2室（共用マスタ一般的）</summary>
    CABLE_GENERAL_2RM = &H12
    ''' <summary>2室（共用子リモコン）</summary>
    CABLE_SLAVE_2RM = &H13
    ''' <summary>1室以上（無線リモコン・受信機）</summary>
    WIRELESS_RECEIVER = &H21
    ''' <summary>1室以上（無線リモコン・送信機）</summary>
    WIRELESS_TRANSMITTER = &H22
    ''' <summary>1+2RM</summary>
    C12RM_1and2 = &H23
    ''' <summary>1+1+1RM</summary>
    C12RM_111 = &H24
    ''' <summary>大形空冷，屋上用の中央，複数室，INV個別，22RM</summary>
    RM22 = &H33
End Enum
End Namespace
