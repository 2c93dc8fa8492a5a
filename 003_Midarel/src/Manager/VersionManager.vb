' Picks the version entry for a system from regex patterns loaded from the XML file named by the
' "Version" setting. Load must run first, and until it has produced a collection GetVersion
' returns Nothing. Because entries are sorted after loading, the first entry in that order with
' the right system type and a matching pattern wins.
Imports System.IO
Imports System.Text.RegularExpressions
Imports PSC.Framework.Util
Imports PSC.Framework.Serialization
Imports Midarel.Entity

Namespace Manager

''' <summary>
''' 版本查询类
''' </summary>
Public Class VersionManager

  Private _path As String
  Private _collection As VersionCollection

  Public Sub New()
    _path = Path.Combine(AppUtils.GetAppPath, AppUtils.GetAppSetting("Version"))
  End Sub

  Public Sub Load()
    Dim serializer As New XmlFileSerializer(Of VersionCollection)
    _collection = serializer.Deserialize(_path)
    If _collection IsNot Nothing Then
      _collection.Items.Sort()
    End If
  End Sub

  Public Function GetVersion(ByVal systemType As SystemTypes, ByVal systemVersion As String) As VersionEntity
    If _collection Is Nothing Then Return Nothing
    For Each item As VersionEntity In _collection.Items
      If systemType = item.SystemType Then
        ' Matching ignores case and succeeds anywhere in the string unless the pattern is
        ' anchored, so "V2" matches "SV2.1".
        Dim regex As New Regex(item.Pattern, RegexOptions.Compiled Or RegexOptions.IgnoreCase)
        Dim match As Match = regex.Match(systemVersion)
        If match.Success Then
          Return item
        End If
      End If
    Next
    Return Nothing
  End Function

End Class

End Namespace
