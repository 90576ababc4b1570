<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKeyTypeRequest
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnSelect_LclKey = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblNetLicInfDivLine = New System.Windows.Forms.Label
        Me.lblIPport = New System.Windows.Forms.Label
        Me.tbIPport = New System.Windows.Forms.TextBox
        Me.lblIPadr = New System.Windows.Forms.Label
        Me.tbIPadr = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnSelect_NetKey = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnSelect_DemoMode = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.btnSelect_LclKey)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(436, 70)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Use Local Key"
        '
        'Label5
        '
        Me.Label5.Image = My.Resources.Resources.LclKeyIcon
        Me.Label5.Location = New System.Drawing.Point(12, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 48)
        Me.Label5.TabIndex = 16
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(188, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(242, 39)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Choose this option if this SoftPanel is to be licensed for unrestricted operation" & _
            " on this computer only." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'btnSelect_LclKey
        '
        Me.btnSelect_LclKey.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.btnSelect_LclKey.Location = New System.Drawing.Point(89, 19)
        Me.btnSelect_LclKey.Name = "btnSelect_LclKey"
        Me.btnSelect_LclKey.Size = New System.Drawing.Size(82, 21)
        Me.btnSelect_LclKey.TabIndex = 0
        Me.btnSelect_LclKey.Text = "Local Key"
        Me.btnSelect_LclKey.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.lblNetLicInfDivLine)
        Me.GroupBox2.Controls.Add(Me.lblIPport)
        Me.GroupBox2.Controls.Add(Me.tbIPport)
        Me.GroupBox2.Controls.Add(Me.lblIPadr)
        Me.GroupBox2.Controls.Add(Me.tbIPadr)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.btnSelect_NetKey)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 88)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(436, 106)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Use Network Key"
        '
        'Label4
        '
        Me.Label4.Image = My.Resources.Resources.NetKeyIcon
        Me.Label4.Location = New System.Drawing.Point(12, 33)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 48)
        Me.Label4.TabIndex = 15
        '
        'lblNetLicInfDivLine
        '
        Me.lblNetLicInfDivLine.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblNetLicInfDivLine.Location = New System.Drawing.Point(93, 64)
        Me.lblNetLicInfDivLine.Name = "lblNetLicInfDivLine"
        Me.lblNetLicInfDivLine.Size = New System.Drawing.Size(332, 1)
        Me.lblNetLicInfDivLine.TabIndex = 14
        Me.lblNetLicInfDivLine.Text = "Label1"
        '
        'lblIPport
        '
        Me.lblIPport.AutoSize = True
        Me.lblIPport.Location = New System.Drawing.Point(275, 79)
        Me.lblIPport.Name = "lblIPport"
        Me.lblIPport.Size = New System.Drawing.Size(39, 13)
        Me.lblIPport.TabIndex = 5
        Me.lblIPport.Text = "IP Port"
        '
        'tbIPport
        '
        Me.tbIPport.Location = New System.Drawing.Point(320, 76)
        Me.tbIPport.Name = "tbIPport"
        Me.tbIPport.Size = New System.Drawing.Size(110, 20)
        Me.tbIPport.TabIndex = 4
        '
        'lblIPadr
        '
        Me.lblIPadr.AutoSize = True
        Me.lblIPadr.Location = New System.Drawing.Point(89, 79)
        Me.lblIPadr.Name = "lblIPadr"
        Me.lblIPadr.Size = New System.Drawing.Size(58, 13)
        Me.lblIPadr.TabIndex = 3
        Me.lblIPadr.Text = "IP Address"
        '
        'tbIPadr
        '
        Me.tbIPadr.Location = New System.Drawing.Point(153, 76)
        Me.tbIPadr.Name = "tbIPadr"
        Me.tbIPadr.Size = New System.Drawing.Size(110, 20)
        Me.tbIPadr.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(188, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(242, 39)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Choose this option if a Network Key License Server has been installed to provide " & _
            "floating network license keys for the SoftPanels." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'btnSelect_NetKey
        '
        Me.btnSelect_NetKey.DialogResult = System.Windows.Forms.DialogResult.No
        Me.btnSelect_NetKey.Location = New System.Drawing.Point(89, 19)
        Me.btnSelect_NetKey.Name = "btnSelect_NetKey"
        Me.btnSelect_NetKey.Size = New System.Drawing.Size(82, 21)
        Me.btnSelect_NetKey.TabIndex = 0
        Me.btnSelect_NetKey.Text = "Network Key"
        Me.btnSelect_NetKey.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.btnSelect_DemoMode)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 200)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(436, 87)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Demo Mode"
        '
        'Label6
        '
        Me.Label6.Image = My.Resources.Resources.NoKeyIcon
        Me.Label6.Location = New System.Drawing.Point(6, 23)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 48)
        Me.Label6.TabIndex = 16
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(188, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(242, 55)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Choose this option if you wish to operate this SoftPanel unregistered in Demo Mod" & _
            "e. Panel will operate normally except switcher control commands will not be exec" & _
            "uted." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'btnSelect_DemoMode
        '
        Me.btnSelect_DemoMode.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnSelect_DemoMode.Location = New System.Drawing.Point(89, 19)
        Me.btnSelect_DemoMode.Name = "btnSelect_DemoMode"
        Me.btnSelect_DemoMode.Size = New System.Drawing.Size(82, 21)
        Me.btnSelect_DemoMode.TabIndex = 0
        Me.btnSelect_DemoMode.Text = "Demo Mode"
        Me.btnSelect_DemoMode.UseVisualStyleBackColor = True
        '
        'frmKeyTypeRequest
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(460, 300)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKeyTypeRequest"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Software License Type"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSelect_LclKey As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnSelect_NetKey As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnSelect_DemoMode As System.Windows.Forms.Button
    Friend WithEvents lblIPport As System.Windows.Forms.Label
    Friend WithEvents tbIPport As System.Windows.Forms.TextBox
    Friend WithEvents lblIPadr As System.Windows.Forms.Label
    Friend WithEvents tbIPadr As System.Windows.Forms.TextBox
    Friend WithEvents lblNetLicInfDivLine As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
