' Reads and writes whole text files with Encoding.Default, and keeps the app's settings in
' config.cfg under AppPath. The first line of that file holds the currency symbol and the second
' the distance unit. LoadConfig fills Currency and Metrics from the file. If the file is absent,
' it takes them from the current culture and then calls SaveConfig, so the file exists afterwards.
Imports System.IO
Imports System.Text

Module mdlFunctions
    Public Function LoadFile(ByVal FileName As String) As String
        Dim reader As New System.IO.StreamReader(FileName, Encoding.Default)
        Dim tempString As String
        tempString = reader.ReadToEnd
        reader.Close()
        Return tempString
    End Function
    Public Sub SaveFile(ByVal FileName As String, ByVal WriteData As String)
        ' FileMode.Create empties an existing file before writing, so the text replaces the old
        ' content.
        Dim Write As New System.IO.FileStream(FileName, System.IO.FileMode.Create, System.IO.FileAccess.Write)
        Dim writer As New System.IO.StreamWriter(Write, System.Text.Encoding.Default)
        writer.Write(WriteData)
        writer.Close()
        Write.Close()
    End Sub
    Public Sub LoadConfig()
        If File.Exists(AppPath & "\config.cfg") Then
            Dim reader As New System.IO.StreamReader(AppPath & "\config.cfg", Encoding.Default)
            ' Only the first two lines are read. The dashes and legend that SaveConfig writes
            ' after them are ignored, and a missing line yields Nothing.
            Currency = reader.ReadLine
            Metrics = reader.ReadLine
            reader.Close()
        Else
            Currency = Globalization.NumberFormatInfo.CurrentInfo.CurrencySymbol
            If Globalization.RegionInfo.CurrentRegion.IsMetric Then
                Metrics = "km"
            Else
                Metrics = "m"
            End If
            SaveConfig()
        End If
    End Sub
    ''' <summary>
    ''' The caret position at the end of the last word, after any trailing blanks are left out.
    ''' </summary>
    Public Function GetWordEnd(ByVal Text As String) As Integer
        Return Text.TrimEnd().Length
    End Function
    Public Sub SaveConfig()
        ' The whole file is rewritten each time. The two values come first, because LoadConfig
        ' reads them by position.
        Dim Write As New System.IO.FileStream(AppPath & "\config.cfg", System.IO.FileMode.Create, System.IO.FileAccess.Write)
        Dim writer As New System.IO.StreamWriter(Write, System.Text.Encoding.Default)
        writer.WriteLine(Currency)
        writer.WriteLine(Metrics)
        writer.WriteLine("---------------")
        writer.WriteLine("1. Line - Currency")
        writer.WriteLine("2. Line - Metrics")
        writer.Close()
        Write.Close()
    End Sub
End Module
