' Starts a single-instance Windows Forms tray application with frmNotify as its main form. A
' repeated launch opens no new window; the running instance gets StartupNextInstance and shows a
' balloon tip from the form's tray icon.
Namespace TrayNotifier

    <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)>
    Friend Class NotifierApplication
        Inherits Global.Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase

        <Global.System.STAThread()>
        <Global.System.Diagnostics.DebuggerHidden()>
        <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
        Friend Shared Sub Main(ByVal args() As String)
            Try
                ' Must run before any window is created, so it comes first in Main.
                Global.System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(UseCompatibleTextRendering)
            Finally
            End Try
            AppSettingsHost.ProjectServices.ApplicationHost.Run(args)
        End Sub

        Private Sub NotifierApplication_StartupNextInstance(ByVal sender As Object, ByVal e As ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance
            ' Asks for a 5000 ms balloon telling the user, in Vietnamese, that the app is already
            ' open.
            frmNotify.niTray.ShowBalloonTip(5000, "Thông báo", "Ứng dụng của bạn đã được mở trong hệ thống, vui lòng kiểm tra lại", ToolTipIcon.Info)
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            ' Routes later launches to this instance's StartupNextInstance handler.
            Me.IsSingleInstance = True
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = True
            Me.ShutDownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>
        Protected Overrides Sub OnCreateMainForm()
            ' With AfterMainFormCloses, closing this form ends the whole application.
            Me.MainForm = My.MyProject.Forms.frmNotify
        End Sub
    End Class
End Namespace
