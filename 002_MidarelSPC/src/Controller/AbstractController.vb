' Base for controllers that report process state and progress to listeners, optionally on another
' thread. Handlers are kept in delegate fields through custom events. Every OnProcessStateChange
' and OnProgressChange overload builds its EventArgs and ends in the overload that takes the args
' object. That overload either posts the call through SynchronizingObject or invokes the handlers
' directly.
Imports PSC.Framework.UI.Forms.Control

Namespace Controller
    Public MustInherit Class AbstractController

        ''' <summary>
        ''' When set, for example to a form, handlers are queued onto that object's thread instead
        ''' of running on the caller's thread.
        ''' </summary>
        Private _synchronizingObject As System.ComponentModel.ISynchronizeInvoke
        Private _processStateChanged As ProcessStateChangedEventHandler
        Private _progressChanged As ProgressChangedEventHandler

        Public Property SynchronizingObject() As System.ComponentModel.ISynchronizeInvoke
            Get
                Return _synchronizingObject
            End Get
            Set(ByVal value As System.ComponentModel.ISynchronizeInvoke)
                _synchronizingObject = value
            End Set
        End Property

        Public Custom Event ProcessStateChanged As ProcessStateChangedEventHandler
            AddHandler(ByVal value As ProcessStateChangedEventHandler)
                ' Delegate.Combine appends to the invocation list, so handlers run in the order
                ' they were added; adding one twice makes it run twice.
                _processStateChanged = CType([Delegate].Combine(_processStateChanged, value), ProcessStateChangedEventHandler)
            End AddHandler
            RemoveHandler(ByVal value As ProcessStateChangedEventHandler)
                ' Removing the last handler leaves the field Nothing, which the null checks below
                ' rely on.
                _processStateChanged = CType([Delegate].Remove(_processStateChanged, value), ProcessStateChangedEventHandler)
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As ProcessStateChangedEventArgs)
                ' Raising the event directly uses the supplied sender and never marshals; the On
                ' methods below always send Me and honour SynchronizingObject.
                If Not _processStateChanged Is Nothing Then
                    _processStateChanged.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        Public Custom Event ProgressChanged As ProgressChangedEventHandler
            AddHandler(ByVal value As ProgressChangedEventHandler)
                _progressChanged = CType([Delegate].Combine(_progressChanged, value), ProgressChangedEventHandler)
            End AddHandler
            RemoveHandler(ByVal value As ProgressChangedEventHandler)
                _progressChanged = CType([Delegate].Remove(_progressChanged, value), ProgressChangedEventHandler)
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As ProgressChangedEventArgs)
                If Not _progressChanged Is Nothing Then
                    _progressChanged.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        Protected Overridable Sub OnProcessStateChange(ByVal state As ProcessState)
            ' Passes String.Empty as the message, so every overload ends in the same args-based
            ' method.
            OnProcessStateChange(state, String.Empty)
        End Sub

        Protected Overridable Sub OnProcessStateChange(ByVal state As ProcessState, ByVal message As String)
            OnProcessStateChange(New ProcessStateChangedEventArgs(state, message))
        End Sub

        Protected Overridable Sub OnProcessStateChange(ByVal state As ProcessState, ByVal ex As Exception)
            OnProcessStateChange(New ProcessStateChangedEventArgs(state, ex))
        End Sub

        Protected Overridable Sub OnProcessStateChange(ByVal state As ProcessState, ByVal message As String, ByVal ex As Exception)
            OnProcessStateChange(New ProcessStateChangedEventArgs(state, message, ex))
        End Sub


        Protected Overridable Sub OnProcessStateChange(ByVal e As ProcessStateChangedEventArgs)
            If Not _processStateChanged Is Nothing Then
                If Not _synchronizingObject Is Nothing Then
                    ' BeginInvoke returns at once, so handlers may run on the synchronizing
                    ' object's thread after this method has returned; e must not be changed
                    ' afterwards.
                    _synchronizingObject.BeginInvoke(_processStateChanged, New Object() {Me, e})
                Else
                    _processStateChanged.Invoke(Me, e)
                End If
            End If
        End Sub


        Protected Overridable Sub OnProgressChange(ByVal percentage As Integer)
            OnProgressChange(percentage, String.Empty)
        End Sub

        Protected Overridable Sub OnProgressChange(ByVal percentage As Integer, ByVal message As String)
            OnProgressChange(New ProgressChangedEventArgs(percentage, message))
        End Sub

        Protected Overridable Sub OnProgressChange(ByVal e As ProgressChangedEventArgs)
            If Not _progressChanged Is Nothing Then
                If Not _synchronizingObject Is Nothing Then
                    ' Progress reports follow the same path: they are queued asynchronously when a
                    ' synchronizing object is set, and otherwise invoked synchronously.
                    _synchronizingObject.BeginInvoke(_progressChanged, New Object() {Me, e})
                Else
                    _progressChanged.Invoke(Me, e)
                End If
            End If
        End Sub
    End Class
End Namespace
