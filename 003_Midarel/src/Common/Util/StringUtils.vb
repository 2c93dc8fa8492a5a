Imports System.Text

Namespace Common.Util

    ''' <summary>
    ''' Splits script requests and template values into their parts.
    ''' </summary>
    Public NotInheritable Class StringUtils

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Splits a script request into tokens at runs of white space. Text in double quotes stays
        ''' one token, without its quotes: "put ""a b.txt"" /x" gives put, a b.txt and /x.
        ''' </summary>
        Public Shared Function SplitData(ByVal text As String) As String()
            Dim result As New List(Of String)
            Dim token As New StringBuilder()
            Dim quoted As Boolean = False
            Dim started As Boolean = False
            For Each c As Char In text
                If c = """"c Then
                    quoted = Not quoted
                    started = True
                ElseIf Char.IsWhiteSpace(c) AndAlso Not quoted Then
                    If started Then result.Add(token.ToString())
                    token.Clear()
                    started = False
                Else
                    token.Append(c)
                    started = True
                End If
            Next
            If started Then result.Add(token.ToString())
            Return result.ToArray()
        End Function

        ''' <summary>
        ''' Splits text at each separator that is not between two quote marks; the quote marks are
        ''' dropped. With "," and a double quote, Date,format,"yyyy,MM" gives Date, format and
        ''' yyyy,MM.
        ''' </summary>
        Public Shared Function SplitData(ByVal text As String, ByVal separator As String, ByVal quote As String) As String()
            Dim result As New List(Of String)
            Dim field As New StringBuilder()
            Dim quoted As Boolean = False
            Dim i As Integer = 0
            Do While i < text.Length
                If quote.Length > 0 AndAlso String.CompareOrdinal(text, i, quote, 0, quote.Length) = 0 Then
                    quoted = Not quoted
                    i += quote.Length
                ElseIf Not quoted AndAlso String.CompareOrdinal(text, i, separator, 0, separator.Length) = 0 Then
                    result.Add(field.ToString())
                    field.Clear()
                    i += separator.Length
                Else
                    field.Append(text(i))
                    i += 1
                End If
            Loop
            result.Add(field.ToString())
            Return result.ToArray()
        End Function

    End Class

End Namespace
