Option Strict On
Option Explicit On


Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = New Global.fendaRex._0.Form1()
        End Sub

    End Class

End Namespace
