Module mdlGraphics
    Public ConstTempString As String
    Public ConstTempSize As SizeF
    Private tempSize As SizeF
    Public BackBufferBitMap As Bitmap
    Public BackBuffer As Graphics
    Public BackBufferDrawBitMap As Bitmap
    Public BackBufferDraw As Graphics
    Private IconBitmap(512) As Bitmap
    Private IconReady(512) As Boolean
    Private IconCount As Integer
    Public EllapsedTime As Single
    Public FrapsCount As Single
    Public FPS As Single
    Public ObjectHeight As Integer = 10
    Public NeedRefresh As Boolean
    Public NeedRedraw As Boolean
    Private DrawingObjectRectangle As Rectangle
    Public DebugString As String
    Private Min As Integer
    Private Max As Integer
    Private BlackDrawingPen As New System.Drawing.Pen(Color.Black, 1)
    Private BlackDrawingBrush As New System.Drawing.SolidBrush(Color.Black)
    Private WhiteDrawingPen As New System.Drawing.Pen(Color.White, 1)
    Private WhiteDrawingBrush As New System.Drawing.SolidBrush(Color.White)
    Private DimGrayDrawingPen As New System.Drawing.Pen(Color.DimGray, 1)
    Private DimGrayDrawingBrush As New System.Drawing.SolidBrush(Color.DimGray)
    Private BlueGraphDrawingPen As New System.Drawing.Pen(Color.Blue, 1)
    Private BlueGraphDrawingBrush As New System.Drawing.SolidBrush(Color.Blue)
    Private MagentaGraphDrawingPen As New System.Drawing.Pen(Color.Magenta, 1)
    Private MagentaGraphDrawingBrush As New System.Drawing.SolidBrush(Color.Magenta)
    Private RedGraphDrawingPen As New System.Drawing.Pen(Color.Red, 1)
    Private RedGraphDrawingBrush As New System.Drawing.SolidBrush(Color.Red)
    Private GreenGraphDrawingPen As New System.Drawing.Pen(Color.Green, 1)
    Private GreenGraphDrawingBrush As New System.Drawing.SolidBrush(Color.Green)
    Private OrangeGraphDrawingPen As New System.Drawing.Pen(Color.Orange, 1)
    Private OrangeGraphDrawingBrush As New System.Drawing.SolidBrush(Color.Orange)
    Private FPSDrawingBrush As New System.Drawing.SolidBrush(Color.Red)
    Private BackgroundDrawingBrush As New System.Drawing.SolidBrush(Color.Red)
    Private SkyBlueDrawingBrush As New System.Drawing.SolidBrush(Color.SkyBlue)
    ''' <summary>
    ''' The first call only records a start tick and leaves EllapsedTime unchanged. Later calls
    ''' store the milliseconds since the previous call, never less than 1.
    ''' </summary>
    Public Sub UpdateEllapsedTime()
        Static LastEllapsedTime As Long
        If LastEllapsedTime = 0 Then
            LastEllapsedTime = Environment.TickCount
        Else
            EllapsedTime = Math.Max(1, Environment.TickCount - LastEllapsedTime)
            LastEllapsedTime = Environment.TickCount
        End If
    End Sub
    ''' <summary>
    ''' Disposes any previous bitmap and Graphics first, so rebuilding every frame does not pile up
    ''' GDI handles. The size follows pctDraw at call time, so a resize is picked up.
    ''' </summary>
    Public Sub CreateBackBufferDraw()
        CleanBackBufferDraw()
        BackBufferDrawBitMap = New Bitmap(frmFuel.pctDraw.Width, frmFuel.pctDraw.Height)
        BackBufferDraw = Graphics.FromImage(BackBufferDrawBitMap)
    End Sub
    Public Sub CleanBackBufferDraw()
        If Not BackBufferDrawBitMap Is Nothing Then
            BackBufferDrawBitMap.Dispose()
            BackBufferDraw.Dispose()
            BackBufferDrawBitMap = Nothing
            BackBufferDraw = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Holds the whole list: one ObjectHeight row per item plus one spare row, but never shorter
    ''' than the view. For example, 30 items at 10 px give a bitmap 310 px tall.
    ''' </summary>
    Public Sub CreateBackBuffer()
        CleanBackBuffer()
        BackBufferBitMap = New Bitmap(frmFuel.pctDraw.Width, Math.Max(ObjectHeight * (mdlStructVars.ItemCount + 1), frmFuel.pctDraw.Height))
        BackBuffer = Graphics.FromImage(BackBufferBitMap)
    End Sub
    Public Sub CleanBackBuffer()
        If Not BackBufferBitMap Is Nothing Then
            BackBufferBitMap.Dispose()
            BackBuffer.Dispose()
            BackBufferBitMap = Nothing
            BackBuffer = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Composes one frame, then draws a 4 px bar on the right edge. The bar's top is the scrolled
    ''' fraction of the list times the view height, and its length is the view height squared over
    ''' the list height. For example, with a view of 200, a list of 400 and Y at -100, the top is 50
    ''' and the length is 100.
    ''' </summary>
    Public Sub DrawToSurface()
        CreateBackBufferDraw()
        ' CurrentPosition.Y is zero or negative, so the list is shifted up and only the visible
        ' window lands on the surface.
        BackBufferDraw.DrawImage(BackBufferBitMap, 0, mdlScrolling.CurrentPosition.Y)

        'DrawScrollBar
        BackBufferDraw.FillRectangle(New SolidBrush(Color.Gray), frmFuel.pctDraw.Width - 4, CInt(-mdlScrolling.CurrentPosition.Y / (ObjectHeight * (mdlStructVars.ItemCount + 1)) * (frmFuel.pctDraw.Height)), 4, CInt((frmFuel.pctDraw.Height * frmFuel.pctDraw.Height) / (ObjectHeight * (mdlStructVars.ItemCount + 1))))

        frmFuel.pctDraw.Image = BackBufferDrawBitMap

        NeedRefresh = True
    End Sub
End Module
