' Looks up equipment entries in an XML model file whose path joins the application folder with the
' "Model" setting. The collection is held in a shared field, so it is loaded and sorted once and
' then reused by every instance. The sort is what lets the two Read overloads use BinarySearch
' with a probe entity. A failed lookup throws ApplicationException, and Write saves the shared
' collection back to the same file but only after a load.
Imports System.IO
Imports PSC.Framework.Serialization
Imports PSC.Framework.Util
Imports Midarel.Entity

Namespace Manager

Public Class EquipmentManager

  Private Shared _collection As EquipmentCollection

  Public Sub New()
  End Sub

  Public Function Read(ByVal frequency As Integer) As EquipmentEntity

    ReadXml()

    ' The probe is compared with the same EquipmentEntity ordering that Sort used, and a negative
    ' result means no entry matched.
    Dim index As Integer = _collection.Items.BinarySearch(New EquipmentEntity(frequency))
    If index < 0 Then
      Throw New ApplicationException
    End If

    Return _collection.Items(index)

  End Function

  Public Function Read(ByVal frequency As Integer, ByVal customer As String) As EquipmentEntity

    ReadXml()

    Dim index As Integer = _collection.Items.BinarySearch(New EquipmentEntity With {.Frequency = frequency, .Customer = customer})
    If index < 0 Then
      Throw New ApplicationException
    End If

    Return _collection.Items(index)

  End Function

  Private Sub ReadXml()

    ' Later calls return at once, so changes to the file after the first load are not seen.
    If _collection IsNot Nothing Then Return

    Dim filePath As String = Path.Combine(AppUtils.GetAppPath, AppUtils.GetAppSetting("Model"))
    Dim serializer As New XmlFileSerializer(Of EquipmentCollection)
    _collection = serializer.Deserialize(filePath)
    _collection.Items.Sort()

  End Sub

  Private Sub Write()

    If _collection Is Nothing Then
      Throw New ApplicationException
    End If

    WriteXml()

  End Sub

  Private Sub WriteXml()

    Dim filePath As String = Path.Combine(AppUtils.GetAppPath, AppUtils.GetAppSetting("Model"))
    Dim serializer As New XmlFileSerializer(Of EquipmentCollection)
    serializer.Serialize(filePath, _collection)

  End Sub

End Class

End Namespace
