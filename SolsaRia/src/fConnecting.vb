''' <summary>
''' Form whose Cancel button simply closes it.
''' </summary>
Public Class fConnecting

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
