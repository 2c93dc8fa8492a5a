' Holds one channel's settings (name, I/O function, signal logic, pulse constant and serial
' number) as an XML-serializable object. A typed Clone copies all five values into a new instance.
' Name is excluded from XML, so after deserialization it holds whatever the parameterless
' constructor set.
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace Entity

    Public Class Channel
        Implements ICloneable
        ' メンバー
        Private _name As String
        Private _ioFunction As IOFunctions
        Private _signalLogic As SignalLogics
        Private _pulseConstants As Double
        Private _serialNo As Integer

        ' プロパティ
        <XmlIgnore()> _
        Public Property Name() As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = value
            End Set
        End Property

        ''' <summary>
        ''' XmlSerializer writes this as an attribute and may leave it out when it matches the
        ''' DefaultValue. When the XML is read back, an absent attribute keeps the value the
        ''' constructor assigned.
        ''' </summary>
        <DefaultValue(0), XmlAttribute()> _
        Public Property IOFunction() As IOFunctions
            Get
                Return _ioFunction
            End Get
            Set(ByVal value As IOFunctions)
                _ioFunction = value
            End Set
        End Property

        <XmlAttribute(), DefaultValue(1)> _
        Public Property SignalLogic() As SignalLogics
            Get
                Return _signalLogic
            End Get
            Set(ByVal value As SignalLogics)
                _signalLogic = value
            End Set
        End Property

        <XmlAttribute(), DefaultValue(0)> _
        Public Property PulseConstants() As Double
            Get
                Return _pulseConstants
            End Get
            Set(ByVal value As Double)
                _pulseConstants = value
            End Set
        End Property

        <XmlAttribute(), DefaultValue(0)> _
        Public Property SerialNo() As Integer
            Get
                Return _serialNo
            End Get
            Set(ByVal value As Integer)
                _serialNo = value
            End Set
        End Property

        ''' <summary>
        ''' XmlSerializer builds instances through this parameterless constructor, so its values are
        ''' what any member absent from the XML ends up with.
        ''' </summary>
        Public Sub New()
            Me.New(SignalLogics.Positive)
        End Sub

        Public Sub New(ByVal logic As SignalLogics)
            _name = String.Empty
            _ioFunction = IOFunctions.None

            _signalLogic = logic
            _pulseConstants = 0
            _serialNo = 0
        End Sub

        ' メソッド
        Public Shadows Function Clone() As Channel
            Return CType(Me.CloneableClone(), Channel)
        End Function

#Region "ICloneable IMembers"
        ''' <summary>
        ''' Protected, so outside code reaches it only through the ICloneable interface, with the
        ''' typed Clone above wrapping it. The properties are set after construction, so the
        ''' Positive logic chosen by New() is replaced by this instance's logic.
        ''' </summary>
        Protected Function CloneableClone() As Object Implements System.ICloneable.Clone
            Dim clone = New Channel()
            With clone
                .Name = _name
                .IOFunction = _ioFunction

                .SignalLogic = _signalLogic
                .PulseConstants = _pulseConstants
                .SerialNo = _serialNo
            End With
            CloneableClone = clone
        End Function
#End Region

    End Class

End Namespace
