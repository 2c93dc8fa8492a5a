' Stand-in for PSC.Framework.UI.Forms.Control.SplashForm (the maker's framework, not to be had): a
' borderless splash shown while the program starts, and the About dialog. A click closes the
' dialog; where CanRollChange is set, a click in ClickableRange opens RollDialog instead, and the
' dialog returns OK when RollDialog did.
Imports System.Reflection

Namespace UI.Forms.Control

    Public Class SplashForm
        Inherits Form

        Private _splash As Form

        Public Property CanRollChange() As Boolean
        Public Property ClickableRange() As Rectangle
        Public Property RollDialog() As Form

        Public Sub New()
            Me.FormBorderStyle = FormBorderStyle.None
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.ShowInTaskbar = False
        End Sub

        Public ReadOnly Property Copyright() As String
            Get
                Dim attributes As Object() = Me.GetType().Assembly.GetCustomAttributes(GetType(AssemblyCopyrightAttribute), False)
                If attributes.Length = 0 Then
                    Return String.Empty
                End If
                Return DirectCast(attributes(0), AssemblyCopyrightAttribute).Copyright
            End Get
        End Property

        Public ReadOnly Property Version() As String
            Get
                Return Me.GetType().Assembly.GetName().Version.ToString()
            End Get
        End Property

        ''' <summary>Shows a splash of the given type until CloseSplash.</summary>
        Public Sub ShowSplash(ByVal splashType As Type)
            _splash = DirectCast(Activator.CreateInstance(splashType), Form)
            _splash.Show()
            _splash.Refresh()
            Application.DoEvents()
        End Sub

        Public Sub CloseSplash()
            If _splash IsNot Nothing Then
                _splash.Close()
                _splash.Dispose()
                _splash = Nothing
            End If
        End Sub

        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            If Not Me.Modal Then
                Exit Sub
            End If
            If CanRollChange AndAlso RollDialog IsNot Nothing AndAlso ClickableRange.Contains(e.Location) Then
                If RollDialog.ShowDialog(Me) = DialogResult.OK Then
                    Me.DialogResult = DialogResult.OK
                End If
            Else
                Me.DialogResult = DialogResult.Cancel
            End If
        End Sub

    End Class

End Namespace
