' Supplies file mapping collections, grouped by identifier, from the file named by the "Mapping"
' setting. A path ending in .xml, in any letter case, is deserialized directly. Any other path is
' read whole into a byte buffer, decrypted through RijndaelManager into a memory stream, and the
' resulting XML is then deserialized. Load must run before GetFileMapping, which scans the
' organizations in order and returns the items of the first one whose identifier matches.
Imports System.IO
Imports PSC.Framework.Util
Imports PSC.Framework.Serialization
Imports PSC.Framework.Security.Cryptography
Imports Midarel.Entity

Namespace Manager

Public Class FileMappingManager

  Private _path As String
  Private _collection As OrganizeCollection

  Public Sub New()
    _path = Path.Combine(AppUtils.GetAppPath, AppUtils.GetAppSetting("Mapping"))
  End Sub

  ''' <summary>
  ''' 加载
  ''' </summary>
  Public Sub Load()
    ' Once a collection exists, later calls on this instance return without rereading the file.
    If _collection IsNot Nothing Then Return
    If _path.EndsWith(".xml", StringComparison.InvariantCultureIgnoreCase) Then
      Dim serializer As New XmlFileSerializer(Of OrganizeCollection)
      _collection = serializer.Deserialize(_path)
    Else
      Using reader As New FileStream(_path, FileMode.Open, FileAccess.Read, FileShare.Read)
        Using writer As New MemoryStream
          Dim buffer(reader.Length - 1) As Byte
          reader.Read(buffer, 0, buffer.Length)
          Dim manager As New RijndaelManager
          manager.Decrypt(writer, buffer, "ENCRYPTION_KEY_PLACEHOLDER")
          Using source As New MemoryStream(writer.ToArray)
            Dim serializer As New XmlFileSerializer(Of OrganizeCollection)
            _collection = serializer.Deserialize(source)
          End Using
        End Using
      End Using
    End If
  End Sub

  ''' <summary>
  ''' 获取文件映射集合
  ''' </summary>
  Public Function GetFileMapping(ByVal identifier As String) As FileMappingCollection
    ' The comparison is ordinal and case-sensitive, and when no identifier matches the result is
    ' Nothing.
    For Each organize As OrganizeEntity In _collection.Items
      If String.Equals(organize.Identifier, identifier) Then
        Return organize.Items
      End If
    Next
    Return Nothing
  End Function

End Class

End Namespace
