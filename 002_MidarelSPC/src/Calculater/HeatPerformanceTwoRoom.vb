Imports Midarel.SPC.Entity

Namespace Calculater
    ''' <summary>
    ''' Two-room heating performance. Unlike the one-room class, the rated and interlevel pairs come
    ''' straight from the ability entity and no consumption is derived from a COP.
    ''' </summary>
    Public Class HeatPerformanceTwoRoom

#Region " 数据成员 "

        ''' <summary>
        ''' The only state in the class. Each property goes back to this entity, so no value is
        ''' cached between reads.
        ''' </summary>
        Private _ability As ModelAbilityEntity

#End Region

#Region " Attributies "

#Region " 额定 "
        Public ReadOnly Property NormalCapacity() As Double
            Get
                ' Read directly, whereas the one-room class substitutes the entity's interlevel
                ' capacity here.
                Return _ability.NormalCapacity
            End Get
        End Property

        ''' <summary>
        ''' Also read directly, so NormalCop is the entity's own rated COP.
        ''' </summary>
        Public ReadOnly Property NormalConsumption() As Double
            Get
                Return _ability.NormalConsumption
            End Get
        End Property

        Public ReadOnly Property NormalCop() As Double
            Get
                ' COP scale used throughout is capacity × 1000 / consumption. Example: 3.5 over
                ' 1100 gives about 3.18. Consumption must be non-zero.
                Return NormalCapacity * 1000 / NormalConsumption
            End Get
        End Property

#End Region

#Region " 额定-2℃ "

        Public ReadOnly Property Normal2cCapacity() As Double
            Get
                ' 1 + 0.0257419 × (-5) ≈ 0.87129 of rated capacity, the same factor
                ' Interlevel2cCapacity uses.
                Return 0.025741934776306152 * NormalCapacity * -5 + NormalCapacity
            End Get
        End Property

        Public ReadOnly Property Normal2cConsumption() As Double
            Get
                ' About 0.93581 of rated consumption, equal to the Interlevel2cConsumption factor.
                Return 0.012838710099458694 * NormalConsumption * -5 + NormalConsumption
            End Get
        End Property

        ''' <summary>
        ''' About 0.87129 / 0.93581 ≈ 0.9311 of NormalCop. Example: 3.5 and 1100 give about 3.049
        ''' and 1029.4, a COP of about 2.962.
        ''' </summary>
        Public ReadOnly Property Normal2cCop() As Double
            Get
                Return Normal2cCapacity * 1000 / Normal2cConsumption
            End Get
        End Property

#End Region

#Region " 额定-2℃极低 "

        Public ReadOnly Property Normal2cCapabilityCapacity() As Double
            Get
                ' Fixed fractions of the rated pair. The resulting COP is about 0.7779 / 0.8828 ≈
                ' 0.8812 of NormalCop.
                Return 0.7779375314712524 * NormalCapacity
            End Get
        End Property

        ''' <summary>
        ''' To the digits shown, 0.8828397 equals 0.93581 / 1.06 and 0.7779375 above equals 0.87129
        ''' / 1.12. This pair therefore scales the rated pair exactly as the interlevel -2 ℃
        ''' capability pair scales the interlevel pair. Example: 1100 gives about 971.1.
        ''' </summary>
        Public ReadOnly Property Normal2cCapabilityConsumption() As Double
            Get
                Return 0.8828396797180176 * NormalConsumption
            End Get
        End Property

        Public ReadOnly Property Normal2cCapabilityCop() As Double
            Get
                Return Normal2cCapabilityCapacity * 1000 / Normal2cCapabilityConsumption
            End Get
        End Property

#End Region

#Region " 中档 "

        Public ReadOnly Property InterlevelCapacity() As Double
            Get
                ' Taken from the entity unhalved, whereas the one-room class halves this value.
                Return _ability.InterlevelCapacity
            End Get
        End Property

        Public ReadOnly Property InterlevelConsumption() As Double
            Get
                ' Read directly, so InterlevelCop is the entity's own interlevel COP.
                Return _ability.InterlevelConsumption
            End Get
        End Property

        Public ReadOnly Property InterlevelCop() As Double
            Get
                ' Consumption must be non-zero for a finite result. A zero gives infinity or NaN,
                ' as in every COP property here.
                Return InterlevelCapacity * 1000 / InterlevelConsumption
            End Get
        End Property

#End Region

