Imports Microsoft.Win32

''' <summary>
''' Code-behind half of the partial Form19 class; it handles only the Cancel click and an empty
''' Closing event.
''' </summary>
Public Class Form19

    '****************************
    Private Sub cbtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbtnCancel.Click
        ' Escape also lands here, since cbtnCancel is the form's CancelButton; the empty Closing
        ' handler leaves e.Cancel unset.
        Me.Close()
    End Sub

    '****************************
    Private Sub Form19_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

    End Sub


End Class
