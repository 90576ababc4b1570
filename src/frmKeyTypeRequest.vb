''' <summary>
''' Asks the user to choose a local key, a network key server or demo mode, and reports the choice
''' only through DialogResult: Yes, No or Cancel respectively. On load the server address and port
''' boxes are filled from Netkey.ini in the application folder. Choosing the network option writes
''' the edited values back to that file before closing.
''' </summary>
Public Class frmKeyTypeRequest

    Private Sub frmKeyTypeRequest_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim sKeyFileName As String = My.Application.Info.DirectoryPath & "\" & "Netkey.ini"
        Dim objNetKeyINI As Object = New AMS.Profile.Ini(sKeyFileName)

        tbIPadr.Text = objNetKeyINI.GetValue("Network", "ServerAddress", "127.0.0.1")
        tbIPport.Text = objNetKeyINI.GetValue("Network", "ServerPort", 1245)
    End Sub

    Private Sub btnSelect_LclKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect_LclKey.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.Close()
    End Sub

    Private Sub btnSelect_NetKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect_NetKey.Click
        Dim sKeyFileName As String = My.Application.Info.DirectoryPath & "\" & "Netkey.ini"
        ' The same path as on load, so the values saved here are read back the next time the form
        ' opens.
        Dim objNetKeyINI As Object = New AMS.Profile.Ini(sKeyFileName)

        ' Write Net Key Server IP Address to Ini
        objNetKeyINI.SetValue("Network", "ServerAddress", tbIPadr.Text)
        'Write Net Key Server IP Port to Ini
        objNetKeyINI.SetValue("Network", "ServerPort", tbIPport.Text)

        ' The INI is written before the form closes, so the new server settings are already on
        ' disk when No is returned.
        Me.DialogResult = System.Windows.Forms.DialogResult.No
        Me.Close()
    End Sub

    Private Sub btnSelect_DemoMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect_DemoMode.Click
        ' Cancel stands for demo mode here, not for abandoning the choice.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
