Imports System.IO
Imports System.Reflection
Imports System.Drawing.Drawing2D

Module mdlStartUp

    Public Sub StartUp()

        'Programmverzeichnis ermitteln und Formgrösse für gepacktes Programm
        AppPath = Path.GetDirectoryName(Assembly.GetExecutingAssembly.GetName.CodeBase)
        ' Removes "file:" and, on Windows, the "\" after it; Mono gives "file:/dir" and keeps "/dir".
        If AppPath.StartsWith("file:") Then
            AppPath = AppPath.Substring(5).TrimStart("\"c)
            frmFuel.Font = New Font(frmFuel.Font.Name, frmFuel.Font.Size + 8, frmFuel.Font.Style)
            frmFuel.tabControl.Font = frmFuel.Font
            frmFuel.Height = 800
            frmFuel.Width = 640
            NeedRedraw = True
        End If
        ' This is always applied, so the enlarged font ends 7 points above the designer size.
        frmFuel.Font = New Font(frmFuel.Font.Name, frmFuel.Font.Size - 1, frmFuel.Font.Style)
        'datenbank kopieren
        If File.Exists(AppPath & "\FuelData.sdf") = False Then
            File.Copy(AppPath & "\FuelData.sdf.clean", AppPath & "\FuelData.sdf", False)
        End If
        DataPath = AppPath & "\FuelData.sdf"

        ItemCount = 0

        'BackBuffer
        CreateBackBuffer()

        'Höhe jeder einzelnen Eintragszeile
        ObjectHeight = 1.1 * BackBuffer.MeasureString(vbNewLine & vbNewLine & vbNewLine & vbNewLine & vbNewLine & vbNewLine, frmFuel.Font).Height
        ConstTempString = "Distance: " & vbNewLine & _
                          "Fuel: " & vbNewLine & _
                          "Price: " & vbNewLine & _
                          "Price p.l: " & vbNewLine & _
                          "l.p.100: " & vbNewLine & _
                          "DateTime: "
        ConstTempSize = BackBuffer.MeasureString(ConstTempString, frmFuel.Font)

        'Undefinierte Label einübersetzen
        frmFuel.lblVersion.Text = "BelbeNo's Fuel Blaster v" & Version

        'About befüllen
        frmFuel.pnlAbout.Height = CInt(BackBuffer.MeasureString(frmFuel.txtAbout.Text & vbNewLine & vbNewLine, frmFuel.txtAbout.Font).Height + BackBuffer.MeasureString(frmFuel.lblVersion.Text, frmFuel.lblVersion.Font).Height)

        'Graphen anzeigen befüllen
        Dim i As Integer = 0
        Do
            ShowGraph(i) = True
            i += 1
        Loop While i <= 4

        'Einstellungen laden
        LoadConfig()
        frmFuel.txtCurrency.Text = Currency
        frmFuel.txtMetrics.Text = Metrics
        ' Selects step 1, whose button is then disabled.
        frmFuel.ChangeStepping(1)

        'Startup erledigt!
        isStartUp = True

        'Datenbank laden
        SelectFuelData()

        'Timer starten
        frmFuel.tmrDraw.Enabled = True

    End Sub

End Module
