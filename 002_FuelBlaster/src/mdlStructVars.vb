''' <summary>
''' Declares the shared data shapes and global state. FuelData is one refuel row as loaded from the
''' database. FuelStats nests the totals in AllStats with an average record and a min/max pair, all
''' of type AverageStats, and MyAddStats holds rounded averages. The module fields FuelList, Stats,
''' AddStats and ItemCount are filled by the database module and read by the form when it redraws.
''' </summary>
Module mdlStructVars

    'Struct
    Public Structure MyAddStats
        Dim KiloMeters As Double
        Dim FuelAmount As Double
        Dim PricePerLiter As Double
    End Structure

    Public Structure FuelStats
        Dim All As AllStats
        Dim Average As AverageStats
        Dim MinMax As MinMax
    End Structure

    Public Structure AllStats
        Dim KiloMeters As Double
        Dim FuelAmount As Double
        Dim PriceAmount As Double
        Dim TimeLength As Double
    End Structure

    Public Structure MinMax
        Dim Min As AverageStats
        Dim Max As AverageStats
    End Structure

    Public Structure AverageStats
        Dim KiloMeters As Double
        Dim FuelAmount As Double
        Dim PriceAmount As Double
        Dim PricePerLiter As Double
        Dim ConsumptionPer100 As Double
        Dim TimeLength As Double
    End Structure

    Public Structure FuelData
        Dim ID As Integer
        Dim KiloMeters As Double
        Dim FuelAmount As Double
        Dim PriceAmount As Double
        Dim PricePerLiter As Double
        Dim ConsumptionPer100 As Double
        Dim TimePrint As String
    End Structure

    'Strings
    Public AppPath As String
    Public DataPath As String

    'Array
    Public FuelList(8192) As FuelData
    Public Stats As FuelStats
    Public AddStats As MyAddStats

    'Stats
    Public ItemCount As Integer
    ''' <summary>
    ''' Five flags, indexes 0 to 4, one per graph series toggled by the checkboxes.
    ''' </summary>
    Public ShowGraph(4) As Boolean

    'Letztes Item
    Public LastClickedItem As Byte = &HFF

    'Startup
    Public isStartUp As Boolean = False

    'Einstellungen
    Public Stepping As Double
    Public Currency As String
    Public Metrics As String

    'Version
    Public Version As String = "0.8"

End Module
