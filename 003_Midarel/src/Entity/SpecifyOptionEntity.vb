' Holds the switches for the piping and capacity checks, plus an equivalent factor. Five check
' flags start on and two start off, each with a matching DefaultValue, and EquivalentFactor starts
' at 1. IsAllRuleCheck combines three of the flags into one answer. Clone returns the inherited
' ShallowClone result.
Imports System.ComponentModel
Imports PSC.Framework

Namespace Entity
    Public Class SpecifyOptionEntity
        Inherits AbstractEntity

        Public Sub New()
            MyBase.New()
        End Sub


        Private _pipingRuleCheck As Boolean = True
        <DefaultValue(True)> _
        Public Property PipingRuleCheck() As Boolean
            Get
                Return _pipingRuleCheck
            End Get
            Set(ByVal value As Boolean)
                _pipingRuleCheck = value
            End Set
        End Property

        Private _outdoorPipeLengthCheck As Boolean = True
        <DefaultValue(True)> _
        Public Property OutdoorPipeLengthCheck() As Boolean
            Get
                Return _outdoorPipeLengthCheck
            End Get
            Set(ByVal value As Boolean)
                _outdoorPipeLengthCheck = value
            End Set
        End Property

        Private _indoorPipeDiffCheck As Boolean = True
        <DefaultValue(True)> _
        Public Property IndoorPipeDiffCheck() As Boolean
            Get
                Return _indoorPipeDiffCheck
            End Get
            Set(ByVal value As Boolean)
                _indoorPipeDiffCheck = value
            End Set
        End Property

        Private _indoorCoolingCheck As Boolean = True
        <DefaultValue(True)> _
        Public Property IndoorCoolingCheck() As Boolean
            Get
                Return _indoorCoolingCheck
            End Get
            Set(ByVal value As Boolean)
                _indoorCoolingCheck = value
            End Set
        End Property

        Private _indoorHeatingCheck As Boolean = True
        <DefaultValue(True)> _
        Public Property IndoorHeatingCheck() As Boolean
            Get
                Return _indoorHeatingCheck
            End Get
            Set(ByVal value As Boolean)
                _indoorHeatingCheck = value
            End Set
        End Property

        ''' <summary>
        ''' Starts off, unlike the five check flags above it.
        ''' </summary>
        Private _outdoorCorrectionIgnoreCheck As Boolean = False
        <DefaultValue(False)> _
        Public Property OutdoorCorrectionIgnoreCheck() As Boolean
            Get
                Return _outdoorCorrectionIgnoreCheck
            End Get
            Set(ByVal value As Boolean)
                _outdoorCorrectionIgnoreCheck = value
            End Set
        End Property

        ''' <summary>
        ''' The flag and EquivalentFactor are stored separately, and this class never reads the flag
        ''' when returning the factor.
        ''' </summary>
        Private _equivalentFactorCheck As Boolean = False
        <DefaultValue(False)> _
        Public Property EquivalentFactorCheck() As Boolean
            Get
                Return _equivalentFactorCheck
            End Get
            Set(ByVal value As Boolean)
                _equivalentFactorCheck = value
            End Set
        End Property

        ''' <summary>
        ''' Decimal that starts at 1. There is no range check, so 0 or negative values are stored as
        ''' given.
        ''' </summary>
        Private _equivalentFactor As Decimal = 1
        <DefaultValue(1)> _
        Public Property EquivalentFactor() As Decimal
            Get
                Return _equivalentFactor
            End Get
            Set(ByVal value As Decimal)
                _equivalentFactor = value
            End Set
        End Property

        Public Shadows Function Clone() As SpecifyOptionEntity
            Return DirectCast(Me.ShallowClone(), SpecifyOptionEntity)
        End Function

        ''' <summary>
        ''' Uses And, not AndAlso, so all three getters are read. The result is True only when
        ''' PipingRuleCheck, OutdoorPipeLengthCheck and IndoorCoolingCheck are all True. With the
        ''' defaults it returns True, and turning IndoorCoolingCheck off makes it False.
        ''' IndoorPipeDiffCheck, IndoorHeatingCheck and the remaining flags do not affect the
        ''' result.
        ''' </summary>
        Public Function IsAllRuleCheck() As Boolean
            Return Me.PipingRuleCheck And _
                   Me.OutdoorPipeLengthCheck And _
                   Me.IndoorCoolingCheck
        End Function

    End Class
End Namespace
