' Base for controllers that report work through four events: process state, progress, per-action
' execution and server status. Each family of overloads builds its event-args object and funnels
' into the one overload taking that object, so overriding that overload covers the whole family.
' That overload drops the notification when nobody has subscribed. Otherwise it marshals the
' notification through SynchronizingObject when one is set, or raises it on the calling thread.
' State, progress and status are posted asynchronously with BeginInvoke, while ActionExecution
' uses blocking Invoke, so only that event makes the raising code wait for its handlers.
Imports PSC.Framework
Imports PSC.Framework.UI.Forms
Imports PSC.Framework.Net
Imports PSC.Framework.Net.Scripts
Imports System.ComponentModel

Namespace Controller

    ''' <summary>
    ''' 抽象命令控制器
    ''' </summary>
    Public MustInherit Class AbstractCommandController

        ''' <summary>
        ''' 获取或设置同步事件的线程
        ''' </summary>
        Public Property SynchronizingObject() As ISynchronizeInvoke
            Get
                Return _synchronizingObject
            End Get
            Set(ByVal value As ISynchronizeInvoke)
                _synchronizingObject = value
            End Set
        End Property
        ''' <summary>
        ''' Shared by every raise helper below; while it is Nothing, handlers run synchronously on
        ''' whichever thread called the helper.
        ''' </summary>
        Dim _synchronizingObject As ISynchronizeInvoke

        ''' <summary>
        ''' Nothing in this class reads or fills this map, and it stays Nothing until a caller
        ''' assigns one, so readers have to check before using it.
        ''' </summary>
        Private _messages As Dictionary(Of String, String)

        ''' <summary>
        ''' 获取或设置目标事件类型的消息
        ''' </summary>
        Public Property Messages() As Dictionary(Of String, String)
            Get
                Return _messages
            End Get
            Set(ByVal value As Dictionary(Of String, String))
                _messages = value
            End Set
        End Property

        ''' <summary>
        ''' 当状态更改后发生
        ''' </summary>
        Public Event ProcessStateChanged As Control.ProcessStateChangedEventHandler
        ''' <summary>
        ''' 当列表中每一项成功完成后发生   (包括异常！异常旨在写入日志)
        ''' </summary>
        Public Event ProgressChanged As Control.ProgressChangedEventHandler
        Public Event ActionExecution As ActionExecutionEventHandler
        ''' <summary>
        ''' 当状态发生更改时发生
        ''' </summary>
        ''' <remarks>通常情况下状态是服务器的状态，异常旨在抛向用户消息框</remarks>
        Public Event StatusChanged As StatusChangedEventHandler

#Region " OnProcessStateChanged "

        ''' <summary>
        ''' 发生 <see cref="ProcessStateChanged" /> 事件
        ''' </summary>
        ''' <param name="state">任务的状态</param>
        Protected Overridable Sub OnProcessStateChange(ByVal state As Control.ProcessState)
            ' Supplies an empty string rather than Nothing, so handlers of a plain state change
            ' still get a non-null message.
            OnProcessStateChange(state, String.Empty)
        End Sub
        ''' <summary>
        ''' 发生 <see cref="ProcessStateChanged" /> 事件
        ''' </summary>
        ''' <param name="state">任务的状态</param>
        ''' <param name="message">附加消息</param>
        Protected Overridable Sub OnProcessStateChange(ByVal state As Control.ProcessState, ByVal message As String)
            OnProcessStateChange(New Control.ProcessStateChangedEventArgs(state, message))
        End Sub
        ''' <summary>
        ''' 发生 <see cref="ProcessStateChanged" /> 事件
        ''' </summary>
        ''' <param name="state">任务的状态</param>
        ''' <param name="ex">异常</param>
        Protected Overridable Sub OnProcessStateChange(ByVal state As Control.ProcessState, ByVal ex As Exception)
            OnProcessStateChange(New Control.ProcessStateChangedEventArgs(state, ex))
        End Sub
        ''' <summary>
        ''' 发生 <see cref="ProcessStateChanged" /> 事件
        ''' </summary>
        ''' <param name="state">任务的状态</param>
        ''' <param name="message">附加消息</param>
        ''' <param name="ex">已发生的异常</param>
        Protected Overridable Sub OnProcessStateChange(ByVal state As Control.ProcessState, ByVal message As String, ByVal ex As Exception)
            OnProcessStateChange(New Control.ProcessStateChangedEventArgs(state, message, ex))
        End Sub
        ''' <summary>
        ''' 发生 <see cref="ProcessStateChanged" /> 事件
        ''' </summary>
        ''' <param name="e">事件参数</param>
        Protected Overridable Sub OnProcessStateChange(ByVal e As Control.ProcessStateChangedEventArgs)

            ' ProcessStateChangedEvent is the hidden delegate VB keeps behind the event. Testing
            ' it first avoids handing Nothing to BeginInvoke and skips all work when no handler is
            ' attached.
            If ProcessStateChangedEvent Is Nothing Then Exit Sub
            If _synchronizingObject IsNot Nothing Then
                ' BeginInvoke queues the handlers on the synchronizing object's thread and returns
                ' at once, so they may run after this method and after the caller's following
                ' code; they all receive this same e instance.
                _synchronizingObject.BeginInvoke(ProcessStateChangedEvent, New Object() {Me, e})
            Else
                ' With no synchronizing object the handlers run here on the raising thread before
                ' the method returns, and an exception thrown by a handler surfaces in the caller.
                RaiseEvent ProcessStateChanged(Me, e)
            End If

        End Sub

#End Region

#Region "OnProgressChanged"

        ''' <summary>
        ''' 发生 <see cref="ProgressChanged" /> 事件
        ''' </summary>
        ''' <param name="percentage">行为完成的百分比</param>
        Protected Overridable Sub OnProgressChange(ByVal percentage As Int32)
            ' Same empty-message default as the state helpers, so progress raised through this
            ' overload carries a non-null message.
            OnProgressChange(percentage, String.Empty)
        End Sub
        ''' <summary>
        ''' 发生 <see cref="ProgressChanged" /> 事件
        ''' </summary>
        ''' <param name="percentage">行为完成的百分比</param>
        ''' <param name="message">附加消息</param>
        Protected Overridable Sub OnProgressChange(ByVal percentage As Int32, ByVal message As String)
            OnProgressChange(New Control.ProgressChangedEventArgs(percentage, message))
        End Sub
        ''' <summary>
        ''' 发生 <see cref="ProgressChanged" /> 事件
        ''' </summary>
        ''' <param name="e">事件参数</param>
        Protected Overridable Sub OnProgressChange(ByVal e As Control.ProgressChangedEventArgs)

            ' Same guard-then-marshal pattern as OnProcessStateChange. Because progress is queued
            ' asynchronously, several quick reports can pile up on the target thread before any of
            ' them runs.
            If ProgressChangedEvent Is Nothing Then Exit Sub
            If _synchronizingObject IsNot Nothing Then
                _synchronizingObject.BeginInvoke(ProgressChangedEvent, New Object() {Me, e})
            Else
                RaiseEvent ProgressChanged(Me, e)
            End If

        End Sub

