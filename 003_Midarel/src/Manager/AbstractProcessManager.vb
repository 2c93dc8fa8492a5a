' Base for process managers. Execute receives a network device, a script action and an argument
' list, and does nothing here, so a subclass that does not override it ignores the call. Dispose
' follows the standard pattern with nothing to release.
Imports PSC.Framework
Imports PSC.Framework.Sql
Imports PSC.Framework.Util
Imports PSC.Framework.Device
Imports PSC.Framework.Serialization
Imports PSC.Framework.File
Imports PSC.Framework.Net
Imports PSC.Framework.UI.Forms
Imports PSC.Framework.Windows.Forms
Imports PSC.Framework.Net.Scripts

Imports Midarel.Entity


Namespace Manager
    ''' <summary>
    ''' 抽象处理管理器
    ''' </summary>
    Public MustInherit Class AbstractProcessManager
        Implements IDisposable

        ''' <summary>
        ''' 数据处理
        ''' </summary>
        ''' <param name="server">服务器</param>
        ''' <param name="action">指令</param>
        ''' <param name="args">参数</param>
        Public Overridable Sub Execute(ByVal server As PSC.Framework.Net.INetDevice, ByVal action As PSC.Framework.Net.Scripts.ActionEntity, ByVal args As System.Collections.Generic.List(Of Object))

        End Sub

#Region "IDisposable Support"
        ''' <summary>
        ''' Set by the first Dispose; the disposing branch is empty, so repeated calls change
        ''' nothing further.
        ''' </summary>
        Private disposedValue As Boolean = False        ' 检测冗余的调用

        ' IDisposable
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                End If
            End If
            Me.disposedValue = True
        End Sub

        ' 添加 Dispose 以便正确处理。
        Public Sub Dispose() Implements IDisposable.Dispose
            ' 请勿更改此代码。请将清理代码放入上面的 Dispose(ByVal disposing As Boolean) 中。
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class

End Namespace
