Imports Midarel.SPC.Entity

Namespace Calculater
    ''' <summary>
    ''' One-room heating performance derived from the model's ability figures. Capacities keep the
    ''' ability's scale. Consumptions follow from COP = capacity × 1000 / consumption.
    ''' </summary>
    Public Class HeatPerformanceOneRoom

#Region " 数据成员 "

        ''' <summary>
        ''' The only state in the class. Each property reads this entity on every access, so no
        ''' value is cached between reads.
        ''' </summary>
        Private _ability As ModelAbilityEntity

#End Region

#Region " Attributies "

#Region " 额定 "
        ''' <summary>
        ''' Returns the ability's interlevel capacity, while NormalCop takes the ability's rated
        ''' capacity and consumption.
        ''' </summary>
        Public ReadOnly Property NormalCapacity() As Double
            Get
                ' Every figure in the rated, -2 ℃ and Lower groups builds on this value. So does
                ' InterlevelCapacity, which halves it.
                Return _ability.InterlevelCapacity
            End Get
        End Property

        ''' <summary>
        ''' Substituting NormalCop gives the entity's interlevel capacity × rated consumption /
        ''' rated capacity, so consumption scales with the capacity ratio. Example: an entity pair
        ''' of 3.5 and 1100 with interlevel capacity 2.5 gives about 785.7. A zero rated capacity in
        ''' the entity makes NormalCop zero, and this Double division then yields infinity or NaN
        ''' rather than an exception.
        ''' </summary>
        Public ReadOnly Property NormalConsumption() As Double
            Get
                ' Inverse of the COP formula. Example: 2.5 at COP 3.2 gives 2.5 / 3.2 × 1000 =
                ' 781.25.
                Return NormalCapacity / NormalCop * 1000
            End Get
        End Property

        ''' <summary>
        ''' Taken from the entity's rated pair rather than from NormalCapacity. NormalCapacity /
        ''' NormalConsumption therefore reproduces this COP even though the capacity comes from
        ''' another entity field.
        ''' </summary>
        Public ReadOnly Property NormalCop() As Double
            Get
                Return _ability.NormalCapacity * 1000 / _ability.NormalConsumption
            End Get
        End Property

#End Region

#Region " 额定-2℃ "

        ''' <summary>
        ''' Example: a NormalCapacity of 2.5 gives about 2.178.
        ''' </summary>
        Public ReadOnly Property Normal2cCapacity() As Double
            Get
                ' 1 + 0.0257419 × (-5) ≈ 0.87129, the same factor Interlevel2cCapacity applies.
                Return 0.025741934776306152 * NormalCapacity * -5 + NormalCapacity
            End Get
        End Property

        ''' <summary>
        ''' Example: a NormalConsumption of 781.25 gives about 731.10.
        ''' </summary>
        Public ReadOnly Property Normal2cConsumption() As Double
            Get
                ' 1 + 0.0128387 × (-5) ≈ 0.93581, matching the Interlevel2cConsumption factor.
                Return 0.012838710099458694 * NormalConsumption * -5 + NormalConsumption
            End Get
        End Property

        ''' <summary>
        ''' The capacity and consumption factors combine to about 0.87129 / 0.93581 ≈ 0.9311 of
        ''' NormalCop.
        ''' </summary>
        Public ReadOnly Property Normal2cCop() As Double
            Get
                Return Normal2cCapacity * 1000 / Normal2cConsumption
            End Get
        End Property

#End Region

#Region " 额定-2℃极低 "

        ''' <summary>
        ''' In the one-room case the -2 ℃ capability figures are the -2 ℃ figures unchanged.
        ''' </summary>
        Public ReadOnly Property Normal2cCapabilityCapacity() As Double
            Get
                Return Normal2cCapacity
            End Get
        End Property

        Public ReadOnly Property Normal2cCapabilityConsumption() As Double
            Get
                Return Normal2cConsumption
            End Get
        End Property

        ''' <summary>
        ''' Both inputs pass straight through, so this always equals Normal2cCop.
        ''' </summary>
        Public ReadOnly Property Normal2cCapabilityCop() As Double
            Get
                Return Normal2cCapabilityCapacity * 1000 / Normal2cCapabilityConsumption
            End Get
        End Property

