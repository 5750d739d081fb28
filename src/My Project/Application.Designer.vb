Namespace My

    ' The program starts through My.Application (MyType WindowsForms), which opens Form1 as its
    ' main form.
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Autovypnutí.Form1
        End Sub

    End Class

End Namespace
