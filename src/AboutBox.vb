''' <summary>
''' Puts Main.slicerversion after "Version " in the version label when the box loads, and closes the
''' box when OK is clicked.
''' </summary>
Public Class AboutBox

    Private Sub AboutBox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        LabelVersion.Text = "Version " + Main.slicerversion
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub
End Class