#End Region

#Region " OnActionExecution "

        Protected Overridable Sub OnActionExecution(ByVal device As INetDevice, ByVal action As ActionEntity)
            ' Builds args without an exception; the three-argument overload is the one that
            ' attaches an exception.
            OnActionExecution(New ActionExecutionEventArgs(device, action))
        End Sub
        Protected Overridable Sub OnActionExecution(ByVal device As INetDevice, ByVal action As ActionEntity, ByVal exception As Exception)
            OnActionExecution(New ActionExecutionEventArgs(device, action, exception))
        End Sub
        Protected Overridable Sub OnActionExecution(ByVal e As ActionExecutionEventArgs)
            If ActionExecutionEvent Is Nothing Then Exit Sub
            If _synchronizingObject IsNot Nothing Then
                ' Invoke blocks this thread until the handlers have returned on the synchronizing
                ' object's thread, so a slow handler directly delays the caller.
                _synchronizingObject.Invoke(ActionExecutionEvent, New Object() {Me, e})
            Else
                RaiseEvent ActionExecution(Me, e)
            End If
        End Sub

#End Region

#Region " OnStatusChanged "

        ''' <summary>
        ''' 发生 <see cref="StatusChanged" /> 事件
        ''' </summary>
        ''' <param name="eventType">表示状态更改的类型</param>
        ''' <param name="server">包含当前状态的服务器设备</param>
        Protected Overridable Sub OnStatusChanged(ByVal eventType As Int32, ByVal server As INetDevice)
            ' Passes Nothing explicitly, which matches calling the three-argument overload with no
            ' exception.
            OnStatusChanged(New StatusChangedEventArgs(eventType, server, Nothing))
        End Sub
        ''' <summary>
        ''' 发生 <see cref="StatusChanged" /> 事件
        ''' </summary>
        ''' <param name="eventType">表示状态更改的类型</param>
        ''' <param name="server">包含当前状态的服务器设备</param>
        ''' <param name="exception">异常</param>
        Protected Overridable Sub OnStatusChanged(ByVal eventType As Int32, ByVal server As INetDevice, ByVal exception As Exception)
            OnStatusChanged(New StatusChangedEventArgs(eventType, server, exception))
        End Sub
        ''' <summary>
        ''' 发生 <see cref="StatusChanged" /> 事件
        ''' </summary>
        ''' <param name="e">包含状态的事件参数</param>
        Protected Overridable Sub OnStatusChanged(ByVal e As StatusChangedEventArgs)

            ' Same subscriber guard as the other raise helpers, written as a nested If instead of
            ' an early exit.
            If Not StatusChangedEvent Is Nothing Then
                If _synchronizingObject IsNot Nothing Then
                    _synchronizingObject.BeginInvoke(StatusChangedEvent, New Object() {Me, e})
                Else
                    RaiseEvent StatusChanged(Me, e)
                End If
            End If

        End Sub

#End Region

    End Class

End Namespace
