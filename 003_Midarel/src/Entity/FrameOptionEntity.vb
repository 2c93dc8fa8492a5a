' Holds the drawing-frame settings as a flat set of independent values with no validation: frame,
' property and drawing names, drawing number and date, DXF output format and an
' electrical-protection flag. Each value lives in a private field whose initializer gives its
' starting value. Clone hands back a typed copy produced by the inherited ShallowClone.
Imports System.ComponentModel
Imports PSC.Framework

Namespace Entity
    Public Class FrameOptionEntity
        Inherits AbstractEntity

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' DefaultValue sets nothing itself; the field initializer supplies the real start value.
        ''' For all four strings here the two agree. Anything that compares a value against the
        ''' attribute would treat a mismatch as a changed value.
        ''' </summary>
        Private _drawingFrameName As String = String.Empty
        <DefaultValue("")> _
        Public Property DrawingFrameName() As String
            Get
                Return _drawingFrameName
            End Get
            Set(ByVal value As String)
                _drawingFrameName = value
            End Set
        End Property

        Private _drawingPropertyName As String = String.Empty
        <DefaultValue("")> _
        Public Property DrawingPropertyName() As String
            Get
                Return _drawingPropertyName
            End Get
            Set(ByVal value As String)
                _drawingPropertyName = value
            End Set
        End Property

        Private _drawingName As String = String.Empty
        <DefaultValue("")> _
        Public Property DrawingName() As String
            Get
                Return _drawingName
            End Get
            Set(ByVal value As String)
                _drawingName = value
            End Set
        End Property

        ''' <summary>
        ''' Set from the clock when the instance is constructed, so each new object starts with its
        ''' own date. No fixed DefaultValue could match such a start value.
        ''' </summary>
        Private _drawingDate As DateTime = DateTime.Now
        Public Property DrawingDate() As DateTime
            Get
                Return _drawingDate
            End Get
            Set(ByVal value As DateTime)
                _drawingDate = value
            End Set
        End Property

        Private _drawingNo As String = String.Empty
        <DefaultValue("")> _
        Public Property DrawingNo() As String
            Get
                Return _drawingNo
            End Get
            Set(ByVal value As String)
                _drawingNo = value
            End Set
        End Property

        ''' <summary>
        ''' Starts at Version14 and, unlike the strings, carries no DefaultValue attribute.
        ''' </summary>
        Private _dxfFormat As DxfFormats = DxfFormats.Version14
        Public Property DxfFormat() As DxfFormats
            Get
                Return _dxfFormat
            End Get
            Set(ByVal value As DxfFormats)
                _dxfFormat = value
            End Set
        End Property

        Private _electricalProtectionCheck As Boolean = False
        <DefaultValue(False)> _
        Public Property ElectricalProtectionCheck() As Boolean
            Get
                Return _electricalProtectionCheck
            End Get
            Set(ByVal value As Boolean)
                _electricalProtectionCheck = value
            End Set
        End Property

        ''' <summary>
        ''' Shadows hides the base Clone, so a call through a FrameOptionEntity reference gets a
        ''' typed result. A call through an AbstractEntity reference reaches the base member
        ''' instead.
        ''' </summary>
        Public Shadows Function Clone() As FrameOptionEntity
            Return DirectCast(Me.ShallowClone(), FrameOptionEntity)
        End Function

    End Class 'FrameOptionEntity

End Namespace
