Namespace My

    'The Sub Main that MyType WindowsForms generates runs this application, which opens Form1 and
    'ends when Form1 closes.
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.WifiSpot.Form1
        End Sub
    End Class
End Namespace
