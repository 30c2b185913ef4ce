Imports System.IO
Imports System.Reflection

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the form's StartUp on a fresh copy of the template beside the exe, and raises the events of
''' its controls and timer through their own handlers.
''' </summary>
Friend Module Fixture
    Friend ReadOnly Property Form As frmFuel
        Get
            Return FuelBlaster.My.MyProject.Forms.frmFuel
        End Get
    End Property

    Friend ReadOnly Property Folder As String
        Get
            Return Path.GetDirectoryName(New Uri(GetType(frmFuel).Assembly.CodeBase).LocalPath)
        End Get
    End Property

    Friend Sub Start(Optional ByVal KeepConfig As Boolean = False)
        For Each Name As String In If(KeepConfig, {"FuelData.sdf", "export.csv"}, {"FuelData.sdf", "export.csv", "config.cfg"})
            File.Delete(Path.Combine(Folder, Name))
        Next
        ' StartUp enlarges the form's font, as at the program's one start.
        Static DesignerFont As Font = Form.Font
        Form.Font = DesignerFont
        isStartUp = False
        CurrentPosition = Point.Empty
        LastClickedItem = 255
        StartUp()
    End Sub

    Friend Sub Raise(ByVal Target As Object, ByVal Method As String, ByVal Args As EventArgs)
        Dim Found As MethodInfo = Target.GetType().GetMethod(Method, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, New Type() {Args.GetType()}, Nothing)
        Found.Invoke(Target, New Object() {Args})
    End Sub

    Friend Sub Click(ByVal Target As Control)
        Raise(Target, "OnClick", EventArgs.Empty)
    End Sub

    ''' <summary>One tick of the form's draw timer.</summary>
    Friend Sub Tick()
        Raise(Form.tmrDraw, "OnTick", EventArgs.Empty)
    End Sub

    Friend Sub Press(ByVal Method As String, ByVal X As Integer, ByVal Y As Integer)
        Raise(Form.pctDraw, Method, New MouseEventArgs(MouseButtons.Left, 1, X, Y, 0))
    End Sub

    ''' <summary>Counts the pixels of Colour in Image.</summary>
    Friend Function Pixels(ByVal Image As Bitmap, ByVal Colour As Color, Optional ByVal Top As Integer = 0, Optional ByVal Height As Integer = -1) As Integer
        If Height < 0 Then Height = Image.Height - Top
        For Y As Integer = Top To Top + Height - 1
            For X As Integer = 0 To Image.Width - 1
                If Image.GetPixel(X, Y).ToArgb() = Colour.ToArgb() Then Pixels += 1
            Next
        Next
        Return Pixels
    End Function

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
