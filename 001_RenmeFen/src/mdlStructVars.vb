''' <summary>
''' Shared state for all screens. The arrays with upper bound 11 hold one slot per MyConfig value 0
''' to 11. The arrays with upper bound 6 hold one slot per menu icon.
''' </summary>
Module mdlStructVars
    ''' <summary>
    ''' Picks the column in two-column tables such as VisibleCountArray: index 0 holds the stored
    ''' value and index 1 the text shown for it.
    ''' </summary>
    Public Enum ConfigType As Byte
        Value = 0   'Indexes for mdlstructvars.configtype
        Text = 1
    End Enum
    ''' <summary>
    ''' Each value indexes Config, ConfigCustom, ConfigShow, ConfigSelected, ConfigName and
    ''' ConfigMax, which all end at 11. A new entry needs those bounds and the 0 To 11 loop in
    ''' StartUp raised as well.
    ''' </summary>
    Public Enum MyConfig      'Indexes for mdlConfig
        DistanceAddType = 0
        DistanceStart = 1
        CurrencyUnit = 2
        MetricsUnit = 3
        FuelAmountUnit = 4
        LastGraphType = 5
        ForegroundColor = 6
        BackgroundColor = 7
        FontSize = 8
        ScreenMultiplicator = 9
        IconSet = 10
        TapTime = 11
        ''' <summary>
        ''' One past the last index. StartUp sets ItemMax(4) to EndConfig + 1, which is 13.
        ''' </summary>
        EndConfig = 12
    End Enum
    Public Enum ScreenSizeMulti As Byte
        QVGA = 1
        VGA = 2
    End Enum

    'Declared in mdlConfig
    Public Config(11) As String             'Current Config
    Public ConfigCustom(11) As String       'Current Custom Config, If Custom
    ''' <summary>
    ''' Entry indexes run 0 to 8, so no ConfigMax value may exceed 8.
    ''' </summary>
    Public ConfigShow(11, 8, 1) As String   'ConfigData( ConfigType, Entry#, DataType Name=0, Show=1)
    ''' <summary>
    ''' StartUp measures only the Show column, where the last index is 1.
    ''' </summary>
    Public ConfigShowSize(11, 8, 1) As SizeF 'ConfigShowSize( ConfigType, Entry#, DataType Name=0, Show=1 )
    Public ConfigSelected(11) As Short      'What Entry is currently selected
    Public ConfigName(11) As String         'What Config Name is saved
    Public ConfigNameSize(11) As SizeF      'Size of the ConfigName
    ''' <summary>
    ''' This is the highest valid entry index, not a count, because StartUp measures entries 0 To
    ''' ConfigMax inclusive.
    ''' </summary>
    Public ConfigMax(11) As Byte            'Max Different entrys ConfigEntry( ConfigType )

    Public MaxGraphItems As Integer = 0
    'Declared in mdlGraphics
    Public VisibleGraphArray() As String            'Visible ConfigEntry for Graph mdlConfig.ConfigType.Text
    ''' <summary>
    ''' StartUp builds five rows. Column 0 is the value and column 1 the label, so value "0" is
    ''' shown as "All".
    ''' </summary>
    Public VisibleCountArray(,) As String           'Visible ConfigEndtry Count for all mdlStructVars.ConfigType.Text
    Public VisibleGraphSize() As SizeF              'Size of VisibleConfigArray for mdlConfig.ConfigType.Text
    ''' <summary>
    ''' Measured from the label column only.
    ''' </summary>
    Public VisibleCountSize() As SizeF              'Size of VisibleCountArray for mdlstructvars.ConfigType.Text
    'Declared in mdlStartUp
    Public AppPath As String                        'Holds actually Filepath of this Application
    Public DataPath As String                       'Holds actually Filepath of the Data
    ''' <summary>
    ''' Indexes follow MenuLoc: StartUp sets index 3 for Add and index 4 for Config, and resets
    ''' indexes 0 to 5 to zero.
    ''' </summary>
    Public ItemMax(6) As Integer                    'Holds actually Item Limit

    ''' <summary>
    ''' Declared without bounds, so it stays Nothing until assigned.
    ''' </summary>
    Public FuelList() As FuelData
    ''' <summary>
    ''' This is a value type, so assigning an element copies it and edits to the copy do not reach
    ''' FuelList.
    ''' </summary>
    Public Structure FuelData
        Dim ID As Integer                   'Unique ID to delete
        Dim DistanceState As Double
        Dim KiloMeters As Double            'Whole Distance
        Dim FuelAmount As Double            'Whole Ammount of Fuel Refueld
        Dim PriceAmount As Double           'Whole Price Paid
        Dim PricePerLiter As Double         'Price paid per Fuel Unit
        Dim ConsumptionPer100 As Double     'Average fuel every 100 Distance Items
        Dim MilesPerGallon As Double        'Miles per Gallon
        Dim TimePrint As String             'Time for Print Screen like Statistics
        Dim TimeDiff As Double              'Time Distance between 2 fillings 
    End Structure

    ''' <summary>
    ''' Structure fields must be set through Stats itself, because a local copy of the structure is
    ''' detached from it.
    ''' </summary>
    Public Stats As FuelStats

    Public Structure FuelStats
        Dim All As AllStats             'Whole List of all data
        Dim Average As AverageStats     'Average from all in List
        Dim MinMax As MinMax            'Min/Max Stats to Calculate the Graph-Level
    End Structure

    Public Structure AllStats
        Dim DistanceState As Double     'Sum of DistanceState-Diffs, needed for calculation
        Dim KiloMeters As Double        'At which Location it's changed/refilling
        Dim FuelAmount As Double        'Ever Fuel Diffs
        Dim PriceAmount As Double       'All Paid
        Dim TimeLength As Double        'Time youled because of refueling
    End Structure

    Public Structure AverageStats
        Dim KiloMeters As Double        'Average
        Dim FuelAmount As Double        'Average
        Dim PriceAmount As Double       'Average
        Dim PricePerLiter As Double     'Average
        Dim ConsumptionPer100 As Double 'Average
        Dim MilesPerGallon As Double    'Average
        Dim TimeDiff As Double          'Average
        Dim LeftKiloMeters As Double    'Average for the remaining Km in the tank, can be negative
        Dim LeftFuelAmount As Double    'Average for the remaining Fuel units in the tank
        Dim LeftTimeLength As Double    'Average for the remaining Days until a new refuel is needed
    End Structure

    Public Structure MinMax
        Dim Min As AverageStats
        Dim Max As AverageStats
    End Structure

    Public AddColumnWidth As Integer                        'Width of each of the eight columns of the Add screen

    Public Structure MyAddStats                             'Used to connect the different add windows
        Dim KiloMeters As Double
        Dim FuelAmount As Double
        Dim PricePerLiter As Double
    End Structure

    Public AddStats As MyAddStats
    ''' <summary>
    ''' Three rows by seven digit positions, with column indexes 0 to 6.
    ''' </summary>
    Public AddNumbers(2, 6) As Byte                         'Digit selection for adding
    Public Stepping As Double               'Used in mdlAddDraw, Selection of a number for edition
    Public TripFix As Integer = 1           'Halting in mdlAddDraw
    ''' <summary>
    ''' -1 matches no list index, so the first tap can never count as the second half of a double
    ''' tap.
    ''' </summary>
    Public LastClickedItem As Integer = -1  'Only for use of double click detection
    Public LastClickedTime As Long          'Only for use of double click detection
    Public OverViewItemCount As Byte = 5    'In the Last/List page, default = 5, less = Bigger letters
    Public OverViewBufferCount As Byte = 2  'Used for better dragging experience
    ''' <summary>
    ''' This is a Byte, so paging back from 0 must be guarded; Byte arithmetic below zero raises
    ''' OverflowException.
    ''' </summary>
    Public OverViewPage As Byte = 0         'Index "Page" of OverViewList mdlGraphics.DrawOverView
    'Layout of FuelID edit
    Public NumberSpan(,) As Byte = {{0, 5}, {1, 5}, {2, 6}}                                 'Indexes of where to edit, see mdlGraphics.DrawStatistics between ... and ....
    ''' <summary>
    ''' One size per digit 0 to 9, measured with the form font in StartUp. The sizes go stale if the
    ''' font changes afterwards.
    ''' </summary>
    Public NumberSize(9) As SizeF                                                           'Stores the max Sizes od the Number Strings "0123456789" in mdlModDraw.DrawSetUp
    ''' <summary>
    ''' StartUp measures this as two lines of "0000", so it fits a field of four digits on two
    ''' lines.
    ''' </summary>
    Public NumberFieldSize As SizeF                                                         'Stores the Size of mdlGraphics.NumberString
    ''' <summary>
    ''' This must stay declared above AboutTextComplete. Module fields initialize in declaration
    ''' order, so a Version declared later would still be Nothing when the about text is built, and
    ''' the text would show no version.
    ''' </summary>
    Public Version As String = "0.9.1.2"                                                    'Version number
    ''' <summary>
    ''' One flag per label in VisibleGraphArray. StartUp sets all five to True.
    ''' </summary>
    Public ShowGraph(4) As Boolean                                                          'Stores bool if Average in Graph, so it can be toggeled
    ''' <summary>
    ''' StartUp sets this only after every size has been measured, just before the first data load.
    ''' </summary>
    Public isStartUp As Boolean = False                                                     'Used for not to load graphics accidently before WOX is initialized
    'Menu
    Public MenuItemCount As Byte = 7                                                        'Items in the menu displayed
    ''' <summary>
    ''' The numeric order matters, because IconText, ObjectHeight and ItemMax use the same index
    ''' order, from 0 Statistics to 5 Help/About.
    ''' </summary>
    Public Enum MenuLoc As Byte                                                             'Where you can be in the progam
        Stats                                                                               '    -Statistics Screen
        Graph                                                                               '    -Graph Screen
        All                                                                                 '    -List Screen
        Add                                                                                 '    -Add Screen
        Config                                                                              '    -Configuration Screen
        About                                                                               '    -About Screen
        ''' <summary>
        ''' Its value is 6, the number of real screens. IconText(6) is the Exit icon, not a screen.
        ''' </summary>
        EndMenu                                                                             'Used for end of the loop
    End Enum
    Public CurrentLocation As MenuLoc = MenuLoc.Stats                                       'Current Screen
    Public LastLocation As MenuLoc = MenuLoc.Stats                                          'Last Screen used for back arrow in Add, Config, About
    ''' <summary>
    ''' StartUp derives this as the height of four line breaks divided by four.
    ''' </summary>
    Public FontLineHeight As Single                                                         '~Height per Line for both mdlGraphics.StatText and/or Lists
    Public StatTextSize As SizeF                                                            'Stores the Size for Statistics Screen (mdlGraphics.StatText)
    Public StatText As String                                                               'Used for the Text in the Statistics Screen
    Public IconText(6) As String                                                            'The String for the Menu Icons displayed
    Public IconTextSize(6) As SizeF                                                         'Stores the Sizes of the Menu Icons Strings
    Public MenuSelectNoMove As Boolean = False                                              'Used for the Menu Style and When Items are deleted in list
    'ABOOUUUT
    Public AboutTextComplete As String = "BelbeNo's$" & vbCrLf & _
                                         "Fuel Blaster v" & Version & "$" & vbCrLf & _
                                         "~~~~" & vbCrLf & _
                                         "C:\>&he~l~p~~~" & vbCrLf & _
                                         "$" & vbCrLf & _
                                         "~Fuel Blaster Help..." & vbCrLf & _
                                         "~-With ""Double Taps"" you" & vbCrLf & _
                                         "~ $can click on special objects" & vbCrLf & _
                                         "~  $+Statistics: Refresh" & vbCrLf & _
                                         "~  $+List: Delete Entry" & vbCrLf & _
                                         "~  $+Config: Edit Custom Entry" & vbCrLf & _
                                         "~  $+Config: Save" & vbCrLf & _
                                         "~  $+Config: Import/Export" & vbCrLf & _
                                         "~  $+Add: Save" & vbCrLf & _
                                         "~  $+Help/About: Pause" & vbCrLf & _
                                         "$~~~~" & vbCrLf & _
                                         "------------------------------------------------------------$" & vbCrLf & _
                                         "$" & vbCrLf & _
                                         "C:\>&d~ir~~~" & vbCrLf & _
                                         "Directory of C:\.$" & vbCrLf & _
                                         "~.      <DIR>     &14-04-1991$" & vbCrLf & _
                                         "~..     <DIR>     &27-07-1990$" & vbCrLf & _
                                         "~Doom   <DIR>     &10-12-1993$" & vbCrLf & _
                                         "~Duke3D <DIR>     &29-01-1997$" & vbCrLf & _
                                         " " & vbCrLf & _
                                         "~0 File(s) 0 Bytes.$~" & vbCrLf & _
                                         "~2 Dir(s)  200,900 Bytes free.$" & vbCrLf & _
                                         "$" & vbCrLf & _
                                         "C:\>&~~a:~~" & vbCrLf & _
                                         "$" & vbCrLf & _
                                         "A:\>&~~spe~cia~l-than~~ks~~~~" & vbCrLf & _
                                         "~Special Thanks to:" & vbCrLf & _
                                         "~T. Sample: Icon-Pack" & vbCrLf & _
                                         "" & vbCrLf & _
                                         "$" & vbCrLf & _
                                         "A:\>&~~loa~d-k~aiser~-d~rivers~~~~~" & vbCrLf & _
                                         "~NO &~DRIVERS &~THERE&..." & vbCrLf & _
                                         "~Error /()§%[8)=?&~§/%§=§%?`?*'ÄÖÜ:_%?&~`?*²³]}³³[_" & vbCrLf & _
                                         " " & vbCrLf & _
                                         "~Hello World!$~~~" & vbCrLf & _
                                         "$" & vbCrLf & _
                                         "~PLEASE DONATE$" & vbCrLf & _
                                         "~If you like this Software!$" & vbCrLf & _
                                         "~PAYPAL: $donate@mail.example~~" & vbCrLf & _
                                         "~Subject: $~" & vbCrLf & _
                                         "~Fuel Blaster Donation~~~~~~~" & vbCrLf & _
                                         "$" & vbCrLf & _
                                         "A:\>&~~c:" & vbCrLf & _
                                         " " & vbCrLf & _
                                         "C:\>&~~cd Do~om" & vbCrLf & _
                                         "$" & vbCrLf & _
                                         "C:\Doom>&~~d~oom" & vbCrLf & _
                                         "~$~" & vbCrLf & _
                                         "~Loading&~.~.~.~~.~~.~~~.~~~.~~~~.~~~~~.~~~~~.~~~~~~.~~~~~~~.~~~~~~~.~~~~~" & vbCrLf & _
                                         "~Error&~~ Drivers missing!&~" & vbCrLf & _
                                         "~ Closing&~.~.~.~~" & vbCrLf & _
                                         "$" & vbCrLf & _
                                         "C:\Doom>&~~a:~~" & vbCrLf & _
                                         "$" & vbCrLf & _
                                         "A:\>&~~donate~~~~~" & vbCrLf & _
                                         "$" & vbCrLf & _
                                         "~PLEASE DONATE$" & vbCrLf & _
                                         "~If you like this Software!$" & vbCrLf & _
                                         "~PAYPAL: $donate@mail.example~~" & vbCrLf & _
                                         "~Subject: $~" & vbCrLf & _
                                         "~Fuel Blaster Donation~~~~~~~" & vbCrLf & _
                                         "$" & vbCrLf & _
                                         "~Thank you for Watching!~~" & vbCrLf & _
                                         "$" & vbCrLf & _
                                         "$" & vbCrLf & _
                                         "                 i.$" & vbCrLf & _
                                         "                .7.$" & vbCrLf & _
                                         "               .. :v$" & vbCrLf & _
                                         "              c:  .X$" & vbCrLf & _
                                         "               i.::$" & vbCrLf & _
                                         "                 :$" & vbCrLf & _
                                         "               ..i..$" & vbCrLf & _
                                         "              #MMMMM$" & vbCrLf & _
                                         "              6M  AM$" & vbCrLf & _
                                         "              OM  tMMMM;$" & vbCrLf & _
                                         "           .X#MM  ;MMMMMMv$" & vbCrLf & _
                                         "       cEMMMMMMMU7@MMMMMMM@$" & vbCrLf & _
                                         "     MM@@#$BWB#@@#$WQWB#@MM.$" & vbCrLf & _
                                         "     MM                  ;M.$" & vbCrLf & _
                                         "     WMO€@@@@@@@@@@@@@@#OMM$" & vbCrLf & _
                                         "     QM  Another Cake by tM$" & vbCrLf & _
                                         "     MM       BelbeNo    oMM$" & vbCrLf & _
                                         "     6MMMMMMMMMMMMMMMMMMMMM$" & vbCrLf & _
                                         "     @M ................ WM$" & vbCrLf & _
                                         "     .A8OQWWWWWWWWWWWWWOAz2$" & vbCrLf & _
                                         "~.~.~.~~.~~.~~~.~~~.~~~~.~~~~~.~~~~~~.~~~~~~~."
    ''' <summary>
    ''' This must follow AboutTextComplete for the same initialization-order reason. Strings are
    ''' immutable, so replacing AboutText later leaves AboutTextComplete unchanged.
    ''' </summary>
    Public AboutText As String = AboutTextComplete
End Module
