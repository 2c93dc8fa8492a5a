' Base for invokers that expose their own non-public instance methods under string identifiers and
' report their work through four events. The constructor scans the runtime type for methods
' carrying InvokeAttribute and stores each as a delegate. After that, Invoke dispatches by
' identifier with an Object() argument array. The event helpers follow the same guard-then-marshal
' pattern as the command controller, and ActionExecuting adds a cancellable pre-action check whose
' outcome is copied back to the caller.
Imports PSC.Framework
Imports PSC.Framework.UI.Forms
Imports PSC.Framework.Net
Imports PSC.Framework.Net.Scripts
Imports System.ComponentModel
Imports System.Reflection
Imports Midarel.Net.Scripts

Namespace Controller

    Public MustInherit Class AbstractInvoker

        Dim _synchronizingObject As ISynchronizeInvoke
        Public Property SynchronizingObject() As ISynchronizeInvoke
            Get
                Return _synchronizingObject
            End Get
            Set(ByVal value As ISynchronizeInvoke)
                _synchronizingObject = value
            End Set
        End Property

        Public Event ProcessStateChanged As Control.ProcessStateChangedEventHandler
        Public Event StatusChanged As StatusChangedEventHandler
        Public Event ActionExecuting As EventHandler(Of ActionCancelEventArgs)
        Public Event ActionExecution As ActionExecutionEventHandler

        ''' <summary>
        ''' Identifier-to-delegate map, filled once in the constructor and only read afterwards.
        ''' </summary>
        Dim _invokeMethods As Dictionary(Of String, Action(Of Object())) = New Dictionary(Of String, Action(Of Object()))()

        Public Sub New()

            ' Me.GetType is the derived type being constructed, and only non-public instance
            ' methods are requested, so a marked Public or Shared method is never registered.
            Dim methods() As MethodInfo = Me.GetType.GetMethods(System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)

            For Each method As MethodInfo In methods
                ' False means only attributes declared on the method itself count, and only the
                ' first InvokeAttribute found on a method supplies the identifier.
                Dim invokeAttrs() As Attribute.InvokeAttribute = DirectCast(method.GetCustomAttributes(GetType(Attribute.InvokeAttribute), False), Attribute.InvokeAttribute())
                If invokeAttrs.Length <> 0 Then
                    Dim invokeAttr As Attribute.InvokeAttribute = invokeAttrs(0)
                    ' When two methods share an identifier, only the first one returned by
                    ' reflection is kept and the rest are silently ignored.
                    If _invokeMethods.ContainsKey(invokeAttr.Identifier) = False Then
                        ' CreateDelegate binds the method to this instance. It throws
                        ' ArgumentException if the method is not a Sub taking a single Object(),
                        ' which aborts construction of the derived object.
                        _invokeMethods.Add(invokeAttr.Identifier, DirectCast([Delegate].CreateDelegate(GetType(Action(Of Object())), Me, method), Action(Of Object())))
                    End If
                End If
            Next

        End Sub

        Public Overridable Sub Load()

        End Sub

        ''' <summary>
        ''' Unknown identifiers are ignored without error. A known one runs synchronously on the
        ''' caller's thread, not through SynchronizingObject, and its exceptions propagate to the
        ''' caller.
        ''' </summary>
        Public Sub Invoke(ByVal identifier As String, ByVal args As Object())
            If _invokeMethods.ContainsKey(identifier) Then
                _invokeMethods(identifier).Invoke(args)
            End If
        End Sub

        Protected Overridable Sub OnProcessStateChange(ByVal state As Control.ProcessState)
            OnProcessStateChange(state, String.Empty)
        End Sub
        Protected Overridable Sub OnProcessStateChange(ByVal state As Control.ProcessState, ByVal message As String)
            OnProcessStateChange(New Control.ProcessStateChangedEventArgs(state, message))
        End Sub
        Protected Overridable Sub OnProcessStateChange(ByVal state As Control.ProcessState, ByVal ex As Exception)
            OnProcessStateChange(New Control.ProcessStateChangedEventArgs(state, ex))
        End Sub
        Protected Overridable Sub OnProcessStateChange(ByVal state As Control.ProcessState, ByVal message As String, ByVal ex As Exception)
            OnProcessStateChange(New Control.ProcessStateChangedEventArgs(state, message, ex))
        End Sub
        Protected Overridable Sub OnProcessStateChange(ByVal e As Control.ProcessStateChangedEventArgs)

            If Not ProcessStateChangedEvent Is Nothing Then
                If _synchronizingObject IsNot Nothing Then
                    _synchronizingObject.BeginInvoke(ProcessStateChangedEvent, New Object() {Me, e})
                Else
                    RaiseEvent ProcessStateChanged(Me, e)
                End If
            End If

        End Sub

        Protected Overridable Sub OnStatusChanged(ByVal eventType As Int32, ByVal server As INetDevice)
            OnStatusChanged(New StatusChangedEventArgs(eventType, server, Nothing))
        End Sub
        Protected Overridable Sub OnStatusChanged(ByVal eventType As Int32, ByVal server As INetDevice, ByVal exception As Exception)
            OnStatusChanged(New StatusChangedEventArgs(eventType, server, exception))
        End Sub
        Protected Overridable Sub OnStatusChanged(ByVal e As StatusChangedEventArgs)

            If Not StatusChangedEvent Is Nothing Then
                If _synchronizingObject IsNot Nothing Then
                    _synchronizingObject.BeginInvoke(StatusChangedEvent, New Object() {Me, e})
                Else
                    RaiseEvent StatusChanged(Me, e)
                End If
            End If

        End Sub

        ''' <summary>
        ''' cancel goes in as the starting value of e.Cancel and comes back as whatever the handlers
        ''' left there; for example, False goes in, a handler sets Cancel, and True comes out.
        ''' </summary>
        Protected Overridable Sub OnActionExecuting(ByVal device As INetDevice, ByVal action As ActionEntity, ByRef cancel As Boolean)
            Dim e As New ActionCancelEventArgs(device, action, cancel)
            OnActionExecuting(e)
            cancel = e.Cancel
        End Sub

        Protected Overridable Sub OnActionExecuting(ByVal e As ActionCancelEventArgs)

            If ActionExecutingEvent Is Nothing Then Exit Sub
            If _synchronizingObject IsNot Nothing Then
                Dim a As IAsyncResult
                ' BeginInvoke followed by WaitOne blocks until the handlers have run, so the
                ' Cancel value read back by the caller is final. This therefore has to be reached
                ' from a thread other than the synchronizing object's own, since the wait holds
                ' the thread the handlers need.
                a = _synchronizingObject.BeginInvoke(ActionExecutingEvent, New Object() {Me, e})
                a.AsyncWaitHandle.WaitOne()
            Else
                RaiseEvent ActionExecuting(Me, e)
            End If

        End Sub

        Protected Sub OnActionExecution(ByVal device As INetDevice, ByVal action As ActionEntity, ByVal exception As Exception)

            If ActionExecutionEvent Is Nothing Then Exit Sub
            If _synchronizingObject IsNot Nothing Then
                ' Unlike the other helpers this one is not Overridable and builds its args inline,
                ' and Invoke waits for the handlers to finish.
                _synchronizingObject.Invoke(ActionExecutionEvent, New Object() {Me, New ActionExecutionEventArgs(device, action, exception)})
            Else
                RaiseEvent ActionExecution(Me, New ActionExecutionEventArgs(device, action, exception))
            End If

        End Sub

    End Class

End Namespace
