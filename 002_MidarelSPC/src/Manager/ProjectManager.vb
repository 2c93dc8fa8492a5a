' Reads and writes a single project entity as plain XML, with no encrypted branch. The path
' (application folder plus the "Project" setting) is rebuilt on every call. Read falls back to an
' empty entity, and Write creates the folder before serializing.
Namespace Manager
Public Class ProjectManager
    Public Function Read() As SPC.Entity.ProjectEntity

        Dim path As String = String.Format("{0}\{1}", PSC.Framework.Util.AppUtils.GetAppPath(), _
                                           PSC.Framework.Util.AppUtils.GetAppSetting("Project"))

        Dim xml As New PSC.Framework.Serialization.XmlFileSerializer(Of SPC.Entity.ProjectEntity)
        Dim entity As SPC.Entity.ProjectEntity = xml.Deserialize(path)

        ' If the deserializer yields Nothing, a fresh entity is returned so callers never receive
        ' Nothing.
        If entity Is Nothing Then
            entity = New SPC.Entity.ProjectEntity
        End If

        Return entity
    End Function

    Public Sub Write(ByVal entity As SPC.Entity.ProjectEntity)

        Dim path As String = String.Format("{0}\{1}", PSC.Framework.Util.AppUtils.GetAppPath(), _
                                           PSC.Framework.Util.AppUtils.GetAppSetting("Project"))

        Dim xml As New PSC.Framework.Serialization.XmlFileSerializer(Of SPC.Entity.ProjectEntity)

        ' The parent folder must exist before serializing, or writing the file would fail.
        Dim dir As String = IO.Path.GetDirectoryName(path)

        If IO.Directory.Exists(dir) = False Then
            IO.Directory.CreateDirectory(dir)
        End If
        xml.Serialize(path, entity)
    End Sub
End Class
End Namespace
