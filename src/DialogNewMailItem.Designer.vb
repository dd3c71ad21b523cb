<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogNewMailItem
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
        Me.components = New System.ComponentModel.Container()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.ListBoxTemplate = New System.Windows.Forms.ListBox()
        Me.ButtonChangeTemplatePath = New System.Windows.Forms.Button()
        Me.FolderBrowserDialogTemplatePath = New System.Windows.Forms.FolderBrowserDialog()
        Me.LinkLabelTemplatePath = New System.Windows.Forms.LinkLabel()
        Me.ToolTipNewMailItem = New System.Windows.Forms.ToolTip(Me.components)
        Me.CheckBoxHideMe = New System.Windows.Forms.CheckBox()
        Me.LinkLabelHelp = New System.Windows.Forms.LinkLabel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(4, 32)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(219, 42)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(114, 5)
        Me.Cancel_Button.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(100, 32)
        Me.Cancel_Button.TabIndex = 2
        Me.Cancel_Button.Text = "Cancel"
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(4, 5)
        Me.OK_Button.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(100, 32)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'ListBoxTemplate
        '
        Me.ListBoxTemplate.BackColor = System.Drawing.Color.White
        Me.ListBoxTemplate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListBoxTemplate.Font = New System.Drawing.Font("マイリオ", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ListBoxTemplate.FormattingEnabled = True
        Me.ListBoxTemplate.ItemHeight = 22
        Me.ListBoxTemplate.Location = New System.Drawing.Point(2, 4)
        Me.ListBoxTemplate.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.ListBoxTemplate.Name = "ListBoxTemplate"
        Me.ListBoxTemplate.Size = New System.Drawing.Size(714, 365)
        Me.ListBoxTemplate.TabIndex = 0
        Me.ToolTipNewMailItem.SetToolTip(Me.ListBoxTemplate, "Double-click to select one")
        '
        'ButtonChangeTemplatePath
        '
        Me.ButtonChangeTemplatePath.AutoSize = True
        Me.ButtonChangeTemplatePath.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonChangeTemplatePath.Location = New System.Drawing.Point(2, 4)
        Me.ButtonChangeTemplatePath.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.ButtonChangeTemplatePath.Name = "ButtonChangeTemplatePath"
        Me.ButtonChangeTemplatePath.Size = New System.Drawing.Size(79, 29)
        Me.ButtonChangeTemplatePath.TabIndex = 3
        Me.ButtonChangeTemplatePath.TabStop = False
        Me.ButtonChangeTemplatePath.Text = "Change"
        Me.ButtonChangeTemplatePath.UseVisualStyleBackColor = True
        '
        'FolderBrowserDialogTemplatePath
        '
        Me.FolderBrowserDialogTemplatePath.RootFolder = System.Environment.SpecialFolder.MyDocuments
        '
        'LinkLabelTemplatePath
        '
        Me.LinkLabelTemplatePath.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.LinkLabelTemplatePath.AutoSize = True
        Me.LinkLabelTemplatePath.Location = New System.Drawing.Point(85, 9)
        Me.LinkLabelTemplatePath.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LinkLabelTemplatePath.Name = "LinkLabelTemplatePath"
        Me.LinkLabelTemplatePath.Size = New System.Drawing.Size(86, 19)
        Me.LinkLabelTemplatePath.TabIndex = 4
        Me.LinkLabelTemplatePath.TabStop = True
        Me.LinkLabelTemplatePath.Text = "Template Path"
        '
        'CheckBoxHideMe
        '
        Me.CheckBoxHideMe.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CheckBoxHideMe.AutoSize = True
        Me.CheckBoxHideMe.Location = New System.Drawing.Point(2, 2)
        Me.CheckBoxHideMe.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxHideMe.Name = "CheckBoxHideMe"
        Me.CheckBoxHideMe.Size = New System.Drawing.Size(128, 23)
        Me.CheckBoxHideMe.TabIndex = 6
        Me.CheckBoxHideMe.Text = "Don't show again"
        Me.ToolTipNewMailItem.SetToolTip(Me.CheckBoxHideMe, "When use Outlook, use shortcut alt+n to open this form")
        Me.CheckBoxHideMe.UseVisualStyleBackColor = True
        '
        'LinkLabelHelp
        '
        Me.LinkLabelHelp.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.LinkLabelHelp.AutoSize = True
        Me.LinkLabelHelp.Location = New System.Drawing.Point(134, 4)
        Me.LinkLabelHelp.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LinkLabelHelp.Name = "LinkLabelHelp"
        Me.LinkLabelHelp.Size = New System.Drawing.Size(51, 19)
        Me.LinkLabelHelp.TabIndex = 5
        Me.LinkLabelHelp.TabStop = True
        Me.LinkLabelHelp.Text = "Help"
        Me.ToolTipNewMailItem.SetToolTip(Me.LinkLabelHelp, "Learn more...")
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel3, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.ListBoxTemplate, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(2)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 75.86207!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 24.13793!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(718, 492)
        Me.TableLayoutPanel2.TabIndex = 7
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 64.69761!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 35.30239!))
        Me.TableLayoutPanel3.Controls.Add(Me.FlowLayoutPanel1, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.FlowLayoutPanel2, 1, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(2, 375)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(2)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(714, 115)
        Me.TableLayoutPanel3.TabIndex = 0
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Controls.Add(Me.ButtonChangeTemplatePath)
        Me.FlowLayoutPanel1.Controls.Add(Me.LinkLabelTemplatePath)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(2, 2)
        Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(2)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(457, 111)
        Me.FlowLayoutPanel1.TabIndex = 0
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Controls.Add(Me.CheckBoxHideMe)
        Me.FlowLayoutPanel2.Controls.Add(Me.LinkLabelHelp)
        Me.FlowLayoutPanel2.Controls.Add(Me.TableLayoutPanel1)
        Me.FlowLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(463, 2)
        Me.FlowLayoutPanel2.Margin = New System.Windows.Forms.Padding(2)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(249, 111)
        Me.FlowLayoutPanel2.TabIndex = 1
        '
        'DialogNewMailItem
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(718, 492)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Font = New System.Drawing.Font("マイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "DialogNewMailItem"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select a template"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents ListBoxTemplate As System.Windows.Forms.ListBox
    Friend WithEvents ButtonChangeTemplatePath As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialogTemplatePath As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents LinkLabelTemplatePath As System.Windows.Forms.LinkLabel
    Friend WithEvents ToolTipNewMailItem As System.Windows.Forms.ToolTip
    Friend WithEvents LinkLabelHelp As System.Windows.Forms.LinkLabel
    Friend WithEvents CheckBoxHideMe As System.Windows.Forms.CheckBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel

End Class
