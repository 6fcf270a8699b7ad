Namespace Alquerque
''' <summary>
''' Help > About Professor Irving Finkel: the About dialog with its own title and text.
''' </summary>
Public Class Finkel
    Inherits frmAbout

    Public Sub New()
        Me.Text = "About Professor Irving Finkel"
        Me.lbl_text.Text = "Professor Irving Finkel" & vbCrLf & vbCrLf & "Curator at the British Museum and scholar of the board games of the ancient world."
    End Sub

End Class
End Namespace
