' Stand-in for PSC.Framework.Serialization.XmlFileSerializer(Of T) (the maker's framework, not to be
' had): XmlSerializer over a file or a stream; a file that does not exist reads as Nothing.
Imports System.IO
Imports System.Xml.Serialization

Namespace Serialization

    Public Class XmlFileSerializer(Of T)

        Private ReadOnly _serializer As New XmlSerializer(GetType(T))

        Public Function Deserialize(ByVal path As String) As T
            If Not File.Exists(path) Then
                Return Nothing
            End If
            Using stream As New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.Read)
                Return Deserialize(stream)
            End Using
        End Function

        Public Function Deserialize(ByVal stream As Stream) As T
            Return DirectCast(_serializer.Deserialize(stream), T)
        End Function

        Public Sub Serialize(ByVal path As String, ByVal o As T)
            Using stream As New FileStream(path, FileMode.Create, FileAccess.Write)
                Serialize(stream, o)
            End Using
        End Sub

        Public Sub Serialize(ByVal stream As Stream, ByVal o As T)
            _serializer.Serialize(stream, o)
        End Sub

    End Class

End Namespace
