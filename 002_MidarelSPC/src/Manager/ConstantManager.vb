' Loads and saves the constant settings entity, either at a path taken from the application's
' "Constant" setting under the application folder or at a path the caller gives. A path ending in
' .xml, in any letter case, is read and written as plain XML. Any other extension holds the same
' XML passed through RijndaelManager with a fixed key string, so Read and Write must keep using
' the same key.
Imports System.IO
Imports PSC.Framework.Serialization
Imports PSC.Framework.Security.Cryptography
Imports PSC.Framework.Util

Namespace Manager
    Public Class ConstantManager
        ''' <summary>
        ''' Default file path, fixed at construction; the parameterless Read and Write overloads
        ''' both use it.
        ''' </summary>
        Private _path As String

        Public Sub New()
            _path = String.Format("{0}\{1}", _
                                  PSC.Framework.Util.AppUtils.GetAppPath, _
                                  PSC.Framework.Util.AppUtils.GetAppSetting("Constant"))
        End Sub

        Public Function Read() As Entity.ConstantEntity
            Return Read(_path)
        End Function

        Public Function Read(ByVal path As String) As Entity.ConstantEntity
            Dim result As Entity.ConstantEntity = Nothing

            If path.EndsWith(".xml", StringComparison.InvariantCultureIgnoreCase) Then
                Dim xRead As New XmlFileSerializer(Of Entity.ConstantEntity)
                result = xRead.Deserialize(path)
            Else
                Using fsRead As New FileStream(path, FileMode.Open)
                    Using msWork As New MemoryStream
                        Dim data As Byte()
                        Dim crypto As RijndaelManager

                        ' The whole file is read into one buffer sized from the stream length, and
                        ' that buffer is then decrypted.
                        ReDim data(fsRead.Length - 1)
                        fsRead.Read(data, 0, data.Length)

                        crypto = New RijndaelManager
                        crypto.Decrypt(msWork, data, "ENCRYPTION_PASSWORD")

                        ' ToArray copies all the decrypted bytes whatever msWork's position is,
                        ' and the new stream starts at offset zero for the deserializer.
                        Using msWork2 As New MemoryStream(msWork.ToArray)
                            Dim xRead As New XmlFileSerializer(Of Entity.ConstantEntity)
                            result = xRead.Deserialize(msWork2)
                        End Using
                    End Using
                End Using
            End If
            ' Callers never get Nothing back, because an empty result is replaced by a default
            ' ConstantEntity.
            If result Is Nothing Then
                result = New Entity.ConstantEntity
            End If
            Return result
        End Function

        Public Sub Write(ByVal entity As Entity.ConstantEntity)
            Write(_path, entity)
        End Sub

        Public Sub Write(ByVal path As String, ByVal entity As Entity.ConstantEntity)
            Dim dWrite As String = IO.Path.GetDirectoryName(path)

            ' The target folder is created first, so the first save into a new directory succeeds.
            If Not Directory.Exists(dWrite) Then Directory.CreateDirectory(dWrite)
            If path.EndsWith(".xml", StringComparison.InvariantCultureIgnoreCase) Then
                Dim xWrite As New XmlFileSerializer(Of Entity.ConstantEntity)
                xWrite.Serialize(path, entity)
            Else
                ' FileMode.Create replaces any existing file. The entity is serialized to memory
                ' first, and only the encrypted bytes reach the disk.
                Using fsWrite As New FileStream(path, FileMode.Create)
                    Using msWrite As New MemoryStream
                        Dim xWrite As New XmlFileSerializer(Of Entity.ConstantEntity)
                        xWrite.Serialize(msWrite, entity)
                        Dim crypto As New RijndaelManager
                        crypto.Encrypt(fsWrite, msWrite.ToArray, "ENCRYPTION_PASSWORD")
                    End Using
                End Using
            End If
        End Sub

    End Class
End Namespace
