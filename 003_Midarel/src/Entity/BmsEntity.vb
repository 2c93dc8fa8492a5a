Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace Entity
    ''' <summary>
    ''' Defines the BMS entity.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class BmsEntity


#Region " \ Constructors "

        ''' <summary>
        ''' Property initializers set the defaults that a new instance and a deserialized one share.
        ''' These are Charset utf-8, SMTP port 25 and POP3 port 110 (the standard ports),
        ''' CanIpChangeable True, and empty strings for most paths. XmlSerializer fills the
        ''' read-only lists in place, so they start empty rather than Nothing. CanIpChangeable
        ''' carries DefaultValue(True): the serializer leaves it out of the XML while it is True,
        ''' and an absent element keeps the initializer's value. The attribute and the initializer
        ''' must therefore stay equal, or a saved True would read back as whatever the initializer
        ''' says. Properties without initializers, such as FileExtension, DefaultNetMask,
        ''' DefaultGateway and ReportClearFile, remain Nothing until they are set.
        ''' </summary>
        Sub New()

        End Sub

#End Region

#Region " \ \ Public Properties "

        ''' <summary>
        ''' Gets or sets the system type.
        ''' </summary>
        ''' <value>SystemType</value>
        ''' <returns>SystemType</returns>
        ''' <remarks></remarks>
        Public Property SystemType As SystemTypes

        ''' <summary>
        ''' Gets or sets the server type.
        ''' </summary>
        ''' <value>ServerTypes</value>
        ''' <returns>ServerTypes</returns>
        ''' <remarks></remarks>
        Public Property ServerType As ServerTypes

        ''' <summary>
        ''' Gets or sets the country type.
        ''' </summary>
        ''' <value>CountryTypes</value>
        ''' <returns>CountryTypes</returns>
        ''' <remarks></remarks>
        Public Property CountryType As CountryTypes

        ''' <summary>
        ''' Gets the encoding for command script.
        ''' </summary>
        ''' <value></value>
        ''' <returns>Text.Encoding</returns>
        ''' <remarks></remarks>
        <XmlIgnore()> _
        Public ReadOnly Property Encoding As Text.Encoding
            Get
                ' Resolved from Charset on every read and excluded from the XML, so only the
                ' charset name is persisted. Encoding.GetEncoding throws ArgumentException for a
                ' name it does not know, so an invalid Charset surfaces here rather than when it
                ' is assigned.
                Return System.Text.Encoding.GetEncoding(Me.Charset)
            End Get
        End Property

        ''' <summary>
        ''' Gets or sets the charset.
        ''' </summary>
        ''' <value>String</value>
        ''' <returns>String</returns>
        ''' <remarks></remarks>
        Public Property Charset As String = "utf-8"

        ''' <summary>
        ''' Gets or sets the file extension.
        ''' </summary>
        ''' <value>String</value>
        ''' <returns>String</returns>
        ''' <remarks></remarks>
        Public Property FileExtension As String

        ''' <summary>
        ''' Gets or sets the exclusion string.
        ''' </summary>
        ''' <value>String</value>
        ''' <returns>String</returns>
        ''' <remarks></remarks>
        Public Property ExclusionString As String


        ''' <summary>
        ''' Gets or sets the template directory path.
        ''' </summary>
        ''' <value>String</value>
        ''' <returns>String</returns>
        ''' <remarks></remarks>
        Public Property TemplateFilePath As String = String.Empty


        ''' <summary>
        ''' Gets or sets the address file path.
        ''' </summary>
        ''' <value>String</value>
        ''' <returns>String</returns>
        ''' <remarks></remarks>
        Public Property AddressFilePath As String = String.Empty

        ''' <summary>
        ''' Gets or sets the connection string.
        ''' </summary>
        ''' <value>String</value>
        ''' <returns>String</returns>
        ''' <remarks></remarks>
        Public Property ConnectionString As String = String.Empty

        ''' <summary>
        ''' Gets or sets the default name format.
        ''' </summary>
        ''' <value>String</value>
        ''' <returns>String</returns>
        ''' <remarks></remarks>
        Public Property DefaultNameFormat As String = String.Empty


        ''' <summary>
        ''' Gets the default address.
        ''' </summary>
        ''' <value>String</value>
        ''' <returns>String</returns>
        ''' <remarks></remarks>
        <XmlArrayItem("Address", GetType(String))>
        Public ReadOnly Property DefaultAddress As List(Of String) = New List(Of String)


        ''' <summary>
        ''' Gets or sets the default ip address.
        ''' </summary>
        ''' <value>String</value>
        ''' <returns>String</returns>
        ''' <remarks></remarks>
        Public Property DefaultIpAddress As String = String.Empty

        ''' <summary>
        ''' Gets or sets the default net mask.
        ''' </summary>
        ''' <value>String</value>
        ''' <returns>String</returns>
        ''' <remarks></remarks>
        Public Property DefaultNetMask As String


        ''' <summary>
        ''' Gets or sets the default gateway.
        ''' </summary>
        ''' <value>String</value>
        ''' <returns>String</returns>
        ''' <remarks></remarks>
        Public Property DefaultGateway As String

        ''' <summary>
        ''' Gets or sets the default SMTP port.
        ''' </summary>
        ''' <value>Int32</value>
        ''' <returns>Int32</returns>
        ''' <remarks></remarks>
        Public Property DefaultSmtpPort As Int32 = 25


        ''' <summary>
        ''' Gets or sets the default POP3 port.
        ''' </summary>
        ''' <value>Int32</value>
        ''' <returns>Int32</returns>
        ''' <remarks></remarks>
        Public Property DefaultPop3Port As Int32 = 110

        ''' <summary>
        ''' Gets or sets the report clear file.
        ''' </summary>
        ''' <value>String</value>
        ''' <returns>String</returns>
        ''' <remarks></remarks>
        Public Property ReportClearFile As String


        ''' <summary>
        ''' Gets or sets the can ip change able.
        ''' </summary>
        ''' <value>Boolean</value>
        ''' <returns>Boolean</returns>
        ''' <remarks></remarks>
        <DefaultValue(True)>
        Public Property CanIpChangeable As Boolean = True


        ''' <summary>
        ''' Gets or sets the able to change power restoration setting.
        ''' </summary>
        ''' <value>Boolean</value>
        ''' <returns>Boolean</returns>
        ''' <remarks></remarks>
        Public Property CanPowerRestorationSetting As Boolean

        ''' <summary>
        ''' Gets or sets the can create engineer file.
        ''' </summary>
        ''' <value>Boolean</value>
        ''' <returns>Boolean</returns>
        ''' <remarks></remarks>
        Public Property CanEngineerFileCreate As Boolean

        ''' <summary>
        ''' Gets or sets the can connectable heater.
        ''' </summary>
        ''' <value>Boolean</value>
        ''' <returns>Boolean</returns>
        ''' <remarks></remarks>
        Public Property CanConnectableHeater As Boolean


        ''' <summary>
        ''' Gets or sets the can connectable humidifier.
        ''' </summary>
        ''' <value>Boolean</value>
        ''' <returns>Boolean</returns>
        ''' <remarks></remarks>
        Public Property CanConnectableHumidifier As Boolean

        ''' <summary>
        ''' Gets the able to select power supply.
        ''' </summary>
        ''' <value>Boolean</value>
        ''' <returns>Boolean</returns>
        ''' <remarks></remarks>
        Public Property CanSelectablePowerSupply As Boolean

        ''' <summary>
        ''' Gets or sets the maximum indoor count.
        ''' </summary>
        ''' <value>Int32</value>
        ''' <returns>Int32</returns>
        ''' <remarks></remarks>
        Public Property MaximumIndoorCount As Int32


        ''' <summary>
        ''' Gets the connectable indoor unit.
        ''' </summary>
        ''' <value>List(Of UnitTypes)</value>
        ''' <returns>List(Of UnitTypes)</returns>
        ''' <remarks></remarks>
        <XmlArrayItem("Unit", GetType(UnitTypes))>
        Public ReadOnly Property ConnectableIndoorUnit As List(Of UnitTypes) = New List(Of UnitTypes)

        ''' <summary>
        ''' Gets the connectable Indoor model.
        ''' </summary>
        ''' <value>List(Of ModelTypes)</value>
        ''' <returns>List(Of ModelTypes)</returns>
        ''' <remarks></remarks>
        <XmlArrayItem("Model", GetType(ModelTypes))>
        Public ReadOnly Property ConnectableIndoorModel As List(Of ModelTypes) = New List(Of ModelTypes)

        ''' <summary>
        ''' Gets the connectable outdoor unit
        ''' </summary>
        ''' <value>List(Of UnitTypes)</value>
        ''' <returns>List(Of UnitTypes)</returns>
        ''' <remarks></remarks>
        <XmlArrayItem("Unit", GetType(UnitTypes))>
        Public ReadOnly Property ConnectableOutdoorUnit As List(Of UnitTypes) = New List(Of UnitTypes)

        ''' <summary>
        ''' Gets or sets the tolerance.
        ''' </summary>
        ''' <value>String</value>
        ''' <returns>String</returns>
        ''' <remarks></remarks>
        Public Property Tolerance As String = String.Empty


        ''' <summary>
        ''' Gets or sets the report directory.
        ''' </summary>
        ''' <value>String</value>
        ''' <returns>String</returns>
        ''' <remarks></remarks>
        Public Property ReportDirectory As String = String.Empty

#End Region

    End Class


End Namespace
