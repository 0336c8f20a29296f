Imports Xunit

Public Class Form19Tests

    <Fact>
    Public Sub DialogReadsBackNextCancelAndCancelClosesIt()
        Dim dialog As New Global.EvteRen.Form19()
        dialog.Show()
        Assert.True(dialog.Visible)
        Assert.Equal(" DBIvision Version 1.9.0 Installer", dialog.Text)
        ' Enter presses the button that reads Next; the one left of it reads Back.
        Assert.Equal("Next", CType(dialog.AcceptButton, System.Windows.Forms.Button).Text)
        Assert.Equal("Back", dialog.cbtnBack.Text)

        dialog.cbtnCancel.PerformClick()

        Assert.True(dialog.IsDisposed)
    End Sub

End Class
