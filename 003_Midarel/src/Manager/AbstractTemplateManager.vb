' Base for managers driven by a TemplateCollection. One of the Load overloads must run before
' Templates is used. Each overload creates a TemplateManager, loads the default set, a set from a
' path or the set for a system type, and replaces any earlier collection. ConvertValue turns
' template text into typed values, and parse failures give defaults instead of exceptions.
' ManufactureParameter rewrites a string value in place by a named operation, optionally reversed.
Imports PSC.Framework.Util
Imports Midarel.Entity
Imports PSC.Framework.Serialization
Imports System.IO
Imports PSC.Framework.Device


Namespace Manager
    ''' <summary>
    ''' 抽象模板管理器
    ''' </summary>
    Public MustInherit Class AbstractTemplateManager
        ''' <summary>
        ''' 模板集合
        ''' </summary>
        Private _templates As TemplateCollection
        ''' <summary>
        ''' Nothing until a Load overload has run.
        ''' </summary>
        Protected ReadOnly Property Templates() As TemplateCollection
            Get
                Return _templates
            End Get
        End Property

        ''' <summary>
        ''' 加载数据
        ''' </summary>
        Public Sub Load()
            Dim manager As New TemplateManager
            _templates = manager.Load
        End Sub

        ''' <summary>
        ''' 加载数据
        ''' </summary>
        Public Sub Load(ByVal path As String)
            Dim manager As New TemplateManager
            _templates = manager.Load(path)
        End Sub

        ''' <summary>
        ''' 加载数据
        ''' </summary>
        Public Sub Load(ByVal systemType As SystemTypes)
            Dim manager As New TemplateManager
            _templates = manager.Load(systemType)
        End Sub

        ''' <summary>
        ''' 转换数据类型
        ''' </summary>
        Protected Function ConvertValue(ByVal parameter As String, ByVal type As String) As Object
            ' A type such as "integer,hex" splits into type "integer" and condition "hex"; parts
            ' after the second are ignored, and without a comma no condition applies.
            Dim format As String = String.Empty
            If type.IndexOf(","c) >= 0 Then
                Dim parameters() As String = type.Split(","c)
                type = parameters(0)
                format = parameters(1)
            End If
            Return ConvertValue(parameter, type, format)
        End Function

        ''' <summary>
        ''' 转换数据类型
        ''' </summary>
        Protected Function ConvertValue(ByVal parameter As String, ByVal type As String, ByVal condition As String) As Object
            Dim value As Object = Nothing
            ' Type names match case-insensitively, and an unlisted type returns Nothing. Invalid
            ' text yields False, 0, 0.0 or DateTime.MinValue rather than an exception.
            Select Case type.ToLower()
                Case "boolean"
                    Dim ret As Boolean = False
                    Boolean.TryParse(parameter, ret)
                    value = ret
                Case "integer"
                    ' Only the integer case uses the condition: "hex" sends the text to
                    ' NumberUtils.HexStringToInteger instead of decimal parsing.
                    If condition.ToLower.Equals("hex") Then
                        value = NumberUtils.HexStringToInteger(parameter)
                    Else
                        Dim ret As Integer = 0
                        Integer.TryParse(parameter, ret)
                        value = ret
                    End If
                Case "long"
                    Dim ret As Long = 0
                    Int64.TryParse(parameter, ret)
                    value = ret
                Case "double"
                    Dim ret As Double = 0
                    Double.TryParse(parameter, ret)
                    value = ret
                Case "datetime"
                    Dim ret As DateTime = DateTime.MinValue
                    DateTime.TryParse(parameter, ret)
                    value = ret
                Case "string"
                    value = parameter
            End Select
            Return value
        End Function

        ''' <summary>
        ''' Applies key to value in place. Reverse undoes the arithmetic keys, with add and sub
        ''' swapping and mul and div swapping: add with "10" turns "5" into "15", and reversed into
        ''' "-5". Numbers go through Double.Parse, so invalid text throws, and the result is turned
        ''' back into a string. An unknown key leaves value unchanged.
        ''' </summary>
        Protected Sub ManufactureParameter(ByVal key As String, ByRef value As String, ByVal subValue As List(Of String), ByVal reverse As Boolean)
            Select Case key.ToLower
                Case "add"
                    If reverse = False Then
                        value = Double.Parse(value) + Double.Parse(subValue(0))
                    Else
                        value = Double.Parse(value) - Double.Parse(subValue(0))
                    End If
                Case "sub"
                    If reverse = False Then
                        value = Double.Parse(value) - Double.Parse(subValue(0))
                    Else
                        value = Double.Parse(value) + Double.Parse(subValue(0))
                    End If
                Case "mul"
                    If reverse = False Then
                        value = Double.Parse(value) * Double.Parse(subValue(0))
                    Else
                        value = Double.Parse(value) / Double.Parse(subValue(0))
                    End If
                Case "div"
                    If reverse = False Then
                        value = Double.Parse(value) / Double.Parse(subValue(0))
                    Else
                        value = Double.Parse(value) * Double.Parse(subValue(0))
                    End If
                ' Text that parses as a date is reformatted with subValue(0) as a date format;
                ' other text is placed into it as a composite format, so "ab" with "[{0}]" gives
                ' "[ab]". This and the keys below do nothing when reverse is set.
                Case "format"
                    If reverse = False Then
                        Dim tmp As DateTime = DateTime.MinValue
                        If DateTime.TryParse(value, tmp) Then
                            value = DateTime.Parse(value).ToString(subValue(0))
                        Else
                            value = String.Format(subValue(0), value)
                        End If
                    End If
                Case "select"
                    If reverse = False Then
                        If String.IsNullOrEmpty(value) = False Then
                            ' value is an index into subValue: "1" with {"Off","On"} gives "On";
                            ' an empty value is left alone.
                            value = subValue(CInt(value))
                        End If
                    End If
                Case "length"
                    If reverse = False Then
                        ' Cuts to at most subValue(0) characters: "abcdef" with "3" gives "abc".
                        If value.Length > Integer.Parse(subValue(0)) Then
                            value = value.Substring(0, Integer.Parse(subValue(0)))
                        End If
                    End If
                Case "nullable"
                    If reverse = False Then
                        ' A value equal to subValue(0) becomes subValue(1): "0" with {"0","-"}
                        ' gives "-".
                        If String.Equals(value, subValue(0)) Then
                            value = subValue(1)
                        End If
                    End If
            End Select
        End Sub
    End Class
End Namespace
