' Renders every screen of the program into off-screen GDI+ bitmaps and composes the visible frame
' into frmFuel.pctDraw. PreDraw reads the colours from Config, rebuilds the shared pens and
' brushes, then pre-renders each menu location into its own BufferBitMap slot through
' CreateOwnBackBuffer. That shared Buffer Graphics object is rebound to each new bitmap in turn,
' so every page routine must create its buffer before it draws. The menu path runs in a fixed
' order: PreDrawIcons fills MenuIconBitMap, PreDrawMenu lays those icons on one wide strip, and
' DrawMenu crops and frames that strip for the current location. DrawToSurface and DrawMenuScroll
' then stack the page, a scrollbar, a separator line and the menu strip into one frame, assign it
' to the picture box and set NeedRefresh.
Imports System.Drawing.Drawing2D
Module mdlGraphics

    ''' <summary>
    ''' Set True each time DrawToSurface or DrawMenuScroll puts a new frame into pctDraw.Image;
    ''' nothing in this module resets it.
    ''' </summary>
    Public NeedRefresh As Boolean
    ''' <summary>
    ''' Set True only by PreDrawAdd when it is called with Redraw = True; PreDraw passes False, so
    ''' it leaves this flag alone.
    ''' </summary>
    Public NeedRedraw As Boolean
    ''' <summary>
    ''' Sized by CreateBackBuffer to the inner width and to the taller of the current page's content
    ''' height and the visible inner area.
    ''' </summary>
    Public BackBufferBitMap As Bitmap
    Public BackBuffer As Graphics
    Public InnerDrawSize As Size
    ''' <summary>
    ''' Height is set in PreDrawIcons to 48 times the scale factor. The width is read here but never
    ''' assigned in this module.
    ''' </summary>
    Public MenuDrawSize As Size
    ''' <summary>
    ''' The right and bottom button strips of the graph page; PreDrawGraphs sets their sizes each
    ''' time it runs.
    ''' </summary>
    Public ButtonDrawingRightSize As Size
    Public ButtonDrawingBottomSize As Size
    ''' <summary>
    ''' Height of one of the five right-hand buttons and width of one of the five bottom buttons,
    ''' rounded up.
    ''' </summary>
    Public ButtonRightItemHeight As Integer
    Public ButtonBottomItemWidth As Integer
    ''' <summary>
    ''' Plot area of the graph page: the inner area minus the right and bottom button strips.
    ''' </summary>
    Public GraphDrawingSize As Size
    Public IconSize As Size
    ''' <summary>
    ''' Row height per menu location, indexed by MenuLoc; a page's content height is ObjectHeight
    ''' times (ItemMax + 1).
    ''' </summary>
    Public ObjectHeight(6) As Integer
    ''' <summary>
    ''' One square icon per menu location, indexed by MenuLoc and filled by PreDrawIcons.
    ''' </summary>
    Public MenuIconBitMap(6) As Bitmap
    ''' <summary>
    ''' One pre-rendered page per menu location. DrawToSurface copies the slot for CurrentLocation
    ''' into the frame at that page's scroll offset.
    ''' </summary>
    Public BufferBitMap(6) As Bitmap
    ''' <summary>
    ''' The whole frame, sized to the picture box, including the menu strip below the inner area; it
    ''' becomes pctDraw.Image.
    ''' </summary>
    Public BackBufferDrawBitMap As Bitmap
    Public BackBufferDraw As Graphics
    Public BackBufferMenuBitMap As Bitmap
    Public BackBufferMenu As Graphics
    ''' <summary>
    ''' Every menu icon laid side by side on one strip; DrawMenu shows a horizontal window of it.
    ''' </summary>
    Public MenuBitMap As Bitmap
    Public MenuDraw As Graphics
    ''' <summary>
    ''' Only ever bound to the icon bitmap that CreateBackBufferIcon created last.
    ''' </summary>
    Public MenuIcon As Graphics
    ''' <summary>
    ''' Bound to whichever BufferBitMap slot CreateOwnBackBuffer or DrawAboutPause created or chose
    ''' last. DrawArrow and every page routine draw through it.
    ''' </summary>
    Public Buffer As Graphics

    ''' <summary>
    ''' The "Black" pens and brushes below are drawn in ForegroundColor and the "White" ones in
    ''' BackgroundColor, whatever colours those hold. At load they hold white and black; PreDraw
    ''' rebuilds all four from the configured colours.
    ''' </summary>
    Public ForegroundColor As Color = Color.White
    Public BackgroundColor As Color = Color.Black
    Public BlackDrawingPen As New Pen(ForegroundColor, 1)
    Public BlackDrawingBrush As New SolidBrush(ForegroundColor)
    Public WhiteDrawingPen As New Pen(BackgroundColor, 1)
    Public WhiteDrawingBrush As New SolidBrush(BackgroundColor)

    ''' <summary>
    ''' Fixed colours: dim gray for grid lines, disabled digits and caption bands, and one colour
    ''' per graph series, picked by index in PreDrawGraphs.
    ''' </summary>
    Private DimGrayDrawingPen As New Pen(Color.DimGray, 1)
    Private DimGrayDrawingBrush As New SolidBrush(Color.DimGray)
    Private BlueGraphDrawingPen As New Pen(Color.Blue, 1) 'Graphen
    Private BlueGraphDrawingBrush As New SolidBrush(Color.Blue)
    Private MagentaGraphDrawingPen As New Pen(Color.Magenta, 1)
    Private MagentaGraphDrawingBrush As New SolidBrush(Color.Magenta)
    Private RedGraphDrawingPen As New Pen(Color.Red, 1)
    Private RedGraphDrawingBrush As New SolidBrush(Color.Red)
    Private GreenGraphDrawingPen As New Pen(Color.Green, 1)
    Private GreenGraphDrawingBrush As New SolidBrush(Color.Green)
    Private OrangeGraphDrawingPen As New Pen(Color.Orange, 1)
    Private OrangeGraphDrawingBrush As New SolidBrush(Color.Orange)

    Private FPSDrawingBrush As New SolidBrush(Color.Red)
    Private BackgroundDrawingBrush As New SolidBrush(Color.Red)
    Private SkyBlueDrawingBrush As New SolidBrush(Color.SkyBlue)

    ''' <summary>
    ''' Drawn in each list row between the entry number and the values; ConstTempSize's width sets
    ''' where the values column starts.
    ''' </summary>
    Public ConstTempString As String

    Private DrawingObjectRectangle As Rectangle
    Private tempSize As SizeF
    Public ConstTempSize As SizeF
    ''' <summary>
    ''' Milliseconds between the last two calls to UpdateEllapsedTime, never less than 1 once it has
    ''' been set.
    ''' </summary>
    Public EllapsedTime As Single
    Public FrapsCount As Single
    Public FPS As Single

    Private Min As Integer
    Private Max As Integer

    Public DebugString As String


    '----------- :: Ellapsed Time Update
    Private LastEllapsedTime As Long

    ''' <summary>
    ''' Environment.TickCount counts milliseconds, so with the last call at 1000 and this call at
    ''' 1016, EllapsedTime becomes 16. If TickCount wraps to a smaller value, the difference goes
    ''' negative and the floor of 1 applies.
    ''' </summary>
    Public Sub UpdateEllapsedTime()
        ' The first call only seeds LastEllapsedTime and leaves EllapsedTime at its previous value
        ' (0 at start).
        If LastEllapsedTime = 0 Then
            LastEllapsedTime = Environment.TickCount
        Else
            EllapsedTime = Math.Max(1, Environment.TickCount - LastEllapsedTime)
            LastEllapsedTime = Environment.TickCount
        End If

    End Sub
    '--------- :: enden

    Public Sub CreateBackBufferDraw() 'auszugebenen Buffer erstellen
        ' The old bitmap and its Graphics are freed before new ones are made, so each frame does
        ' not hold GDI handles. Rebuilding on every call also picks up any change in the picture
        ' box size.
        If Not BackBufferDrawBitMap Is Nothing Then
            BackBufferDrawBitMap.Dispose()
            BackBufferDraw.Dispose()
            BackBufferDrawBitMap = Nothing
            BackBufferDraw = Nothing
        End If
        BackBufferDrawBitMap = New Bitmap(frmFuel.pctDraw.Width, frmFuel.pctDraw.Height) 'Zurücksetzen
        BackBufferDraw = Graphics.FromImage(BackBufferDrawBitMap)

    End Sub

    ''' <summary>
    ''' Both the strip bitmap and its Graphics are replaced together, so MenuDraw always draws on
    ''' the current MenuBitMap.
    ''' </summary>
    Public Sub CreatePreBufferMenu() 'Menu Bufferwerte erstellen
        If Not MenuBitMap Is Nothing Then
            MenuBitMap.Dispose()
            MenuDraw.Dispose()
            MenuBitMap = Nothing
            MenuDraw = Nothing
        End If
        ' Width is seven slots, each the wider of a fair share of the visible width (rounded up)
        ' and the icon width plus 1. Example: width 240, 7 items and icon 48 give ceil(34.3) = 35,
        ' then max(35, 49) = 49, so the strip is 343 wide and has to scroll.
        MenuBitMap = New Bitmap(CInt(Math.Max(Math.Ceiling(MenuDrawSize.Width / MenuItemCount), IconSize.Width + 1) * 7), MenuDrawSize.Height)
        MenuDraw = Graphics.FromImage(MenuBitMap)
        ' A new Bitmap starts transparent, so it is cleared to the background so the gaps between
        ' icons match the page colour.
        MenuDraw.Clear(BackgroundColor)
    End Sub

    Public Sub CreateBackBuffer() 'InnerDrawWindow Buffer erstellen
        If Not BackBufferBitMap Is Nothing Then
            BackBufferBitMap.Dispose()
            BackBuffer.Dispose()
            BackBufferBitMap = Nothing
            BackBuffer = Nothing
        End If
        ' Example: row height 60 and ItemMax 9 give 600 pixels of content; against an inner height
        ' of 300, the bitmap is 600 high. Short pages still fill the viewport.
        BackBufferBitMap = New Bitmap(InnerDrawSize.Width, Math.Max(ObjectHeight(CurrentLocation) * (ItemMax(CurrentLocation) + 1), InnerDrawSize.Height))
        BackBuffer = Graphics.FromImage(BackBufferBitMap)

    End Sub

    ''' <summary>
    ''' The shared Buffer is disposed first because it may still draw into another page's bitmap.
    ''' Only the slot for ID is replaced, so the other pre-rendered pages stay intact. The height
    ''' never falls below the inner height, and the page is cleared to the background because a new
    ''' bitmap is transparent.
    ''' </summary>
    Public Sub CreateOwnBackBuffer(ByVal ID As MenuLoc, ByVal Height As Integer) ' Variable InnerDrawFenster Buffer erstellen
        If Not Buffer Is Nothing Then
            Buffer.Dispose()
            Buffer = Nothing
        End If
        If Not BufferBitMap(ID) Is Nothing Then
            BufferBitMap(ID).Dispose()
            BufferBitMap(ID) = Nothing
        End If
        BufferBitMap(ID) = New Bitmap(InnerDrawSize.Width, Math.Max(Height, InnerDrawSize.Height))
        Buffer = Graphics.FromImage(BufferBitMap(ID))
        Buffer.Clear(BackgroundColor)

    End Sub

    ''' <summary>
    ''' The strip buffer has the visible menu size; DrawMenu rebuilds it on every call and copies
    ''' the scrolled window of MenuBitMap into it.
    ''' </summary>
    Public Sub CreateBackBufferMenu() 'Buuton Draw Buffer erstellen
        If Not BackBufferMenuBitMap Is Nothing Then
            BackBufferMenuBitMap.Dispose()
            BackBufferMenu.Dispose()
            BackBufferMenuBitMap = Nothing
            BackBufferMenu = Nothing
        End If
        BackBufferMenuBitMap = New Bitmap(MenuDrawSize.Width, MenuDrawSize.Height)
        BackBufferMenu = Graphics.FromImage(BackBufferMenuBitMap)

    End Sub

    ''' <summary>
    ''' ID is a MenuLoc value. MenuIcon is disposed only when this slot already held a bitmap; on
    ''' the first run it is simply rebound.
    ''' </summary>
    Public Sub CreateBackBufferIcon(ByVal ID As Byte) ' Button Draw Buffer erstellen
        If Not MenuIconBitMap(ID) Is Nothing Then
            MenuIconBitMap(ID).Dispose()
            MenuIcon.Dispose()
            MenuIconBitMap(ID) = Nothing
            MenuIcon = Nothing
        End If
        ' Icons are square, with a side of IconSize, which PreDrawIcons makes equal to the menu
        ' bar height.
        MenuIconBitMap(ID) = New Bitmap(IconSize.Width, IconSize.Height)
        MenuIcon = Graphics.FromImage(MenuIconBitMap(ID))
        MenuIcon.Clear(BackgroundColor)

    End Sub

    'Icons malen

    Public Sub PreDrawIcons()
        ' PreDrawIcons builds seven icons in the same way: create the slot, use a theme JPEG if
        ' one exists, otherwise draw a vector shape at fractions of the icon size so it scales
        ' with the screen factor.
        Dim str As String
        Dim deltaX As Integer
        ' Icons are square with a side equal to the menu bar height, 48 pixels times the
        ' scale, so a scale of 2 gives 96.
        MenuDrawSize.Height = CInt(48 * Config(MyConfig.ScreenMultiplicator))
        IconSize.Height = MenuDrawSize.Height
        IconSize.Width = MenuDrawSize.Height

        Dim BlackBrush As New SolidBrush(ForegroundColor)
        Dim BackBrush As New SolidBrush(BackgroundColor)
        ' Pen widths scale with the icon: a 48-pixel icon gets a 3-pixel heavy pen and a 1.5-pixel
        ' thin pen.
        Dim BlackFat As New Pen(ForegroundColor, CSng(IconSize.Width / 16))
        Dim BlackThin As New Pen(ForegroundColor, CSng(IconSize.Width / 32))

        ' The Stats fallback draws a ring with a diagonal stroke across it.
        CreateBackBufferIcon(MenuLoc.Stats)
        With MenuIcon
            ' Theme image path is AppPath\gfx\<IconSet>\<IconSet>-MenuStats<height>.jpg. The
            ' height is part of the name, so each scale needs its own file, and the image is drawn
            ' at 0,0 without scaling. Without the file a vector icon is drawn in ForegroundColor.
            str = AppPath & "\gfx\" & Config(MyConfig.IconSet) & "\" & Config(MyConfig.IconSet) & "-MenuStats" & IconSize.Height & ".jpg"
            If IO.File.Exists(str) Then
                Using IconImage As New Bitmap(str) : .DrawImage(IconImage, 0, 0) : End Using
            Else
                ' The ring is a filled outer circle, inset 1/16 with a size of 7/8, with a
                ' background-coloured circle inset 1/8 with a size of 3/4 drawn on top, which
                ' leaves a band 1/16 of the side thick. At 48 pixels, the circles are 3,3,42,42
                ' and 6,6,36,36.
                .FillEllipse(BlackBrush, New Rectangle(CInt(IconSize.Width / 16), CInt(IconSize.Height / 16), CInt(7 * IconSize.Width / 8), CInt(7 * IconSize.Height / 8)))
                .FillEllipse(BackBrush, New Rectangle(CInt(IconSize.Width / 8), CInt(IconSize.Height / 8), CInt(3 * IconSize.Width / 4), CInt(3 * IconSize.Height / 4)))
                ' The diagonal runs from corner to corner across the full icon, over the ring.
                .DrawLine(BlackFat, 0, 0, IconSize.Width, IconSize.Height)
            End If
        End With

        ' The Graph fallback draws an L-shaped pair of axes and a zigzag line.
        CreateBackBufferIcon(MenuLoc.Graph)
        With MenuIcon
            str = AppPath & "\gfx\" & Config(MyConfig.IconSet) & "\" & Config(MyConfig.IconSet) & "-MenuGraphs" & IconSize.Height & ".jpg"
            If IO.File.Exists(str) Then
                Using IconImage As New Bitmap(str) : .DrawImage(IconImage, 0, 0) : End Using
            Else
                ' The vertical axis is at x = 1/16 and the horizontal axis is at y = 15/16 of the
                ' side. They meet at the lower left.
                .DrawLine(BlackFat, CInt(IconSize.Width / 16), CInt(IconSize.Height / 16), CInt(IconSize.Width / 16), CInt(15 * IconSize.Height / 16))
                .DrawLine(BlackFat, CInt(IconSize.Width / 16), CInt(15 * IconSize.Height / 16), CInt(15 * IconSize.Width / 16), CInt(15 * IconSize.Height / 16))
                ' Four thin segments join (1/16, 15/16), (1/4, 1/8), (3/8, 1/2), (5/8, 1/4) and
                ' (7/8, 3/4) as fractions of width and height.
                .DrawLine(BlackThin, CInt(IconSize.Width / 16), CInt(15 * IconSize.Height / 16), CInt(IconSize.Width / 4), CInt(IconSize.Height / 8))
                .DrawLine(BlackThin, CInt(IconSize.Width / 4), CInt(IconSize.Height / 8), CInt(3 * IconSize.Width / 8), CInt(IconSize.Height / 2))
                .DrawLine(BlackThin, CInt(3 * IconSize.Width / 8), CInt(IconSize.Height / 2), CInt(5 * IconSize.Width / 8), CInt(1 * IconSize.Height / 4))
                .DrawLine(BlackThin, CInt(5 * IconSize.Width / 8), CInt(1 * IconSize.Height / 4), CInt(7 * IconSize.Width / 8), CInt(3 * IconSize.Height / 4))
            End If
        End With

        ' The list fallback draws a framed box with four ruled lines.
        CreateBackBufferIcon(MenuLoc.All)
        With MenuIcon
            str = AppPath & "\gfx\" & Config(MyConfig.IconSet) & "\" & Config(MyConfig.IconSet) & "-MenuList" & IconSize.Height & ".jpg"
            If IO.File.Exists(str) Then
                Using IconImage As New Bitmap(str) : .DrawImage(IconImage, 0, 0) : End Using
            Else
                .DrawRectangle(BlackFat, CInt(IconSize.Width / 16), CInt(IconSize.Height / 16), CInt(15 * IconSize.Width / 16), CInt(15 * IconSize.Height / 16))

                ' Rules sit at 3/16, 6/16, 9/16 and 12/16 of the height and run from 3/16 to 13/16
                ' of the width; at 48 pixels, that is y = 9, 18, 27 and 36.
                For deltaX = 1 To 4
                    .DrawLine(BlackThin, CInt(3 * IconSize.Width / 16), CInt(deltaX * 3 * IconSize.Height / 16), CInt(13 * IconSize.Width / 16), CInt(deltaX * 3 * IconSize.Height / 16))
                Next
            End If
        End With

        ' The Add fallback draws a plus sign: one horizontal and one vertical heavy stroke through
        ' the centre, inset 1/16 at each end.
        CreateBackBufferIcon(MenuLoc.Add)
        With MenuIcon
            str = AppPath & "\gfx\" & Config(MyConfig.IconSet) & "\" & Config(MyConfig.IconSet) & "-MenuAdd" & IconSize.Height & ".jpg"
            If IO.File.Exists(str) Then
                Using IconImage As New Bitmap(str) : .DrawImage(IconImage, 0, 0) : End Using
            Else
                .DrawLine(BlackFat, CInt(IconSize.Width / 16), CInt(IconSize.Height / 2), CInt(15 * IconSize.Width / 16), CInt(IconSize.Height / 2))
                .DrawLine(BlackFat, CInt(IconSize.Width / 2), CInt(15 * IconSize.Height / 16), CInt(IconSize.Width / 2), CInt(IconSize.Height / 16))
            End If
        End With

        ' The Config fallback draws the letter "C" scaled to the icon.
        CreateBackBufferIcon(MenuLoc.Config)
        With MenuIcon
            str = AppPath & "\gfx\" & Config(MyConfig.IconSet) & "\" & Config(MyConfig.IconSet) & "-MenuConfig" & IconSize.Height & ".jpg"
            If IO.File.Exists(str) Then
                Using IconImage As New Bitmap(str) : .DrawImage(IconImage, 0, 0) : End Using
            Else
                Dim StringToMeasure As String = "C"
                ' The letter is measured in the form font, then the font size is scaled by the
                ' smaller of the width and height ratios, with a 10% margin. Example: a 9 pt font
                ' measuring 12 by 15 pixels on a 48-pixel icon gives min(36, 28.8) × 0.9 ≈ 25.9
                ' pt.
                Dim StringMeasure As SizeF = .MeasureString(StringToMeasure, frmFuel.Font)
                Dim FontMeasure As New Font(frmFuel.Font.Name, CSng(Math.Min(frmFuel.Font.Size / StringMeasure.Width * IconSize.Width, frmFuel.Font.Size / StringMeasure.Height * IconSize.Height) * 0.9), FontStyle.Bold)
                StringMeasure = .MeasureString(StringToMeasure, FontMeasure)
                ' The letter is measured again in the scaled font so it can be centred on both
                ' axes.
                .DrawString(StringToMeasure, FontMeasure, BlackDrawingBrush, CSng(IconSize.Width / 2 - StringMeasure.Width / 2), CSng(IconSize.Height / 2 - StringMeasure.Height / 2))
                ' The temporary font is disposed; the pixels already drawn stay on the icon.
                FontMeasure.Dispose()
            End If
        End With

        ' The About fallback draws a "?", sized and centred the same way as the Config letter.
        CreateBackBufferIcon(MenuLoc.About)
        With MenuIcon
            str = AppPath & "\gfx\" & Config(MyConfig.IconSet) & "\" & Config(MyConfig.IconSet) & "-MenuHelp" & IconSize.Height & ".jpg"
            If IO.File.Exists(str) Then
                Using IconImage As New Bitmap(str) : .DrawImage(IconImage, 0, 0) : End Using
            Else
                Dim StringToMeasure As String = "?"
                Dim StringMeasure As SizeF = .MeasureString(StringToMeasure, frmFuel.Font)
                Dim FontMeasure As New Font(frmFuel.Font.Name, CSng(Math.Min(frmFuel.Font.Size / StringMeasure.Width * IconSize.Width, frmFuel.Font.Size / StringMeasure.Height * IconSize.Height) * 0.9), FontStyle.Bold)
                StringMeasure = .MeasureString(StringToMeasure, FontMeasure)
                .DrawString(StringToMeasure, FontMeasure, BlackDrawingBrush, CSng(IconSize.Width / 2 - StringMeasure.Width / 2), CSng(IconSize.Height / 2 - StringMeasure.Height / 2))
                FontMeasure.Dispose()
            End If
        End With

        ' The exit fallback draws an X from two heavy diagonals, inset 1/16 from each corner.
        CreateBackBufferIcon(MenuLoc.EndMenu)
        With MenuIcon
            str = AppPath & "\gfx\" & Config(MyConfig.IconSet) & "\" & Config(MyConfig.IconSet) & "-MenuExit" & IconSize.Height & ".jpg"
            If IO.File.Exists(str) Then
                Using IconImage As New Bitmap(str) : .DrawImage(IconImage, 0, 0) : End Using
            Else
                .DrawLine(BlackFat, CInt(IconSize.Width / 16), CInt(IconSize.Height / 16), CInt(15 * IconSize.Width / 16), CInt(15 * IconSize.Height / 16))
                .DrawLine(BlackFat, CInt(IconSize.Width / 16), CInt(15 * IconSize.Height / 16), CInt(15 * IconSize.Width / 16), CInt(IconSize.Height / 16))
            End If
        End With

        ' Only the local pens and brushes are disposed; the shared BlackDrawingBrush used for the
        ' letters stays alive.
        BlackBrush.Dispose()
        BackBrush.Dispose()
        BlackFat.Dispose()
        BlackThin.Dispose()

    End Sub

    ''' <summary>
    ''' PreDrawMenu reads MenuIconBitMap and IconSize, so PreDrawIcons must have run before it.
    ''' </summary>
    Public Sub PreDrawMenu() 'Menu vormalen
        Dim deltaX As Integer
        CreatePreBufferMenu()

        'alle 7 Icons malen

        For deltaX = 0 To MenuItemCount - 1
            ' Each slot is the wider of width / MenuItemCount and the icon width, and an icon is
            ' centred in its slot when the slot is wider. Example: width 480, 7 items and icon 48
            ' give a slot of 68.57 and an offset of 10.29, so icon 2 lands at x = 147.
            MenuDraw.DrawImage(MenuIconBitMap(deltaX), CInt(deltaX * Math.Max(MenuDrawSize.Width / MenuItemCount, IconSize.Width) + Math.Max(MenuDrawSize.Width / MenuItemCount - IconSize.Width, 0) / 2), 0)
        Next

    End Sub

    ''' <summary>
    ''' DrawMenu rebuilds the visible strip for CurrentLocation and frames the selected icon.
    ''' </summary>
    Public Sub DrawMenu() 'Menu auf Buffer malen.

        ' The strip is shifted left by CurrentLocation / (MenuItemCount − 1) of its overflow, so
        ' the first location shows the left end and the last shows the right end. Example: visible
        ' 240, icon 48 and 7 items give an overflow of 96, so location 3 gives −48. When the strip
        ' fits, the overflow and the offset are 0. MenuItemCount must be above 1.
        Dim CurrentX As Integer = CInt(-CurrentLocation / (MenuItemCount - 1) * (Math.Max(MenuDrawSize.Width, IconSize.Width * MenuItemCount) - MenuDrawSize.Width))

        CreateBackBufferMenu()

        'alle 7 Icons malen

        BackBufferMenu.DrawImage(MenuBitMap, CurrentX, 0)
        ' The frame pen is 1/8 of the bar height thick. The frame starts at the shifted slot
        ' position: continuing the example, −48 + 48 × 3 = 96.
        Dim FramePen As New Pen(Color.Gray, CSng(MenuDrawSize.Height / 8))
        BackBufferMenu.DrawRectangle(FramePen, CInt(CurrentX + Math.Max(MenuDrawSize.Width / MenuItemCount, IconSize.Width) * CurrentLocation), 0, CInt(Math.Max(MenuDrawSize.Width / MenuItemCount, IconSize.Width + 1)), MenuDrawSize.Height)
        FramePen.Dispose()

    End Sub

