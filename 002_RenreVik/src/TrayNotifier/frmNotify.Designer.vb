Namespace TrayNotifier
Partial Public Class frmNotify

    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    ' The tray icon is one of the components, so it leaves the tray with the form.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents niTray As System.Windows.Forms.NotifyIcon

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.niTray = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.SuspendLayout()

        Me.niTray.Icon = System.Drawing.SystemIcons.Application
        Me.niTray.Text = "TrayNotifier"
        Me.niTray.Visible = True

        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(440, 290)
        Me.Icon = System.Drawing.SystemIcons.Application
        Me.Name = "frmNotify"
        Me.Text = "TrayNotifier"

        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
