' Keeps a SQL Server Compact database at DataPath in step with the in-memory FuelList and Stats.
' FuelData holds one row per refuel, and a Stats table holds running totals of distance, fuel and
' price. AddFuelData, EditFuelData and DeleteFuelData change FuelData and adjust those totals
' through AddFuelStats and RemoveFuelStats. They then call SelectFuelData, which reloads FuelList
' newest first, sets ItemCount and hands over to SelectStatData to recompute the averages, the
' time span and the minima and maxima. Every method that touches the database opens its own
' connection and closes it before calling the next one.
Imports System.Data.SqlServerCe

Module mdlSQL

    ''' <summary>
    ''' Division by zero in the statistics gives Infinity for x/0 and NaN for 0/0, and both are
    ''' reported as 0, so an empty table shows zeros rather than those values.
    ''' </summary>
    Private Function ReplaceInfinity(ByVal Number As Double) As Double
        If Double.IsInfinity(Number) Or Double.IsNaN(Number) Then Return 0
        Return Number
    End Function

    ''' <summary>
    ''' AddFuelStats reads the running totals, adds one entry's distance, fuel and price to them and
    ''' writes them back.
    ''' </summary>
    Private Sub AddFuelStats(ByVal KiloMeters As Double, ByVal FuelAmount As Double, ByVal PriceAmount As Double, ByVal PricePerLiter As Double)
        Dim sqlConnection1 As New SqlCeConnection("Data Source=" & DataPath)
        Dim Reader As SqlCeDataReader
        Dim Command As SqlCeCommand
        Dim Query As String
        Dim SFuelStats As FuelStats

        'Vorher-Kilometer
        Query = "SELECT * FROM Stats"
        sqlConnection1.Open()
        Command = New SqlCeCommand(Query, sqlConnection1)
        Reader = Command.ExecuteReader
        ' Stats is read as a single row: Read moves to it and the three totals are taken from it.
        Reader.Read()
        SFuelStats.All.KiloMeters = CDbl(Reader("kilometers"))
        SFuelStats.All.FuelAmount = CDbl(Reader("fuelamount"))
        SFuelStats.All.PriceAmount = CDbl(Reader("priceamount"))
        Reader.Close()

        'Hinzufügen
        Query = "UPDATE Stats SET kilometers = @kilometers, fuelamount = @fuelamount, priceamount = @priceamount"
        ' The UPDATE has no WHERE clause, so it writes every Stats row. With the single row it
        ' stores old total plus new value; for example, 500 km plus 420 km is stored as 920.
        Command = New SqlCeCommand(Query, sqlConnection1)
        Command.Parameters.AddWithValue("@kilometers", (SFuelStats.All.KiloMeters + KiloMeters))
        Command.Parameters.AddWithValue("@fuelamount", (SFuelStats.All.FuelAmount + FuelAmount))
        Command.Parameters.AddWithValue("@priceamount", (SFuelStats.All.PriceAmount + PriceAmount))
        Command.ExecuteNonQuery()
        sqlConnection1.Close()
    End Sub

    ''' <summary>
    ''' RemoveFuelStats subtracts one stored entry's values from the totals. It reads that row as it
    ''' currently is in FuelData, so it has to run before the row is updated or deleted, which is
    ''' why EditFuelData and DeleteFuelData call it first.
    ''' </summary>
    Private Sub RemoveFuelStats(ByVal ID As Integer)
        Dim sqlConnection1 As New SqlCeConnection("Data Source=" & DataPath)
        Dim Reader As SqlCeDataReader
        Dim Command As SqlCeCommand
        Dim Query As String
        Dim SFuelStats As FuelStats


        'Vorher-Kilometer
        Query = "SELECT * FROM Stats"
        sqlConnection1.Open()
        Command = New SqlCeCommand(Query, sqlConnection1)
        Reader = Command.ExecuteReader
        Reader.Read()
        SFuelStats.All.KiloMeters = CDbl(Reader("kilometers"))
        SFuelStats.All.FuelAmount = CDbl(Reader("fuelamount"))
        SFuelStats.All.PriceAmount = CDbl(Reader("priceamount"))
        Reader.Close()

        Query = "SELECT kilometers, fuelamount, priceamount FROM FuelData WHERE id = @id"
        Command = New SqlCeCommand(Query, sqlConnection1)
        Command.Parameters.AddWithValue("@id", ID)
        Reader = Command.ExecuteReader

        Reader.Read()

        ' The column values arrive as Object and are converted to Double by the late-bound
        ' subtraction.
        SFuelStats.All.KiloMeters -= Reader("kilometers")
        SFuelStats.All.FuelAmount -= Reader("fuelamount")
        SFuelStats.All.PriceAmount -= Reader("priceamount")
        Reader.Close()

        'Hinzufügen
        Query = "UPDATE Stats SET kilometers = @kilometers, fuelamount = @fuelamount, priceamount = @priceamount"
        Command = New SqlCeCommand(Query, sqlConnection1)
        Command.Parameters.AddWithValue("@kilometers", (SFuelStats.All.KiloMeters))
        Command.Parameters.AddWithValue("@fuelamount", (SFuelStats.All.FuelAmount))
        Command.Parameters.AddWithValue("@priceamount", (SFuelStats.All.PriceAmount))
        Command.ExecuteNonQuery()
        sqlConnection1.Close()
    End Sub

    Private Sub ClearFuelStats()
        ' ClearFuelStats sets all three totals back to exactly 0 in the single Stats row.
        Dim sqlConnection1 As New SqlCeConnection("Data Source=" & DataPath)
        Dim Command As SqlCeCommand
        Dim Query As String

        'Löschen
        Query = "UPDATE Stats SET kilometers = @kilometers, fuelamount = @fuelamount, priceamount = @priceamount"
        sqlConnection1.Open()
        Command = New SqlCeCommand(Query, sqlConnection1)
        Command.Parameters.AddWithValue("@kilometers", 0)
        Command.Parameters.AddWithValue("@fuelamount", 0)
        Command.Parameters.AddWithValue("@priceamount", 0)
        Command.ExecuteNonQuery()
        sqlConnection1.Close()
    End Sub

    'Daten hinzufügen
    Public Sub AddFuelData(ByVal KiloMeters As Double, ByVal FuelAmount As Double, ByVal PriceAmount As Double, ByVal PricePerLiter As Double)
        Dim sqlConnection1 As SqlCeConnection
        Dim Command As SqlCeCommand
        Dim Query As String
        ' The year-first, zero-padded format makes string order equal time order, which every
        ' ORDER BY timeprint query relies on. Entries made in the same minute share a stamp.
        Dim NowTime As String = Format(Date.Now, "yyyy-MM-dd HH:mm")

        sqlConnection1 = New SqlCeConnection("Data Source=" & DataPath)
        Query = "INSERT INTO FuelData (kilometers, fuelamount, priceamount, consumptionper100, priceperliter, timeprint) VALUES (@kilometers, @fuelamount, @priceamount, @consumptionper100, @priceperliter, @timeprint)"
        sqlConnection1.Open()
        Command = New SqlCeCommand(Query, sqlConnection1)
        Command.Parameters.AddWithValue("@kilometers", KiloMeters)
        Command.Parameters.AddWithValue("@fuelamount", FuelAmount)
        Command.Parameters.AddWithValue("@priceamount", PriceAmount)
        Command.Parameters.AddWithValue("@priceperliter", PricePerLiter)
        ' Consumption is litres per 100 km, rounded to two places: 45 l over 600 km gives 45 / 600
        ' * 100 = 7.5.
        Command.Parameters.AddWithValue("@consumptionper100", Math.Round((((FuelAmount / KiloMeters) * 100)), 2))
        Command.Parameters.AddWithValue("@timeprint", NowTime)
        Command.ExecuteNonQuery()
        sqlConnection1.Close()
        ' The totals are updated after the insert, on their own connection. SelectFuelData then
        ' reloads FuelList and recomputes Stats from the database.
        AddFuelStats(KiloMeters, FuelAmount, PriceAmount, PricePerLiter)

        SelectFuelData()
    End Sub

    'Daten editieren
    Public Sub EditFuelData(ByVal KiloMeters As Double, ByVal FuelAmount As Double, ByVal PriceAmount As Double, ByVal PricePerLiter As Double, ByVal ID As Integer)
        ' The old values leave the totals before the row is overwritten, and the new ones are
        ' added after the update. An edit from 400 km to 450 km therefore raises the total
        ' distance by 50.
        RemoveFuelStats(ID)
        Dim sqlConnection1 As SqlCeConnection
        Dim Command As SqlCeCommand
        Dim Query As String
        ' The entry keeps the refuel time the list holds for it, so it keeps its place.
        Dim TimePrint As String = Array.Find(FuelList, Function(Entry) Entry.ID = ID).TimePrint

        sqlConnection1 = New SqlCeConnection("Data Source=" & DataPath)
        Query = "UPDATE FuelData SET kilometers = @kilometers, fuelamount = @fuelamount, priceamount = @priceamount, priceperliter = @priceperliter, consumptionper100 = @consumptionper100, timeprint = @timeprint WHERE id = @id"
        sqlConnection1.Open()
        Command = New SqlCeCommand(Query, sqlConnection1)
        Command.Parameters.AddWithValue("@kilometers", KiloMeters)
        Command.Parameters.AddWithValue("@fuelamount", FuelAmount)
        Command.Parameters.AddWithValue("@priceamount", PriceAmount)
        Command.Parameters.AddWithValue("@priceperliter", PricePerLiter)
        Command.Parameters.AddWithValue("@consumptionper100", Math.Round((((FuelAmount / KiloMeters) * 100)), 2))
        Command.Parameters.AddWithValue("@timeprint", TimePrint)
        Command.Parameters.AddWithValue("@id", ID)
        Command.ExecuteNonQuery()
        sqlConnection1.Close()
        AddFuelStats(KiloMeters, FuelAmount, PriceAmount, PricePerLiter)

        SelectFuelData()
    End Sub

    'Daten löschen
    Public Sub DeleteFuelData(ID As Integer)
        ' This must come before the DELETE, since RemoveFuelStats reads the row's values from
        ' FuelData.
        RemoveFuelStats(ID)
        Dim sqlConnection1 As New SqlCeConnection("Data Source=" & DataPath)
        Dim Command As SqlCeCommand
        Dim Query As String

        'Löschen
        Query = "DELETE FROM FuelData WHERE id = @id"
        sqlConnection1.Open()
        Command = New SqlCeCommand(Query, sqlConnection1)
        Command.Parameters.AddWithValue("@id", ID)
        Command.ExecuteNonQuery()
        sqlConnection1.Close()
        SelectFuelData()
    End Sub

    'Daten auswählen
    Public Sub SelectFuelData()
        Dim sqlConnection1 As New SqlCeConnection("Data Source=" & DataPath)
        Dim Reader As SqlCeDataReader
        Dim Command As SqlCeCommand
        Dim Query As String
        Dim MyCount As Integer

        'Tabelle auslesen
        Query = "SELECT * FROM FuelData ORDER BY timeprint DESC"
        ' The query sorts newest first, so FuelList(0) is the latest refuel.
        sqlConnection1.Open()
        Command = New SqlCeCommand(Query, sqlConnection1)
        Reader = Command.ExecuteReader()

        'Daten assamblen
        MyCount = 0
        ' Rows fill FuelList from slot 0, and the array has 8193 slots, 0 to 8192. Slots past the
        ' last row keep whatever an earlier load wrote, so readers stop at ItemCount - 2.
        Do While Reader.Read()
            FuelList(MyCount).ID = CInt(Reader("id"))
            FuelList(MyCount).KiloMeters = CDbl(Reader("kilometers"))
            FuelList(MyCount).FuelAmount = CDbl(Reader("fuelamount"))
            FuelList(MyCount).PriceAmount = CDbl(Reader("priceamount"))
            FuelList(MyCount).PricePerLiter = CDbl(Reader("priceperliter"))
            FuelList(MyCount).ConsumptionPer100 = CDbl(Reader("consumptionper100"))
            FuelList(MyCount).TimePrint = CStr(Reader("timeprint"))

            'Zähler erhöhen
            MyCount += 1

        Loop

        Reader.Close()
        sqlConnection1.Close()
        ' ItemCount is the row count plus one: 3 rows give 4, and an empty table gives 1.
        ItemCount = MyCount + 1

        'Tabelle leeren nachdem letzter Eintrag gelöscht
        If ItemCount = 1 Then
            ' With no rows left the totals are set to exactly 0, whatever small remainder repeated
            ' floating-point additions and subtractions left behind.
            ClearFuelStats()
        End If
        ' SelectStatData receives the real row count, not ItemCount, as the divisor for the
        ' averages.
        SelectStatData(MyCount)
        PreDraw()
    End Sub

    'Statistiken assambeln
    Public Sub SelectStatData(ByVal MyCount As Integer)
        ' SelectStatData rebuilds Stats in order. The totals come from the Stats table, the time
        ' span and the minima and maxima come from FuelData, and the averages are derived from the
        ' totals and MyCount. AddStats is filled last, from the finished averages.
        Dim sqlConnection1 As New SqlCeConnection("Data Source=" & DataPath)
        Dim Reader As SqlCeDataReader
        Dim Command As SqlCeCommand
        Dim Query As String
        Dim TempTimestamp(1) As Date

        'Stats laden
        Query = "SELECT * FROM Stats"
        sqlConnection1.Open()
        Command = New SqlCeCommand(Query, sqlConnection1)
        Reader = Command.ExecuteReader
        Reader.Read()
        Stats.All.KiloMeters = CDbl(Reader("kilometers"))
        ' The totals are rounded to two places before any average is taken from them.
        Stats.All.KiloMeters = Math.Round(Stats.All.KiloMeters, 2)
        Stats.All.FuelAmount = CDbl(Reader("fuelamount"))
        Stats.All.FuelAmount = Math.Round(Stats.All.FuelAmount, 2)
        Stats.All.PriceAmount = CDbl(Reader("priceamount"))
        Stats.All.PriceAmount = Math.Round(Stats.All.PriceAmount, 2)
        Reader.Close()

        'Date aufzeichnung
        Try
            Command.CommandText = "SELECT timeprint FROM FuelData ORDER BY timeprint ASC"
            ' ExecuteScalar returns the first column of the first row, so the ascending sort gives
            ' the oldest stamp and the descending sort the newest. On an empty table it returns
            ' Nothing, the parse fails and the Catch sets the span to 0.
            TempTimestamp(0) = DateTime.Parse(CStr(Command.ExecuteScalar))
            Command.CommandText = "SELECT timeprint FROM FuelData ORDER BY timeprint DESC"
            TempTimestamp(1) = DateTime.Parse(CStr(Command.ExecuteScalar))
            ' The span is in days to two places: a first and last refuel 36 hours apart give 36 /
            ' 24 = 1.5.
            Stats.All.TimeLength = Math.Round(TempTimestamp(1).Subtract(TempTimestamp(0)).TotalHours / 24, 2)

        Catch
            Stats.All.TimeLength = 0
        End Try

        'Averages
        Stats.Average.KiloMeters = Math.Round(ReplaceInfinity(Stats.All.KiloMeters / MyCount), 2)
        Stats.Average.FuelAmount = Math.Round(ReplaceInfinity(Stats.All.FuelAmount / MyCount), 2)
        Stats.Average.PriceAmount = Math.Round(ReplaceInfinity(Stats.All.PriceAmount / MyCount), 2)
        ' The span is averaged over the gaps between entries, which number one less than the
        ' entries. Three entries spanning 10 days give 5 days, and a single entry gives 0 / 0,
        ' reported as 0.
        Stats.Average.TimeLength = Math.Round(ReplaceInfinity(Stats.All.TimeLength / (MyCount - 1)), 2)
        ' Price per litre is total price over total fuel, so large fills weigh more than small
        ' ones. For example, 60 for 40 l and 30 for 15 l give 90 / 55 ≈ 1.636, not the plain
        ' average of 1.5 and 2, which is 1.75.
        Stats.Average.PricePerLiter = Math.Round(ReplaceInfinity(Stats.All.PriceAmount / Stats.All.FuelAmount), 3)
        ' Consumption is total fuel over total distance times 100, so 90 l over 1200 km gives 7.5.
        ' ReplaceInfinity acts before the multiplication, so an empty table gives 0.
        Stats.Average.ConsumptionPer100 = Math.Round(ReplaceInfinity(Stats.All.FuelAmount / Stats.All.KiloMeters) * 100, 2)

        'Minumum ermitteln
        Command.CommandText = "SELECT kilometers FROM FuelData ORDER BY kilometers ASC"
        ' This uses the same first-row lookup as for the timestamps. On an empty table
        ' ExecuteScalar returns Nothing and CDbl turns it into 0, so each minimum and maximum then
        ' reads 0.
        Stats.MinMax.Min.KiloMeters = CDbl(Command.ExecuteScalar)
        Stats.MinMax.Min.KiloMeters = Math.Round(Stats.MinMax.Min.KiloMeters, 2)

        'Maximum ermitteln
        Command.CommandText = "SELECT kilometers FROM FuelData ORDER BY kilometers DESC"
        Stats.MinMax.Max.KiloMeters = CDbl(Command.ExecuteScalar)
        Stats.MinMax.Max.KiloMeters = Math.Round(Stats.MinMax.Max.KiloMeters, 2)

        '----------------

        'Minumum ermitteln
        Command.CommandText = "SELECT fuelamount FROM FuelData ORDER BY fuelamount ASC"
        Stats.MinMax.Min.FuelAmount = CDbl(Command.ExecuteScalar)
        Stats.MinMax.Min.FuelAmount = Math.Round(Stats.MinMax.Min.FuelAmount, 2)

        'Maximum ermitteln
        Command.CommandText = "SELECT fuelamount FROM FuelData ORDER BY fuelamount DESC"
        Stats.MinMax.Max.FuelAmount = CDbl(Command.ExecuteScalar)
        Stats.MinMax.Max.FuelAmount = Math.Round(Stats.MinMax.Max.FuelAmount, 2)

        '----------------

        'Minumum ermitteln
        Command.CommandText = "SELECT priceamount FROM FuelData ORDER BY priceamount ASC"
        Stats.MinMax.Min.PriceAmount = CDbl(Command.ExecuteScalar)
        Stats.MinMax.Min.PriceAmount = Math.Round(Stats.MinMax.Min.PriceAmount, 2)

        'Maximum ermitteln
        Command.CommandText = "SELECT priceamount FROM FuelData ORDER BY priceamount DESC"
        Stats.MinMax.Max.PriceAmount = CDbl(Command.ExecuteScalar)
        Stats.MinMax.Max.PriceAmount = Math.Round(Stats.MinMax.Max.PriceAmount, 2)

        '----------------

        'Minumum ermitteln
        Command.CommandText = "SELECT priceperliter FROM FuelData ORDER BY priceperliter ASC"
        ' Price per litre keeps three decimals, like its average; the other minima and maxima keep
        ' two.
        Stats.MinMax.Min.PricePerLiter = CDbl(Command.ExecuteScalar)
        Stats.MinMax.Min.PricePerLiter = Math.Round(Stats.MinMax.Min.PricePerLiter, 3)

        'Maximum ermitteln
        Command.CommandText = "SELECT priceperliter FROM FuelData ORDER BY priceperliter DESC"
        Stats.MinMax.Max.PricePerLiter = CDbl(Command.ExecuteScalar)
        Stats.MinMax.Max.PricePerLiter = Math.Round(Stats.MinMax.Max.PricePerLiter, 3)
        '----------------

        'Minumum ermitteln
        Command.CommandText = "SELECT consumptionper100 FROM FuelData ORDER BY consumptionper100 ASC"
        Stats.MinMax.Min.ConsumptionPer100 = CDbl(Command.ExecuteScalar)
        Stats.MinMax.Min.ConsumptionPer100 = Math.Round(Stats.MinMax.Min.ConsumptionPer100, 2)

        'Maximum ermitteln
        Command.CommandText = "SELECT consumptionper100 FROM FuelData ORDER BY consumptionper100 DESC"
        Stats.MinMax.Max.ConsumptionPer100 = CDbl(Command.ExecuteScalar)
        Stats.MinMax.Max.ConsumptionPer100 = Math.Round(Stats.MinMax.Max.ConsumptionPer100, 2)
        sqlConnection1.Close()

        'Add
        AddStats.KiloMeters = Math.Round(Stats.Average.KiloMeters, 0)
        AddStats.PricePerLiter = Stats.Average.PricePerLiter
        AddStats.FuelAmount = Math.Round(Stats.Average.FuelAmount, 0)


    End Sub

    'Datenbank als CSV exportieren
    Public Sub ExportCSV()
        ' ExportCSV builds semicolon-separated text with every field in double quotes: a header
        ' line, then one line per entry, newest first. Numbers become text through string
        ' concatenation, so they use the current culture's decimal separator.
        Dim ExportString As String = """id"";""kilometers"";""fuelamount"";""priceamount"";""priceperliter"";""consumptionper100"";""timeprint"""
        Dim sqlConnection1 As New SqlCeConnection("Data Source=" & DataPath)
        Dim Reader As SqlCeDataReader
        Dim Command As SqlCeCommand
        Dim Query As String
        Dim MyCount As Integer

        'Tabelle auslesen
        Query = "SELECT * FROM FuelData ORDER BY timeprint DESC"
        sqlConnection1.Open()
        Command = New SqlCeCommand(Query, sqlConnection1)
        Reader = Command.ExecuteReader()

        'Daten assamblen
        MyCount = 0
        Do While Reader.Read()
            ExportString += vbNewLine
            ExportString &= """" & Reader("id") & """;"
            ExportString &= """" & Reader("kilometers") & """;"
            ExportString &= """" & Reader("fuelamount") & """;"
            ExportString &= """" & Reader("priceamount") & """;"
            ExportString &= """" & Reader("priceperliter") & """;"
            ExportString &= """" & Reader("consumptionper100") & """;"
            ExportString &= """" & Reader("timeprint") & """"
        Loop

        sqlConnection1.Close()

        ' The whole text is built in memory and then handed to SaveFile with the path export.csv
        ' in the program folder.
        SaveFile(AppPath & "\export.csv", ExportString)
    End Sub

End Module
