''' <summary>
''' The About dialog: product name and the program's version string.
''' </summary>
Public Class AboutBox1

    Private Sub AboutBox1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblVersion.Text = "Version " & gcVERSION_STRING
    End Sub

End Class
