Imports Xunit

Public Class Form19Tests

    <Fact>
    Public Sub CancelClosesTheOpenDialog()
        Dim dialog As New Global.EvteRen.Form19()
        dialog.Show()
        Assert.True(dialog.Visible)
        Assert.Equal(" DBIvision Version 1.9.0 Installer", dialog.Text)

        dialog.cbtnCancel.PerformClick()

        Assert.True(dialog.IsDisposed)
    End Sub

End Class
