' Gives one-room and two-room heat performance calculators that are both built from the same
' stored ModelAbilityEntity, which the constructor receives and each property passes along
' unchanged.
Imports Midarel.SPC.Entity

Namespace Calculater
    Public Class HeatPerformance

#Region " 数据成员 "

        Private _ability As ModelAbilityEntity

#End Region

#Region " Refers "
        ''' <summary>
        ''' A new calculator is built on every read; nothing is cached here.
        ''' </summary>
        Public ReadOnly Property OneRoom() As HeatPerformanceOneRoom
            Get
                Return New HeatPerformanceOneRoom(_ability)
            End Get
        End Property

        Public ReadOnly Property TwoRoom() As HeatPerformanceTwoRoom
            Get
                Return New HeatPerformanceTwoRoom(_ability)
            End Get
        End Property
#End Region

#Region " 构造函数 "

        Public Sub New(ByVal ability As Entity.ModelAbilityEntity)
            _ability = ability
        End Sub

#End Region
    End Class
End Namespace
