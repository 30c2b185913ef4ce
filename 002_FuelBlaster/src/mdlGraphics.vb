''' <summary>
''' Draws the fuel list into BackBufferBitMap, an off-screen bitmap tall enough for every row.
''' DrawToSurface then copies it, shifted by mdlScrolling.CurrentPosition.Y, onto a
''' picture-box-sized bitmap with a gray scroll thumb and shows that in pctDraw. PreDraw has to run
''' after the list changes, because DrawToSurface only copies whatever BackBufferBitMap already
''' holds. Each Create method disposes the previous bitmap and Graphics before making new ones.
''' NeedRefresh and NeedRedraw are flags this module sets to signal pending work. UpdateEllapsedTime
''' stores the milliseconds between its calls.
''' </summary>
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
    ''' <summary>
    ''' Row height in pixels. Both the bitmap height here and the scroll limits in KeepMoving use
    ''' (ItemCount + 1) rows of this height.
    ''' </summary>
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
    Public Sub UpdateEllapsedTime()
        ' Static keeps the last tick between calls. The first call only records it and leaves
        ' EllapsedTime unchanged.
        Static LastEllapsedTime As Long
        If LastEllapsedTime = 0 Then
            LastEllapsedTime = Environment.TickCount
        Else
            ' Clamped to at least 1. This covers two calls in the same tick, and also a TickCount
            ' wrap, which makes the difference negative.
            EllapsedTime = Math.Max(1, Environment.TickCount - LastEllapsedTime)
            LastEllapsedTime = Environment.TickCount
        End If
    End Sub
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
    Public Sub CreateBackBuffer()
        CleanBackBuffer()
        ' The height is the rows' height or the box height, whichever is larger. For example, with
        ' ObjectHeight 10 and ItemCount 30 the rows need 310 px, so a 200 px box still gets a 310
        ' px bitmap. The last drawn row ends exactly at (ItemCount + 1) * ObjectHeight.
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
    Public Sub DrawToSurface()
        CreateBackBufferDraw()
        ' CurrentPosition.Y is zero or negative after KeepMoving clamps it, so the list is drawn
        ' shifted up. The thumb drawn next sits at -Y / total height * box height, with a length
        ' of box height squared over total height. For example, Y -100, a total of 400 and a box
        ' of 200 give top 50 and length 100.
        BackBufferDraw.DrawImage(BackBufferBitMap, 0, mdlScrolling.CurrentPosition.Y)

        'DrawScrollBar
        BackBufferDraw.FillRectangle(Brushes.Gray, frmFuel.pctDraw.Width - 4, CInt(-mdlScrolling.CurrentPosition.Y / (ObjectHeight * (mdlStructVars.ItemCount + 1)) * (frmFuel.pctDraw.Height)), 4, CInt((frmFuel.pctDraw.Height * frmFuel.pctDraw.Height) / (ObjectHeight * (mdlStructVars.ItemCount + 1))))

        frmFuel.pctDraw.Image = BackBufferDrawBitMap

        NeedRefresh = True
    End Sub
    ''' <summary>
    ''' Makes BackBuffer fit ItemCount and draws the Show list into it, ObjectHeight a row: row 0
    ''' the export button, row 1 the graph button with the chosen series, rows 2 and on one entry
    ''' each, newest first. pctDraw_MouseUp reads the rows back in the same order. Asks for a
    ''' redraw, so that Draw brings the other tabs up to date with the list.
    ''' </summary>
    Public Sub PreDraw()
        CreateBackBuffer()
        BackBuffer.Clear(Color.White)
        ' With the 1 px pen, Margin is 4 px.
        Dim Margin As Single = BlackDrawingPen.Width * 4
        ' Measured on ItemCount plus a space, so the number column is wide enough for the row
        ' numbers, which run up to ItemCount - 1.
        Dim NumberWidth As Single = BackBuffer.MeasureString(CStr(ItemCount) & " ", frmFuel.Font).Width
        Dim RowTop As Single
        Dim Values As String

        tempSize = BackBuffer.MeasureString("Export (double tap)", frmFuel.Font)
        BackBuffer.FillRectangle(SkyBlueDrawingBrush, Margin, Margin, frmFuel.pctDraw.Width - 2 * Margin, ObjectHeight - 2 * Margin)
        BackBuffer.DrawString("Export (double tap)", frmFuel.Font, BlackDrawingBrush, (frmFuel.pctDraw.Width - tempSize.Width) / 2, (ObjectHeight - tempSize.Height) / 2)

        ' Row 1's box is inset by Margin on each side, and the graph is drawn inside it.
        DrawingObjectRectangle = New Rectangle(CInt(Margin), CInt(ObjectHeight + Margin), CInt(frmFuel.pctDraw.Width - 2 * Margin), CInt(ObjectHeight - 2 * Margin))
        BackBuffer.DrawRectangle(DimGrayDrawingPen, DrawingObjectRectangle)
        DrawGraph(BackBuffer, DrawingObjectRectangle)
        BackBuffer.DrawString("Graph (double tap)", frmFuel.Font, BlackDrawingBrush, DrawingObjectRectangle.X, DrawingObjectRectangle.Y)

        ' Draws FuelList(0) to FuelList(ItemCount - 2) at rows 2 and below. With ItemCount 4 and
        ' ObjectHeight 10, the tops are 20, 30 and 40. With ItemCount 1 or less, no entry rows are
        ' drawn.
        For Entry As Integer = 0 To ItemCount - 2
            RowTop = (Entry + 2) * ObjectHeight
            BackBuffer.DrawLine(BlackDrawingPen, 0, RowTop, frmFuel.pctDraw.Width, RowTop)
            With FuelList(Entry)
                ' Six lines per entry. ConsumptionPer100 and TimePrint are used as they are,
                ' without formatting.
                Values = Format(.KiloMeters, "0.00") & Metrics & vbNewLine & _
                         Format(.FuelAmount, "0.00") & "l" & vbNewLine & _
                         Format(.PriceAmount, "0.00") & Currency & vbNewLine & _
                         Format(.PricePerLiter, "0.000") & Currency & vbNewLine & _
                         .ConsumptionPer100 & vbNewLine & _
                         .TimePrint
            End With
            ' The number is the one the delete question names.
            BackBuffer.DrawString(CStr(Entry + 1), frmFuel.Font, BlackDrawingBrush, Margin, RowTop + Margin)
            ' The values column starts ConstTempSize.Width to the right of ConstTempString, so
            ' that width decides whether the two columns overlap.
            BackBuffer.DrawString(ConstTempString, frmFuel.Font, BlackDrawingBrush, 2 * Margin + NumberWidth, RowTop + Margin)
            BackBuffer.DrawString(Values, frmFuel.Font, BlackDrawingBrush, 2 * Margin + NumberWidth + ConstTempSize.Width, RowTop + Margin)
        Next
        NeedRedraw = True
    End Sub
    ''' <summary>
    ''' Draws each series that ShowGraph holds across Area, the oldest entry on the left, each scaled
    ''' between its own whole-number Min and Max: distance red, fuel blue, price amount orange,
    ''' price per litre green and consumption magenta.
    ''' </summary>
    Public Sub DrawGraph(ByVal Target As Graphics, ByVal Area As Rectangle)
        ' The pen order matches the Series index, and with it the order of the fields in Choose
        ' below.
        Dim GraphPens() As Pen = {RedGraphDrawingPen, BlueGraphDrawingPen, OrangeGraphDrawingPen, GreenGraphDrawingPen, MagentaGraphDrawingPen}
        ' Count is the number of plotted entries. Fewer than two cannot make a line, and exiting
        ' also avoids dividing by Count - 1 = 0 below.
        Dim Count As Integer = ItemCount - 1
        If Count < 2 Then Exit Sub
        Dim Values(Count - 1) As Double
        Dim Points(Count - 1) As PointF
        For Series As Integer = 0 To 4
            If ShowGraph(Series) Then
                For Entry As Integer = 0 To Count - 1
                    With FuelList(Entry)
                        ' Choose is 1-based, hence Series + 1. Its Object result is stored as
                        ' Double.
                        Values(Entry) = Choose(Series + 1, .KiloMeters, .FuelAmount, .PriceAmount, .PricePerLiter, .ConsumptionPer100)
                    End With
                Next
                ' The floor and ceiling make the scale whole numbers. Min and Max are module
                ' fields that are overwritten for each series.
                Min = CInt(Math.Floor(Values.Min()))
                Max = CInt(Math.Ceiling(Values.Max()))
                For Entry As Integer = 0 To Count - 1
                    ' Entry 0 sits at Area.Right and the last entry at Area.Left; with Width 100
                    ' and Count 5, the steps are 25 px. Math.Max keeps the range at least 1 when
                    ' all values fall within one whole number. For example, 7.5 with Min 5, Max 10
                    ' and Height 40 plots at Bottom - 20.
                    Points(Entry) = New PointF(CSng(Area.Right - Entry * Area.Width / (Count - 1)), CSng(Area.Bottom - (Values(Entry) - Min) / Math.Max(1, Max - Min) * Area.Height))
                Next
                ' The same Points array is refilled for each shown series before drawing.
                Target.DrawLines(GraphPens(Series), Points)
            End If
        Next
    End Sub
End Module
