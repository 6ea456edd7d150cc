''' <summary>
''' Result window: the PubMed counts, one a line. Mainform keeps one for its whole life, so closing it only hides it.
''' </summary>
Public Class resultform

    Private Sub resultform_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub

End Class