#Region " 中档-2℃ "

        Public ReadOnly Property Interlevel2cCapacity() As Double
            Get
                ' Uses the same 0.87129 factor as Normal2cCapacity. The -2 ℃ interlevel-to-rated
                ' capacity ratio therefore equals InterlevelCapacity / NormalCapacity.
                Return 0.8712900280952454 * InterlevelCapacity
            End Get
        End Property

        Public ReadOnly Property Interlevel2cConsumption() As Double
            Get
                ' Example: 800 gives about 748.6.
                Return 0.9358100295066833 * InterlevelConsumption
            End Get
        End Property

        Public ReadOnly Property Interlevel2cCop() As Double
            Get
                ' About 0.9311 of InterlevelCop.
                Return Interlevel2cCapacity * 1000 / Interlevel2cConsumption
            End Get
        End Property

#End Region

#Region " 中档-2℃极低 "

        Public ReadOnly Property Interlevel2cCapabilityCapacity() As Double
            Get
                ' Divides out the 1.12F and 1.06F defrost factors. As Single literals they widen
                ' to about 1.1200000048 and 1.0599999428.
                Return Interlevel2cCapacity / 1.12F
            End Get
        End Property

        Public ReadOnly Property Interlevel2cCapabilityConsumption() As Double
            Get
                ' The net effect is about 0.93581 / 1.06 ≈ 0.88284 of InterlevelConsumption. The
                ' capacity above is about 0.87129 / 1.12 ≈ 0.77794 of InterlevelCapacity.
                Return Interlevel2cConsumption / 1.06F
            End Get
        End Property

        ''' <summary>
        ''' Works out to Interlevel2cCop × 1.06 / 1.12 ≈ 0.9464 × Interlevel2cCop.
        ''' </summary>
        Public ReadOnly Property Interlevel2cCapabilityCop() As Double
            Get
                Return Interlevel2cCapabilityCapacity * 1000 / Interlevel2cCapabilityConsumption
            End Get
        End Property

#End Region

#Region " 极低 "

        Public ReadOnly Property CapabilityCapacity() As Double
            Get
                ' The capability, defrost and 7 ℃ groups start from these entity Lower fields.
                ' LowerCapacity and LowerConsumption below are computed from the rated pair
                ' instead.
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
                ' Reproduces the entity's own lower COP on the ×1000 scale.
                Return CapabilityCapacity * 1000 / CapabilityConsumption
            End Get
        End Property

#End Region

#Region " 除霜 "

        Public ReadOnly Property DefrostedCapacity() As Double
            Get
                ' The same 1.12F and 1.06F factors that the interlevel -2 ℃ capability figures
                ' divide out.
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
                ' Combined with the earlier factors, the capacity above comes to about 0.77255 /
                ' 0.601 ≈ 1.2854 of CapabilityCapacity. This consumption comes to about 0.90731 /
                ' 0.801 ≈ 1.1327 of CapabilityConsumption.
                Return LowerDefrostedConsumption / 0.801F
            End Get
        End Property

        Public ReadOnly Property Defrosted7cCop() As Double
            Get
                ' About 1.2854 / 1.1327 ≈ 1.1348 of CapabilityCop. It is set only by the entity's
                ' Lower pair.
                Return Defrosted7cCapacity * 1000 / Defrosted7cConsumption
            End Get
        End Property

#End Region

#Region " 除霜极低 "

        Public ReadOnly Property LowerDefrostedCapacity() As Double
            Get
                ' About 0.68978 × 1.12 ≈ 0.77255 of CapabilityCapacity. The consumption below is
                ' about 0.85595 × 1.06 ≈ 0.90731 of CapabilityConsumption.
                Return 0.68978F * DefrostedCapacity
            End Get
        End Property

        Public ReadOnly Property LowerDefrostedConsumption() As Double
            Get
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
                ' LowerCop comes to about 0.601 / 0.801 ≈ 0.7503 of NormalCop. The same holds for
                ' the interlevel pair.
                Return NormalCapacity * 0.601F
            End Get
        End Property

        Public ReadOnly Property LowerConsumption() As Double
            Get
                ' Example: 1100 gives about 881.1, and a rated capacity of 3.5 gives a
                ' LowerCapacity of about 2.104.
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
                ' Example: 2.5 gives about 1.503.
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
                Return LowerInterlevelCapacity * 1000 / LowerInterlevelConsumption
            End Get
        End Property

#End Region

#End Region

#Region " 构造函数 "

        ''' <summary>
        ''' Keeps a reference only. Values are read from the entity on each access.
        ''' </summary>
        Public Sub New(ByVal ability As ModelAbilityEntity)
            ' A Nothing argument is accepted here. The NullReferenceException appears on the first
            ' property read.
            _ability = ability
        End Sub

#End Region


    End Class
End Namespace
