' Stand-ins for the progress and state types of PSC.Framework.UI.Forms.Control (the maker's
' framework, not to be had): what a background process reports to its caller.
Namespace UI.Forms.Control

    Public Enum ProcessState
        Completed
        [Error]
    End Enum

    Public Class ProcessStateChangedEventArgs
        Inherits EventArgs

        Private ReadOnly _state As ProcessState
        Private ReadOnly _message As String
        Private ReadOnly _exception As Exception

        Public Sub New(ByVal state As ProcessState, ByVal message As String)
            Me.New(state, message, Nothing)
        End Sub

        Public Sub New(ByVal state As ProcessState, ByVal ex As Exception)
            Me.New(state, If(ex Is Nothing, String.Empty, ex.Message), ex)
        End Sub

        Public Sub New(ByVal state As ProcessState, ByVal message As String, ByVal ex As Exception)
            _state = state
            _message = message
            _exception = ex
        End Sub

        Public ReadOnly Property State() As ProcessState
            Get
                Return _state
            End Get
        End Property

        Public ReadOnly Property Message() As String
            Get
                Return _message
            End Get
        End Property

        Public ReadOnly Property Exception() As Exception
            Get
                Return _exception
            End Get
        End Property

    End Class

    Public Delegate Sub ProcessStateChangedEventHandler(ByVal sender As Object, ByVal e As ProcessStateChangedEventArgs)

    Public Class ProgressChangedEventArgs
        Inherits EventArgs

        Private ReadOnly _percentage As Integer
        Private ReadOnly _message As String

        Public Sub New(ByVal percentage As Integer, ByVal message As String)
            _percentage = percentage
            _message = message
        End Sub

        Public ReadOnly Property Percentage() As Integer
            Get
                Return _percentage
            End Get
        End Property

        Public ReadOnly Property Message() As String
            Get
                Return _message
            End Get
        End Property

    End Class

    Public Delegate Sub ProgressChangedEventHandler(ByVal sender As Object, ByVal e As ProgressChangedEventArgs)

End Namespace
