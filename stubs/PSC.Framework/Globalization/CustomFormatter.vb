' Stand-in for PSC.Framework.Globalization.Formatter.CustomFormatter (the maker's framework, not to
' be had): the display pattern the Basic* controls format their value with.
Namespace Globalization.Formatter

    Public Class CustomFormatter

        Private _formatPattern As String = String.Empty

        Public Property FormatPattern() As String
            Get
                Return _formatPattern
            End Get
            Set(ByVal value As String)
                _formatPattern = value
            End Set
        End Property

    End Class

End Namespace
