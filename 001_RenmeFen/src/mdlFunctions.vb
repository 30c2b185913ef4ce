Module mdlFunctions
    ' Function to load and save files
    Public Function LoadFile(ByVal FileName As String) As String
        ' Reads with the system default encoding, the same one SaveFile writes with.
        Dim TempStreamReader As New IO.StreamReader(FileName, System.Text.Encoding.Default)
        LoadFile = TempStreamReader.ReadToEnd
        TempStreamReader.Close()
    End Function
    Public Sub SaveFile(ByVal FileName As String, ByVal WriteData As String)
        ' FileMode.Create replaces any existing file.
        Dim myStreamFile As New IO.FileStream(FileName, IO.FileMode.Create, IO.FileAccess.Write)
        Dim myStreamWriter As New IO.StreamWriter(myStreamFile, System.Text.Encoding.Default)
        myStreamWriter.Write(WriteData)
        myStreamWriter.Close()
        myStreamFile.Close()
    End Sub
    Public Function GetOverViewFix() As Byte
        ' Int((Length - 1) / OverViewItemCount) is the last zero-based page. Example: 25 entries
        ' at 10 per page give Int(24 / 10) = 2, so 1 is returned only from page 2 on.
        If Int((FuelList.Length - 1) / OverViewItemCount) > OverViewPage Then
            ' More than one page, so don't do anything
            Return 0
        Else
            ' Only one page, so skip one CheckRow
            Return 1
        End If
    End Function
End Module
