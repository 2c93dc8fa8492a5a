Option Explicit On
Option Strict On
Imports PSC.Framework.Common
Imports PSC.Framework.UI.Forms
Imports PSC.Framework.UI.Forms.Grid


''' <summary>
''' Main menu window; buttons, menu and toolbar all lead to the same three screens or to Close.
''' </summary>
Public Class MainWindow

#Region "画面イベント"

  ''' <summary>
  ''' メインウィンドウ
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub New()

    ' この呼び出しは、Windows フォーム デザイナで必要です。
    InitializeComponent()

  End Sub

  ''' <summary>
  ''' 閉じる時処理
  ''' </summary>
  ''' <param name="sender">イベント発生元オブジェクト</param>
  ''' <param name="e">発生イベントパラメータ</param>
  ''' <remarks></remarks>
  Private Sub MainWindow_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    ' 閉じる前に確認
    Try

      ' FormClosing runs for every way of closing, so this is the one place the confirmation is
      ' asked; any answer but OK keeps the window open.
      If Me.MessageManager.Show(MessageID.M101, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.OK Then
        e.Cancel = True
      End If

    Catch ex As Exception
      ' If showing the message fails, e.Cancel stays False and the window still closes.
      ShowException(ex)

    End Try

  End Sub

  ''' <summary>
  ''' 計算メニュー押下時イベント
  ''' </summary>
  ''' <param name="sender">イベント発生元オブジェクト</param>
  ''' <param name="e">発生イベントパラメータ</param>
  ''' <remarks></remarks>
  Private Sub FileCalculateToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FileCalculateToolStripMenuItem.Click

    ' Each menu item forwards to its toolbar button, which forwards to the content button, so the
    ' real work lives only in the content button handlers. PerformClick does nothing on a disabled
    ' control, so disabling a content button also silences its toolbar and menu routes.
    CalculateToolStripButton.PerformClick()

  End Sub

  ''' <summary>
  ''' インポートメニュー押下時イベント
  ''' </summary>
  ''' <param name="sender">イベント発生元オブジェクト</param>
  ''' <param name="e">発生イベントパラメータ</param>
  ''' <remarks></remarks>
  Private Sub FileImportToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FileImportToolStripMenuItem.Click

    ImportToolStripButton.PerformClick()

  End Sub

  ''' <summary>
  ''' エクスポートメニュー押下時イベント
  ''' </summary>
  ''' <param name="sender">イベント発生元オブジェクト</param>
  ''' <param name="e">発生イベントパラメータ</param>
  ''' <remarks></remarks>
  Private Sub FileExportToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FileExportToolStripMenuItem.Click

    ExportToolStripButton.PerformClick()

  End Sub

  ''' <summary>
  ''' 終了時処理
  ''' </summary>
  ''' <param name="sender">イベント発生元オブジェクト</param>
  ''' <param name="e">発生イベントパラメータ</param>
  ''' <remarks></remarks>
  Private Sub FileExitToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FileExitToolStripMenuItem.Click

    ' Goes through the toolbar button so exiting always passes through the same close
    ' confirmation.
    ExitToolStripButton.PerformClick()

  End Sub

  ''' <summary>
  ''' バージョン情報メニュー押下時イベント
  ''' </summary>
  ''' <param name="sender">イベント発生元オブジェクト</param>
  ''' <param name="e">発生イベントパラメータ</param>
  ''' <remarks></remarks>
  Private Sub HelpAboutToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HelpAboutToolStripMenuItem.Click

    Try

      ' Splash画面表示
      Using dialog As New SplashWindow
        ' Modal; Using disposes the dialog once it is closed.
        dialog.ShowDialog(Me)
      End Using

    Catch ex As Exception
      ShowException(ex)

    End Try

  End Sub

  ''' <summary>
  ''' 計算ボタン押下時イベント
  ''' </summary>
  ''' <param name="sender">イベント発生元オブジェクト</param>
  ''' <param name="e">発生イベントパラメータ</param>
  ''' <remarks></remarks>
  Private Sub CalculateToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalculateToolStripButton.Click

    CalculateButton.PerformClick()

  End Sub

  ''' <summary>
  ''' インポートボタン押下時イベント
  ''' </summary>
  ''' <param name="sender">イベント発生元オブジェクト</param>
  ''' <param name="e">発生イベントパラメータ</param>
  ''' <remarks></remarks>
  Private Sub ImportToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImportToolStripButton.Click

    ImportButton.PerformClick()

  End Sub

  ''' <summary>
  ''' エクスポートボタン押下時イベント
  ''' </summary>
  ''' <param name="sender">イベント発生元オブジェクト</param>
  ''' <param name="e">発生イベントパラメータ</param>
  ''' <remarks></remarks>
  Private Sub ExportToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExportToolStripButton.Click

    ExportButton.PerformClick()

  End Sub

  ''' <summary>
  ''' 終了時処理
  ''' </summary>
  ''' <param name="sender">イベント発生元オブジェクト</param>
  ''' <param name="e">発生イベントパラメータ</param>
  ''' <remarks></remarks>
  Private Sub ExitToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExitToolStripButton.Click

    Try

      ' Close raises FormClosing, so the confirmation there decides whether the window really
      ' closes.
      Me.Close()

    Catch ex As Exception
      ShowException(ex)

    End Try

  End Sub

  ''' <summary>
  ''' 計算ボタン押下時イベント
  ''' </summary>
  ''' <param name="sender">イベント発生元オブジェクト</param>
  ''' <param name="e">発生イベントパラメータ</param>
  ''' <remarks></remarks>
  Private Sub CalculateButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalculateButton.Click

    Try

      Dim window As New CalculateWindow

      ' Set before Show so the value is already in place when the window loads.
      window.Parameter = Me.Parameter
      ' Modeless and owned by this window, so it closes with it; every click opens a new instance.
      window.Show(Me)

    Catch ex As Exception
      ShowException(ex)

    End Try

  End Sub

  ''' <summary>
  ''' インポートボタン押下時イベント
  ''' </summary>
  ''' <param name="sender">イベント発生元オブジェクト</param>
  ''' <param name="e">発生イベントパラメータ</param>
  ''' <remarks></remarks>
  Private Sub ImportButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImportButton.Click
    Try

      Dim window As New ImportCountryWindow

      window.Parameter = Me.Parameter
      window.Show(Me)

    Catch ex As Exception
      ShowException(ex)

    End Try

  End Sub

  ''' <summary>
  ''' エクスポートボタン押下時イベント
  ''' </summary>
  ''' <param name="sender">イベント発生元オブジェクト</param>
  ''' <param name="e">発生イベントパラメータ</param>
  ''' <remarks></remarks>
  Private Sub ExportButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExportButton.Click

    Try

      Dim window As New ExportCountryWindow

      window.Parameter = Me.Parameter
      window.Show(Me)

    Catch ex As Exception
      ShowException(ex)

    End Try

  End Sub

#End Region

#Region "内部関数"


  ''' <summary>
  ''' ウィンドウを初期化します.
  ''' </summary>
  ''' <remarks></remarks>
  Protected Overrides Sub Initialize()

    ' Only the base initialization; this window adds no setup of its own.
    MyBase.Initialize()

  End Sub

#End Region

End Class
