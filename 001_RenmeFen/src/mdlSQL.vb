' Keeps a SQL Server CE database of refuel entries (FuelData) and a table of running totals
' (Stats) in step, and turns both into the in-memory FuelList and Stats used for drawing. Each
' public change (AddFuelData, EditFuelData, DeleteFuelData) writes FuelData and adjusts the stored
' totals, subtracting an entry's old values and adding its new ones, then calls SelectFuelData.
' SelectFuelData reloads FuelList newest first, derives cumulative distances and day gaps, and
' passes the entry count to SelectStatData, which computes averages, extremes and projections
' before PreDraw runs. EditFuelData and the total-distance mode of AddFuelData rely on FuelList
' and Stats.All.DistanceState as SelectFuelData last filled them. ExportCSV and LoadCSV move
' FuelList to and from export.csv under AppPath without touching the database.
Imports OpenNETCF.Data.Text

Module mdlSQL

    ''' <summary>
    ''' Turns the infinity or NaN that a Double division by a zero count or total yields into 0, so
    ''' averages over an empty list show 0; for example 0 km over 0 entries is NaN and becomes 0.
    ''' </summary>
    Private Function ReplaceInfinity(ByVal Number As Double) As Double

        If Double.IsInfinity(Number) Or Double.IsNaN(Number) Then
            Return 0
        Else
            Return Number
        End If

    End Function

    ''' <summary>
    ''' Adds one entry's distance, fuel and price to the stored totals: it reads the current totals
    ''' from the first row of Stats, sums them with the arguments and writes the sums back. The
    ''' UPDATE has no WHERE clause, so every row of Stats receives the new sums.
    ''' </summary>
    Private Sub AddFuelStats(ByVal KiloMeters As Double, ByVal FuelAmount As Double, ByVal PriceAmount As Double, ByVal PricePerLiter As Double)

        Dim sqlConn As Data.SqlServerCe.SqlCeConnection
        Dim mySqlReader As Data.SqlServerCe.SqlCeDataReader
        Dim SQLCommand As Data.SqlServerCe.SqlCeCommand
        Dim SQLText As String

        Dim NewStats As FuelStats

        sqlConn = New Data.SqlServerCe.SqlCeConnection("Data Source=" & DataPath)

        SQLText = "SELECT * FROM Stats"

        sqlConn.Open()

        SQLCommand = New Data.SqlServerCe.SqlCeCommand(SQLText, sqlConn)
        mySqlReader = SQLCommand.ExecuteReader()

        Call mySqlReader.Read()

        NewStats.All.KiloMeters = CDbl(mySqlReader("kilometers"))
        NewStats.All.FuelAmount = CDbl(mySqlReader("fuelamount"))
        NewStats.All.PriceAmount = CDbl(mySqlReader("priceamount"))

        mySqlReader.Close()

        SQLText = "UPDATE Stats SET " & _
                  "kilometers = @kilometers, " & _
                  "fuelamount = @fuelamount, " & _
                  "priceamount = @priceamount"

        SQLCommand = New Data.SqlServerCe.SqlCeCommand(SQLText, sqlConn)

        ' Example: totals of 1000 km and 80 fuel plus an entry of 450 km and 36 fuel are written
        ' back as 1450 and 116.
        SQLCommand.Parameters.AddWithValue("@kilometers", NewStats.All.KiloMeters + KiloMeters)
        SQLCommand.Parameters.AddWithValue("@fuelamount", NewStats.All.FuelAmount + FuelAmount)
        SQLCommand.Parameters.AddWithValue("@priceamount", NewStats.All.PriceAmount + PriceAmount)
        SQLCommand.ExecuteNonQuery()

        sqlConn.Close()

    End Sub

    ''' <summary>
    ''' Subtracts the stored values of FuelData entry ID from the totals. It reads the row as it is
    ''' in the database, so callers run it before changing or deleting that row, and ID must name an
    ''' existing row because its columns are read straight after Read.
    ''' </summary>
    Private Sub RemoveFuelStats(ByVal ID As Integer)

        Dim sqlConn As Data.SqlServerCe.SqlCeConnection
        Dim mySqlReader As Data.SqlServerCe.SqlCeDataReader
        Dim SQLCommand As Data.SqlServerCe.SqlCeCommand
        Dim SQLText As String

        Dim NewStats As FuelStats

        sqlConn = New Data.SqlServerCe.SqlCeConnection("Data Source=" & DataPath)

        SQLText = "SELECT * FROM Stats"

        sqlConn.Open()

        SQLCommand = New Data.SqlServerCe.SqlCeCommand(SQLText, sqlConn)
        mySqlReader = SQLCommand.ExecuteReader()

        Call mySqlReader.Read()

        NewStats.All.KiloMeters = CDbl(mySqlReader("kilometers"))
        NewStats.All.FuelAmount = CDbl(mySqlReader("fuelamount"))
        NewStats.All.PriceAmount = CDbl(mySqlReader("priceamount"))

        mySqlReader.Close()

        SQLText = "SELECT kilometers, fuelamount, priceamount FROM FuelData WHERE id = @id"

        SQLCommand = New Data.SqlServerCe.SqlCeCommand(SQLText, sqlConn)
        SQLCommand.Parameters.AddWithValue("@id", ID)

        mySqlReader = SQLCommand.ExecuteReader()

        Call mySqlReader.Read()

        ' Reader values are Objects, so these subtractions are late-bound and produce Doubles.
        NewStats.All.KiloMeters -= mySqlReader("kilometers")
        NewStats.All.FuelAmount -= mySqlReader("fuelamount")
        NewStats.All.PriceAmount -= mySqlReader("priceamount")

        mySqlReader.Close()

        SQLText = "UPDATE Stats SET " & _
                  "kilometers = @kilometers, " & _
                  "fuelamount = @fuelamount, " & _
                  "priceamount = @priceamount"

        SQLCommand = New Data.SqlServerCe.SqlCeCommand(SQLText, sqlConn)

        SQLCommand.Parameters.AddWithValue("@kilometers", NewStats.All.KiloMeters)
        SQLCommand.Parameters.AddWithValue("@fuelamount", NewStats.All.FuelAmount)
        SQLCommand.Parameters.AddWithValue("@priceamount", NewStats.All.PriceAmount)
        SQLCommand.ExecuteNonQuery()

        sqlConn.Close()

    End Sub

    ''' <summary>
    ''' Sets every total in Stats to zero; SelectFuelData calls it when the list counts as empty.
    ''' </summary>
    Private Sub ClearFuelStats()

        Dim sqlConn As Data.SqlServerCe.SqlCeConnection
        Dim SQLCommand As Data.SqlServerCe.SqlCeCommand
        Dim SQLText As String

        sqlConn = New Data.SqlServerCe.SqlCeConnection("Data Source=" & DataPath)

        SQLText = "UPDATE Stats SET " & _
                  "kilometers = @kilometers, " & _
                  "fuelamount = @fuelamount, " & _
                  "priceamount = @priceamount"

        sqlConn.Open()

        SQLCommand = New Data.SqlServerCe.SqlCeCommand(SQLText, sqlConn)
        SQLCommand.Parameters.AddWithValue("@kilometers", 0)
        SQLCommand.Parameters.AddWithValue("@fuelamount", 0)
        SQLCommand.Parameters.AddWithValue("@priceamount", 0)
        SQLCommand.ExecuteNonQuery()

        sqlConn.Close()

    End Sub

    ''' <summary>
    ''' Inserts a new refuel entry stamped with the current time, adds it to the totals and reloads
    ''' the list.
    ''' </summary>
    Public Sub AddFuelData(ByVal KiloMeters As Double, ByVal FuelAmount As Double, ByVal PriceAmount As Double, ByVal PricePerLiter As Double)

        Dim sqlConn As Data.SqlServerCe.SqlCeConnection
        Dim SQLCommand As Data.SqlServerCe.SqlCeCommand
        Dim SQLText As String
        Dim TimePrint As String

        ' The year-first layout sorts as text in time order and is read back with Date.Parse in
        ' SelectFuelData and SelectStatData.
        TimePrint = Format(Date.Now, "yyyy-MM-dd HH:mm")

        sqlConn = New Data.SqlServerCe.SqlCeConnection("Data Source=" & DataPath)

        SQLText = "INSERT INTO FuelData (kilometers, fuelamount, priceamount, consumptionper100, priceperliter, timeprint) VALUES (@kilometers, @fuelamount, @priceamount, @consumptionper100, @priceperliter, @timeprint)"
        sqlConn.Open()

        ' In total mode the input is an odometer reading: it is scaled by TripFix and the
        ' cumulative DistanceState is subtracted to get the trip. With DistanceState 12500, a
        ' reading of 12950 and TripFix 1, 450 km is stored.
        If Config(MyConfig.DistanceAddType) = "total" Then
            KiloMeters *= TripFix
            KiloMeters -= Stats.All.DistanceState
        End If

        SQLCommand = New Data.SqlServerCe.SqlCeCommand(SQLText, sqlConn)
        SQLCommand.Parameters.AddWithValue("@kilometers", KiloMeters)
        SQLCommand.Parameters.AddWithValue("@fuelamount", FuelAmount)
        SQLCommand.Parameters.AddWithValue("@priceamount", PriceAmount)
        SQLCommand.Parameters.AddWithValue("@priceperliter", PricePerLiter)
        ' Fuel per 100 distance units, rounded to two places: 36 fuel over 450 km gives 8.
        SQLCommand.Parameters.AddWithValue("@consumptionper100", Math.Round(FuelAmount / KiloMeters * 100, 2))
        SQLCommand.Parameters.AddWithValue("@timeprint", TimePrint)
        SQLCommand.ExecuteNonQuery()

        sqlConn.Close()

        ' Returns to the first overview page, because the list is sorted newest first and an entry
        ' stamped now lands at its top.
        OverViewPage = 0
        ' The totals receive the trip distance after the total-mode conversion, not the raw
        ' reading.
        Call AddFuelStats(KiloMeters, FuelAmount, PriceAmount, PricePerLiter)
        Call SelectFuelData()

    End Sub

    Public Sub EditFuelData(ByVal KiloMeters As Double, ByVal FuelAmount As Double, ByVal PriceAmount As Double, ByVal PricePerLiter As Double, ByVal ID As Integer)

        ' Must run before the UPDATE, because RemoveFuelStats reads the entry's old values from
        ' the database.
        Call RemoveFuelStats(ID)

        Dim sqlConn As Data.SqlServerCe.SqlCeConnection
        Dim SQLCommand As Data.SqlServerCe.SqlCeCommand
        Dim SQLText As String
        Dim TimePrint As String
        ' The entry as the list holds it before this edit: its refuel time and the distance state
        ' it was added to.
        Dim Edited As FuelData = Array.Find(FuelList, Function(Entry) Entry.ID = ID)

        ' Edited comes from FuelList, so that list must hold ID; otherwise Array.Find returns a
        ' default entry.
        TimePrint = Edited.TimePrint

        sqlConn = New Data.SqlServerCe.SqlCeConnection("Data Source=" & DataPath)

        SQLText = "UPDATE FuelData SET " & _
                  "kilometers = @kilometers, " & _
                  "fuelamount = @fuelamount, " & _
                  "priceamount = @priceamount, " & _
                  "priceperliter = @priceperliter, " & _
                  "consumptionper100 = @consumptionper100, " & _
                  "timeprint = @timeprint " & _
                  "WHERE id = @id"

        sqlConn.Open()

        ' As in AddFuelData, the reading is scaled by TripFix. The trip is taken from the state
        ' before this entry, which leaves out the entry's own old distance and every later one.
        If Config(MyConfig.DistanceAddType) = "total" Then
            KiloMeters *= TripFix
            ' Example: an entry of 450 with DistanceState 12500 started at 12050, so a corrected
            ' reading of 12480 stores 430.
            KiloMeters -= Edited.DistanceState - Edited.KiloMeters
        End If

        SQLCommand = New Data.SqlServerCe.SqlCeCommand(SQLText, sqlConn)
        SQLCommand.Parameters.AddWithValue("@kilometers", KiloMeters)
        SQLCommand.Parameters.AddWithValue("@fuelamount", FuelAmount)
        SQLCommand.Parameters.AddWithValue("@priceamount", PriceAmount)
        SQLCommand.Parameters.AddWithValue("@priceperliter", PricePerLiter)
        SQLCommand.Parameters.AddWithValue("@consumptionper100", Math.Round(FuelAmount / KiloMeters * 100, 2))
        ' The entry keeps its refuel time, so it keeps its place in the list.
        SQLCommand.Parameters.AddWithValue("@timeprint", TimePrint)
        SQLCommand.Parameters.AddWithValue("@id", ID)
        SQLCommand.ExecuteNonQuery()

        sqlConn.Close()

        ' OverViewPage is left as it is, since the entry keeps its position.
        Call AddFuelStats(KiloMeters, FuelAmount, PriceAmount, PricePerLiter)
        Call SelectFuelData()

    End Sub

    ''' <summary>
    ''' Deletes entry ID, first removing its values from the totals, then steps the overview page
    ''' back if the deletion leaves that page empty.
    ''' </summary>
    Public Sub DeleteFuelData(ByVal ID As Integer)

        ' Runs before the DELETE, while the row can still be read.
        Call RemoveFuelStats(ID)

        Dim sqlConn As Data.SqlServerCe.SqlCeConnection
        Dim SQLCommand As Data.SqlServerCe.SqlCeCommand
        Dim SQLText As String

        sqlConn = New Data.SqlServerCe.SqlCeConnection("Data Source=" & DataPath)

        SQLText = "DELETE FROM FuelData WHERE id = @id"

        sqlConn.Open()

        SQLCommand = New Data.SqlServerCe.SqlCeCommand(SQLText, sqlConn)
        SQLCommand.Parameters.AddWithValue("@id", ID)
        SQLCommand.ExecuteNonQuery()

        sqlConn.Close()

        ' FuelList still has its old length here, so Length - 2 is the last index after the
        ' deletion, and dividing by OverViewItemCount gives that item's page. With 11 entries, 10
        ' per page and page 1 shown, Int(9 / 10) = 0 < 1, so the page becomes 0.
        If Int((FuelList.Length - 2) / OverViewItemCount) < OverViewPage Then
            OverViewPage = Math.Max(OverViewPage - 1, 0)
        End If

        Call SelectFuelData()

    End Sub

    ''' <summary>
    ''' Rebuilds FuelList from the database, newest first, with each entry's cumulative distance and
    ''' day gap to the previous refuel, sets the overview's ItemMax, then refreshes the statistics
    ''' and redraws.
    ''' </summary>
    Public Sub SelectFuelData()

        Dim sqlConn As Data.SqlServerCe.SqlCeConnection
        Dim mySqlReader As Data.SqlServerCe.SqlCeDataReader
        Dim SQLCommand As Data.SqlServerCe.SqlCeCommand
        Dim SQLText As String
        Dim SQLText2 As String
        Dim MyCount As Integer
        Dim MyCounts As Integer

        sqlConn = New Data.SqlServerCe.SqlCeConnection("Data Source=" & DataPath)

        SQLText = "SELECT * FROM FuelData ORDER BY timeprint DESC"
        SQLText2 = "SELECT COUNT(*) FROM FuelData"

        sqlConn.Open()

        SQLCommand = New Data.SqlServerCe.SqlCeCommand(SQLText2, sqlConn)
        ' Upper bound for the ReDim below; an empty table gives -1, which makes FuelList an empty
        ' array.
        MyCounts = SQLCommand.ExecuteScalar() - 1

        SQLCommand = New Data.SqlServerCe.SqlCeCommand(SQLText, sqlConn)
        mySqlReader = SQLCommand.ExecuteReader()

        MyCount = 0

        ' ReDim without Preserve clears every field, so DistanceState and TimeDiff start at 0.
        ReDim FuelList(MyCounts)

        Do While mySqlReader.Read()

            FuelList(MyCount).ID = mySqlReader("id")
            FuelList(MyCount).KiloMeters = mySqlReader("kilometers")
            FuelList(MyCount).FuelAmount = mySqlReader("fuelamount")
            FuelList(MyCount).PriceAmount = mySqlReader("priceamount")
            FuelList(MyCount).PricePerLiter = mySqlReader("priceperliter")
            FuelList(MyCount).ConsumptionPer100 = mySqlReader("consumptionper100")
            ' Distance per fuel unit, the inverse of the per-100 figure: 8 per 100 gives 12.5.
            FuelList(MyCount).MilesPerGallon = Math.Round(1 / (FuelList(MyCount).ConsumptionPer100 / 100), 3)
            FuelList(MyCount).TimePrint = mySqlReader("timeprint")

            MyCount += 1

        Loop

        mySqlReader.Close()

        ' Summed from the oldest entry (last index) upward, so each entry's DistanceState is the
        ' odometer after that refuel and the total ends at the value after the newest. Starting at
        ' 10000 with trips of 400 then 450 gives 10400 and 10850.
        Stats.All.DistanceState = CDbl(Config(MyConfig.DistanceStart))

        For i = MyCount - 1 To 0 Step -1
            Stats.All.DistanceState += FuelList(i).KiloMeters
            FuelList(i).DistanceState = Stats.All.DistanceState
        Next

        ' With GetOverViewFix 0 the maximum covers a full page plus the buffer; otherwise it
        ' counts the entries from the current page to the end, plus the buffer.
        If GetOverViewFix() = 0 Then
            ItemMax(MenuLoc.All) = OverViewItemCount + OverViewBufferCount - 1
        Else
            ItemMax(MenuLoc.All) = FuelList.Length - OverViewPage * OverViewItemCount + (OverViewBufferCount - 1) - 1
        End If

        ' Min starts at the largest Double so the first gap replaces it; with fewer than two
        ' entries the loop does not run and the check below resets Min to 0.
        Stats.MinMax.Min.TimeDiff = Double.MaxValue
        Stats.MinMax.Max.TimeDiff = 0

        For i = 0 To MyCount - 2

            With FuelList(i)
                ' Gap in days to the next older refuel at i + 1; 36 hours gives 1.5. The oldest
                ' entry has no older neighbour and keeps 0.
                .TimeDiff = Math.Round(Date.Parse(FuelList(i).TimePrint).Subtract(Date.Parse(FuelList(i + 1).TimePrint)).TotalHours / 24, 2)
                Stats.MinMax.Min.TimeDiff = Math.Min(Stats.MinMax.Min.TimeDiff, FuelList(i).TimeDiff)
                Stats.MinMax.Max.TimeDiff = Math.Max(Stats.MinMax.Max.TimeDiff, FuelList(i).TimeDiff)
            End With

        Next

        If Stats.MinMax.Min.TimeDiff = Double.MaxValue Then
            Stats.MinMax.Min.TimeDiff = 0
        End If

        sqlConn.Close()

        ' An ItemMax of 0 is taken to mean an empty list, and the totals are reset before
        ' SelectStatData reads them.
        If ItemMax(MenuLoc.All) = 0 Then
            Call ClearFuelStats()
        End If

        Call SelectStatData(MyCount)

        Call PreDraw()

    End Sub

    ''' <summary>
    ''' Reads the totals from Stats and derives averages, extremes and estimates of what is left
    ''' until the next refuel, using MyCount as the number of loaded entries.
    ''' </summary>
    Public Sub SelectStatData(ByVal MyCount As Integer)

        Dim LeftTimeDiff As Double
        Dim sqlConn As Data.SqlServerCe.SqlCeConnection
        Dim mySqlReader As Data.SqlServerCe.SqlCeDataReader
        Dim SQLCommand As Data.SqlServerCe.SqlCeCommand
        Dim SQLText As String
        Dim TimeStamp(2) As Date

        sqlConn = New Data.SqlServerCe.SqlCeConnection("Data Source=" & DataPath)

        SQLText = "SELECT * FROM Stats"

        sqlConn.Open()

        SQLCommand = New Data.SqlServerCe.SqlCeCommand(SQLText, sqlConn)
        mySqlReader = SQLCommand.ExecuteReader()

        Call mySqlReader.Read()

        ' The totals are rounded to whole numbers only after the averages below are taken from them.
        Stats.All.KiloMeters = CDbl(mySqlReader("kilometers"))
        Stats.All.FuelAmount = CDbl(mySqlReader("fuelamount"))
        Stats.All.PriceAmount = CDbl(mySqlReader("priceamount"))
        mySqlReader.Close()
        ' With no entries ExecuteScalar returns Nothing, the parse throws, and the time span falls
        ' back to 0.
        Try
            SQLCommand.CommandText = "SELECT timeprint FROM FuelData ORDER BY timeprint ASC"
            TimeStamp(0) = Date.Parse(SQLCommand.ExecuteScalar())
            SQLCommand.CommandText = "SELECT timeprint FROM FuelData ORDER BY timeprint DESC"
            TimeStamp(1) = Date.Parse(SQLCommand.ExecuteScalar())
            Stats.All.TimeLength = Math.Round(TimeStamp(1).Subtract(TimeStamp(0)).TotalHours / 24, 2)
        Catch ex As Exception
            Stats.All.TimeLength = 0
        End Try

        ' With MyCount 0 these divisions yield NaN, which ReplaceInfinity turns into 0.
        Stats.Average.KiloMeters = Math.Round(ReplaceInfinity(Stats.All.KiloMeters / MyCount), 2)
        Stats.Average.FuelAmount = Math.Round(ReplaceInfinity(Stats.All.FuelAmount / MyCount), 2)
        Stats.Average.PriceAmount = Math.Round(ReplaceInfinity(Stats.All.PriceAmount / MyCount), 2)
        ' n entries enclose n - 1 intervals, so 3 refuels over 20 days average 10 days; a single
        ' entry divides 0 by 0 and gets 0.
        Stats.Average.TimeDiff = Math.Round(ReplaceInfinity(Stats.All.TimeLength / (MyCount - 1)), 2)
        ' Price per unit and consumption come from the totals, so large fills weigh more than they
        ' would in a mean of the per-entry values.
        Stats.Average.PricePerLiter = Math.Round(ReplaceInfinity(Stats.All.PriceAmount / Stats.All.FuelAmount), 3)
        Stats.Average.ConsumptionPer100 = Math.Round(ReplaceInfinity(Stats.All.FuelAmount / Stats.All.KiloMeters) * 100, 2)
        Stats.All.TimeLength = Math.Round(Stats.All.TimeLength, 0)
        Stats.All.KiloMeters = Math.Round(Stats.All.KiloMeters, 0)
        Stats.All.FuelAmount = Math.Round(Stats.All.FuelAmount, 0)
        Stats.All.PriceAmount = Math.Round(Stats.All.PriceAmount, 0)

        ' The first value of each ascending query is the column minimum, and that of each
        ' descending query is the maximum.
        SQLCommand.CommandText = "SELECT kilometers FROM FuelData ORDER BY kilometers ASC"
        Stats.MinMax.Min.KiloMeters = SQLCommand.ExecuteScalar()
        Stats.MinMax.Min.KiloMeters = Math.Round(Stats.MinMax.Min.KiloMeters, 2)
        SQLCommand.CommandText = "SELECT kilometers FROM FuelData ORDER BY kilometers DESC"
        Stats.MinMax.Max.KiloMeters = SQLCommand.ExecuteScalar()
        Stats.MinMax.Max.KiloMeters = Math.Round(Stats.MinMax.Max.KiloMeters, 2)
        SQLCommand.CommandText = "SELECT fuelamount FROM FuelData ORDER BY fuelamount ASC"
        Stats.MinMax.Min.FuelAmount = SQLCommand.ExecuteScalar()
        Stats.MinMax.Min.FuelAmount = Math.Round(Stats.MinMax.Min.FuelAmount, 2)
        SQLCommand.CommandText = "SELECT fuelamount FROM FuelData ORDER BY fuelamount DESC"
        Stats.MinMax.Max.FuelAmount = SQLCommand.ExecuteScalar()
        Stats.MinMax.Max.FuelAmount = Math.Round(Stats.MinMax.Max.FuelAmount, 2)
        SQLCommand.CommandText = "SELECT priceamount FROM FuelData ORDER BY priceamount ASC"
        Stats.MinMax.Min.PriceAmount = SQLCommand.ExecuteScalar()
        Stats.MinMax.Min.PriceAmount = Math.Round(Stats.MinMax.Min.PriceAmount, 2)
        SQLCommand.CommandText = "SELECT priceamount FROM FuelData ORDER BY priceamount DESC"
        Stats.MinMax.Max.PriceAmount = SQLCommand.ExecuteScalar()
        Stats.MinMax.Max.PriceAmount = Math.Round(Stats.MinMax.Max.PriceAmount, 2)
        SQLCommand.CommandText = "SELECT priceperliter FROM FuelData ORDER BY priceperliter ASC"
        Stats.MinMax.Min.PricePerLiter = SQLCommand.ExecuteScalar()
        Stats.MinMax.Min.PricePerLiter = Math.Round(Stats.MinMax.Min.PricePerLiter, 3)
        SQLCommand.CommandText = "SELECT priceperliter FROM FuelData ORDER BY priceperliter DESC"
        Stats.MinMax.Max.PricePerLiter = SQLCommand.ExecuteScalar()
        Stats.MinMax.Max.PricePerLiter = Math.Round(Stats.MinMax.Max.PricePerLiter, 3)
        SQLCommand.CommandText = "SELECT consumptionper100 FROM FuelData ORDER BY consumptionper100 ASC"
        Stats.MinMax.Min.ConsumptionPer100 = SQLCommand.ExecuteScalar()
        Stats.MinMax.Min.ConsumptionPer100 = Math.Round(Stats.MinMax.Min.ConsumptionPer100, 2)
        SQLCommand.CommandText = "SELECT consumptionper100 FROM FuelData ORDER BY consumptionper100 DESC"
        Stats.MinMax.Max.ConsumptionPer100 = SQLCommand.ExecuteScalar()
        Stats.MinMax.Max.ConsumptionPer100 = Math.Round(Stats.MinMax.Max.ConsumptionPer100, 2)

        sqlConn.Close()

        ' Consumption and distance per unit are inverses, so the lowest distance per unit comes
        ' from the highest consumption and the highest from the lowest.
        Stats.Average.MilesPerGallon = Math.Round(ReplaceInfinity(1 / (Stats.Average.ConsumptionPer100 / 100)), 3)
        Stats.MinMax.Min.MilesPerGallon = Math.Round(ReplaceInfinity(1 / (Stats.MinMax.Max.ConsumptionPer100 / 100)), 3)
        Stats.MinMax.Max.MilesPerGallon = Math.Round(ReplaceInfinity(1 / (Stats.MinMax.Min.ConsumptionPer100 / 100)), 3)

        ' Days since the newest refuel. If no timestamp was read, TimeStamp(1) keeps the default
        ' Date. That equals the never-assigned TimeStamp(2), so the elapsed time is treated as 0.
        LeftTimeDiff = Now.Subtract(TimeStamp(1)).TotalHours / 24
        If TimeStamp(1) = TimeStamp(2) Then
            LeftTimeDiff = 0
        End If

        ' Remaining until the next refuel is the average trip minus the average daily rate times
        ' the days elapsed. At 450 km every 10 days with 4 days gone, that is 450 - 45 * 4 = 270
        ' km and 6 days left.
        Stats.Average.LeftKiloMeters = Math.Round(Stats.Average.KiloMeters - ReplaceInfinity(Stats.Average.KiloMeters / Stats.Average.TimeDiff * LeftTimeDiff), 2)
        Stats.Average.LeftFuelAmount = Math.Round(Stats.Average.FuelAmount - ReplaceInfinity(Stats.Average.FuelAmount / Stats.Average.TimeDiff * LeftTimeDiff), 2)
        Stats.Average.LeftTimeLength = Math.Round(Stats.Average.TimeDiff - LeftTimeDiff, 2)


        ' The low estimate pairs the smallest trip with the fastest rate (largest trip over
        ' shortest gap), and the high estimate below pairs the largest trip with the slowest rate.
        ' A zero gap makes the rate infinite or NaN, and ReplaceInfinity drops that term.
        Stats.MinMax.Min.LeftKiloMeters = Math.Round(Stats.MinMax.Min.KiloMeters - ReplaceInfinity(Stats.MinMax.Max.KiloMeters / Stats.MinMax.Min.TimeDiff * LeftTimeDiff), 2)
        Stats.MinMax.Min.LeftFuelAmount = Math.Round(Stats.MinMax.Min.FuelAmount - ReplaceInfinity(Stats.MinMax.Max.FuelAmount / Stats.MinMax.Min.TimeDiff * LeftTimeDiff), 2)
        Stats.MinMax.Min.LeftTimeLength = Math.Round(Stats.MinMax.Min.TimeDiff - LeftTimeDiff, 2)

        Stats.MinMax.Max.LeftKiloMeters = Math.Round(Stats.MinMax.Max.KiloMeters - ReplaceInfinity(Stats.MinMax.Min.KiloMeters / Stats.MinMax.Max.TimeDiff * LeftTimeDiff), 2)
        Stats.MinMax.Max.LeftFuelAmount = Math.Round(Stats.MinMax.Max.FuelAmount - ReplaceInfinity(Stats.MinMax.Min.FuelAmount / Stats.MinMax.Max.TimeDiff * LeftTimeDiff), 2)
        Stats.MinMax.Max.LeftTimeLength = Math.Round(Stats.MinMax.Max.TimeDiff - LeftTimeDiff, 2)

        ' AddStats receives the average distance and fuel rounded to whole numbers, plus the
        ' average price per unit.
        AddStats.KiloMeters = Math.Round(Stats.Average.KiloMeters, 0)
        AddStats.PricePerLiter = Stats.Average.PricePerLiter
        AddStats.FuelAmount = Math.Round(Stats.Average.FuelAmount, 0)

    End Sub

    ''' <summary>
    ''' Writes FuelList, newest first, to export.csv under AppPath as quoted fields separated by
    ''' semicolons, after a header row whose names LoadCSV looks up.
    ''' </summary>
    Public Sub ExportCSV()

        Dim CSVInput As String

        CSVInput = """id"";" & _
                   """kilometers"";" & _
                   """fulldistance"";" & _
                   """fuelamount"";" & _
                   """priceamount"";" & _
                   """priceperliter"";" & _
                   """consumptionper100"";" & _
                   """distanceperfuelunit"";" & _
                   """timeprint"";" & _
                   """timediff"""

        For MyCount As Integer = 0 To FuelList.Length - 1

            CSVInput &= vbNewLine

            ' Numbers are written in the current culture's format, so a decimal comma does not
            ' clash with the semicolon separator.
            CSVInput &= """" & FuelList(MyCount).ID & """;"
            CSVInput &= """" & FuelList(MyCount).KiloMeters & """;"
            ' The fulldistance column carries the cumulative DistanceState.
            CSVInput &= """" & FuelList(MyCount).DistanceState & """;"
            CSVInput &= """" & FuelList(MyCount).FuelAmount & """;"
            CSVInput &= """" & FuelList(MyCount).PriceAmount & """;"
            CSVInput &= """" & FuelList(MyCount).PricePerLiter & """;"
            CSVInput &= """" & FuelList(MyCount).ConsumptionPer100 & """;"
            ' The distanceperfuelunit column carries MilesPerGallon.
            CSVInput &= """" & FuelList(MyCount).MilesPerGallon & """;"
            CSVInput &= """" & FuelList(MyCount).TimePrint & """;"
            CSVInput &= """" & FuelList(MyCount).TimeDiff & """"

        Next MyCount

        Call SaveFile(AppPath & "\export.csv", CSVInput)

    End Sub

    ''' <summary>
    ''' Replaces FuelList with the rows of export.csv and redraws; the database and the stored
    ''' totals stay unchanged.
    ''' </summary>
    Public Sub LoadCSV()

        Dim sqlDataset As New DataSet
        Dim TempFuelList() As FuelData
        ' Columns are later looked up by the header names ExportCSV writes, with ';' as the
        ' separator.
        Dim fdaAdapter As New TextDataAdapter(AppPath & "\export.csv", True, ";"c)
        fdaAdapter.Fill(sqlDataset)
        Dim sqlDataTable As DataTable = sqlDataset.Tables(0)
        ReDim TempFuelList(sqlDataTable.Rows.Count - 1)
        Dim MyCount As Integer
        Dim sqlDataRow As DataRow

        MyCount = 0

        For Each sqlDataRow In sqlDataTable.Rows

            ' The fulldistance column is not read, so each loaded entry's DistanceState stays 0.
            TempFuelList(MyCount).ID = sqlDataRow(sqlDataTable.Columns("id"))
            TempFuelList(MyCount).KiloMeters = sqlDataRow(sqlDataTable.Columns("kilometers"))
            TempFuelList(MyCount).FuelAmount = sqlDataRow(sqlDataTable.Columns("fuelamount"))
            TempFuelList(MyCount).PriceAmount = sqlDataRow(sqlDataTable.Columns("priceamount"))
            TempFuelList(MyCount).PricePerLiter = sqlDataRow(sqlDataTable.Columns("priceperliter"))
            TempFuelList(MyCount).ConsumptionPer100 = sqlDataRow(sqlDataTable.Columns("consumptionper100"))
            TempFuelList(MyCount).MilesPerGallon = sqlDataRow(sqlDataTable.Columns("distanceperfuelunit"))
            TempFuelList(MyCount).TimePrint = sqlDataRow(sqlDataTable.Columns("timeprint"))
            TempFuelList(MyCount).TimeDiff = sqlDataRow(sqlDataTable.Columns("timediff"))

            MyCount += 1

        Next

        ' FuelList is replaced only after every row has converted, so a failed conversion leaves
        ' the old list in place.
        FuelList = TempFuelList

        Call PreDrawAll()

    End Sub

End Module
