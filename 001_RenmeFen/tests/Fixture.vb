Imports System.IO
Imports System.Reflection

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program's own code on a fresh copy of the template beside the exe, with a config file
''' already written, and taps pctDraw through its own mouse handlers.
''' </summary>
Friend Module Fixture
    Friend ReadOnly Property Form As frmFuel
        Get
            Return RenmeFen.My.MyProject.Forms.frmFuel
        End Get
    End Property

    Friend ReadOnly Property Folder As String
        Get
            Return Path.GetDirectoryName(New Uri(GetType(frmFuel).Assembly.CodeBase).LocalPath)
        End Get
    End Property

    Friend Sub Start(Optional ByVal Mode As String = "trip", Optional ByVal KeepData As Boolean = False)
        For Each Name As String In If(KeepData, {"export.csv"}, {"FuelDataV0911.sdf", "FuelData.sdf", "FuelData.sdf.old", "export.csv"})
            File.Delete(Path.Combine(Folder, Name))
        Next
        File.WriteAllLines(Path.Combine(Folder, "configV09.cfg"), {Mode, "10000", "EUR", "km", "l", "lp100", "FFFFFF", "000000", "8", "1", "Blue Letter", "2000"})
        isStartUp = False
        CurrentLocation = MenuLoc.Stats
        OverViewPage = 0
        MaxGraphItems = 0
        Speed = 0
        tmrDirectX.Enabled = False
        Array.Clear(CurrentPosition, 0, CurrentPosition.Length)
        StartUp()
        DrawToSurface()
    End Sub

    Friend Sub Raise(ByVal Target As Object, ByVal Method As String, ByVal Args As EventArgs)
        Dim Found As MethodInfo = Target.GetType().GetMethod(Method, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, New Type() {Args.GetType()}, Nothing)
        Found.Invoke(Target, New Object() {Args})
    End Sub

    Friend Sub Press(ByVal Method As String, ByVal X As Integer, ByVal Y As Integer)
        Raise(Form.pctDraw, Method, New MouseEventArgs(MouseButtons.Left, 1, X, Y, 0))
    End Sub

    ''' <summary>One tap; Twice makes it the second half of a double tap.</summary>
    Friend Sub Tap(ByVal X As Integer, ByVal Y As Integer, Optional ByVal Twice As Boolean = False)
        LastClickedTime = 0
        LastClickedItem = -1
        For I As Integer = 0 To If(Twice, 1, 0)
            Press("OnMouseDown", X, Y)
            Press("OnMouseUp", X, Y)
        Next
    End Sub

    ''' <summary>Taps the icon of Location in the bottom strip.</summary>
    Friend Sub MenuTap(ByVal Location As MenuLoc)
        Dim Slot As Double = Math.Max(MenuDrawSize.Width / MenuItemCount, IconSize.Width + 1)
        Dim Offset As Double = -CurrentLocation / (MenuItemCount - 1) * (Math.Max(MenuDrawSize.Width, (IconSize.Width + 1) * MenuItemCount) - MenuDrawSize.Width)
        Tap(CInt(Offset + Slot * Location + Slot / 2), InnerDrawSize.Height + 10)
    End Sub

    ''' <summary>Taps row Row of the current screen at X, scrolled so that the row is in view.</summary>
    Friend Sub RowTap(ByVal Row As Integer, ByVal X As Integer, Optional ByVal Twice As Boolean = False)
        CurrentPosition(CurrentLocation).Y = Math.Min(0, InnerDrawSize.Height - (Row + 1) * ObjectHeight(CurrentLocation))
        Tap(X, CurrentPosition(CurrentLocation).Y + Row * ObjectHeight(CurrentLocation) + 5, Twice)
    End Sub

    Friend Sub AddEntries(ByVal Count As Integer)
        For I As Integer = 1 To Count
            AddFuelData(400 + I, 30 + I, 50 + I, 1.5)
        Next
    End Sub

    ''' <summary>Gives entry ID an earlier refuel time, straight in the data file.</summary>
    Friend Sub SetTimePrint(ByVal ID As Integer, ByVal TimePrint As String)
        Dim Connection As New System.Data.SqlServerCe.SqlCeConnection("Data Source=" & DataPath)
        Connection.Open()
        Dim Command As New System.Data.SqlServerCe.SqlCeCommand("UPDATE FuelData SET timeprint = @timeprint WHERE id = @id", Connection)
        Command.Parameters.AddWithValue("@timeprint", TimePrint)
        Command.Parameters.AddWithValue("@id", ID)
        Command.ExecuteNonQuery()
        Connection.Close()
    End Sub
End Module
