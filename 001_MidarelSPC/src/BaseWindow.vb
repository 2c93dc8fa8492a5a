''' <summary>
''' Base of the program's windows: the parameters they work on, their messages, the display of
''' errors, and Initialize, run once when the window loads.
''' </summary>
Public Class BaseWindow
    Inherits Form

    ''' <summary>Where each window with SavePosition last stood, by its name.</summary>
    Private Shared ReadOnly _positions As New Dictionary(Of String, Point)

    ''' <summary>
    ''' Created in the constructor with this window as its owner, so the boxes it shows are parented
    ''' on this window.
    ''' </summary>
    Private ReadOnly _messageManager As MessageManager
    ''' <summary>
    ''' Read only in CreateParams, which Windows Forms evaluates when the window handle is created.
    ''' Changing CloseBox after the window is shown has no effect until the handle is created again.
    ''' </summary>
    Private _closeBox As Boolean = True

    Public Sub New()
        _messageManager = New MessageManager(Me)
        ' Every window saves its position unless a subclass turns this off. Positions are keyed by
        ' Name in a Shared dictionary, so two windows with the same Name share one entry.
        SavePosition = True
    End Sub

    Public Property Parameter() As Entity.Parameter

    Public Property SavePosition() As Boolean

    Public Property CloseBox() As Boolean
        Get
            Return _closeBox
        End Get
        Set(ByVal value As Boolean)
            _closeBox = value
        End Set
    End Property

    Public ReadOnly Property MessageManager() As MessageManager
        Get
            Return _messageManager
        End Get
    End Property

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim params As CreateParams = MyBase.CreateParams
            If Not _closeBox Then
                ' CS_NOCLOSE: the close box is disabled.
                params.ClassStyle = params.ClassStyle Or &H200
            End If
            Return params
        End Get
    End Property

    Protected Overridable Sub Initialize()
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        ' On a window's first load there is no entry, so it opens where its StartPosition puts it.
        ' After a close it reopens at the stored Location, with StartPosition switched to Manual.
        If SavePosition AndAlso _positions.ContainsKey(Me.Name) Then
            Me.StartPosition = FormStartPosition.Manual
            Me.Location = _positions(Me.Name)
        End If
        ' Initialize runs after the base OnLoad, so Load event handlers have already run. An
        ' exception from Initialize is shown and the window still opens: an ApplicationException
        ' shows only its Message, and any other exception shows its full ToString.
        Try
            Initialize()
        Catch ex As ApplicationException
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        If SavePosition Then
            ' The position is kept only in memory and is lost when the process ends.
            _positions(Me.Name) = Me.Location
        End If
        MyBase.OnFormClosed(e)
    End Sub

    Public Sub ShowException(ByVal ex As Exception)
        MessageBox.Show(Me, ex.ToString(), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Public Sub ShowApplicationException(ByVal ex As ApplicationException)
        MessageBox.Show(Me, ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

End Class
