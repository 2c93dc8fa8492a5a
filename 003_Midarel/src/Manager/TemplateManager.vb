' Reads and writes template collections as XML. The parameterless Load takes its path from the
' "Template" setting. The SystemTypes overload takes its path from the TemplateFilePath of that
' system's BmsManager entry. Both paths are combined with the application folder and passed to
' Load(path), which returns Nothing when the file does not exist. Save serializes a collection to
' the given path.
Imports System.IO
Imports PSC.Framework.Util
Imports PSC.Framework.Serialization
Imports Midarel.Entity

Namespace Manager

Public Class TemplateManager

  Public Sub New()
  End Sub

  Public Function Load() As TemplateCollection
    Dim path As String = IO.Path.Combine(AppUtils.GetAppPath, AppUtils.GetAppSetting("Template"))
    Return Load(path)
  End Function

  Public Function Load(ByVal systemType As SystemTypes) As TemplateCollection

    Dim manager As New BmsManager
    Dim templateFilePath As String = manager.GetBmsEntity(systemType).TemplateFilePath
    Dim path As String = IO.Path.Combine(AppUtils.GetAppPath, templateFilePath)
    Return Load(path)

  End Function

  Public Function Load(ByVal path As String) As TemplateCollection

    Dim collection As TemplateCollection = Nothing
    ' A missing file is not an error; the caller receives Nothing instead.
    If IO.File.Exists(path) Then
      Dim serializer As New XmlFileSerializer(Of TemplateCollection)
      collection = serializer.Deserialize(path)
    End If
    Return collection

  End Function

  Public Sub Save(ByVal path As String, ByVal collection As TemplateCollection)
    Dim serializer As New XmlFileSerializer(Of TemplateCollection)
    serializer.Serialize(path, collection)
  End Sub

End Class

End Namespace
