Namespace Alquerque
Public Class Finkel

    Private Sub btn_ok_Click(sender As Object, e As EventArgs) Handles btn_ok.Click
        Me.Close()
    End Sub

End Class
End Namespace
