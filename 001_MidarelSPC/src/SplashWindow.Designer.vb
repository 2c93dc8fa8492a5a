<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SplashWindow
    Inherits PSC.Framework.UI.Forms.Control.SplashForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CopyrightLabel = New PSC.Framework.UI.Forms.Control.BasicLabel()
        Me.TitleLabel = New PSC.Framework.UI.Forms.Control.BasicLabel()
        Me.VersionLabel = New PSC.Framework.UI.Forms.Control.BasicLabel()
        Me.SuspendLayout()
        '
        'CopyrightLabel
        '
        Me.CopyrightLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CopyrightLabel.BackColor = System.Drawing.SystemColors.Control
        Me.CopyrightLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CopyrightLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CopyrightLabel.Location = New System.Drawing.Point(16, 316)
        Me.CopyrightLabel.Name = "CopyrightLabel"
        Me.CopyrightLabel.Size = New System.Drawing.Size(448, 15)
        Me.CopyrightLabel.TabIndex = 1
        Me.CopyrightLabel.Text = "Copyright 2007 Northwind Systems Ltd."
        Me.CopyrightLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Font = New System.Drawing.Font("Times New Roman", 21.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(50, 162)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(376, 33)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = "Seasonal Power Consumption"
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'VersionLabel
        '
        Me.VersionLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.VersionLabel.BackColor = System.Drawing.SystemColors.Control
        Me.VersionLabel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VersionLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VersionLabel.Location = New System.Drawing.Point(360, 332)
        Me.VersionLabel.Name = "VersionLabel"
        Me.VersionLabel.Size = New System.Drawing.Size(104, 15)
        Me.VersionLabel.TabIndex = 2
        Me.VersionLabel.Text = "Version X.X.X"
        Me.VersionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SplashWindow
        '
        Me.ClientSize = New System.Drawing.Size(480, 360)
        Me.Controls.Add(Me.CopyrightLabel)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.VersionLabel)
        Me.Name = "SplashWindow"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CopyrightLabel As PSC.Framework.UI.Forms.Control.BasicLabel
    Friend WithEvents TitleLabel As PSC.Framework.UI.Forms.Control.BasicLabel
    Friend WithEvents VersionLabel As PSC.Framework.UI.Forms.Control.BasicLabel
End Class
