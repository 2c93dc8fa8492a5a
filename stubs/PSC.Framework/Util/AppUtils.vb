' Stand-in for PSC.Framework.Util.AppUtils (the maker's framework, not to be had): the application
' folder and the appSettings of the program's configuration file.
Imports System.Collections.Specialized
Imports System.Configuration

Namespace Util

    Public NotInheritable Class AppUtils

        Private Sub New()
        End Sub

        ''' <summary>The folder the program runs from, without a trailing separator.</summary>
        Public Shared Function GetAppPath() As String
            Return AppDomain.CurrentDomain.BaseDirectory.TrimEnd(IO.Path.DirectorySeparatorChar, IO.Path.AltDirectorySeparatorChar)
        End Function

        Public Shared Function GetAppSetting(ByVal key As String) As String
            Return ConfigurationManager.AppSettings(key)
        End Function

        Public Shared Function GetAppSettings() As NameValueCollection
            Return ConfigurationManager.AppSettings
        End Function

    End Class

End Namespace
