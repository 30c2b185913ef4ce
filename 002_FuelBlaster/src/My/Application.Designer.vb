Namespace My

    'The start of the program: the application framework runs frmFuel as the main form.
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.FuelBlaster.frmFuel
        End Sub

    End Class

End Namespace
