''' <summary>
''' Checks OfferItem through SetValues parsing, the bitmaps Draw paints, the hover fade and cursor,
''' and clicks. Card fixes distinct normal, hover and band colours, so one pixel read tells which
''' was painted; tests call Settled after a hover change before reading pixels.
''' </summary>
Public Class OfferItemTests

    ' Opens the protected mouse and click handlers to the tests, as the window does for a user.
    Private Class Card
        Inherits RenreVik.OfferItem

        Public Sub New(ByVal line As String)
            TitleFontSize = 9.75
            TextFontSize = 8.25
            NormalColor = Color.White
            HoverColor = Color.FromArgb(0, 128, 255)
            BandColor = Color.Green
            SetValues(line)
            Size = New Size(420, 90)
        End Sub

        Public Sub PointerIn()
            OnMouseEnter(EventArgs.Empty)
        End Sub

        Public Sub PointerOut()
            OnMouseLeave(EventArgs.Empty)
        End Sub

        Public Sub ClickIt()
            OnClick(EventArgs.Empty)
        End Sub

        ' Pumps messages until the fade timer has drawn its last frame.
        Public Function Settled() As Bitmap
            ' Five-second cap, so a timer that never stops cannot hang the test.
            Dim until As Date = Now.AddSeconds(5)
            Do While tmrTimer.Enabled AndAlso Now < until
                Application.DoEvents()
            Loop
            Return CType(BackgroundImage, Bitmap)
        End Function
    End Class

    <Fact>
    Public Sub SetValuesTrimsFieldsMarksOffersAndNeedsTenFields()
        Dim item As New RenreVik.OfferItem
        ' Fields are split on | and trimmed: index 0 is the name, 2 the offer, 6 the discount and
        ' 9 the link; the leading * stays in the offer text.
        item.SetValues(" Tool | 2 |*deal| 1 PC |x|y| 30% | $10 | $7 | link ")
        Assert.True(item.IsOffer)
        Assert.Equal("Tool", item.SoftwareName)
        Assert.Equal("*deal", item.SoftwareOffer)
        Assert.Equal("30%", item.SoftwareDiscount)
        Assert.Equal("link", item.SoftwareLink)
        ' No * mark, a 0% discount and equal prices, unlike the line above.
        item.SetValues("Tool|2|deal|1 PC|x|y|0%|$10|$10|link")
        Assert.False(item.IsOffer)
        ' Three fields throw, so every line needs all ten.
        Assert.Throws(Of IndexOutOfRangeException)(Sub() item.SetValues("Tool|2|deal"))
    End Sub

    <Fact>
    Public Sub DrawPaintsTheOfferBandsOrTheSinglePriceBand()
        Dim offer As New Card("Tool|2|*deal|1 PC|x|y|30%|$10|$7|")
        Dim regular As New Card("Tool|2|deal|1 PC|x|y|0%|$10|$10|")
        ' x = 420 - 72 = 348 is 72 pixels in from the right edge, 11 down from the top; its colour
        ' differs between offer and regular cards.
        Assert.Equal(Color.FromArgb(204, 75, 53).ToArgb, CType(offer.Draw(Color.White), Bitmap).GetPixel(420 - 72, 11).ToArgb)
        Dim plain As Bitmap = CType(regular.Draw(Color.White), Bitmap)
        Assert.Equal(Color.FromArgb(109, 161, 208).ToArgb, plain.GetPixel(420 - 72, 11).ToArgb)
        ' (10, 45), at the left edge and mid-height, shows BandColor.
        Assert.Equal(Color.Green.ToArgb, plain.GetPixel(10, 45).ToArgb)
        ' A regular card with no normal price leaves its band blank, with no sign drawn on it.
        regular.SoftwareNormalPrice = ""
        plain = CType(regular.Draw(Color.White), Bitmap)
        ' Covers x 350 to 404 and y 14 to 75.
        Assert.All(Enumerable.Range(420 - 70, 55), Sub(x) Assert.All(Enumerable.Range(14, 62), Sub(y) Assert.Equal(Color.FromArgb(109, 161, 208).ToArgb, plain.GetPixel(x, y).ToArgb)))
        ' Shrunk to no height, the card drops its background instead of throwing.
        regular.Height = 0
        Assert.Null(regular.BackgroundImage)
    End Sub

    <Fact>
    Public Sub HoverFadesToHoverColorWithTheHandCursorAndBack()
        Dim card As New Card("Tool|2|deal|1 PC|x|y|0%|$10|$10|")
        ' Kept so the check below can show it was freed.
        Dim replaced As Image = card.BackgroundImage
        card.PointerIn()
        Assert.Equal(Cursors.Hand, card.Cursor)
        Assert.Equal(Color.FromArgb(0, 128, 255).ToArgb, card.Settled().GetPixel(200, 80).ToArgb)
        ' Each frame the fade puts up frees the one it replaces.
        Assert.Throws(Of ArgumentException)(Function() replaced.Width)
        card.PointerOut()
        Assert.Equal(Cursors.Default, card.Cursor)
        Assert.Equal(Color.White.ToArgb, card.Settled().GetPixel(200, 80).ToArgb)
    End Sub

    <Fact>
    Public Sub ClickOpensTheLinkAndAnEmptyLinkDoesNothing()
        Dim clicks As Integer = 0
        Dim card As New Card("Tool|2|deal|1 PC|x|y|0%|$10|$10|")
        AddHandler card.Click, Sub() clicks += 1
        ' An empty link still raises Click and throws nothing.
        card.ClickIt()
        Assert.Equal(1, clicks)

        Dim marker As String = IO.Path.GetTempFileName()
        Dim script As String = marker & ".sh"
        ' Deleted so the marker's later existence proves the script ran.
        IO.File.Delete(marker)
        IO.File.WriteAllText(script, "#!/bin/sh" & vbLf & "touch '" & marker & "'" & vbLf)
        ' Execute permission lets the script be started as the link.
        Process.Start("chmod", "+x " & script).WaitForExit()
        card.SoftwareLink = script
        card.ClickIt()
        ' The launched process runs apart from the test, so the marker is polled for up to ten
        ' seconds.
        Dim until As Date = Now.AddSeconds(10)
        Do Until IO.File.Exists(marker) OrElse Now > until
            Threading.Thread.Sleep(100)
        Loop
        Assert.True(IO.File.Exists(marker))
        Assert.Equal(2, clicks)
    End Sub
End Class
