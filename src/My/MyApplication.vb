' Starts the application with CFDi_Principal as its main form.
Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.JaldaRel.CFDi_Principal
        End Sub
    End Class
End Namespace
