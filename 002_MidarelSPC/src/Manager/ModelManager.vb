' Loads and saves the model collection, either at a default path or at a path the caller supplies.
' The default path is the application folder joined to the "Model" app setting. A path ending in
' ".xml" (any case) is read and written as plain XML through the serializer. Any other path is
' treated as encrypted: the whole file is decrypted into memory before deserializing, and writing
' serializes into memory before encrypting into the file. Read never returns Nothing.
Namespace Manager
Public Class ModelManager
    Private _path As String

    Public Sub New()

        ' A setting of "data\models.bin" gives "<app path>\data\models.bin", so the non-XML
        ' encrypted branch applies.
        _path = String.Format("{0}\{1}", PSC.Framework.Util.AppUtils.GetAppPath(), _
                 PSC.Framework.Util.AppUtils.GetAppSetting("Model"))
    End Sub

    Public Function Read() As SPC.Entity.ModelCollection
        Return Read(_path)
    End Function

    Public Function Read(ByVal path As String) As SPC.Entity.ModelCollection
        Dim collection As SPC.Entity.ModelCollection = Nothing
        If path.EndsWith(".xml", System.StringComparison.InvariantCultureIgnoreCase) Then
            Dim xml As New PSC.Framework.Serialization.XmlFileSerializer(Of SPC.Entity.ModelCollection)
            collection = xml.Deserialize(path)
        Else
            Using fileStream As New IO.FileStream(path, IO.FileMode.Open)
                Using ms As New IO.MemoryStream
                    ' The upper bound is Length - 1, so the array holds exactly Length bytes. An
                    ' empty file gives an empty array.
                    Dim byteData(fileStream.Length - 1) As Byte

                    fileStream.Read(byteData, 0, byteData.Length)

                    Dim rijndal As New PSC.Framework.Security.Cryptography.RijndaelManager
                    rijndal.Decrypt(ms, byteData, "ENCRYPTION_PASSWORD_PLACEHOLDER")
                    ' After decryption, ms is positioned at its end. Copying its bytes into a new
                    ' stream starting at position 0 lets the deserializer read from the beginning.
                    Using ims As New IO.MemoryStream(ms.ToArray())

                        Dim xml As New PSC.Framework.Serialization.XmlFileSerializer(Of SPC.Entity.ModelCollection)
                        collection = xml.Deserialize(ims)
                    End Using
                End Using
            End Using
        End If

        ' If the deserializer produces Nothing, an empty collection is returned, so callers never
        ' get Nothing.
        If collection Is Nothing Then
            collection = New SPC.Entity.ModelCollection
        End If

        Return collection
    End Function

    Public Sub Write(ByVal collection As Entity.ModelCollection)
        Write(_path, collection)
    End Sub

    Public Sub Write(ByVal path As String, _
                     ByVal collection As SPC.Entity.ModelCollection)

        ' The folder is created first so that the serializer or the FileStream does not fail on a
        ' missing directory.
        Dim dir As String = IO.Path.GetDirectoryName(path)
        If IO.Directory.Exists(dir) = False Then
            IO.Directory.CreateDirectory(dir)
        End If

        If path.EndsWith(".xml", System.StringComparison.InvariantCultureIgnoreCase) Then
            Dim xml As New PSC.Framework.Serialization.XmlFileSerializer(Of SPC.Entity.ModelCollection)
            xml.Serialize(path, collection)
        Else
            ' FileMode.Create replaces any existing file, so stale encrypted bytes cannot remain
            ' past the new data.
            Using fileStream As New IO.FileStream(path, IO.FileMode.Create)
                Using ms As New IO.MemoryStream
                    Dim xml As New PSC.Framework.Serialization.XmlFileSerializer(Of SPC.Entity.ModelCollection)
                    ' Serializing to memory first gives Encrypt the complete plaintext as a single
                    ' byte array.
                    xml.Serialize(ms, collection)

                    Dim rijndal As New PSC.Framework.Security.Cryptography.RijndaelManager
                    rijndal.Encrypt(fileStream, ms.ToArray, "ENCRYPTION_PASSWORD_PLACEHOLDER")

                End Using
            End Using
        End If

    End Sub
End Class
End Namespace
