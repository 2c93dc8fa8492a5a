' Keeps a list of templates and finds one by its SourceType.
Imports System.Collections.Generic

Namespace Entity
    <System.Xml.Serialization.XmlInclude(GetType(TemplateEntity))> _
    Public Class TemplateCollection
        ''' <summary>
        ''' 模板集合
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItem(GetType(TemplateEntity))> _
        Public ReadOnly Property Items() As List(Of TemplateEntity)
            Get
                Return m_items
            End Get
        End Property
        Private m_items As New List(Of TemplateEntity)
        Public Function GetTemplate(ByVal sourceType As String) As TemplateEntity
            ' Linear scan that returns the first match. String.Equals compares ordinally and is
            ' case-sensitive, Nothing matches only Nothing, and no match gives Nothing.
            For Each t As TemplateEntity In Me.Items
                If String.Equals(t.SourceType, sourceType) Then
                    Return t
                End If
            Next
            Return Nothing
        End Function

    End Class
End Namespace
