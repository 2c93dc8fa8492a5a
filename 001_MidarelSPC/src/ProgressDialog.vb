Public Class ProgressDialog

    Private _message As String

    Public Property Message() As String
        Get
            Return ExecuteProgressBar.Text
        End Get
        Set(ByVal value As String)
            ExecuteProgressBar.Text = value
        End Set
    End Property

    Public Property Progress() As Integer
        Get
            Return ExecuteProgressBar.Value
        End Get
        Set(ByVal value As Integer)
            ' Setting from a background thread goes through Invoke, which runs the update on the
            ' UI thread and blocks the caller until the bar has changed.
            If (InvokeRequired) Then
                Invoke(New ChangeProgressDelegate(AddressOf ChangeProgress), New Object() {value})
            Else
                ChangeProgress(value)
            End If

        End Set
    End Property

    ''' <summary>
    ''' Called from a worker when its work has ended: closes the dialog on the UI thread once it is
    ''' on screen, so that ShowDialog returns.
    ''' </summary>
    Public Sub CloseWhenShown()
        Do Until IsHandleCreated AndAlso Visible
            Threading.Thread.Sleep(10)
        Loop
        BeginInvoke(New MethodInvoker(AddressOf Close))
    End Sub

    Private Delegate Sub ChangeProgressDelegate(ByVal value As Integer)

    Private Sub ChangeProgress(ByVal value As Integer)
        Me.ExecuteProgressBar.Value = value
    End Sub

End Class