#End Region

#Region " 中档 "

        ''' <summary>
        ''' NormalCapacity is itself the entity's interlevel capacity, so this is half of that
        ''' entity field. Every interlevel and LowerInterlevel figure inherits the halving.
        ''' </summary>
        Public ReadOnly Property InterlevelCapacity() As Double
            Get
                ' Half of NormalCapacity. Example: 2.5 gives 1.25.
                Return NormalCapacity / 2
            End Get
        End Property

        ''' <summary>
        ''' Expands to half the entity's interlevel consumption. Example: an entity pair of 2.5 and
        ''' 800 gives capacity 1.25, COP 3.125 and consumption 400. A zero entity interlevel
        ''' capacity makes InterlevelCop zero, so this becomes 0 / 0, which is NaN.
        ''' </summary>
        Public ReadOnly Property InterlevelConsumption() As Double
            Get
                Return InterlevelCapacity / InterlevelCop * 1000
            End Get
        End Property

        Public ReadOnly Property InterlevelCop() As Double
            Get
                ' Uses the ability's own interlevel pair, not the halved capacity. Halving
                ' capacity therefore halves consumption too and leaves this COP unchanged.
                Return _ability.InterlevelCapacity * 1000 / _ability.InterlevelConsumption
            End Get
        End Property


#End Region

#Region " 中档-2℃ "

        Public ReadOnly Property Interlevel2cCapacity() As Double
            Get
                ' Example: 1.25 gives about 1.089.
                Return 0.8712900280952454 * InterlevelCapacity
            End Get
        End Property

        Public ReadOnly Property Interlevel2cConsumption() As Double
            Get
                ' Example: 400 gives about 374.3.
                Return 0.9358100295066833 * InterlevelConsumption
            End Get
        End Property

        ''' <summary>
        ''' As in the rated group, this comes to about 0.9311 of InterlevelCop.
        ''' </summary>
        Public ReadOnly Property Interlevel2cCop() As Double
            Get
                Return Interlevel2cCapacity * 1000 / Interlevel2cConsumption
            End Get
        End Property

#End Region

