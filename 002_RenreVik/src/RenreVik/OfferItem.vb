' Draws a clickable software offer card as a bitmap and shows it as the control's background
' image. Draw renders the card for a given base colour. The card has a left colour band and rows
' for the title, offer, PC badge, extra text and expiry. On the right it shows either a three-band
' discount, old price and new price block when the item is an offer, or a single price button.
' Mouse enter and leave pass two freshly drawn images to _Fade, and each tmrTimer tick blends the
' second over the first until it is fully opaque. SetValues fills every text field from one
' pipe-separated line, and a click opens the stored link.
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

Namespace RenreVik
Partial Public Class OfferItem

#Region "Declarations"
    Private m_Caption As String
    Private m_Index As Integer
    Private m_IsFading As Boolean
    Private m_IsPressed As Boolean
    Private m_NormalColor As Color
    Private m_HoverColor As Color
    Private m_Shape As Shapes
    Private m_Text As String
    Private m_BorderRadius As Integer
    Private m_SoftwareName As String
    Private m_SoftwareVersion As String
    Private m_SoftwareOffer As String
    Private m_SoftwarePCs As String
    Private m_SoftwareExtra As String
    Private m_SoftwareExpDate As String
    Private m_SoftwareDiscount As String
    Private m_SoftwareNormalPrice As String
    Private m_SoftwareCurrentPrice As String
    Private m_SoftwareLink As String
    ''' <summary>
    ''' Applied to the whole card in Draw and again to each string in DrawText.
    ''' </summary>
    Private m_AntiAlias As TextRenderingHint
    Private m_TitleFontSize As Single
    Private m_TextFontSize As Single
    ''' <summary>
    ''' Picks the right-hand layout in Draw: three price bands when True, one price button when
    ''' False.
    ''' </summary>
    Private m_IsOffer As Boolean
    Private m_OfferBorder As Color
    Private m_OfferFill As Color
    Private m_BandColor As Color


    Public Enum Shapes
        Rectangle
        RoundedRectangle
        Circle
    End Enum
#End Region


#Region " Properties "
    ''' <summary>
    ''' Setters in this first group only clear BackgroundImage, so the Paint handler rebuilds the
    ''' card on the next paint.
    ''' </summary>
    Public Property NormalColor() As Color
        Get
            Return m_NormalColor
        End Get
        Set(ByVal value As Color)
            m_NormalColor = value
            Me.BackgroundImage = Nothing
        End Set
    End Property

    Public Property HoverColor() As Color
        Get
            Return m_HoverColor
        End Get
        Set(ByVal value As Color)
            m_HoverColor = value
            Me.BackgroundImage = Nothing
        End Set
    End Property

    Public Property Shape() As Shapes
        Get
            Return m_Shape
        End Get
        Set(ByVal value As Shapes)
            m_Shape = value
            Me.BackgroundImage = Nothing
        End Set
    End Property

    Public Property Text() As String
        Get
            Return m_Text
        End Get
        Set(ByVal value As String)
            m_Text = value
            Me.BackgroundImage = Nothing
        End Set
    End Property

    Public Property BorderRadius() As Integer
        Get
            Return m_BorderRadius
        End Get
        Set(ByVal value As Integer)
            m_BorderRadius = value
            Me.BackgroundImage = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Setters from here down to IsOffer redraw at once through _Refresh, using NormalColor and no
    ''' fade.
    ''' </summary>
    Public Property SoftwareName() As String
        Get
            Return m_SoftwareName
        End Get
        Set(ByVal value As String)
            m_SoftwareName = value
            _Refresh()
        End Set
    End Property

    Public Property SoftwareVersion() As String
        Get
            Return m_SoftwareVersion
        End Get
        Set(ByVal value As String)
            m_SoftwareVersion = value
            _Refresh()
        End Set
    End Property

    Public Property SoftwareOffer() As String
        Get
            Return m_SoftwareOffer
        End Get
        Set(ByVal value As String)
            m_SoftwareOffer = value
            _Refresh()
        End Set
    End Property

    Public Property SoftwarePCs() As String
        Get
            Return m_SoftwarePCs
        End Get
        Set(ByVal value As String)
            m_SoftwarePCs = value
            _Refresh()
        End Set
    End Property

    Public Property SoftwareExtra() As String
        Get
            Return m_SoftwareExtra
        End Get
        Set(ByVal value As String)
            m_SoftwareExtra = value
            _Refresh()
        End Set
    End Property

    Public Property SoftwareExpDate() As String
        Get
            Return m_SoftwareExpDate
        End Get
        Set(ByVal value As String)
            m_SoftwareExpDate = value
            _Refresh()
        End Set
    End Property

    Public Property SoftwareDiscount() As String
        Get
            Return m_SoftwareDiscount
        End Get
        Set(ByVal value As String)
            m_SoftwareDiscount = value
            _Refresh()
        End Set
    End Property

    Public Property SoftwareNormalPrice() As String
        Get
            Return m_SoftwareNormalPrice
        End Get
        Set(ByVal value As String)
            m_SoftwareNormalPrice = value
            _Refresh()
        End Set
    End Property

    Public Property SoftwareCurrentPrice() As String
        Get
            Return m_SoftwareCurrentPrice
        End Get
        Set(ByVal value As String)
            m_SoftwareCurrentPrice = value
            _Refresh()
        End Set
    End Property

    Public Property SoftwareLink() As String
        Get
            Return m_SoftwareLink
        End Get
        Set(ByVal value As String)
            m_SoftwareLink = value
            _Refresh()
        End Set
    End Property

    Public Property AntiAlias() As TextRenderingHint
        Get
            Return m_AntiAlias
        End Get
        Set(ByVal value As TextRenderingHint)
            m_AntiAlias = value
            _Refresh()

        End Set
    End Property

    Public Property TitleFontSize() As Single
        Get
            Return m_TitleFontSize
        End Get
        Set(ByVal value As Single)
            m_TitleFontSize = value
            _Refresh()
        End Set
    End Property

    Public Property TextFontSize() As Single
        Get
            Return m_TextFontSize
        End Get
        Set(ByVal value As Single)
            m_TextFontSize = value
            _Refresh()
        End Set
    End Property

    Public Property IsOffer() As Boolean
        Get
            Return m_IsOffer
        End Get
        Set(ByVal value As Boolean)
            m_IsOffer = value
            _Refresh()
        End Set
    End Property

    ''' <summary>
    ''' OfferBorder, OfferFill and BandColor only store the value; they neither clear nor redraw the
    ''' background, so a new value shows on the next Draw.
    ''' </summary>
    Public Property OfferBorder() As Color
        Get
            Return m_OfferBorder
        End Get
        Set(ByVal value As Color)
            m_OfferBorder = value
        End Set
    End Property

    Public Property OfferFill() As Color
        Get
            Return m_OfferFill
        End Get
        Set(ByVal value As Color)
            m_OfferFill = value
        End Set
    End Property

    Public Property BandColor() As Color
        Get
            Return m_BandColor
        End Get
        Set(ByVal value As Color)
            m_BandColor = value
        End Set
    End Property
#End Region

#Region " Set Price Values "


    ''' <summary>
    ''' Expects at least ten fields separated by '|', in the order name, version, offer, PCs, extra,
    ''' expiry, discount, normal price, current price, link. Fewer fields throw
    ''' IndexOutOfRangeException, and extra fields are ignored.
    ''' </summary>
    Sub SetValues(ByVal _Str As String)

        ' A '*' anywhere in the line marks the item as an offer; the star stays inside whichever
        ' field held it.
        If _Str.Contains("*") Then
            m_IsOffer = True
        Else
            m_IsOffer = False
        End If

        ' Example: 'Tool | 2.0 | Deal | 3 PCs | Extra | Ends soon | 50%* | 40 | 20 | link' sets
        ' IsOffer, and the discount field becomes '50%*' after trimming.
        Dim fn As String() = _Str.Split("|")
        ' Fields go straight to the backing variables, so no redraw happens here; the card changes
        ' on the next Draw.
        m_SoftwareName = fn(0).Trim
        m_SoftwareVersion = fn(1).Trim
        m_SoftwareOffer = fn(2).Trim
        m_SoftwarePCs = fn(3).Trim
        m_SoftwareExtra = fn(4).Trim
        m_SoftwareExpDate = fn(5).Trim
        m_SoftwareDiscount = fn(6).Trim
        m_SoftwareNormalPrice = fn(7).Trim
        m_SoftwareCurrentPrice = fn(8).Trim
        m_SoftwareLink = fn(9).Trim
    End Sub

