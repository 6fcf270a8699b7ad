Namespace My
    Partial Friend Class MyApplication
        ''' <summary>
        ''' The modules work on the default instance of MainFrm, so that instance is the one shown.
        ''' </summary>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = My.Forms.MainFrm
        End Sub
    End Class
End Namespace
