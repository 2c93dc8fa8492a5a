Public Class SplashWindow
    Inherits PSC.Framework.UI.Forms.Control.SplashForm

    '-----------------------------------------------------------------------------
    ' Protected Method
    '-----------------------------------------------------------------------------
#Region "Protected Methods"

    ''' <summary>
    ''' Used to initialize data that may not be available when the constructor is called.
    ''' </summary>
    ''' <remarks>
    ''' OnCreateControl is invoked immediately before the control is first shown.
    ''' This method should be used initializing anything dependent on the underlying window handle being created.  
    ''' OnCreateControl is only called once in the lifetime of the control.
    ''' </remarks>
    Protected Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()

        ' Set up the About Box
        Me.CopyrightLabel.Text = MyBase.Copyright
        Me.VersionLabel.Text = String.Format("Version {0}", MyBase.Version)
    End Sub

#End Region

End Class
