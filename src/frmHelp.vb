''' <summary>
''' A help window whose Ok menu item closes it.
''' </summary>
Public Class frmHelp

    Private Sub mnuOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOk.Click
        Me.Close()
    End Sub
End Class
