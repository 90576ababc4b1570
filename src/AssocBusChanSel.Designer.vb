<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AssocBusChanSel
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.lblAssocBusSel = New System.Windows.Forms.Label()
        Me.lvAvailChans = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvSelectedChans = New System.Windows.Forms.ListView()
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(172, 392)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'lblAssocBusSel
        '
        Me.lblAssocBusSel.AutoSize = True
        Me.lblAssocBusSel.Location = New System.Drawing.Point(9, 9)
        Me.lblAssocBusSel.Name = "lblAssocBusSel"
        Me.lblAssocBusSel.Size = New System.Drawing.Size(295, 39)
        Me.lblAssocBusSel.TabIndex = 37
        Me.lblAssocBusSel.Text = "Select and drag-drop to add or remove channel selections." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "These output channel" & _
            "s will be checked to prevent the same" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "source from being select" & _
            "ed more than once to a console bus."
        '
        'lvAvailChans
        '
        Me.lvAvailChans.AllowDrop = True
        Me.lvAvailChans.AutoArrange = False
        Me.lvAvailChans.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lvAvailChans.LabelWrap = False
        Me.lvAvailChans.Location = New System.Drawing.Point(12, 83)
        Me.lvAvailChans.Name = "lvAvailChans"
        Me.lvAvailChans.Size = New System.Drawing.Size(150, 338)
        Me.lvAvailChans.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvAvailChans.TabIndex = 38
        Me.lvAvailChans.UseCompatibleStateImageBehavior = False
        Me.lvAvailChans.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Available Channels"
        Me.ColumnHeader1.Width = 129
        '
        'lvSelectedChans
        '
        Me.lvSelectedChans.AllowDrop = True
        Me.lvSelectedChans.AutoArrange = False
        Me.lvSelectedChans.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2})
        Me.lvSelectedChans.LabelWrap = False
        Me.lvSelectedChans.Location = New System.Drawing.Point(168, 83)
        Me.lvSelectedChans.Name = "lvSelectedChans"
        Me.lvSelectedChans.Size = New System.Drawing.Size(150, 306)
        Me.lvSelectedChans.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvSelectedChans.TabIndex = 39
        Me.lvSelectedChans.UseCompatibleStateImageBehavior = False
        Me.lvSelectedChans.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Selected Channels"
        Me.ColumnHeader2.Width = 146
        '
        'AssocBusChanSel
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(330, 431)
        Me.Controls.Add(Me.lvSelectedChans)
        Me.Controls.Add(Me.lvAvailChans)
        Me.Controls.Add(Me.lblAssocBusSel)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AssocBusChanSel"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SoftPanelEX - Associated Bus Selection"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents lblAssocBusSel As System.Windows.Forms.Label
    Friend WithEvents lvAvailChans As System.Windows.Forms.ListView
    Friend WithEvents lvSelectedChans As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
End Class
