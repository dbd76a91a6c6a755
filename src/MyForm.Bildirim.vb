' Flashes the notice label by awaiting between colour changes, so the form stays responsive while
' the notice is shown.
Imports ZalnoRio.MyForm
Imports Excel = Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop

Partial Public Class MyForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' As an Async Sub it returns to the caller at the first Await, so callers cannot wait for the
    ''' flashing to finish.
    ''' </summary>
    Public Async Sub Bildirim(ByVal Bildirimifadesi As String)

        Dim notifyIcon As NotifyIcon = New NotifyIcon()


        LblNotification.Text = Bildirimifadesi
        notifyIcon.Icon = System.Drawing.SystemIcons.Information
        notifyIcon.BalloonTipTitle = "Odaklanın!"
        notifyIcon.BalloonTipText = Bildirimifadesi
        notifyIcon.BalloonTipIcon = ToolTipIcon.Info
        notifyIcon.Visible = True

        Try
            notifyIcon.ShowBalloonTip(3000)

        Catch

            ' Runs only if showing the balloon throws.
            MessageBox.Show(Bildirimifadesi, "Bilgi", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try


        ' Thirty 100 ms passes give about three seconds; even passes use yellow-green with blue,
        ' odd ones black with white.
        For i As Integer = 1 To 30
            If i Mod 2 = 0 Then
                LblNotification.BackColor = Color.YellowGreen
                LblNotification.ForeColor = Color.Blue
            Else
                LblNotification.BackColor = Color.Black
                LblNotification.ForeColor = Color.White
            End If
            Await Task.Delay(100)
        Next
        ' The tray icon goes once its balloon has had its three seconds.
        notifyIcon.Dispose()
        ' The last pass (i = 30) is even, so this restores the black-and-white look.
        LblNotification.BackColor = System.Drawing.Color.Black
        LblNotification.ForeColor = System.Drawing.Color.White
        SmartDoEvents()
    End Sub


End Class
