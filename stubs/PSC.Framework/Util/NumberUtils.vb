' Stand-in for PSC.Framework.Util.NumberUtils (the maker's framework, not to be had): numbers
' written as text.
Imports System.Globalization

Namespace Util

    Public NotInheritable Class NumberUtils

        Private Sub New()
        End Sub

        ''' <summary>"1F" or "0x1F" gives 31; text that is not hexadecimal gives 0.</summary>
        Public Shared Function HexStringToInteger(ByVal text As String) As Integer
            Dim digits As String = If(text, String.Empty).Trim()
            If digits.StartsWith("0x", StringComparison.OrdinalIgnoreCase) Then digits = digits.Substring(2)
            Dim result As Integer = 0
            Integer.TryParse(digits, NumberStyles.AllowHexSpecifier, CultureInfo.InvariantCulture, result)
            Return result
        End Function

    End Class

End Namespace
