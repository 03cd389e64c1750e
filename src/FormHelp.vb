''' <summary>
''' Help dialog whose only handler closes it when its close button is clicked.
''' </summary>
Public Class FormHelp

    Private Sub But_Close_Click(sender As Object, e As EventArgs) Handles But_Close.Click
        Me.Close()
    End Sub

End Class
