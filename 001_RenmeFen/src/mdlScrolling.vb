Module mdlScrolling
    Public tempPosTime(1) As Integer
    Public tempLastSpeedTime As Integer
    Public Speed As Integer
    Public CurrentPosition(6) As Point
    Public SelectedItem As Integer = -1
    Public Sub GetSpeed(ByVal OldMousePosition As Single, ByVal NewMousePosition As Single)
        tempPosTime(1) = tempPosTime(0)
        tempPosTime(0) = Environment.TickCount
        If tempPosTime(0) > tempPosTime(1) Then
ON_Pos:
            ' Pixels per second, scaled by 2.1: a 30 px move in 20 ms gives 30/20*1000*2.1 = 3150.
            Speed = CInt((NewMousePosition - OldMousePosition) / (tempPosTime(0) - tempPosTime(1)) * 1000 * 2.1)
        ElseIf tempPosTime(0) = tempPosTime(1) Then
            ' Same tick twice would divide by zero.
            Speed = 0
        ElseIf tempPosTime(0) < tempPosTime(1) Then
            ' Runs when TickCount has wrapped past Int32.MaxValue since the previous call; both
            ' ticks are rebased so that their difference is the real elapsed time (the wrapped
            ' difference, kept under 2^31 so that it fits), then the shared speed formula is reused.
            tempPosTime(0) = CInt(Int32.MinValue + ((CLng(tempPosTime(0)) - tempPosTime(1)) And Int32.MaxValue))
            tempPosTime(1) = Int32.MinValue
            GoTo ON_Pos
        End If

        DebugString = CStr(tempPosTime(0) - tempPosTime(1)) & vbCrLf & NewMousePosition - OldMousePosition & vbCrLf
        NeedRedraw = True
    End Sub

    Public Sub KeepMoving()
        If Not Speed = 0 Then
            If Environment.TickCount > tempLastSpeedTime Then
                CurrentPosition(CurrentLocation).Y += Speed / 1000 * (Environment.TickCount - tempLastSpeedTime)
                If (Math.Abs(Speed) > 500) Then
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
                ' A fixed 5 comes off after the proportional cut, so 1000 becomes 895. It takes a
                ' smaller speed to 0, not past it.
                Speed -= Math.Sign(Speed) * Math.Min(5, Math.Abs(Speed))
                If CurrentPosition(CurrentLocation).Y > 0 Then
                    Speed = 0
                    CurrentPosition(CurrentLocation).Y = 0
                ElseIf CurrentPosition(CurrentLocation).Y < -(ItemMax(CurrentLocation) + 1) * ObjectHeight(CurrentLocation) + InnerDrawSize.Height Then
                    Speed = 0
                    ' A list shorter than the view stays pinned to the top.
                    If (ItemMax(CurrentLocation) + 1) * ObjectHeight(CurrentLocation) > InnerDrawSize.Height Then
                        CurrentPosition(CurrentLocation).Y = -(ItemMax(CurrentLocation) + 1) * ObjectHeight(CurrentLocation) + InnerDrawSize.Height
                    Else
                        CurrentPosition(CurrentLocation).Y = 0
                    End If
                End If
                NeedRedraw = True
            ElseIf Environment.TickCount < tempLastSpeedTime Then
            End If
        End If
    End Sub
End Module