#Region " 中档-2℃极低 "

        Public ReadOnly Property Interlevel2cCapabilityCapacity() As Double
            Get
                Return Interlevel2cCapacity
            End Get
        End Property

        Public ReadOnly Property Interlevel2cCapabilityConsumption() As Double
            Get
                Return Interlevel2cConsumption
            End Get
        End Property

        ''' <summary>
        ''' Both inputs are passed through, so this always equals Interlevel2cCop.
        ''' </summary>
        Public ReadOnly Property Interlevel2cCapabilityCop() As Double
            Get
                Return Interlevel2cCapabilityCapacity * 1000 / Interlevel2cCapabilityConsumption
            End Get
        End Property

#End Region

#Region " 极低 "

        ''' <summary>
        ''' Reads the entity's Lower fields, which this class's own LowerCapacity and
        ''' LowerConsumption never use. The capability, defrost and 7 ℃ groups all start from here.
        ''' </summary>
        Public ReadOnly Property CapabilityCapacity() As Double
            Get
                Return _ability.LowerCapacity
            End Get
        End Property

        Public ReadOnly Property CapabilityConsumption() As Double
            Get
                Return _ability.LowerConsumption
            End Get
        End Property

        Public ReadOnly Property CapabilityCop() As Double
            Get
                ' Reproduces the entity's own lower COP on the same ×1000 scale.
                Return CapabilityCapacity * 1000 / CapabilityConsumption
            End Get
        End Property

#End Region

#Region " 除霜 "

        Public ReadOnly Property DefrostedCapacity() As Double
            Get
                ' 1.12F and 1.06F are Single literals and widen to about 1.1200000048 and
                ' 1.0599999428.
                Return CapabilityCapacity * 1.12F
            End Get
        End Property

        Public ReadOnly Property DefrostedConsumption() As Double
            Get
                ' Example: 1000 gives about 1060.
                Return CapabilityConsumption * 1.06F
            End Get
        End Property

        Public ReadOnly Property DefrostedCop() As Double
            Get
                ' About 1.12 / 1.06 ≈ 1.0566 of CapabilityCop.
                Return DefrostedCapacity * 1000 / DefrostedConsumption
            End Get
        End Property

#End Region

#Region " 除霜7℃ "

        Public ReadOnly Property Defrosted7cCapacity() As Double
            Get
                ' Dividing by 0.601F reverses the factor the Lower* capacities apply.
                Return LowerDefrostedCapacity / 0.601F
            End Get
        End Property

        Public ReadOnly Property Defrosted7cConsumption() As Double
            Get
                ' Through the chain, this is about 0.85595 × 1.06 / 0.801 ≈ 1.1327 of
                ' CapabilityConsumption. The capacity above comes to about 0.77255 / 0.601 ≈
                ' 1.2854 of CapabilityCapacity.
                Return LowerDefrostedConsumption / 0.801F
            End Get
        End Property

        Public ReadOnly Property Defrosted7cCop() As Double
            Get
                ' About 1.2854 / 1.1327 ≈ 1.1348 of CapabilityCop. It depends only on the entity's
                ' Lower pair, not on the rated figures.
                Return Defrosted7cCapacity * 1000 / Defrosted7cConsumption
            End Get
        End Property

#End Region

#Region " 除霜极低 "

        Public ReadOnly Property LowerDefrostedCapacity() As Double
            Get
                ' Through the chain, this is 0.68978 × 1.12 ≈ 0.77255 of CapabilityCapacity.
                Return 0.68978F * DefrostedCapacity
            End Get
        End Property

        Public ReadOnly Property LowerDefrostedConsumption() As Double
            Get
                ' About 0.85595 × 1.06 ≈ 0.90731 of CapabilityConsumption.
                Return 0.85595F * DefrostedConsumption
            End Get
        End Property

        Public ReadOnly Property LowerDefrostedCop() As Double
            Get
                ' About 0.77255 / 0.90731 ≈ 0.8515 of CapabilityCop.
                Return LowerDefrostedCapacity * 1000 / LowerDefrostedConsumption
            End Get
        End Property

#End Region

#Region " 额定极低 "

        Public ReadOnly Property LowerCapacity() As Double
            Get
                ' 0.601F and 0.801F scale the rated pair down, which multiplies the COP by about
                ' 0.601 / 0.801 ≈ 0.7503.
                Return NormalCapacity * 0.601F
            End Get
        End Property

        Public ReadOnly Property LowerConsumption() As Double
            Get
                ' Example: 781.25 gives about 625.78.
                Return NormalConsumption * 0.801F
            End Get
        End Property

        Public ReadOnly Property LowerCop() As Double
            Get
                Return LowerCapacity * 1000 / LowerConsumption
            End Get
        End Property

#End Region

#Region " 中档极低 "

        Public ReadOnly Property LowerInterlevelCapacity() As Double
            Get
                ' Example: 1.25 gives about 0.751.
                Return InterlevelCapacity * 0.601F
            End Get
        End Property

        Public ReadOnly Property LowerInterlevelConsumption() As Double
            Get
                Return InterlevelConsumption * 0.801F
            End Get
        End Property

        Public ReadOnly Property LowerInterlevelCop() As Double
            Get
                ' The same 0.601 / 0.801 ratio applies, so this is about 0.7503 of InterlevelCop.
                Return LowerInterlevelCapacity * 1000 / LowerInterlevelConsumption
            End Get
        End Property

#End Region

#End Region

#Region " 构造函数 "

        ''' <summary>
        ''' Keeps a reference only. Every property reads the entity when accessed.
        ''' </summary>
        Public Sub New(ByVal ability As ModelAbilityEntity)
            ' A Nothing argument is stored without a check. The NullReferenceException only
            ' appears when a property first reads the entity.
            _ability = ability
        End Sub

#End Region


    End Class
End Namespace