#Region "String to RGB"
    ''' <summary>
    ''' The "#" is stripped, then characters 1–2, 3–4 and 5–6 are read as hexadecimal red, green and
    ''' blue, with full opacity. Example: "#FF8000" gives 255, 128, 0.
    ''' </summary>
    Public Function Hex2RGB(ByVal HexColor As String) As Color
        HexColor = Replace(HexColor, "#", "")
        Return Color.FromArgb(Val("&H" & Mid(HexColor, 1, 2)), Val("&H" & Mid(HexColor, 3, 2)), Val("&H" & Mid(HexColor, 5, 2)))

    End Function
#End Region

#Region "Predrawing"

    ''' <summary>
    ''' The colours must be set before the pens and brushes, because those are built from them, and
    ''' the brushes must be rebuilt before any page is drawn, because every page routine draws with
    ''' them. PreDrawMenu expects the icons to exist already.
    ''' </summary>
    Public Sub PreDraw()
        ForegroundColor = Hex2RGB(Config(MyConfig.ForegroundColor))
        BackgroundColor = Hex2RGB(Config(MyConfig.BackgroundColor))

        BlackDrawingPen = New Pen(ForegroundColor, 1)
        BlackDrawingBrush = New SolidBrush(ForegroundColor)
        WhiteDrawingPen = New Pen(BackgroundColor, 1)
        WhiteDrawingBrush = New SolidBrush(BackgroundColor)

        PreDrawMenu()
        PreDrawStats()
        PreDrawGraphs()
        PreDrawAll()
        ' False keeps PreDrawAdd from setting NeedRedraw during a full pre-render.
        PreDrawAdd(False)
        PreDrawConfig()
        PreDrawAbout()
        PreDrawEndMenu()

    End Sub

    ''' <summary>
    ''' PreDrawStats draws a label column (StatText) beside a four-column table: All, Average, Min
    ''' and Max.
    ''' </summary>
    Public Sub PreDrawStats()
        ' The page is as tall as the label text block, or the viewport if that is taller.
        CreateOwnBackBuffer(MenuLoc.Stats, StatTextSize.Height)
        'InnerDraw 
        Buffer.DrawString(StatText, frmFuel.Font, BlackDrawingBrush, 2, FontLineHeight * 2)

        Dim TextSize As SizeF
        Dim TextLeft As Integer
        Dim deltaX As Integer
        Dim deltaY As Integer
        ' Twelve rows by four columns: a header, ten value rows and the header repeated at the
        ' bottom. Rows with no meaningful total leave the All cell empty, and day counts get a "d"
        ' suffix.
        Dim StringArray(,) As String = New String(,) {{"All", "Avr.", "Min", "Max"}, _
           {Stats.All.KiloMeters, Stats.Average.KiloMeters, Stats.MinMax.Min.KiloMeters, Stats.MinMax.Max.KiloMeters}, _
           {Stats.All.FuelAmount, Stats.Average.FuelAmount, Stats.MinMax.Min.FuelAmount, Stats.MinMax.Max.FuelAmount}, _
           {Stats.All.PriceAmount, Stats.Average.PriceAmount, Stats.MinMax.Min.PriceAmount, Stats.MinMax.Max.PriceAmount}, _
           {"", Stats.Average.PricePerLiter, Stats.MinMax.Min.PricePerLiter, Stats.MinMax.Max.PricePerLiter}, _
           {"", Stats.Average.ConsumptionPer100, Stats.MinMax.Min.ConsumptionPer100, Stats.MinMax.Max.ConsumptionPer100}, _
           {"", Stats.Average.MilesPerGallon, Stats.MinMax.Min.MilesPerGallon, Stats.MinMax.Max.MilesPerGallon}, _
           {Stats.All.TimeLength & "d", Stats.Average.TimeDiff & "d", Stats.MinMax.Min.TimeDiff & "d", Stats.MinMax.Max.TimeDiff & "d"}, _
           {"", Stats.Average.LeftKiloMeters, Stats.MinMax.Min.LeftKiloMeters, Stats.MinMax.Max.LeftKiloMeters}, _
           {"", Stats.Average.LeftFuelAmount, Stats.MinMax.Min.LeftFuelAmount, Stats.MinMax.Max.LeftFuelAmount}, _
           {"", Stats.Average.LeftTimeLength & "d", Stats.MinMax.Min.LeftTimeLength & "d", Stats.MinMax.Max.LeftTimeLength & "d"}, _
           {"All", "Avr.", "Min", "Max"}}


        For deltaY = 0 To StringArray.GetLength(0) - 1
            For deltaX = 0 To StringArray.GetLength(1) - 1
                TextSize = Buffer.MeasureString(StringArray(deltaY, deltaX), frmFuel.Font)
                ' The table starts at x0 = StatTextSize.Width + 4 * scale and splits the rest
                ' into four columns of w = (InnerDrawSize.Width - x0) / 4. Each text is centred at
                ' x0 + w * (deltaX + 0.5). Example: width 240, label width 100, scale 1 give x0 =
                ' 104 and w = 34, so column 1 is centred at 155.
                TextLeft = CInt((StatTextSize.Width + 4 * Config(MyConfig.ScreenMultiplicator) + (InnerDrawSize.Width - StatTextSize.Width - 4 * Config(MyConfig.ScreenMultiplicator)) / 4 * (deltaX + 1) - (StatTextSize.Width + 4 * Config(MyConfig.ScreenMultiplicator) + (InnerDrawSize.Width - StatTextSize.Width - 4 * Config(MyConfig.ScreenMultiplicator)) / 4 * deltaX)) / 2 + (StatTextSize.Width + 4 * Config(MyConfig.ScreenMultiplicator) + (InnerDrawSize.Width - StatTextSize.Width - 4 * Config(MyConfig.ScreenMultiplicator)) / 4 * deltaX) - TextSize.Width / 2)
                ' Rows are two line heights apart, starting 2 pixels down. With FontLineHeight 14,
                ' row 3 is drawn at y = 86.
                Buffer.DrawString(StringArray(deltaY, deltaX), frmFuel.Font, BlackDrawingBrush, TextLeft, 2 + (deltaY * FontLineHeight * 2))

            Next
        Next

        'Linie zwischen den Zeilen
        For deltaY = 1 To StringArray.GetLength(0) - 1
            ' Each separator sits half a line height above the text of row deltaY. With
            ' FontLineHeight 14, the first is at y = 21 and row 1's text starts at 30. The lines
            ' run between 2 × scale insets.
            Buffer.DrawLine(BlackDrawingPen, CInt(2 * Config(MyConfig.ScreenMultiplicator)), CInt(FontLineHeight * 2 * deltaY - FontLineHeight / 2), CInt(InnerDrawSize.Width - 2 * Config(MyConfig.ScreenMultiplicator)), CInt(FontLineHeight * 2 * deltaY - FontLineHeight / 2))
        Next

        'Liniien vor der Zahl
        For deltaX = 0 To StringArray.GetLength(1) - 1
            ' A vertical rule at the left edge of each of the four columns, from the top inset
            ' down to the end of the label block. With the example above, they fall at x = 104,
            ' 138, 172 and 206, with no rule after the last column.
            Buffer.DrawLine(BlackDrawingPen, CInt(StatTextSize.Width + 4 * Config(MyConfig.ScreenMultiplicator) + (InnerDrawSize.Width - StatTextSize.Width - 4 * Config(MyConfig.ScreenMultiplicator)) / 4 * deltaX), CInt(2 * Config(MyConfig.ScreenMultiplicator)), CInt(StatTextSize.Width + 4 * Config(MyConfig.ScreenMultiplicator) + (InnerDrawSize.Width - StatTextSize.Width - 4 * Config(MyConfig.ScreenMultiplicator)) / 4 * deltaX), CInt(StatTextSize.Height + 2 * Config(MyConfig.ScreenMultiplicator)))
        Next
    End Sub

    ''' <summary>
    ''' PreDrawGraphs draws two strips of five buttons around a plot. The right strip picks how many
    ''' entries are shown, and the bottom strip toggles the five series. Each shown series is drawn
    ''' as a polyline scaled to its own maximum.
    ''' </summary>
    Public Sub PreDrawGraphs()
        CreateOwnBackBuffer(MenuLoc.Graph, InnerDrawSize.Height)
        Dim deltaX As Integer
        Dim deltaY As Integer
        Dim ButtonID As Integer
        ' Series colours by index: 0 red, 1 blue, 2 orange, 3 green, 4 magenta. The same index
        ' picks the ShowGraph flag and the bottom button.
        Dim GraphDrawPen(4) As Pen
        Dim ItemWidth As SizeF
        Dim HeightPerUnit As Double
        Dim MaxValue As Double
        Dim AverageValue As Double
        Dim GraphTextBrush As SolidBrush
        ' Holds the two ends of one series-4 segment: (0) the earlier index, (1) the later one.
        Dim EntryValues(1) As Double

        ' deltaY stays 0, so the deltaY × GraphDrawingSize.Height terms below add nothing.
        deltaY = 0 'An der ersten Zeile zu zeichnen fangen
        GraphDrawPen(0) = RedGraphDrawingPen
        GraphDrawPen(1) = BlueGraphDrawingPen
        GraphDrawPen(2) = OrangeGraphDrawingPen
        GraphDrawPen(3) = GreenGraphDrawingPen
        GraphDrawPen(4) = MagentaGraphDrawingPen

        ' A count of 0, or one not below the list length, becomes the last index, so the plot
        ' covers FuelList(0) to FuelList(MaxGraphItems). With 10 entries, it becomes 9; an empty
        ' list gives −1, and the MaxGraphItems > 0 check below skips plotting.
        If MaxGraphItems = 0 Or MaxGraphItems >= FuelList.Length Then MaxGraphItems = FuelList.Length - 1


        ' Both button strips are 36 × scale thick.
        ButtonDrawingRightSize.Width = (36 * Config(MyConfig.ScreenMultiplicator))
        ButtonDrawingBottomSize.Height = (36 * Config(MyConfig.ScreenMultiplicator))

        GraphDrawingSize.Width = InnerDrawSize.Width - ButtonDrawingRightSize.Width
        GraphDrawingSize.Height = InnerDrawSize.Height - ButtonDrawingBottomSize.Height
        ' When the plot area is taller than it is wide, the bottom strip spans the full width and
        ' the right strip stops 2 × scale above it. Otherwise the right strip runs the full height
        ' and the bottom strip stops 2 × scale short of the plot's right edge.
        If GraphDrawingSize.Height > GraphDrawingSize.Width Then
            ButtonDrawingRightSize.Height = (GraphDrawingSize.Height) - 2 * Config(MyConfig.ScreenMultiplicator)
            ButtonDrawingBottomSize.Width = InnerDrawSize.Width
        Else
            ButtonDrawingRightSize.Height = InnerDrawSize.Height
            ButtonDrawingBottomSize.Width = GraphDrawingSize.Width - 2 * Config(MyConfig.ScreenMultiplicator)
        End If
        ' Five buttons on each side split the space evenly, rounded up, so that a tap at the far
        ' edge still falls on the fifth button.
        ButtonRightItemHeight = CInt(Math.Ceiling(ButtonDrawingRightSize.Height / 5))
        ButtonBottomItemWidth = CInt(Math.Ceiling(ButtonDrawingBottomSize.Width / 5))
        ' Each pass draws right-hand count button ButtonID and bottom series button ButtonID.
        For ButtonID = 0 To 4 'All Lines through 

            ' The selected count is drawn outlined and the rest filled with text in the background
            ' colour. The fifth button stands for all entries when MaxGraphItems equals
            ' ItemMax(MenuLoc.All).
            If (VisibleCountArray(ButtonID, ConfigType.Value) = MaxGraphItems And MaxGraphItems <> ItemMax(MenuLoc.All)) Or ButtonID = 4 And MaxGraphItems = ItemMax(MenuLoc.All) Then
                ' The right button is inset 2 × scale from the top of its slot and is 4 × scale
                ' shorter than the slot.
                Buffer.DrawRectangle(BlackDrawingPen, GraphDrawingSize.Width, CInt(ButtonID * ButtonRightItemHeight + 2 * Config(MyConfig.ScreenMultiplicator)), CInt(ButtonDrawingRightSize.Width - 2 * Config(MyConfig.ScreenMultiplicator)), CInt(ButtonRightItemHeight - 4 * Config(MyConfig.ScreenMultiplicator)))
                GraphTextBrush = BlackDrawingBrush
            Else

                Buffer.FillRectangle(BlackDrawingBrush, GraphDrawingSize.Width, CInt(ButtonID * ButtonRightItemHeight + 2 * Config(MyConfig.ScreenMultiplicator)), CInt(ButtonDrawingRightSize.Width - 2 * Config(MyConfig.ScreenMultiplicator)), CInt(ButtonRightItemHeight - 4 * Config(MyConfig.ScreenMultiplicator)))
                GraphTextBrush = WhiteDrawingBrush
            End If
            ' Labels are centred in the slot using their pre-measured sizes in VisibleCountSize.
            Buffer.DrawString(VisibleCountArray(ButtonID, ConfigType.Text), frmFuel.Font, GraphTextBrush, CSng(GraphDrawingSize.Width + ButtonDrawingRightSize.Width / 2 - VisibleCountSize(ButtonID).Width / 2), CSng(ButtonID * ButtonRightItemHeight + ButtonRightItemHeight / 2 - VisibleCountSize(ButtonID).Height / 2))
            ' A shown series gets an outlined button with foreground text; a hidden one gets a
            ' filled button with background-coloured text.
            If ShowGraph(ButtonID) = True Then
                Buffer.DrawRectangle(BlackDrawingPen, CInt(ButtonID * ButtonBottomItemWidth + 1 * Config(MyConfig.ScreenMultiplicator)), CInt(GraphDrawingSize.Height), CInt(ButtonBottomItemWidth - 2 * Config(MyConfig.ScreenMultiplicator)), CInt(ButtonDrawingBottomSize.Height - 1 * Config(MyConfig.ScreenMultiplicator)))
                GraphTextBrush = BlackDrawingBrush
            Else

                Buffer.FillRectangle(BlackDrawingBrush, CInt(ButtonID * ButtonBottomItemWidth + 1 * Config(MyConfig.ScreenMultiplicator)), CInt(GraphDrawingSize.Height), CInt(ButtonBottomItemWidth - 2 * Config(MyConfig.ScreenMultiplicator)), CInt(ButtonDrawingBottomSize.Height - 1 * Config(MyConfig.ScreenMultiplicator)))
                GraphTextBrush = WhiteDrawingBrush
            End If

            ' Two circles in the series colour form a small marker: a 4 × scale circle at offset 4
            ' and a 2 × scale circle at offset 5, so both are centred 6 × scale from the button's
            ' top-left.
            Buffer.DrawEllipse(GraphDrawPen(ButtonID), CInt(ButtonID * ButtonBottomItemWidth + 4 * Config(MyConfig.ScreenMultiplicator)), CInt(GraphDrawingSize.Height + 4 * Config(MyConfig.ScreenMultiplicator)), CInt(4 * Config(MyConfig.ScreenMultiplicator)), CInt(4 * Config(MyConfig.ScreenMultiplicator)))
            Buffer.DrawEllipse(GraphDrawPen(ButtonID), CInt(ButtonID * ButtonBottomItemWidth + 5 * Config(MyConfig.ScreenMultiplicator)), CInt(GraphDrawingSize.Height + 5 * Config(MyConfig.ScreenMultiplicator)), CInt(2 * Config(MyConfig.ScreenMultiplicator)), CInt(2 * Config(MyConfig.ScreenMultiplicator)))
            Buffer.DrawString(VisibleGraphArray(ButtonID), frmFuel.Font, GraphTextBrush, CSng(ButtonID * ButtonBottomItemWidth + ButtonBottomItemWidth / 2 - VisibleGraphSize(ButtonID).Width / 2), CSng(GraphDrawingSize.Height + ButtonDrawingBottomSize.Height / 2 - VisibleGraphSize(ButtonID).Height / 2))
        Next
        ' The plot area is cleared after the buttons; both strips lie outside it, so the buttons
        ' are not erased.
        Buffer.FillRectangle(WhiteDrawingBrush, 0, 0, GraphDrawingSize.Width, GraphDrawingSize.Height)
        ' Axes are inset 12 * scale from the left and bottom, and the lines stop 6 * scale
        ' short of the edges.
        Buffer.DrawLine(BlackDrawingPen, CInt(6 * Config(MyConfig.ScreenMultiplicator)), CInt(deltaY * GraphDrawingSize.Height + GraphDrawingSize.Height - 12 * Config(MyConfig.ScreenMultiplicator)), CInt(GraphDrawingSize.Width - 12 * Config(MyConfig.ScreenMultiplicator)), CInt(deltaY * GraphDrawingSize.Height + GraphDrawingSize.Height - 12 * Config(MyConfig.ScreenMultiplicator)))
        Buffer.DrawLine(BlackDrawingPen, CInt(12 * Config(MyConfig.ScreenMultiplicator)), CInt(deltaY * GraphDrawingSize.Height + 6 * Config(MyConfig.ScreenMultiplicator)), CInt(12 * Config(MyConfig.ScreenMultiplicator)), CInt(deltaY * GraphDrawingSize.Height + GraphDrawingSize.Height - 6 * Config(MyConfig.ScreenMultiplicator)))
        ' Lines are drawn only when there are at least two points to join.
        If MaxGraphItems > 0 Then
            ' Point i sits at 12 * scale + i * step with step = (width - 24 * scale) /
            ' MaxGraphItems. Example: width 204, scale 1 and 9 items give 20 pixels per point.
            ItemWidth.Width = CSng((GraphDrawingSize.Width - 24 * Config(MyConfig.ScreenMultiplicator)) / MaxGraphItems)
            ' The usable height leaves 12 × scale above and below, so a series' maximum reaches 12
            ' × scale from the top.
            ItemWidth.Height = CSng(GraphDrawingSize.Height - 24 * Config(MyConfig.ScreenMultiplicator))
            ' The floor of 0.01 keeps the scale finite when the maximum is 0. Each series resets
            ' this value to its own maximum below.
            HeightPerUnit = ItemWidth.Height / Math.Max(0.01, Stats.MinMax.Max.KiloMeters)
            ' Walks backwards from the last point; each pass draws the segment from point deltaX
            ' to point deltaX − 1, so indices 0 to MaxGraphItems are all reached.
            For deltaX = MaxGraphItems To 1 Step -1

                ' A dim vertical grid line at each point except point 0, which lies on the y axis.
                Buffer.DrawLine(DimGrayDrawingPen, CInt(deltaX * ItemWidth.Width + 12 * Config(MyConfig.ScreenMultiplicator)), CInt(deltaY * GraphDrawingSize.Height + 6 * Config(MyConfig.ScreenMultiplicator)), CInt(deltaX * ItemWidth.Width + 12 * Config(MyConfig.ScreenMultiplicator)), CInt(deltaY * GraphDrawingSize.Height + GraphDrawingSize.Height - 6 * Config(MyConfig.ScreenMultiplicator)))
                If ShowGraph(0) = True Then
                    HeightPerUnit = ItemWidth.Height / Math.Max(0.01, Stats.MinMax.Max.KiloMeters)
                    ' y = plot bottom − value × HeightPerUnit − 12 × scale. Example: plot height
                    ' 264, scale 1 and a maximum of 500 km give 0.48 px per km, so 250 km plots at
                    ' 264 − 120 − 12 = 132.
                    Buffer.DrawLine(GraphDrawPen(0), CInt(deltaX * ItemWidth.Width + 12 * Config(MyConfig.ScreenMultiplicator)), CInt((deltaY + 1) * GraphDrawingSize.Height - FuelList(deltaX).KiloMeters * HeightPerUnit - 12 * Config(MyConfig.ScreenMultiplicator)), CInt((deltaX - 1) * ItemWidth.Width + 12 * Config(MyConfig.ScreenMultiplicator)), CInt((deltaY + 1) * GraphDrawingSize.Height - FuelList(deltaX - 1).KiloMeters * HeightPerUnit - 12 * Config(MyConfig.ScreenMultiplicator)))
                    ' The horizontal average line is drawn only when this is the only series
                    ' shown, since each series uses its own vertical scale.
                    If ((ShowGraph(1) = False And ShowGraph(2) = False) And (ShowGraph(3) = False And ShowGraph(4) = False)) Then Buffer.DrawLine(GraphDrawPen(0), CInt(12 * Config(MyConfig.ScreenMultiplicator)), CInt((deltaY + 1) * GraphDrawingSize.Height - Stats.Average.KiloMeters * HeightPerUnit - 12 * Config(MyConfig.ScreenMultiplicator)), CInt(GraphDrawingSize.Width - 12 * Config(MyConfig.ScreenMultiplicator)), CInt((deltaY + 1) * GraphDrawingSize.Height - Stats.Average.KiloMeters * HeightPerUnit - 12 * Config(MyConfig.ScreenMultiplicator)))
                End If
                If ShowGraph(1) = True Then
                    HeightPerUnit = ItemWidth.Height / Math.Max(0.01, Stats.MinMax.Max.FuelAmount)
                    Buffer.DrawLine(GraphDrawPen(1), CInt(deltaX * ItemWidth.Width + 12 * Config(MyConfig.ScreenMultiplicator)), CInt((deltaY + 1) * GraphDrawingSize.Height - FuelList(deltaX).FuelAmount * HeightPerUnit - 12 * Config(MyConfig.ScreenMultiplicator)), CInt((deltaX - 1) * ItemWidth.Width + 12 * Config(MyConfig.ScreenMultiplicator)), CInt((deltaY + 1) * GraphDrawingSize.Height - FuelList(deltaX - 1).FuelAmount * HeightPerUnit - 12 * Config(MyConfig.ScreenMultiplicator)))
                    If ((ShowGraph(0) = False And ShowGraph(2) = False) And (ShowGraph(3) = False And ShowGraph(4) = False)) Then Buffer.DrawLine(GraphDrawPen(1), CInt(12 * Config(MyConfig.ScreenMultiplicator)), CInt((deltaY + 1) * GraphDrawingSize.Height - Stats.Average.FuelAmount * HeightPerUnit - 12 * Config(MyConfig.ScreenMultiplicator)), CInt(GraphDrawingSize.Width - 12 * Config(MyConfig.ScreenMultiplicator)), CInt((deltaY + 1) * GraphDrawingSize.Height - Stats.Average.FuelAmount * HeightPerUnit - 12 * Config(MyConfig.ScreenMultiplicator)))
                End If

                If ShowGraph(2) = True Then
                    ' Price per unit uses a smaller floor, 0.001, than the other series.
                    HeightPerUnit = ItemWidth.Height / Math.Max(0.001, Stats.MinMax.Max.PricePerLiter)
                    Buffer.DrawLine(GraphDrawPen(2), CInt(deltaX * ItemWidth.Width + 12 * Config(MyConfig.ScreenMultiplicator)), CInt((deltaY + 1) * GraphDrawingSize.Height - FuelList(deltaX).PricePerLiter * HeightPerUnit - 12 * Config(MyConfig.ScreenMultiplicator)), CInt((deltaX - 1) * ItemWidth.Width + 12 * Config(MyConfig.ScreenMultiplicator)), CInt((deltaY + 1) * GraphDrawingSize.Height - FuelList(deltaX - 1).PricePerLiter * HeightPerUnit - 12 * Config(MyConfig.ScreenMultiplicator)))
                    If ((ShowGraph(1) = False And ShowGraph(0) = False) And (ShowGraph(3) = False And ShowGraph(4) = False)) Then Buffer.DrawLine(GraphDrawPen(2), CInt(12 * Config(MyConfig.ScreenMultiplicator)), CInt((deltaY + 1) * GraphDrawingSize.Height - Stats.Average.PricePerLiter * HeightPerUnit - 12 * Config(MyConfig.ScreenMultiplicator)), CInt(GraphDrawingSize.Width - 12 * Config(MyConfig.ScreenMultiplicator)), CInt((deltaY + 1) * GraphDrawingSize.Height - Stats.Average.PricePerLiter * HeightPerUnit - 12 * Config(MyConfig.ScreenMultiplicator)))
                End If
                If ShowGraph(3) = True Then
                    HeightPerUnit = ItemWidth.Height / Math.Max(0.01, Stats.MinMax.Max.TimeDiff)
                    Buffer.DrawLine(GraphDrawPen(3), CInt(deltaX * ItemWidth.Width + 12 * Config(MyConfig.ScreenMultiplicator)), CInt((deltaY + 1) * GraphDrawingSize.Height - FuelList(deltaX).TimeDiff * HeightPerUnit - 12 * Config(MyConfig.ScreenMultiplicator)), CInt((deltaX - 1) * ItemWidth.Width + 12 * Config(MyConfig.ScreenMultiplicator)), CInt((deltaY + 1) * GraphDrawingSize.Height - FuelList(deltaX - 1).TimeDiff * HeightPerUnit - 12 * Config(MyConfig.ScreenMultiplicator)))
                    If ((ShowGraph(1) = False And ShowGraph(2) = False) And (ShowGraph(0) = False And ShowGraph(4) = False)) Then Buffer.DrawLine(GraphDrawPen(3), CInt(12 * Config(MyConfig.ScreenMultiplicator)), CInt((deltaY + 1) * GraphDrawingSize.Height - Stats.Average.TimeDiff * HeightPerUnit - 12 * Config(MyConfig.ScreenMultiplicator)), CInt(GraphDrawingSize.Width - 12 * Config(MyConfig.ScreenMultiplicator)), CInt((deltaY + 1) * GraphDrawingSize.Height - Stats.Average.TimeDiff * HeightPerUnit - 12 * Config(MyConfig.ScreenMultiplicator)))
                End If
                If ShowGraph(4) = True Then
                    ' LastGraphType selects which consumption figure is plotted; both the line and the
                    ' average follow it.
                    If Config(MyConfig.LastGraphType) <> ConfigShow(MyConfig.LastGraphType, 1, 0) Then
                        MaxValue = Stats.MinMax.Max.ConsumptionPer100
                        AverageValue = Stats.Average.ConsumptionPer100
                        ' Both ends of the segment are taken from the consumption figure that the
                        ' setting chooses, so the line and its scale agree.
                        EntryValues(0) = FuelList(deltaX - 1).ConsumptionPer100
                        EntryValues(1) = FuelList(deltaX).ConsumptionPer100

                    Else
                        MaxValue = Stats.MinMax.Max.MilesPerGallon
                        AverageValue = Stats.Average.MilesPerGallon
                        EntryValues(0) = FuelList(deltaX - 1).MilesPerGallon
                        EntryValues(1) = FuelList(deltaX).MilesPerGallon
                    End If
                    ' Series 4 is scaled to the maximum of whichever figure was chosen above.
                    HeightPerUnit = ItemWidth.Height / Math.Max(0.01, MaxValue)
                    Buffer.DrawLine(GraphDrawPen(4), CInt(deltaX * ItemWidth.Width + 12 * Config(MyConfig.ScreenMultiplicator)), CInt((deltaY + 1) * GraphDrawingSize.Height - EntryValues(1) * HeightPerUnit - 12 * Config(MyConfig.ScreenMultiplicator)), CInt((deltaX - 1) * ItemWidth.Width + 12 * Config(MyConfig.ScreenMultiplicator)), CInt((deltaY + 1) * GraphDrawingSize.Height - EntryValues(0) * HeightPerUnit - 12 * Config(MyConfig.ScreenMultiplicator)))
                    If ((ShowGraph(1) = False And ShowGraph(2) = False) And (ShowGraph(3) = False And ShowGraph(0) = False)) Then Buffer.DrawLine(GraphDrawPen(4), CInt(12 * Config(MyConfig.ScreenMultiplicator)), CInt((deltaY + 1) * GraphDrawingSize.Height - AverageValue * HeightPerUnit - 12 * Config(MyConfig.ScreenMultiplicator)), CInt(GraphDrawingSize.Width - 12 * Config(MyConfig.ScreenMultiplicator)), CInt((deltaY + 1) * GraphDrawingSize.Height - AverageValue * HeightPerUnit - 12 * Config(MyConfig.ScreenMultiplicator)))
                End If
            Next deltaX
        End If
    End Sub

    ''' <summary>
    ''' Fills a triangle pointing in Direction (0 left, 1 right, 2 up, 3 down), centred in Area and
    ''' half as wide as its shorter side.
    ''' </summary>
    Private Sub DrawArrow(ByVal Direction As Byte, ByVal Area As RectangleF)
        ' Half is a quarter of the shorter side, so the triangle spans half of it: a 60 by 30 area
        ' gives Half = 7.5 and a 15-pixel arrow. Any Direction above 2 draws the down arrow.
        ' DrawArrow draws through Buffer, so the target page must be created first.
        Dim Half As Single = Math.Min(Area.Width, Area.Height) / 4
        Dim X As Single = Area.X + Area.Width / 2
        Dim Y As Single = Area.Y + Area.Height / 2
        Select Case Direction
            Case 0
                Buffer.FillPolygon(BlackDrawingBrush, New PointF() {New PointF(X - Half, Y), New PointF(X + Half, Y - Half), New PointF(X + Half, Y + Half)})
            Case 1
                Buffer.FillPolygon(BlackDrawingBrush, New PointF() {New PointF(X + Half, Y), New PointF(X - Half, Y - Half), New PointF(X - Half, Y + Half)})
            Case 2
                Buffer.FillPolygon(BlackDrawingBrush, New PointF() {New PointF(X, Y - Half), New PointF(X - Half, Y + Half), New PointF(X + Half, Y + Half)})
            Case Else
                Buffer.FillPolygon(BlackDrawingBrush, New PointF() {New PointF(X, Y + Half), New PointF(X - Half, Y - Half), New PointF(X + Half, Y - Half)})
        End Select
    End Sub

    ''' <summary>
    ''' One page of the list, newest first: row 0 the back arrow, rows 1 to OverViewItemCount the
    ''' entries of OverViewPage, and on a full page with more to come the forward arrow after them.
    ''' </summary>
    Public Sub PreDrawAll()
        ' The page holds ItemMax + 1 rows, and row 0 is the back arrow.
        CreateOwnBackBuffer(MenuLoc.All, ObjectHeight(MenuLoc.All) * (ItemMax(MenuLoc.All) + 1))
        ' The margin is the pen width times 4 times the scale, which is 4 × scale with the 1-pixel
        ' pen.
        Dim Margin As Single = BlackDrawingPen.Width * 4 * CSng(Config(MyConfig.ScreenMultiplicator))
        ' The entry count plus a space is the widest number that can appear, so measuring it gives
        ' one fixed column width and the text after it lines up.
        Dim NumberWidth As Single = Buffer.MeasureString(CStr(FuelList.Length) & " ", frmFuel.Font).Width
        Dim RowTop As Single
        Dim Entry As Integer
        Dim ValueString As String

        DrawArrow(0, New RectangleF(0, 0, InnerDrawSize.Width, ObjectHeight(MenuLoc.All)))
        For Row As Integer = 1 To ItemMax(MenuLoc.All)
            RowTop = Row * ObjectHeight(MenuLoc.All)
            ' A separator line runs along the top of every row after the arrow row.
            Buffer.DrawLine(BlackDrawingPen, 0, RowTop, InnerDrawSize.Width, RowTop)
            ' Entry is the list index for this row: page 2 with 5 items per page puts index 10 in
            ' row 1.
            Entry = OverViewPage * OverViewItemCount + Row - 1
            ' The first row past the page, or past the list, ends drawing. It gets the forward
            ' arrow when GetOverViewFix returns 0, and any rows after it stay blank.
            If Row > OverViewItemCount Or Entry >= FuelList.Length Then
                If GetOverViewFix() = 0 Then DrawArrow(1, New RectangleF(0, RowTop, InnerDrawSize.Width, ObjectHeight(MenuLoc.All)))
                Exit For
            End If
            With FuelList(Entry)
                ' One value per line, with the configured units for distance, fuel and currency;
                ' the two consumption figures and the time have no unit added.
                ValueString = .KiloMeters & " " & Config(MyConfig.MetricsUnit) & vbCrLf & _
                              .FuelAmount & " " & Config(MyConfig.FuelAmountUnit) & vbCrLf & _
                              .PriceAmount & " " & Config(MyConfig.CurrencyUnit) & vbCrLf & _
                              .PricePerLiter & " " & Config(MyConfig.CurrencyUnit) & vbCrLf & _
                              .ConsumptionPer100 & vbCrLf & _
                              .MilesPerGallon & vbCrLf & _
                              .TimePrint
            End With
            ' The number is the one the delete question names.
            Buffer.DrawString(CStr(Entry + 1), frmFuel.Font, BlackDrawingBrush, Margin, RowTop + Margin)
            ' Three columns: entry number, ConstTempString and values, each offset by the width of
            ' the column before it.
            Buffer.DrawString(ConstTempString, frmFuel.Font, BlackDrawingBrush, 2 * Margin + NumberWidth, RowTop + Margin)
            Buffer.DrawString(ValueString, frmFuel.Font, BlackDrawingBrush, 2 * Margin + NumberWidth + ConstTempSize.Width, RowTop + Margin)
        Next
    End Sub

    ''' <summary>
    ''' Rows 0 to 2 edit distance, fuel and price per fuel unit: a caption band FontLineHeight high,
    ''' then digit columns 0 to 6 (upper half adds 1, lower half takes 1) and column 7 the input
    ''' field. Row 3 saves. Redraw asks for the redraw that a caller without its own needs.
    ''' </summary>
    Public Sub PreDrawAdd(Optional ByVal Redraw As Boolean = False)
        ' Rows 0–3 each take ObjectHeight(MenuLoc.Add); the buffer covers ItemMax + 1 rows.
        CreateOwnBackBuffer(MenuLoc.Add, ObjectHeight(MenuLoc.Add) * (ItemMax(MenuLoc.Add) + 1))
        Dim Caption() As String = {"Distance (" & Config(MyConfig.MetricsUnit) & ")", "Fuel (" & Config(MyConfig.FuelAmountUnit) & ")", "Price p. " & Config(MyConfig.FuelAmountUnit) & " (" & Config(MyConfig.CurrencyUnit) & ")"}
        Dim LeftMargin As Single = BlackDrawingPen.Width * 2 * CSng(Config(MyConfig.ScreenMultiplicator))
        ' Below the caption band, the row splits into an upper and a lower half, with the digit
        ' centred on the boundary.
        Dim HalfHeight As Single = (ObjectHeight(MenuLoc.Add) - FontLineHeight) / 2
        ' Each arrow stops at the digit's edge. Example: row 100, caption 14 and digit height 16
        ' give halves of 43 and arrows 35 high.
        Dim ArrowHeight As Single = HalfHeight - NumberSize(0).Height / 2
        Dim RowTop, Middle, X As Single
        Dim DigitBrush As SolidBrush
        Dim Value As Double
        Dim FieldText As String
        ' The current culture's separator is used so it matches the text that FormatNumber
        ' produces and can be found and replaced there.
        Dim DecimalMark As String = Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator

        For Row As Integer = 0 To 2
            RowTop = Row * ObjectHeight(MenuLoc.Add)
            ' Middle is the centre line of the digits, just below the caption band.
            Middle = RowTop + FontLineHeight + HalfHeight
            Buffer.FillRectangle(DimGrayDrawingBrush, 0, RowTop, InnerDrawSize.Width, FontLineHeight)
            Buffer.DrawString(Caption(Row), frmFuel.Font, BlackDrawingBrush, LeftMargin, RowTop)
            Value = 0
            ' Column c has weight 10^(3 − c): columns 0–3 are thousands to units and 4–6 are
            ' tenths to thousandths. Digits 0,1,2,5,5,0,0 with a span of 0 to 4 give 125.5; digits
            ' outside the span are shown gray and not counted.
            For Column As Integer = 0 To 6
                X = LeftMargin + Column * AddColumnWidth
                ' Digits outside NumberSpan are cut when the entry is saved.
                If Column < NumberSpan(Row, 0) Or Column > NumberSpan(Row, 1) Then
                    DigitBrush = DimGrayDrawingBrush
                Else
                    DigitBrush = BlackDrawingBrush
                    Value += AddNumbers(Row, Column) * 10 ^ (3 - Column)
                End If
                DrawArrow(2, New RectangleF(X, RowTop + FontLineHeight, AddColumnWidth, ArrowHeight))
                DrawArrow(3, New RectangleF(X, Middle + NumberSize(0).Height / 2, AddColumnWidth, ArrowHeight))
                ' NumberSize is indexed by the digit value itself, so each cell of AddNumbers
                ' holds 0 to 9.
                tempSize = NumberSize(AddNumbers(Row, Column))
                Buffer.DrawString(CStr(AddNumbers(Row, Column)), frmFuel.Font, DigitBrush, X + (AddColumnWidth - tempSize.Width) / 2, Middle - tempSize.Height / 2)
            Next
            ' The decimal mark sits between columns 3 and 4.
            tempSize = Buffer.MeasureString(DecimalMark, frmFuel.Font)
            Buffer.DrawString(DecimalMark, frmFuel.Font, BlackDrawingBrush, LeftMargin + 4 * AddColumnWidth - tempSize.Width / 2, Middle - tempSize.Height / 2)
            ' Column 7, the input field, with the value as it is saved.
            If Row = 0 Then Value *= TripFix
            ' The decimal places equal the number of fractional columns in the span (end column −
            ' 3), and digits are not grouped. The decimal mark is replaced by a line break plus
            ' the mark, so 125.5 shows as "125" above ".5"; with no decimals the text stays on one
            ' line.
            FieldText = FormatNumber(Value, NumberSpan(Row, 1) - 3, TriState.True, TriState.False, TriState.False).Replace(DecimalMark, vbCrLf & DecimalMark)
            X = LeftMargin + 7 * AddColumnWidth
            ' The field runs from column 7 to the right margin and is NumberFieldSize high,
            ' centred on the digit line.
            Buffer.DrawRectangle(BlackDrawingPen, X, Middle - NumberFieldSize.Height / 2, InnerDrawSize.Width - X - LeftMargin, NumberFieldSize.Height)
            Buffer.DrawString(FieldText, frmFuel.Font, BlackDrawingBrush, X + LeftMargin, Middle - NumberFieldSize.Height / 2)
        Next

        ' Row 3 is the Save button: a rectangle inset by the margin with "Save" centred in it.
        RowTop = 3 * ObjectHeight(MenuLoc.Add)
        Buffer.DrawRectangle(BlackDrawingPen, LeftMargin, RowTop + LeftMargin, InnerDrawSize.Width - 2 * LeftMargin, ObjectHeight(MenuLoc.Add) - 2 * LeftMargin)
        tempSize = Buffer.MeasureString("Save", frmFuel.Font)
        Buffer.DrawString("Save", frmFuel.Font, BlackDrawingBrush, (InnerDrawSize.Width - tempSize.Width) / 2, RowTop + (ObjectHeight(MenuLoc.Add) - tempSize.Height) / 2)

        ' Only callers that pass True get NeedRedraw set.
        If Redraw Then NeedRedraw = True
    End Sub

    ''' <summary>
    ''' Rows 0 to 11 are the settings: name, left arrow, the selected option (with its value when it
    ''' is "custom") and right arrow. Row 12 saves; row 13 exports on the left and imports on the
    ''' right half.
    ''' </summary>
    Public Sub PreDrawConfig()
        ' Rows 0 to EndConfig − 1 hold one setting each, followed by the Save row and the
        ' Export/Import row.
        CreateOwnBackBuffer(MenuLoc.Config, ObjectHeight(MenuLoc.Config) * (ItemMax(MenuLoc.Config) + 1))
        ' The arrow hit areas are a fixed 48 × scale wide at both edges.
        Dim ArrowWidth As Single = 48 * CSng(Config(MyConfig.ScreenMultiplicator))
        Dim RowTop As Single
        Dim OptionText As String

        For Row As Integer = 0 To MyConfig.EndConfig - 1
            RowTop = Row * ObjectHeight(MenuLoc.Config)
            Buffer.DrawLine(BlackDrawingPen, 0, RowTop, InnerDrawSize.Width, RowTop)
            ' The setting name is centred using its pre-measured width and sits half a line below
            ' the row's top rule.
            Buffer.DrawString(ConfigName(Row), frmFuel.Font, BlackDrawingBrush, (InnerDrawSize.Width - ConfigNameSize(Row).Width) / 2, RowTop + FontLineHeight / 2)
            ' The option band starts two line heights into the row and is two line heights tall,
            ' with an arrow at each end.
            DrawArrow(0, New RectangleF(0, RowTop + FontLineHeight * 2, ArrowWidth, FontLineHeight * 2))
            DrawArrow(1, New RectangleF(InnerDrawSize.Width - ArrowWidth, RowTop + FontLineHeight * 2, ArrowWidth, FontLineHeight * 2))
            ' Column 1 of ConfigShow is the text shown for the option, and column 0 is the value
            ' compared with "custom"; only a custom option adds its typed value on a second line.
            OptionText = ConfigShow(Row, ConfigSelected(Row), 1)
            If ConfigShow(Row, ConfigSelected(Row), 0) = "custom" Then OptionText &= vbCrLf & ConfigCustom(Row)
            tempSize = Buffer.MeasureString(OptionText, frmFuel.Font)
            Buffer.DrawString(OptionText, frmFuel.Font, BlackDrawingBrush, (InnerDrawSize.Width - tempSize.Width) / 2, RowTop + FontLineHeight * 2)
        Next

        ' The Save row comes directly after the last setting row.
        RowTop = MyConfig.EndConfig * ObjectHeight(MenuLoc.Config)
        Buffer.DrawLine(BlackDrawingPen, 0, RowTop, InnerDrawSize.Width, RowTop)
        tempSize = Buffer.MeasureString("Save", frmFuel.Font)
        Buffer.DrawString("Save", frmFuel.Font, BlackDrawingBrush, (InnerDrawSize.Width - tempSize.Width) / 2, RowTop + (ObjectHeight(MenuLoc.Config) - tempSize.Height) / 2)

        ' The last row is split by a vertical line at half the width.
        RowTop += ObjectHeight(MenuLoc.Config)
        Buffer.DrawLine(BlackDrawingPen, 0, RowTop, InnerDrawSize.Width, RowTop)
        Buffer.DrawLine(BlackDrawingPen, CSng(InnerDrawSize.Width / 2), RowTop, CSng(InnerDrawSize.Width / 2), RowTop + ObjectHeight(MenuLoc.Config))
        tempSize = Buffer.MeasureString("Export", frmFuel.Font)
        ' "Export" is centred in the left half and "Import" on the three-quarter line, the centre
        ' of the right half.
        Buffer.DrawString("Export", frmFuel.Font, BlackDrawingBrush, (InnerDrawSize.Width / 2 - tempSize.Width) / 2, RowTop + (ObjectHeight(MenuLoc.Config) - tempSize.Height) / 2)
        tempSize = Buffer.MeasureString("Import", frmFuel.Font)
        Buffer.DrawString("Import", frmFuel.Font, BlackDrawingBrush, InnerDrawSize.Width * 3 / 4 - tempSize.Width / 2, RowTop + (ObjectHeight(MenuLoc.Config) - tempSize.Height) / 2)
    End Sub

    ''' <summary>
    ''' The About page is only a blank viewport-sized page in the background colour.
    ''' </summary>
    Public Sub PreDrawAbout()
        CreateOwnBackBuffer(MenuLoc.About, InnerDrawSize.Height)
    End Sub

    ''' <summary>
    ''' "Exit" is measured in the form font and scaled so it fills 90% of the viewport along
    ''' whichever axis is tighter, then centred.
    ''' </summary>
    Public Sub PreDrawEndMenu()
        CreateOwnBackBuffer(MenuLoc.EndMenu, InnerDrawSize.Height)
        Dim ExitSize As SizeF
        Dim ExitText As String = "Exit"
        ExitSize = Buffer.MeasureString(ExitText, frmFuel.Font)
        Dim ExitFont As New Font(frmFuel.Font.Name, CSng(Math.Min(frmFuel.Font.Size / ExitSize.Width * InnerDrawSize.Width, frmFuel.Font.Size / ExitSize.Height * InnerDrawSize.Height) * 0.9), FontStyle.Regular)
        ExitSize = Buffer.MeasureString(ExitText, ExitFont)
        Buffer.DrawString(ExitText, ExitFont, BlackDrawingBrush, CSng(InnerDrawSize.Width / 2 - ExitSize.Width / 2), CSng(InnerDrawSize.Height / 2 - ExitSize.Height / 2))

    End Sub

    ''' <summary>
    ''' Only while tmrDirectX is stopped, Buffer is rebound to the About page and a red dot is drawn
    ''' at its top-right. The dot is 16 × scale across and 2 × scale from the top and right edges:
    ''' at scale 1 and width 240, x = 222. Buffer stays bound to the About page afterwards.
    ''' </summary>
    Public Sub DrawAboutPause()
        If tmrDirectX.Enabled = False Then
            Buffer.Dispose()
            Buffer = Graphics.FromImage(BufferBitMap(MenuLoc.About))
            Buffer.FillEllipse(Brushes.Red, CInt(InnerDrawSize.Width - (Config(MyConfig.ScreenMultiplicator) * 2 + (Config(MyConfig.ScreenMultiplicator) * 16))), CInt(Config(MyConfig.ScreenMultiplicator) * 2), CInt(Config(MyConfig.ScreenMultiplicator) * 16), CInt(Config(MyConfig.ScreenMultiplicator) * 16))
        End If
    End Sub


