''' <summary>
''' Animates AboutText as green typewriter-style text, revealing one more character on each timer
''' tick. Inline markers make the animation jump ahead, pause or drop the cursor. Each tick chooses
''' the next piece of text and counts its lines. It then removes top lines so the text fits within
''' MaxLines and draws the result into Buffer. Markers are deleted from AboutText as they are used,
''' and the whole text is restored from AboutTextComplete at the end.
''' </summary>
Module mdlAboutDraw
    Public tmrDirectX As New Timer
    Private DrawText As String
    ''' <summary>
    ''' 1-based index into AboutText of the next character to reveal. It advances by one, jumps to a
    ''' consumed marker, or returns to 1 at the end of the text.
    ''' </summary>
    Public CurrentAboutPosition As Integer = 1
    Public CurrentAboutLineCount As Integer = 0
    ''' <summary>
    ''' Element 0 is the start index of the substring drawn each tick. Element 1 records the
    ''' position at the beginning of the tick.
    ''' </summary>
    Public CurrentRange() As Integer = {1, 0}
    Public MaxLines As Integer
    Private drawBrush As SolidBrush = New SolidBrush(System.Drawing.Color.Green)

    Sub tmrDirectX_Tick(ByVal sender As Object, ByVal e As EventArgs)
        ' While the mouse is held on the form, the animation freezes: nothing advances and nothing
        ' is redrawn.
        If frmFuel.tempMouseDown = True Then
            Exit Sub
        End If
        Dim fntFont As Font
        Dim PosN As Integer
        Dim PosInput As Integer
        Dim PosIgnore As Integer
        Dim PosSave As Integer

        ' vbCrLf = normal new line
        ' & = instant scroll
        ' $ = return up 1
        ' ~ = sleep 500
        PosN = InStr(CurrentAboutPosition, AboutText, vbCrLf)
        PosInput = InStr(CurrentAboutPosition, AboutText, "&")
        PosIgnore = InStr(CurrentAboutPosition, AboutText, "$")
        PosSave = InStr(CurrentAboutPosition, AboutText, "~")
        ' After the last line break the end of the text stands in for it.
        If PosN = 0 Then PosN = Len(AboutText) + 1

        ' Work to do
        Dim DrawTextTemp As String = ""
        Dim ReturnCheck As Integer
        fntFont = New Font("Courier New", frmFuel.Font.Size + 1, FontStyle.Bold)
        ' Lines that fit inside the margins, minus one. Example: height 200, scale 1 and line
        ' height 14 give Floor(198 / 14) - 1 = 13.
        MaxLines = Math.Floor((InnerDrawSize.Height - Config(MyConfig.ScreenMultiplicator) * 2) / BackBuffer.MeasureString(" ", fntFont).Height) - 1
        CurrentRange(1) = CurrentAboutPosition

        ' This is the plain step, used when no & or $ comes before the next line break and no ~ is
        ' within one character ahead. Example: position 5 with start 1 takes six characters and
        ' appends the _ cursor.
        If (PosInput = 0 Or PosInput > PosN) And (PosIgnore = 0 Or PosIgnore > PosN) And (PosSave = 0 Or PosSave > CurrentAboutPosition + 1) Then
            DrawTextTemp = Mid(AboutText, CurrentRange(0), CurrentAboutPosition + 1) + "_"
            CurrentAboutPosition = CurrentAboutPosition + 1
        ElseIf PosSave <> 0 And PosSave <= CurrentAboutPosition + 1 Then
            AboutText = Replace(AboutText, "~", "", 1, 1)
            'Do something for a short while
            DrawTextTemp = Mid(AboutText, CurrentRange(0), PosSave - 1)
            CurrentAboutPosition = PosSave - 1

            System.Threading.Thread.Sleep(500)

        ElseIf PosInput < PosN And PosInput <> 0 Then
            AboutText = Replace(AboutText, "&", "", 1, 1)
            DrawTextTemp = Mid(AboutText, CurrentRange(0), PosInput - 1) + "_"
            CurrentAboutPosition = PosInput - 1
        ElseIf PosIgnore < PosN And PosIgnore <> 0 Then
            AboutText = Replace(AboutText, "$", "", 1, 1)
            DrawTextTemp = Mid(AboutText, CurrentRange(0), PosIgnore - 1)
            CurrentAboutPosition = PosIgnore - 1
        End If

        CurrentAboutLineCount = 0
        ' Counts CR LF pairs in the drawn text. After a hit, i is set to ReturnCheck + 1 and Next
        ' adds one, so the search resumes just past the pair.
        For i As Integer = 1 To CurrentAboutPosition
            ReturnCheck = InStr(i, DrawTextTemp, vbCrLf)
            If ReturnCheck > 0 Then
                CurrentAboutLineCount = CurrentAboutLineCount + 1
                i = ReturnCheck + 1
            End If
        Next
        ' Removes the top line and its two break characters until the count fits MaxLines, which
        ' scrolls the text upward.
        Do While CurrentAboutLineCount > MaxLines
            DrawTextTemp = Mid(DrawTextTemp, InStr(DrawTextTemp, vbCrLf) + 2)
            CurrentAboutLineCount = CurrentAboutLineCount - 1
        Loop
        DrawText = DrawTextTemp

        ' Restores the full text, because consumed markers were removed from AboutText, and
        ' restarts from the first character.
        If CurrentAboutPosition >= Len(AboutText) Then
            AboutText = AboutTextComplete
            CurrentAboutPosition = 1
        End If

        CreateOwnBackBuffer(MenuLoc.About, InnerDrawSize.Height)
        Buffer.Clear(Color.Black)
        ' The text is inset by twice the scale, matching the margin subtracted for MaxLines.
        Buffer.DrawString(DrawText, fntFont, drawBrush, CSng(2 * Config(MyConfig.ScreenMultiplicator)), CSng(2 * Config(MyConfig.ScreenMultiplicator)))
        fntFont.Dispose()
        NeedRedraw = True
    End Sub

End Module
