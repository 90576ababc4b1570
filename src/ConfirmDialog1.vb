''' <summary>
''' Asks the user to confirm: OK returns DialogResult.OK, Cancel returns DialogResult.Cancel.
''' </summary>
Public Class ConfirmDialog1

End Class