#End Region
  
#Region " I hate overriding event "
    ''' <summary>
    ''' Errors from Process.Start, such as an empty or invalid link, are swallowed so the base Click
    ''' event still fires.
    ''' </summary>
    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        Try
            Process.Start(m_SoftwareLink)
        Catch ex As Exception
        End Try
        MyBase.OnClick(e)
    End Sub

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        ' Redraws at the new size so the right-hand column, which is placed from Width, stays
        ' anchored to the right edge.
        _Refresh()
        MyBase.OnResize(e)
    End Sub

    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        ' Both images are new bitmaps whose ownership passes to _Fade, which disposes them when
        ' the next fade begins.
        _Fade(Draw(m_NormalColor), Draw(m_HoverColor))
        Cursor = Cursors.Hand
        MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        ' The hover image is drawn fresh rather than taken from the current background, so leaving
        ' during an unfinished enter fade starts from the full hover state.
        _Fade(Draw(m_HoverColor), Draw(m_NormalColor))
        Cursor = Cursors.Default
        MyBase.OnMouseLeave(e)
    End Sub
#End Region

#Region " Another event "

    ''' <summary>
    ''' Rebuilds the card after a property setter cleared BackgroundImage; fading from NormalColor
    ''' to itself yields the static normal card through the same timer path.
    ''' </summary>
    Private Sub _PaintEvent() Handles Me.Paint
        If Me.BackgroundImage Is Nothing Then
            Try
                _Fade(Draw(m_NormalColor), Draw(m_NormalColor))
            Catch ex As Exception
                ' When Draw throws, the background stays empty.
                Exit Sub
            End Try
        End If

    End Sub
