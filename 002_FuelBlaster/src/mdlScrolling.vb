Module mdlScrolling
    Public CurrentPosition As Point
    Public SelectedItem As Integer = -1
    Public Speed As Integer
    Public tempLastSpeedTime As Integer
    Public tempPosTime(1) As Integer
    ''' <summary>
    ''' Speed is pixels per second between the last two samples, times 2.1. For example, 30 px in 20
    ''' ms gives 3150. Equal ticks give 0 instead of dividing by zero.
    ''' </summary>
    Public Sub GetSpeed(ByVal OldMousePosition As Single, ByVal NewMousePosition As Single)
        tempPosTime(1) = tempPosTime(0)
        tempPosTime(0) = Environment.TickCount
        If tempPosTime(0) > tempPosTime(1) Then
            Speed = (NewMousePosition - OldMousePosition) / ((tempPosTime(0) - tempPosTime(1))) * 1000 * 2.1
        ElseIf tempPosTime(0) = tempPosTime(1) Then
            Speed = 0
        ElseIf tempPosTime(0) < tempPosTime(1) Then
            ' TickCount wrapped past Int32.MaxValue: both ticks are rebased so that their
            ' difference is the real elapsed time (the wrapped difference, kept under 2^31).
            tempPosTime(0) = CInt(Int32.MinValue + ((CLng(tempPosTime(0)) - tempPosTime(1)) And Int32.MaxValue))
            tempPosTime(1) = Int32.MinValue
            Speed = (NewMousePosition - OldMousePosition) / ((tempPosTime(0) - tempPosTime(1))) * 1000 * 2.1
        End If
        DebugString = tempPosTime(0) - tempPosTime(1) & vbNewLine & (NewMousePosition - OldMousePosition) & vbNewLine
        NeedRedraw = True
    End Sub
    Public Sub KeepMoving()
        If Not Speed = 0 Then
            If Environment.TickCount > tempLastSpeedTime Then
                ' The list moves by Speed times the elapsed milliseconds over 1000, then slows by
                ' a banded fraction plus a fixed 5. For example, 1000 becomes 900, then 895. A
                ' speed under 5 goes to 0, not past it.
                CurrentPosition.Y += (Speed / 1000) * (Environment.TickCount - tempLastSpeedTime)
                If Math.Abs(Speed) > 500 Then
                    Speed -= Speed / 10
                ElseIf Math.Abs(Speed) > 100 Then
                    Speed -= Speed / 20
                ElseIf Math.Abs(Speed) > 25 Then
                    Speed -= Speed / 16
                ElseIf Math.Abs(Speed) > 12 Then
                    Speed -= Speed / 8
                Else
                    Speed -= Speed / 3
                End If
                Speed -= Math.Sign(Speed) * Math.Min(5, Math.Abs(Speed))
                ' Y is clamped between 0 and the view height minus the list height, and hitting
                ' either end stops the momentum. For example, 30 items at 10 px in a 200 px view
                ' give a lowest Y of -110.
                If CurrentPosition.Y > 0 Then
                    Speed = 0
                    CurrentPosition.Y = 0
                ElseIf CurrentPosition.Y < (-(mdlStructVars.ItemCount + 1)) * ObjectHeight + frmFuel.pctDraw.Height Then
                    Speed = 0
                    CurrentPosition.Y = (-(mdlStructVars.ItemCount + 1)) * ObjectHeight + frmFuel.pctDraw.Height
                End If
                NeedRedraw = True
            ElseIf Environment.TickCount < tempLastSpeedTime Then
            End If
        End If
    End Sub
End Module
