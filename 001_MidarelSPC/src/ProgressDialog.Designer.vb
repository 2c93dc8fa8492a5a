<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProgressDialog
    Inherits Global.Midarel.SPC.BaseWindow

    'Dialog overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Dialog Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Dialog Designer
    'It can be modified using the Dialog Designer.  Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ExecuteProgressBar = New PSC.Framework.UI.Forms.Control.BasicProgressBar()
        Me.SuspendLayout()
        '
        'ExecuteProgressBar
        '
        Me.ExecuteProgressBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ExecuteProgressBar.Location = New System.Drawing.Point(0, 0)
        Me.ExecuteProgressBar.Name = "ExecuteProgressBar"
        Me.ExecuteProgressBar.Size = New System.Drawing.Size(320, 24)
        Me.ExecuteProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ExecuteProgressBar.TabIndex = 0
        '
        'ProgressDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(320, 24)
        Me.CloseBox = False
        Me.Controls.Add(Me.ExecuteProgressBar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ProgressDialog"
        Me.SavePosition = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ExecuteProgressBar As PSC.Framework.UI.Forms.Control.BasicProgressBar
End Class