#End Region

#Region " Sub START "

    ''' <summary>
    ''' Draws synchronously with no fade; at zero width or height Draw returns Nothing and the
    ''' background is cleared.
    ''' </summary>
    Sub _Refresh()
        Me.BackgroundImage = Draw(NormalColor)
    End Sub

#End Region

#Region " Draw Function "

    ''' <summary>
    ''' Returns Nothing when Width or Height is 0. Only the band on the right uses Height; every other
    ''' row sits at a fixed pixel offset from the top.
    ''' </summary>
    Function Draw(ByVal _Color As Color) As Image

        Dim B As Bitmap
        Dim G As Graphics

        Dim rec As Rectangle
        Dim sf As StringFormat

        Dim ColorBorder, ColorRed, ColorBlue As Color

        Dim F_Title, F_Text, F_Price, F_Coupon, F_OldPrice, F_NewPrice, F_Button As Font

        If Me.Width = 0 OrElse Me.Height = 0 Then
            Return Nothing
        End If
        ' The bitmap matches the control size, but rec leaves a 5-pixel margin on every side, so
        ' only the inset area gets the base colour.
        B = New Bitmap(Width, Height)
        G = Graphics.FromImage(B)
        rec = New Rectangle(5, 5, Me.Width - 10, Me.Height - 10)
        sf = New StringFormat
        sf.LineAlignment = StringAlignment.Center

        With G
            .InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            .SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            .TextRenderingHint = m_AntiAlias
            .FillRectangle(New SolidBrush(_Color), rec)
        End With

        ColorBorder = Color.FromArgb(69, 69, 69)
        ColorRed = Color.FromArgb(239, 64, 66)
        ColorBlue = Color.FromArgb(88, 144, 219)


        F_Title = New Font(My.Resources.strTahoma, m_TitleFontSize, FontStyle.Bold)
        F_Text = New Font(My.Resources.strTahoma, m_TextFontSize, FontStyle.Regular)
        F_Price = New Font(My.Resources.strTahoma, 14.9, FontStyle.Bold)
        F_Coupon = New Font(My.Resources.strTahoma, 8.25, FontStyle.Regular)
        F_OldPrice = New Font(My.Resources.strTahoma, 10.25, FontStyle.Bold)
        F_NewPrice = New Font(My.Resources.strTahoma, 10.25, FontStyle.Bold)
        F_Button = New Font(My.Resources.strTahoma, 10.25, FontStyle.Bold)


        Dim textSize As SizeF
        Dim TitleRect, CouponRect, BadgeRect, OfferRect, ExtraRect, ExpDateRect, ButtonRect As Rectangle
        ' The measured title width, wrapped at Width - 80, sets where the blue coupon strip ends
        ' and where the PC badge sits under the title.
        textSize = G.MeasureString(m_SoftwareName & " " & m_SoftwareVersion, F_Title, Me.Width - 80, sf)



        TitleRect = New Rectangle(30, 10, Me.Width - 80, 19)
        ' The 36-pixel badge ends 1 pixel before the measured title end. For a title 120 pixels
        ' wide the badge spans x 113 to 149 and the coupon strip spans 30 to 145, so the badge,
        ' drawn later, covers the strip's end.
        BadgeRect = New Rectangle(CInt(30 + textSize.Width - 37), 30, 36, 14)
        CouponRect = New Rectangle(30, 30, CInt(textSize.Width - 5), 14)

        OfferRect = New Rectangle(30, 30, 150, 14)
        ExtraRect = New Rectangle(30, 52, 200, 14)
        ExpDateRect = New Rectangle(30, 67, 200, 14)
        ' The right-hand column is 65 pixels wide and starts 75 pixels from the right edge,
        ' leaving a 10-pixel gap; with Width 300 it spans x 225 to 290.
        ButtonRect = New Rectangle(Me.Width - 75, 9, 65, Height - 18)

        Dim DiscountBand, OldPriceBand, NewPriceBand, MinusRect, DiscountRect, OldPricerect, NewPriceRect As Rectangle

        ' The three bands stack from y 9 to 82 (37, 17 and 19 pixels high) whatever the Height;
        ' with Height 91 the non-offer button also ends at y 82.
        DiscountBand = New Rectangle(Width - 75, 9, 65, 37)

        OldPriceBand = New Rectangle(Width - 75, 46, 65, 17)

        NewPriceBand = New Rectangle(Width - 75, 63, 65, 19)

        ' A small area at the top right of the discount band that holds a right-aligned minus sign
        ' before the discount.
        MinusRect = New Rectangle(Width - 45, 12, 30, 12)

        DiscountRect = New Rectangle(Width - 75, 22, 65, 22)

        ' OldPricerect spans y 43 to 65, a little beyond its band (46 to 63), and the old price is
        ' centred in it.
        OldPricerect = New Rectangle(Width - 75, 43, 65, 22)

        NewPriceRect = New Rectangle(Width - 75, 63, 65, 19)

        Dim LeftBand As Rectangle
        LeftBand = New Rectangle(5, 5, 15, Me.Height - 10)
        G.FillRectangle(New SolidBrush(m_BandColor), LeftBand)

        ' Draw Texts 
        DrawText(G, m_SoftwareName & " " & m_SoftwareVersion, F_Title, TitleRect, ColorBorder, StringAlignment.Near)
        ' The strip is filled before the offer text, so the text draws over it; OfferRect is a
        ' fixed 150 pixels wide while the strip follows the title width.
        G.FillRectangle(New SolidBrush(Color.FromArgb(157, 203, 231)), CouponRect)
        ' The leading space pads the offer text away from the strip's left edge.
        DrawText(G, " " & m_SoftwareOffer, F_Text, OfferRect, Color.FromArgb(38, 54, 87), StringAlignment.Near)


        'PCs badge
        G.FillRectangle(New SolidBrush(ColorBlue), BadgeRect)
        DrawText(G, m_SoftwarePCs, F_Text, BadgeRect, Color.White, StringAlignment.Center)

        DrawText(G, m_SoftwareExtra, F_Text, ExtraRect, ColorBorder, StringAlignment.Near)
        DrawText(G, m_SoftwareExpDate, F_Text, ExpDateRect, ColorRed, StringAlignment.Near)

        If m_IsOffer = True Then
            G.FillRectangle(New SolidBrush(Color.FromArgb(204, 75, 53)), DiscountBand)
            G.FillRectangle(New SolidBrush(Color.FromArgb(237, 183, 95)), OldPriceBand)
            G.FillRectangle(New SolidBrush(Color.FromArgb(109, 161, 208)), NewPriceBand)

            ' U+2212 is the Unicode minus sign, drawn as a prefix to the discount figure.
            DrawText(G, ChrW(&H2212), F_Coupon, MinusRect, Color.White, StringAlignment.Far)
            DrawText(G, m_SoftwareDiscount, F_Price, DiscountRect, Color.White, StringAlignment.Center)
            DrawText(G, m_SoftwareNormalPrice, F_OldPrice, OldPricerect, Color.White, StringAlignment.Center)
            ' A diagonal strike from lower left to upper right across the old price band, from y
            ' 60 to y 47.
            G.DrawLine(New Pen(ColorRed, 1.5F), Width - 70, 60, Width - 16, 47)
            DrawText(G, m_SoftwareCurrentPrice, F_NewPrice, NewPriceRect, Color.White, StringAlignment.Center)


        Else
            ' Without an offer, a single button shows the normal price, and its height follows
            ' Height - 18.
            G.FillRectangle(New SolidBrush(Color.FromArgb(109, 161, 208)), ButtonRect)
            DrawText(G, m_SoftwareNormalPrice, F_Button, ButtonRect, Color.White, StringAlignment.Center)
        End If


        ' The fonts are created on each call and released here; the bitmap is returned, and the
        ' caller owns it.
        G.Dispose()
        For Each f As Font In {F_Title, F_Text, F_Price, F_Coupon, F_OldPrice, F_NewPrice, F_Button}
            f.Dispose()
        Next
        Return B

    End Function

