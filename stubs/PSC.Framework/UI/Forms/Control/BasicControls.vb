' Stand-ins for the PSC.Framework.UI.Forms.Control controls (the maker's framework, not to be had):
' the plain Windows Forms controls with the members the program's designers set.
Imports PSC.Framework.Globalization.Formatter

Namespace UI.Forms.Control

    Public Class BasicLabel
        Inherits Label

        Private _value As String = String.Empty

        Public Property CustomFormatter() As CustomFormatter
        Public Property DisabledBackColor() As Color
        Public Property DisabledForeColor() As Color

        ''' <summary>The value shown, through the formatter's pattern when it has one.</summary>
        Public Property Value() As String
            Get
                Return _value
            End Get
            Set(ByVal value As String)
                _value = value
                If CustomFormatter Is Nothing OrElse String.IsNullOrEmpty(CustomFormatter.FormatPattern) Then
                    Me.Text = value
                Else
                    Me.Text = String.Format(CustomFormatter.FormatPattern, value)
                End If
            End Set
        End Property

    End Class

    Public Class BasicTextBox
        Inherits TextBox

        Public Property CustomFormatter() As CustomFormatter
        Public Property DefaultValue() As String
        Public Property DisabledBackColor() As Color
        Public Property DisabledForeColor() As Color

    End Class

    Public Class BasicButton
        Inherits Button
    End Class

    Public Class BasicComboBox
        Inherits ComboBox
    End Class

    ''' <summary>A progress bar that shows its Text over the bar.</summary>
    Public Class BasicProgressBar
        Inherits ProgressBar

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
        End Sub

        Public Overrides Property Text() As String
            Get
                Return MyBase.Text
            End Get
            Set(ByVal value As String)
                MyBase.Text = value
                Invalidate()
            End Set
        End Property

        Public Shadows Property Value() As Integer
            Get
                Return MyBase.Value
            End Get
            Set(ByVal value As Integer)
                MyBase.Value = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim bounds As Rectangle = Me.ClientRectangle
            e.Graphics.Clear(Me.BackColor)
            e.Graphics.FillRectangle(SystemBrushes.Highlight, 0, 0, bounds.Width * (Value - Minimum) \ Math.Max(Maximum - Minimum, 1), bounds.Height)
            e.Graphics.DrawRectangle(SystemPens.ControlDark, 0, 0, bounds.Width - 1, bounds.Height - 1)
            TextRenderer.DrawText(e.Graphics, Me.Text, Me.Font, bounds, Me.ForeColor)
        End Sub

    End Class

    Public Class ColumnCompare
    End Class

    ''' <summary>A grid over the sheet control's data, sorted by one key column.</summary>
    Public Class BasicSheet
        Inherits UserControl
        Implements System.ComponentModel.ISupportInitialize

        Public Property AllowDragDropRange() As Boolean
        Public Property AllowDropDown() As Boolean
        Public Property Data() As GrapeCity.Win.ElTabelle.SheetData
        Public Property SortEnabled() As Boolean
        Public Property SortKey() As Integer
        Public Property SortKeyCompare() As ColumnCompare
        Public Property SortKeyOrder() As GrapeCity.Win.ElTabelle.SortOrder

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

    End Class

End Namespace
