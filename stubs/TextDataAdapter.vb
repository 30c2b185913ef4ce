' Stand-in for OpenNETCF.Data.Text.TextDataAdapter, which is not served for this platform.
' Fill reads a delimited text file into one table whose columns are named by the header row;
' the parsing of the quoted fields is handed on to Microsoft.VisualBasic.FileIO.TextFieldParser.
Imports Microsoft.VisualBasic.FileIO

Namespace OpenNETCF.Data.Text

    Public Class TextDataAdapter
        Private ReadOnly FileName As String
        Private ReadOnly HasHeader As Boolean
        Private ReadOnly Separator As Char

        Public Sub New(ByVal FileName As String, ByVal HasHeader As Boolean, ByVal Separator As Char)
            Me.FileName = FileName
            Me.HasHeader = HasHeader
            Me.Separator = Separator
        End Sub

        Public Function Fill(ByVal DataSet As Global.System.Data.DataSet) As Integer
            Dim Table As New Global.System.Data.DataTable
            Using Parser As New TextFieldParser(FileName, Global.System.Text.Encoding.Default)
                Parser.SetDelimiters(Separator.ToString())
                Parser.HasFieldsEnclosedInQuotes = True
                Do Until Parser.EndOfData
                    Dim Fields() As String = Parser.ReadFields()
                    If Table.Columns.Count = 0 Then
                        For I As Integer = 0 To Fields.Length - 1
                            Table.Columns.Add(If(HasHeader, Fields(I), "Column" & (I + 1)))
                        Next
                        If HasHeader Then Continue Do
                    End If
                    Table.Rows.Add(Fields)
                Loop
            End Using
            DataSet.Tables.Add(Table)
            Return Table.Rows.Count
        End Function
    End Class

End Namespace
