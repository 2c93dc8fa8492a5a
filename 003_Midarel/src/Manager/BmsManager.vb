' Loads and saves the BmsCollection as an XML file under the application path, named by the
' "System" app setting. Every lookup calls Read, so each one deserializes the file again and sees
' whatever Write stored in between.
Imports System.IO
Imports PSC.Framework
Imports PSC.Framework.Util
Imports PSC.Framework.Device
Imports PSC.Framework.Serialization
Imports PSC.Framework.File
Imports PSC.Framework.Net
Imports PSC.Framework.Net.Scripts
Imports PSC.Framework.UI.Forms
Imports Midarel.Entity

Namespace Manager
    ''' <summary>
    ''' Bms管理器
    ''' </summary>
    Public Class BmsManager

#Region "方法"
        ''' <summary>
        ''' 读文件
        ''' </summary>
        Public Function Read() As BmsCollection
            Dim data As BmsCollection
            ' Joined with a backslash; Write builds the path the same way, so both address the
            ' same file.
            Dim path As String = String.Format("{0}\{1}", AppUtils.GetAppPath(), AppUtils.GetAppSetting("System"))

            Dim serializer As New XmlFileSerializer(Of BmsCollection)
            data = serializer.Deserialize(path)

            ' A file that deserializes to Nothing is reported as InvalidOperationException, so
            ' callers never receive Nothing from Read.
            If data Is Nothing Then
                Throw New InvalidOperationException
            End If

            Return data
        End Function

        ''' <summary>
        ''' 写文件
        ''' </summary>
        Public Sub Write(ByVal collection As BmsCollection)
            Dim path As String = String.Format("{0}\{1}", AppUtils.GetAppPath(), AppUtils.GetAppSetting("System"))

            Dim serializer As New XmlFileSerializer(Of BmsCollection)
            serializer.Serialize(path, collection)
        End Sub


        Public Function GetBmsEntity(ByVal systemType As SystemTypes) As BmsEntity
            Dim itemList As BmsCollection = Me.Read()
            Dim item As BmsEntity
            ' Returns the first entity with the system type, or Nothing when none matches.
            For index As Integer = 0 To itemList.Items.Count - 1 Step 1
                item = itemList.Items.Item(index)
                If item.SystemType = systemType Then
                    Return item
                End If
            Next

            Return Nothing
        End Function

        Public Function GetBmsEntity(ByVal systemType As SystemTypes, ByVal serverType As ServerTypes) As BmsEntity
            Dim itemList As BmsCollection = Me.Read()
            Dim item As BmsEntity
            For index As Integer = 0 To itemList.Items.Count - 1 Step 1
                item = itemList.Items.Item(index)
                ' Both the system type and the server type must match; the first such entity wins,
                ' otherwise Nothing.
                If item.SystemType = systemType _
                    AndAlso item.ServerType = serverType Then
                    Return item
                End If
            Next

            Return Nothing
        End Function

        Public Function GetBmsCollection(ByVal systemType As SystemTypes) As BmsCollection
            ' Returns a new collection holding every entity of the system type; it may be empty
            ' but is never Nothing.
            Dim collection As New BmsCollection
            Dim itemList As BmsCollection = Me.Read()
            Dim item As BmsEntity
            For index As Integer = 0 To itemList.Items.Count - 1 Step 1
                item = itemList.Items.Item(index)
                If item.SystemType = systemType Then
                    collection.Items.Add(item)
                End If
            Next

            Return collection
        End Function

#End Region

    End Class

End Namespace