#End Region

    ''' <summary>
    ''' The order matters. The menu strip is refreshed first, then a new frame is created, the page
    ''' is copied at its scroll offset, and the scrollbar, separator and strip are drawn over it.
    ''' </summary>
    Public Sub DrawToSurface()
        DrawMenu()
        CreateBackBufferDraw()
        ' The page is copied at this location's scroll Y, so a negative Y moves the page up.
        BackBufferDraw.DrawImage(BufferBitMap(CurrentLocation), 0, CurrentPosition(CurrentLocation).Y)
        ' The scrollbar appears only when the content is taller than the viewport. Its top is −Y /
        ' H × h and its length is h × h / H, where H is the content height and h is the viewport
        ' height: H = 600, h = 300 and Y = −150 give top 75 and length 150.
        If ObjectHeight(CurrentLocation) * (ItemMax(CurrentLocation) + 1) > InnerDrawSize.Height Then
            'Size of the Bar
            BackBufferDraw.FillRectangle(Brushes.Gray, CInt(frmFuel.pctDraw.Width - (4 * Config(MyConfig.ScreenMultiplicator))), CInt(0 - CurrentPosition(CurrentLocation).Y / (ObjectHeight(CurrentLocation) * (ItemMax(CurrentLocation) + 1)) * InnerDrawSize.Height), CInt(4 * Config(MyConfig.ScreenMultiplicator)), CInt(InnerDrawSize.Height * InnerDrawSize.Height / (ObjectHeight(CurrentLocation) * (ItemMax(CurrentLocation) + 1))))
        End If
        ' A rule at the bottom of the inner area, with the menu strip drawn one pixel below it.
        BackBufferDraw.DrawLine(BlackDrawingPen, 0, InnerDrawSize.Height, frmFuel.pctDraw.Width, InnerDrawSize.Height)
        BackBufferDraw.DrawImage(BackBufferMenuBitMap, 0, InnerDrawSize.Height + 1)
        ' The new frame becomes the picture box image, and NeedRefresh tells the caller a repaint
        ' is due.
        frmFuel.pctDraw.Image = BackBufferDrawBitMap
        NeedRefresh = True
    End Sub

    ''' <summary>
    ''' DrawMenuScroll reuses the existing BackBufferDraw without recreating it, so
    ''' CreateBackBufferDraw, usually through DrawToSurface, must have run first. It shows the
    ''' current location's icon and caption in place of the page.
    ''' </summary>
    Public Sub DrawMenuScroll()
        DrawMenu()
        ' The whole inner area is filled with the background colour before the icon and caption
        ' are drawn.
        BackBufferDraw.FillRectangle(WhiteDrawingBrush, 0, 0, frmFuel.pctDraw.Width, InnerDrawSize.Height)
        ' The icon is centred but raised by a quarter line height; the caption sits a quarter line
        ' height below the icon, centred with its pre-measured size.
        BackBufferDraw.DrawImage(MenuIconBitMap(CurrentLocation), CInt(frmFuel.pctDraw.Width / 2 - IconSize.Width / 2), CInt(InnerDrawSize.Height / 2 - IconSize.Height / 2 - FontLineHeight / 4))
        BackBufferDraw.DrawString(IconText(CurrentLocation), frmFuel.Font, BlackDrawingBrush, CSng(frmFuel.pctDraw.Width / 2 - IconTextSize(CurrentLocation).Width / 2), CSng(InnerDrawSize.Height / 2 + FontLineHeight / 4 + IconSize.Height / 2))
        BackBufferDraw.DrawImage(BackBufferMenuBitMap, 0, InnerDrawSize.Height + 1)
        BackBufferDraw.DrawLine(BlackDrawingPen, 0, InnerDrawSize.Height, frmFuel.pctDraw.Width, InnerDrawSize.Height)
        frmFuel.pctDraw.Image = BackBufferDrawBitMap
        NeedRefresh = True
    End Sub

End Module
