Namespace TrayNotifier
Partial Public Class frmNotify

    ''' <summary>
    ''' Adds one offer card, one below the other, for each non-blank line of offers.txt beside the
    ''' program.
    ''' </summary>
    Private Sub frmNotify_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim nextTop As Integer = 0
        For Each line As String In IO.File.ReadAllLines(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "offers.txt"))
            If line.Trim = "" Then Continue For
            Dim card As New RenreVik.OfferItem
            card.TitleFontSize = 9.75
            card.TextFontSize = 8.25
            card.NormalColor = Color.FromArgb(245, 245, 245)
            card.HoverColor = Color.FromArgb(220, 232, 245)
            card.BandColor = Color.FromArgb(88, 144, 219)
            card.SetValues(line)
            card.SetBounds(0, nextTop, 420, 90)
            Controls.Add(card)
            nextTop += card.Height
        Next
    End Sub

End Class
End Namespace
