' Groups the application options into one object: view, specify, output and frame sub-settings,
' plus a flag and several last-number counters. The constructor gives each of the four
' sub-settings its own new instance, so none is Nothing on a fresh object. The setters accept
' Nothing, and this class does not guard against it. Clone returns the inherited ShallowClone
' result and, unlike MailSettingEntity, does not clone the sub-settings one by one.
Imports PSC.Framework

Namespace Entity
    Public Class OptionEntity
        Inherits AbstractEntity

        ''' <summary>
        ''' In Visual Basic, field initializers run after MyBase.New and before the rest of this
        ''' body. The four sub-setting fields have no initializer, so these assignments give them
        ''' their only start values.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            _view = New ViewOptionEntity
            _specify = New SpecifyOptionEntity
            _output = New OutputOptionEntity
            _frame = New FrameOptionEntity
        End Sub

        Private _view As ViewOptionEntity
        Public Property View() As ViewOptionEntity
            Get
                Return _view
            End Get
            Set(ByVal value As ViewOptionEntity)
                _view = value
            End Set
        End Property

        Private _specify As SpecifyOptionEntity
        Public Property Specify() As SpecifyOptionEntity
            Get
                Return _specify
            End Get
            Set(ByVal value As SpecifyOptionEntity)
                _specify = value
            End Set
        End Property

        Private _output As OutputOptionEntity
        Public Property Output() As OutputOptionEntity
            Get
                Return _output
            End Get
            Set(ByVal value As OutputOptionEntity)
                _output = value
            End Set
        End Property

        Private _frame As FrameOptionEntity
        Public Property Frame() As FrameOptionEntity
            Get
                Return _frame
            End Get
            Set(ByVal value As FrameOptionEntity)
                _frame = value
            End Set
        End Property

        Private _centralAddresCheck As Boolean = False
        Public Property CentralAddresCheck() As Boolean
            Get
                Return _centralAddresCheck
            End Get
            Set(ByVal value As Boolean)
                _centralAddresCheck = value
            End Set
        End Property

        ''' <summary>
        ''' This counter and LastOutdoorUnitNo are held as text starting at "0", while the other
        ''' last-number counters are Integers starting at 0. These two must be parsed before any
        ''' arithmetic.
        ''' </summary>
        Private _lastLocalIndoorSerialNo As String = "0"
        Public Property LastLocalIndoorSerialNo() As String
            Get
                Return _lastLocalIndoorSerialNo
            End Get
            Set(ByVal value As String)
                _lastLocalIndoorSerialNo = value
            End Set
        End Property

        Private _lastOutdoorUnitNo As String = "0"
        Public Property LastOutdoorUnitNo() As String
            Get
                Return _lastOutdoorUnitNo
            End Get
            Set(ByVal value As String)
                _lastOutdoorUnitNo = value
            End Set
        End Property

        ''' <summary>
        ''' The Integer counters are plain stored values, and nothing in this class advances them,
        ''' so moving them on is left to the caller.
        ''' </summary>
        Private _lastPowerMeterSerialNo As Integer = 0
        Public Property LastPowerMeterSerialNo() As Integer
            Get
                Return _lastPowerMeterSerialNo
            End Get
            Set(ByVal value As Integer)
                _lastPowerMeterSerialNo = value
            End Set
        End Property

        Private _lastFloorNameNo As Integer = 0
        Public Property LastFloorNameNo() As Integer
            Get
                Return _lastFloorNameNo
            End Get
            Set(ByVal value As Integer)
                _lastFloorNameNo = value
            End Set
        End Property

        Private _lastAreaNameNo As Integer = 0
        Public Property LastAreaNameNo() As Integer
            Get
                Return _lastAreaNameNo
            End Get
            Set(ByVal value As Integer)
                _lastAreaNameNo = value
            End Set
        End Property

        Private _lastMonthlyReportTenantNameNo As Integer = 0
        Public Property LastMonthlyReportTenantNameNo() As Integer
            Get
                Return _lastMonthlyReportTenantNameNo
            End Get
            Set(ByVal value As Integer)
                _lastMonthlyReportTenantNameNo = value
            End Set
        End Property

        Private _lastTenantNameNo As Integer = 0
        Public Property LastTenantNameNo() As Integer
            Get
                Return _lastTenantNameNo
            End Get
            Set(ByVal value As Integer)
                _lastTenantNameNo = value
            End Set
        End Property


        ''' <summary>
        ''' Whether View, Specify, Output and Frame are shared with the copy depends on
        ''' ShallowClone; this method adds no copying per member.
        ''' </summary>
        Public Shadows Function Clone() As OptionEntity
            Return DirectCast(Me.ShallowClone(), OptionEntity)
        End Function

    End Class 'OptionEntity

End Namespace
