''' <summary>
''' Runs the tray program three ways: its default main form, two launches of the built executable
''' under mono, and the offers window against the offers.txt beside the tests.
''' </summary>
Public Class TrayNotifierTests

    Private Shared ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory

    <Fact>
    Public Sub StartGivesTheMainFormWithItsTrayIcon()
        Dim form As TrayNotifier.frmNotify = My.MyProject.Forms.frmNotify
        Assert.NotNull(form.niTray)
        Assert.True(form.niTray.Visible)
        form.Dispose()
    End Sub

    <Fact>
    Public Sub SecondLaunchEndsAtOnceWhileTheFirstRuns()
        Dim exe As String = IO.Path.Combine(Folder, "TrayNotifier.exe")
        Dim first As Process = Process.Start("mono", """" & exe & """")
        Try
            ' Eight seconds lets the first instance start before the second launches.
            Threading.Thread.Sleep(8000)
            Assert.False(first.HasExited)
            Dim second As Process = Process.Start("mono", """" & exe & """")
            ' The second must end by itself with code 0 within twenty seconds, while the first
            ' keeps running.
            Assert.True(second.WaitForExit(20000))
            Assert.Equal(0, second.ExitCode)
            Assert.False(first.HasExited)
        Finally
            If Not first.HasExited Then first.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub OffersWindowShowsOneCardPerOffersLine()
        ' Blank lines are left out, as frmNotify_Load skips them.
        Dim lines As Integer = IO.File.ReadAllLines(IO.Path.Combine(Folder, "offers.txt")).Count(Function(l) l.Trim <> "")
        Using form As New TrayNotifier.frmNotify
            form.Show()
            Assert.Equal(lines, form.Controls.OfType(Of RenreVik.OfferItem).Count)
            Assert.True(lines >= 3)
        End Using
    End Sub
End Class
