' Totals per-operation results over arrays of CoolOperation and HeatOperation, for both the
' one-room and two-room cases. Cool, other power and other load figures come from the cool
' operations, and heat figures come from the heat operations. Each property re-sums its array on
' every read, and nothing is cached in this class. An empty array gives 0. The arrays given to the
' constructor must not be Nothing, since For Each over Nothing throws.
Namespace Calculater
    Public Class Summary

#Region "变量声明"
        ''' <summary>
        ''' The arrays are stored as given, not copied, so later changes the caller makes to their
        ''' elements affect the totals.
        ''' </summary>
        Private _coolOperation() As CoolOperation
        Private _heatOperation() As HeatOperation
#End Region

#Region "属性"
        Public ReadOnly Property OneRoomCoolPower() As Double
            Get
                Dim r As Double = 0
                ' Sums the one-room cool power of each cool operation in order; for values 1.5 and
                ' 2.0 the result is 3.5.
                For Each item As CoolOperation In _coolOperation
                    r = r + item.OneRoom.CoolPower
                Next
                Return r
            End Get
        End Property

        Public ReadOnly Property OneRoomCoolLoad() As Double
            Get
                Dim r As Double = 0
                For Each item As CoolOperation In _coolOperation
                    r = r + item.OneRoom.CoolLoad
                Next
                Return r
            End Get
        End Property

        ''' <summary>
        ''' Other power and other load are also taken from the cool operations, not from the heat
        ''' operations.
        ''' </summary>
        Public ReadOnly Property OneRoomOtherPower() As Double
            Get
                Dim r As Double = 0
                For Each item As CoolOperation In _coolOperation
                    r = r + item.OneRoom.OtherPower
                Next
                Return r
            End Get
        End Property

        Public ReadOnly Property OneRoomOtherLoad() As Double
            Get
                Dim r As Double = 0
                For Each item As CoolOperation In _coolOperation
                    r = r + item.OneRoom.OtherLoad
                Next
                Return r
            End Get
        End Property

        Public ReadOnly Property OneRoomHeatPower() As Double
            Get
                Dim r As Double = 0
                For Each item As HeatOperation In _heatOperation
                    ' Heat power counts both the operation's heat power and its heater power, so
                    ' an item with 2.0 and 0.5 adds 2.5.
                    r = r + item.OneRoom.HeatPower + item.OneRoom.HeaterPower
                Next
                Return r
            End Get
        End Property

        Public ReadOnly Property OneRoomHeatLoad() As Double
            Get
                Dim r As Double = 0
                For Each item As HeatOperation In _heatOperation
                    r = r + item.OneRoom.HeatLoad
                Next
                Return r
            End Get
        End Property

        ''' <summary>
        ''' The two-room totals mirror the one-room ones, reading TwoRoom instead of OneRoom from
        ''' each item.
        ''' </summary>
        Public ReadOnly Property TwoRoomCoolPower() As Double
            Get
                Dim r As Double = 0
                For Each item As CoolOperation In _coolOperation
                    r = r + item.TwoRoom.CoolPower
                Next
                Return r
            End Get
        End Property

        Public ReadOnly Property TwoRoomCoolLoad() As Double
            Get
                Dim r As Double = 0
                For Each item As CoolOperation In _coolOperation
                    r = r + item.TwoRoom.CoolLoad
                Next
                Return r
            End Get
        End Property

        Public ReadOnly Property TwoRoomOtherPower() As Double
            Get
                Dim r As Double = 0
                For Each item As CoolOperation In _coolOperation
                    r = r + item.TwoRoom.OtherPower
                Next
                Return r
            End Get
        End Property

        Public ReadOnly Property TwoRoomOtherLoad() As Double
            Get
                Dim r As Double = 0
                For Each item As CoolOperation In _coolOperation
                    r = r + item.TwoRoom.OtherLoad
                Next
                Return r
            End Get
        End Property

        Public ReadOnly Property TwoRoomHeatPower() As Double
            Get
                Dim r As Double = 0
                For Each item As HeatOperation In _heatOperation
                    ' As on the one-room side, heater power is added to heat power for each item.
                    r = r + item.TwoRoom.HeatPower + item.TwoRoom.HeaterPower
                Next
                Return r
            End Get
        End Property

        Public ReadOnly Property TwoRoomHeatLoad() As Double
            Get
                Dim r As Double = 0
                For Each item As HeatOperation In _heatOperation
                    r = r + item.TwoRoom.HeatLoad
                Next
                Return r
            End Get
        End Property
#End Region

#Region "构造"
        ''' <summary>
        ''' Nothing is validated here; a Nothing array only fails when a total is read.
        ''' </summary>
        Public Sub New(ByVal coolOperation As CoolOperation(), ByVal heatOperation As HeatOperation())
            _coolOperation = coolOperation
            _heatOperation = heatOperation
        End Sub
#End Region
    End Class
End Namespace
