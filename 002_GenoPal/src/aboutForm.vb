''' <summary>
''' Hands a mail address or web address to the operating system's default handler through
''' Process.Start, and closes the dialog when the form itself or either label is clicked.
''' </summary>
Public Class aboutForm
    Private Sub cmdFeedback_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFeedback.Click
        Diagnostics.Process.Start("mailto: info@palettemaker.example")
    End Sub

    Private Sub lbWebsite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbWebsite.Click
        System.Diagnostics.Process.Start("http://www.palettemaker.example/color")
    End Sub

    ''' <summary>
    ''' Label1, Label2 and the form body share this close behaviour.
    ''' </summary>
    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
        Me.Close()
    End Sub

    Private Sub aboutForm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        Me.Close()
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        Me.Close()
    End Sub
End Class
