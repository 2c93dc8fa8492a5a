' Checks the typed password against a fixed string when OK is clicked, shows any error, and then
' closes the dialog.
Imports PSC.Framework.ExceptionHandling
Imports PSC.Framework.Common
Imports PSC.Framework.UI.Forms.Control

Partial Public Class PasswordDialog
    Inherits BaseWindow

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    Private Sub OkActionButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkActionButton.Click
        Try
            Call Check()

            ' Reached only if Check throws nothing, so only a matching password yields OK.
            Me.DialogResult = Windows.Forms.DialogResult.OK

        Catch oApplicationException As ApplicationException
            ShowApplicationException(oApplicationException)
        Catch oException As Exception
            Call ShowException(oException)
        Finally
            ' Closes the dialog after success or after either error report.
            Me.Close()
        End Try
    End Sub

    Private Sub Check()

        ' The comparison is exact and case-sensitive, and blank input also fails.
        If (String.IsNullOrEmpty(Me.PasswordTextBox.Text)) OrElse _
            (Not String.Equals(Me.PasswordTextBox.Text, "YOUR_PASSWORD")) Then
            Throw New ApplicationException(Me.MessageManager.GetMessage(501))
        End If

    End Sub

End Class
