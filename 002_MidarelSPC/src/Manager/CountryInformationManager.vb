' Reads and writes the country list as XML, in the file named by the "Country" app setting under
' the application folder. The list is stored inside a CountryCompatibleEntity: Read unwraps it and
' Write builds one around the given collection. Both methods rebuild the same path on every call,
' so a change to one path expression must also be made in the other.
Imports PSC.Framework.Serialization
Imports PSC.Framework.Util

Namespace Manager
    Public Class CountryInformationManager

        Public Function Read() As Entity.CountryInformationCollection
            Dim path As String = String.Format("{0}\{1}", _
                                               PSC.Framework.Util.AppUtils.GetAppPath, _
                                               PSC.Framework.Util.AppUtils.GetAppSetting("Country"))
            Dim xRead As New XmlFileSerializer(Of Entity.CountryCompatibleEntity)
            Dim compatible As Entity.CountryCompatibleEntity

            compatible = xRead.Deserialize(path)
            ' A Nothing result is replaced with a default wrapper, so Read returns that wrapper's
            ' Countries instead of failing on Nothing.
            If compatible Is Nothing Then
                compatible = New Entity.CountryCompatibleEntity
            End If
            Return compatible.Countries
        End Function

        Public Sub Write(ByVal collection As Entity.CountryInformationCollection)
            Dim path As String = String.Format("{0}\{1}", _
                                               PSC.Framework.Util.AppUtils.GetAppPath, _
                                               PSC.Framework.Util.AppUtils.GetAppSetting("Country"))
            Dim xWrite As New XmlFileSerializer(Of Entity.CountryCompatibleEntity)
            Dim compatible As Entity.CountryCompatibleEntity
            Dim dWrite As String = IO.Path.GetDirectoryName(path)

            If Not IO.Directory.Exists(dWrite) Then IO.Directory.CreateDirectory(dWrite)
            compatible = New Entity.CountryCompatibleEntity(collection)
            xWrite.Serialize(path, compatible)
        End Sub

    End Class
End Namespace
