Namespace My

    'Arranque de la aplicación: Form1 es el formulario principal.
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.PalLectorBarrayQR.Form1
        End Sub
    End Class
End Namespace
