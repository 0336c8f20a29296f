Namespace My

    ''' <summary>
    ''' The start of the installer dialog program: Form19 is its main form.
    ''' </summary>
    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.EvteRen.Form19
        End Sub

    End Class

End Namespace
