' Derives cooling and heating load figures for one ModelAbilityEntity. The two-room cool load is
' the base value, and the heat loads scale it by the coefficient's Ratio. The one-room figures
' halve the two-room ones, so every load property ultimately reads from CoolLoadTwoRoom.
Imports Midarel.SPC.Entity

Namespace Calculater
    Public Class Load

#Region " 数据成员 "
        Private _ability As ModelAbilityEntity
        Private _standards As StandardCollection
        Private _coefficient As CoefficientEntity

#End Region

#Region " 属性 "

#Region " 1H1F "
        ''' <summary>
        ''' Fixed at 1, so CoolLoadTwoRoom takes its first branch and returns NormalCapacity.
        ''' </summary>
        Public ReadOnly Property StandardLoad() As Integer
            Get
                Return 1
            End Get
        End Property

        Public ReadOnly Property CoolMaxLoad() As Double
            Get
                Return 1
            End Get
        End Property

        Public ReadOnly Property HeatMaxLoad() As Double
            Get
                Return _coefficient.Ratio
            End Get
        End Property

        ''' <summary>
        ''' Half of the two-room value: a NormalCapacity of 10 gives 5 here.
        ''' </summary>
        Public ReadOnly Property CoolLoadOneRoom() As Double
            Get
                Return CoolLoadTwoRoom / 2
            End Get
        End Property

        Public ReadOnly Property HeatLoadOneRoom() As Double
            Get
                Return HeatLoadTwoRoom / 2
            End Get
        End Property

#End Region

#Region " 2H1F "

        Public ReadOnly Property CoolLoadTwoRoom() As Double
            Get
                Dim r As Double = 0
                Select Case StandardLoad
                    Case 1
                        r = _ability.NormalCapacity
                    Case Else
                        Dim ns As New StandardEntity
                        ns.Count = StandardLoad
                        ' BinarySearch finds the standard with the matching Count; a negative
                        ' result means no match and leaves r at 0.
                        Dim i As Integer = _standards.BinarySearch(ns)
                        If i > -1 Then
                            r = _standards(i).kW
                        End If
                End Select
                Return r
            End Get
        End Property

        ''' <summary>
        ''' For NormalCapacity 10 and Ratio 1.2 this is 12, and HeatLoadOneRoom is then 6.
        ''' </summary>
        Public ReadOnly Property HeatLoadTwoRoom() As Double
            Get
                Return CoolLoadTwoRoom * HeatMaxLoad
            End Get
        End Property

#End Region

#End Region

#Region " 构告函数 "
        Public Sub New(ByVal ability As ModelAbilityEntity, ByVal standards As Entity.StandardCollection, ByVal coefficient As Entity.CoefficientEntity)
            _ability = ability
            _standards = standards
            _coefficient = coefficient
        End Sub
#End Region

    End Class
End Namespace
