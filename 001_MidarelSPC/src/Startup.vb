' Shows the splash window while ParameterManager reads the parameters, closes it, then hands them
' to the main window before running it.
Imports Midarel.SPC.Manager
Imports Midarel.SPC.Entity

Friend Module Startup
    Public Sub Main()
        Dim spcSplash As New SplashWindow
        spcSplash.ShowSplash(GetType(SplashWindow))

        Dim paramManager As New ParameterManager()
        Dim param As Parameter = paramManager.Read()

        spcSplash.CloseSplash()

        Dim mainForm As New MainWindow
        mainForm.Parameter = param

        Application.Run(mainForm)
    End Sub
End Module
