' Builds the relay interface layout for a controller from its system type: one I/O interface plus
' an array of pulse interfaces whose size and signal logic depend on the type. Clone reproduces
' that layout with freshly cloned interfaces in a new array, so the copy shares no array with the
' source.
Namespace Entity

    ''' <summary>
    ''' コントローラビルド内の設定を表します。
    ''' </summary>
    ''' <remarks></remarks>
    Public Class ControllerBuildInSetting
        Implements ICloneable

        ' メンバー
        Private _ioInterface As RelayInterface
        Private _pulseInterface() As RelayInterface
        Private _pulseCount As Integer = 0

        ' プロパティ
        Public Property IOInterface() As RelayInterface
            Get
                Return Me._ioInterface
            End Get
            Set(ByVal value As RelayInterface)
                Me._ioInterface = value
            End Set
        End Property

        Public Property PulseInterface() As RelayInterface()
            Get
                Return Me._pulseInterface
            End Get
            Set(ByVal value As RelayInterface())
                Me._pulseInterface = value
            End Set
        End Property

        ' コンストラクタ
        Public Sub New()
            ' Used by callers that construct without a type, including CloneableClone, which then
            ' overwrites both interfaces.
            Me.New(SystemTypes.TouchScreen)
        End Sub

        Public Sub New(ByVal type As SystemTypes)
            Dim logic As SignalLogics = SignalLogics.Positive

            Select Case type
                Case SystemTypes.TouchScreen0Series, SystemTypes.TouchScreen1Series
                    Me._ioInterface = New RelayInterface(6, SignalLogics.Positive)
                    ' VB array bounds are upper bounds, so this creates 31 slots (0 to 30), while
                    ' the two branches below create 2 (0 to 1). The loop after the Select fills
                    ' every slot.
                    Me._pulseInterface = New RelayInterface(30) {}
                Case SystemTypes.Compliant, SystemTypes.Compliant0Series, SystemTypes.Compliant1Series, SystemTypes.Seemas
                    Me._ioInterface = New RelayInterface(1, SignalLogics.Positive)
                    Me._pulseInterface = New RelayInterface(1) {}
                Case Else
                    Me._ioInterface = New RelayInterface(1, SignalLogics.Positive)
                    Me._pulseInterface = New RelayInterface(1) {}
                    ' Only this fallback branch switches the pulse interfaces to negative logic;
                    ' the I/O interface is positive in all three branches.
                    logic = SignalLogics.Negative
            End Select

            For i As Integer = 0 To Me._pulseInterface.Length - 1
                Me._pulseInterface(i) = New RelayInterface(8, logic)
            Next

        End Sub
#Region "ICloneable の実装"
        Public Shadows Function Clone() As ControllerBuildInSetting
            Return CType(Me.CloneableClone(), ControllerBuildInSetting)
        End Function

        ''' <summary>
        ''' 現在のインスタンスの複製を作成します。
        ''' </summary>
        ''' <returns>複製されたオブジェクト。</returns>
        ''' <remarks></remarks>
        Public Function CloneableClone() As Object Implements System.ICloneable.Clone
            ' The default constructor first allocates its own layout, but both interfaces are
            ' replaced below. The result therefore takes the source's array length rather than the
            ' default one.
            Dim clone = New ControllerBuildInSetting()
            With clone
                .IOInterface = Me._ioInterface.Clone()
                Dim count As Integer = Me._pulseInterface.Length - 1
                Dim pulseInterfaces(count) As RelayInterface

                For i As Integer = 0 To count
                    pulseInterfaces(i) = Me._pulseInterface(i).Clone
                Next

                .PulseInterface = pulseInterfaces
            End With
            Return clone
        End Function
#End Region
    End Class

End Namespace
