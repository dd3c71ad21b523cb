<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogCompress
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DialogCompress))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.TextBoxZipFileName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBoxPassword = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CheckBoxGeneratePassword = New System.Windows.Forms.CheckBox()
        Me.CheckBoxGenerateFileName = New System.Windows.Forms.CheckBox()
        Me.LinkLabelHelp = New System.Windows.Forms.LinkLabel()
        Me.CheckBoxAes256 = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ComboBoxCodePage = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(367, 65)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(2)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(191, 35)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.AutoSize = True
        Me.OK_Button.Location = New System.Drawing.Point(99, 3)
        Me.OK_Button.Margin = New System.Windows.Forms.Padding(2)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(88, 29)
        Me.OK_Button.TabIndex = 4
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.AutoSize = True
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(4, 3)
        Me.Cancel_Button.Margin = New System.Windows.Forms.Padding(2)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(86, 29)
        Me.Cancel_Button.TabIndex = 5
        Me.Cancel_Button.Text = "Cancel"
        '
        'TextBoxZipFileName
        '
        Me.TextBoxZipFileName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBoxZipFileName.Location = New System.Drawing.Point(117, 2)
        Me.TextBoxZipFileName.Margin = New System.Windows.Forms.Padding(2)
        Me.TextBoxZipFileName.Name = "TextBoxZipFileName"
        Me.TextBoxZipFileName.Size = New System.Drawing.Size(246, 27)
        Me.TextBoxZipFileName.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Location = New System.Drawing.Point(2, 0)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(111, 30)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Zip FileName"
        '
        'TextBoxPassword
        '
        Me.TextBoxPassword.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBoxPassword.Location = New System.Drawing.Point(117, 32)
        Me.TextBoxPassword.Margin = New System.Windows.Forms.Padding(2)
        Me.TextBoxPassword.Name = "TextBoxPassword"
        Me.TextBoxPassword.Size = New System.Drawing.Size(246, 27)
        Me.TextBoxPassword.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Location = New System.Drawing.Point(2, 30)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(111, 33)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Password"
        '
        'CheckBoxGeneratePassword
        '
        Me.CheckBoxGeneratePassword.AutoSize = True
        Me.CheckBoxGeneratePassword.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckBoxGeneratePassword.Location = New System.Drawing.Point(367, 32)
        Me.CheckBoxGeneratePassword.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxGeneratePassword.Name = "CheckBoxGeneratePassword"
        Me.CheckBoxGeneratePassword.Size = New System.Drawing.Size(191, 29)
        Me.CheckBoxGeneratePassword.TabIndex = 3
        Me.CheckBoxGeneratePassword.Text = "Password Generate"
        Me.CheckBoxGeneratePassword.UseVisualStyleBackColor = True
        '
        'CheckBoxGenerateFileName
        '
        Me.CheckBoxGenerateFileName.AutoSize = True
        Me.CheckBoxGenerateFileName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckBoxGenerateFileName.Location = New System.Drawing.Point(367, 2)
        Me.CheckBoxGenerateFileName.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxGenerateFileName.Name = "CheckBoxGenerateFileName"
        Me.CheckBoxGenerateFileName.Size = New System.Drawing.Size(191, 26)
        Me.CheckBoxGenerateFileName.TabIndex = 1
        Me.CheckBoxGenerateFileName.Text = "File Name Generate"
        Me.CheckBoxGenerateFileName.UseVisualStyleBackColor = True
        '
        'LinkLabelHelp
        '
        Me.LinkLabelHelp.AutoSize = True
        Me.LinkLabelHelp.Location = New System.Drawing.Point(165, 0)
        Me.LinkLabelHelp.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LinkLabelHelp.Name = "LinkLabelHelp"
        Me.LinkLabelHelp.Size = New System.Drawing.Size(51, 19)
        Me.LinkLabelHelp.TabIndex = 13
        Me.LinkLabelHelp.TabStop = True
        Me.LinkLabelHelp.Text = "[Help]"
        Me.ToolTip1.SetToolTip(Me.LinkLabelHelp, "ファイル名が文字化けする場合、CodePageを変更してください。")
        '
        'CheckBoxAes256
        '
        Me.CheckBoxAes256.AutoSize = True
        Me.CheckBoxAes256.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckBoxAes256.Location = New System.Drawing.Point(2, 65)
        Me.CheckBoxAes256.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxAes256.Name = "CheckBoxAes256"
        Me.CheckBoxAes256.Size = New System.Drawing.Size(111, 35)
        Me.CheckBoxAes256.TabIndex = 14
        Me.CheckBoxAes256.Text = "AES 256"
        Me.ToolTip1.SetToolTip(Me.CheckBoxAes256, "ファイルの保護強度。オフにするともっとも保護レベルが低い、標準の暗号化です。チェックをいれると強力な256bitにな" & _
        "ります。")
        Me.CheckBoxAes256.UseVisualStyleBackColor = True
        '
        'ComboBoxCodePage
        '
        Me.ComboBoxCodePage.FormattingEnabled = True
        Me.ComboBoxCodePage.Location = New System.Drawing.Point(2, 2)
        Me.ComboBoxCodePage.Margin = New System.Windows.Forms.Padding(2)
        Me.ComboBoxCodePage.Name = "ComboBoxCodePage"
        Me.ComboBoxCodePage.Size = New System.Drawing.Size(159, 27)
        Me.ComboBoxCodePage.TabIndex = 16
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 31.50685!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 68.49315!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 194.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.FlowLayoutPanel1, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.TextBoxZipFileName, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.CheckBoxAes256, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.CheckBoxGenerateFileName, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.CheckBoxGeneratePassword, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.TextBoxPassword, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel1, 2, 2)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(2)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 3
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 47.82609!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 52.17391!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(560, 102)
        Me.TableLayoutPanel2.TabIndex = 17
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.ComboBoxCodePage)
        Me.FlowLayoutPanel1.Controls.Add(Me.LinkLabelHelp)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(117, 65)
        Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(2)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(246, 35)
        Me.FlowLayoutPanel1.TabIndex = 18
        '
        'DialogCompress
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(560, 102)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogCompress"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "CompressPassword"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents TextBoxZipFileName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBoxPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxGeneratePassword As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxGenerateFileName As System.Windows.Forms.CheckBox
    Friend WithEvents LinkLabelHelp As System.Windows.Forms.LinkLabel
    Friend WithEvents CheckBoxAes256 As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ComboBoxCodePage As System.Windows.Forms.ComboBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel

End Class
