<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSourceExplorer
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSourceExplorer))
        Me.tvSourceSelect = New System.Windows.Forms.TreeView
        Me.ilTreeIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        '
        'tvSourceSelect
        '
        Me.tvSourceSelect.BackColor = System.Drawing.Color.LightSteelBlue
        Me.tvSourceSelect.Location = New System.Drawing.Point(0, 0)
        Me.tvSourceSelect.Name = "tvSourceSelect"
        Me.tvSourceSelect.Size = New System.Drawing.Size(327, 422)
        Me.tvSourceSelect.TabIndex = 0
        '
        'ilTreeIcons
        '
        Me.ilTreeIcons.ImageStream = CType(resources.GetObject("ilTreeIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilTreeIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.ilTreeIcons.Images.SetKeyName(0, "MusicNote.ico")
        Me.ilTreeIcons.Images.SetKeyName(1, "FolderMusic_16x16.ico")
        Me.ilTreeIcons.Images.SetKeyName(2, "FolderOpen_16x16.ico")
        Me.ilTreeIcons.Images.SetKeyName(3, "FolderClosed_16x16.ico")
        Me.ilTreeIcons.Images.SetKeyName(4, "Stop_16x16.ico")
        '
        'frmSourceExplorer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(326, 421)
        Me.Controls.Add(Me.tvSourceSelect)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "frmSourceExplorer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Source Selection"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tvSourceSelect As System.Windows.Forms.TreeView
    Friend WithEvents ilTreeIcons As System.Windows.Forms.ImageList
End Class
