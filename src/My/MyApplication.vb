Namespace My
    
    Partial Friend Class MyApplication

        ''' <summary>
        ''' Form1 is shown modally only when a command-line argument exists, and "SS" turns on
        ''' support-script mode.
        ''' </summary>
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup

            If e.CommandLine.Count > 0 AndAlso Not e.CommandLine(0) Is Nothing Then
                Dim form As New Global.SimpleEncrypt.Form1
                Select Case e.CommandLine(0)
                    Case "SS"
                        form.SupportScript = True
                End Select
                form.ShowDialog()
            End If

            ' Cancelling startup means no main form runs, so the application ends once the dialog
            ' closes, or immediately when no arguments are given.
            e.Cancel = True
          
        End Sub
    End Class
End Namespace
