''' <summary>
''' Routes the Exit and Refresh menu commands to the matching toolbar buttons through PerformClick,
''' so each action is handled only in the button's Click handler. Help About shows the splash window
''' modally, owned by this window; About and Exit report any exception through ShowException.
''' </summary>
Public Class PreviewWindow

    Private Sub FileExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileExitToolStripMenuItem.Click
        Me.ExitToolStripButton.PerformClick()
    End Sub

    Private Sub ViewRefreshToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewRefreshToolStripMenuItem.Click
        Me.RefreshToolStripButton.PerformClick()
    End Sub

    Private Sub HelpAboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpAboutToolStripMenuItem.Click

        Try
            ' Using disposes the splash form once ShowDialog returns, because a modally shown form
            ' is not disposed on closing.
            Using Splash As SplashWindow = New SplashWindow
                Splash.ShowDialog(Me)
            End Using

        Catch ex As Exception
            ShowException(ex)
        End Try

    End Sub

    Private Sub ExitToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripButton.Click

        Try
            Me.Close()
        Catch ex As Exception
            ShowException(ex)
        End Try

    End Sub

    Private Sub RefreshToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshToolStripButton.Click

    End Sub

End Class