#End Region

#Region " Draw Text "
    Private Sub DrawText(ByVal g As Graphics, ByVal Text As String, ByVal font As Font, ByVal rect As Rectangle, ByVal Color1 As Color, ByVal al As StringAlignment)
        If Me.Width = 0 Then
            Exit Sub
        End If

        ' In Visual Basic, Text = "" is also True for Nothing, so empty or missing fields draw
        ' nothing.
        If Not Text = "" Then
            With g
                Dim sf As StringFormat
                sf = New StringFormat
                sf.LineAlignment = StringAlignment.Center
                sf.Alignment = al
                .InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                .SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                .TextRenderingHint = m_AntiAlias
                .DrawString(Text, font, New SolidBrush(Color1), rect, sf)
            End With
        End If
    End Sub
#End Region

#Region " Fade "
    ''' <summary>
    ''' Opacity of the target image during a fade, raised from 0 by 0.051 per tick.
    ''' </summary>
    Dim m_FadeValue As Double

    ''' <summary>
    ''' Both fade bitmaps are owned here and disposed when the next fade replaces them.
    ''' </summary>
    Dim m_FadeFrom As Bitmap
    Dim m_FadeTo As Bitmap

    Sub _Fade(ByVal _From As Image, ByVal _to As Image)

        m_FadeValue = 0
        m_IsFading = True
        If m_FadeFrom IsNot Nothing Then m_FadeFrom.Dispose()
        If m_FadeTo IsNot Nothing Then m_FadeTo.Dispose()
        m_FadeFrom = _From
        m_FadeTo = _to
        ' A fade started while another is running restarts from opacity 0 with the new pair of
        ' images.
        tmrTimer.Start()

    End Sub

    Private Function SetImageOpacity(ByVal texture As Bitmap, ByVal AlphaPercent As Single) As Bitmap

        Dim returnImage As New Bitmap(texture.Width, texture.Height, PixelFormat.Format32bppArgb)


        ' Clamped to 0..1 because it becomes the colour matrix alpha scale.
        AlphaPercent = Math.Max(0, Math.Min(AlphaPercent, 1))

        Using ImageAttributes As New ImageAttributes()
            Dim matrix As New ColorMatrix()
            ' Matrix33 multiplies each pixel's alpha; the new ColorMatrix is otherwise the
            ' identity, so colours are unchanged.
            matrix.Matrix33 = AlphaPercent
            ImageAttributes.SetColorMatrix(matrix)

            ' The three points are the upper-left, upper-right and lower-left corners, so the
            ' texture is drawn at its own size.
            Dim destinationPoints As Point() = New Point() {New Point(0, 0), New Point(texture.Width, 0), New Point(0, texture.Height)}

            Using g As Graphics = Graphics.FromImage(returnImage)
                g.DrawImage(texture, destinationPoints, New Rectangle(Point.Empty, texture.Size), GraphicsUnit.Pixel, ImageAttributes)
            End Using
        End Using

        Return returnImage

    End Function

    Private Sub tmrTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrTimer.Tick
        ' Opacity rises by 0.051 per tick, so 20 ticks reach 1.02 and end the fade; after
        ' clamping, the last frame draws the target fully opaque.
        m_FadeValue += 0.051
        Dim Final_Image As Bitmap
        Dim g As Graphics
        ' Each frame starts from a copy of the from image, and the target is then laid over it at
        ' the current opacity.
        Final_Image = New Bitmap(m_FadeFrom)
        g = Graphics.FromImage(Final_Image)


        If m_FadeValue < 100 Then
            If m_FadeFrom IsNot Nothing Then
                g.DrawImage(m_FadeFrom, 0, 0, Width, Height)
            End If
        End If

        If m_FadeValue > 0 Then
            If m_FadeTo IsNot Nothing Then
                Using bmp As Bitmap = SetImageOpacity(m_FadeTo, CSng(m_FadeValue))
                    g.DrawImage(bmp, Point.Empty)
                End Using
            End If
        End If
        g.Dispose()
        ' The previous frame is disposed only after the new one is assigned, so the control never
        ' holds a disposed background.
        Dim replaced As Image = BackgroundImage
        BackgroundImage = Final_Image
        If replaced IsNot Nothing Then replaced.Dispose()
        ' Stops after the first frame at or above full opacity; m_IsFading records that no fade is
        ' running.
        If m_FadeValue >= 1 Then
            m_IsFading = False
            tmrTimer.Stop()
        End If

    End Sub
#End Region

End Class
End Namespace
