Partial Class FormMailCheckSettings
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMailCheckSettings))
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.DataGridViewTextBoxColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SetSettingsToolTip(New System.Windows.Forms.ToolTip(Me._components))
        Me.CheckBoxDisable = New System.Windows.Forms.CheckBox()
        Me.CheckBoxReplyMessageTemplate = New System.Windows.Forms.CheckBox()
        Me.CheckBoxDefaultReplyInnerAddCC = New System.Windows.Forms.CheckBox()
        Me.CheckBoxDefaultReplyOuterAddCC = New System.Windows.Forms.CheckBox()
        Me.TextBoxMaxAttachmentSize = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.LinkLabelHelp = New System.Windows.Forms.LinkLabel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.TabControlSettings = New System.Windows.Forms.TabControl()
        Me.TabPageRecipients = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.CheckBoxEmails = New System.Windows.Forms.CheckBox()
        Me.LabelEmails = New System.Windows.Forms.Label()
        Me.DataGridViewDomains = New System.Windows.Forms.DataGridView()
        Me.ColumnDomain = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnOrgnizationName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnRemark = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.CheckBoxDomains = New System.Windows.Forms.CheckBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DataGridViewEmails = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.NumericUpDownDeferredDeliveryInner = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDownDeferredDeliveryOuter = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDownDeferredDeliveryPassword = New System.Windows.Forms.NumericUpDown()
        Me.TabPageMustCC = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel8 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.CheckBoxDefaultReplyInner = New System.Windows.Forms.CheckBox()
        Me.CheckBoxDefaultReplyInnerAddBCC = New System.Windows.Forms.CheckBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel5 = New System.Windows.Forms.FlowLayoutPanel()
        Me.CheckBoxMustCC = New System.Windows.Forms.CheckBox()
        Me.CheckBoxMustCCOnlyOuter = New System.Windows.Forms.CheckBox()
        Me.DataGridViewMustBCC = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn26 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn27 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn28 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TextBoxDefaultReplyInner = New System.Windows.Forms.TextBox()
        Me.DataGridViewMustCC = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn23 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn24 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn25 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FlowLayoutPanel6 = New System.Windows.Forms.FlowLayoutPanel()
        Me.CheckBoxMustBCC = New System.Windows.Forms.CheckBox()
        Me.CheckBoxMustBCCOnlyOuter = New System.Windows.Forms.CheckBox()
        Me.FlowLayoutPanel7 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.CheckBoxDefaultReplyOuter = New System.Windows.Forms.CheckBox()
        Me.CheckBoxDefaultReplyOuterAddBCC = New System.Windows.Forms.CheckBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TextBoxDefaultReplyOuter = New System.Windows.Forms.TextBox()
        Me.FlowLayoutPanel9 = New System.Windows.Forms.FlowLayoutPanel()
        Me.CheckBoxNewMessageTemplate = New System.Windows.Forms.CheckBox()
        Me.TabPageMultipleTo = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel9 = New System.Windows.Forms.TableLayoutPanel()
        Me.CheckBoxShowConfirmCheckBox = New System.Windows.Forms.CheckBox()
        Me.CheckBoxMultipleTo = New System.Windows.Forms.CheckBox()
        Me.DataGridViewMultipleTo = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CheckBoxCheckExchangeServerMailAddress = New System.Windows.Forms.CheckBox()
        Me.TabPageAttachment = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel16 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TextBoxExcludeExts = New System.Windows.Forms.TextBox()
        Me.ButtonClearFolder = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel15 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.CheckBoxExcludeOthers = New System.Windows.Forms.CheckBox()
        Me.FlowLayoutPanel14 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.CheckBoxExcludeVCF = New System.Windows.Forms.CheckBox()
        Me.FlowLayoutPanel13 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.CheckBoxExcludeICS = New System.Windows.Forms.CheckBox()
        Me.FlowLayoutPanel12 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.CheckBoxExcludeMSG = New System.Windows.Forms.CheckBox()
        Me.FlowLayoutPanel11 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.CheckBoxExcludePNG = New System.Windows.Forms.CheckBox()
        Me.DataGridViewAttachment = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FlowLayoutPanel10 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.CheckBoxNeedZip = New System.Windows.Forms.CheckBox()
        Me.CheckBoxAttachment = New System.Windows.Forms.CheckBox()
        Me.TabPagePassword = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.CheckBoxPassword = New System.Windows.Forms.CheckBox()
        Me.TextBoxPasswordMailBody = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.DataGridViewPassword = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FlowLayoutPanel17 = New System.Windows.Forms.FlowLayoutPanel()
        Me.CheckBoxNeedPassword = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TextBoxDefaultPassword = New System.Windows.Forms.TextBox()
        Me.TabPageSecret = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel18 = New System.Windows.Forms.FlowLayoutPanel()
        Me.CheckBoxSecret = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.DataGridViewSecret = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPageGreetings = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel()
        Me.DataGridViewOuterGreetings = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CheckBoxInnerGreetings = New System.Windows.Forms.CheckBox()
        Me.DataGridViewInnerGreetings = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CheckBoxOuterGreetings = New System.Windows.Forms.CheckBox()
        Me.TabPageTitles = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel8 = New System.Windows.Forms.TableLayoutPanel()
        Me.CheckBoxInnerTitles = New System.Windows.Forms.CheckBox()
        Me.DataGridViewOuterTitles = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CheckBoxOuterTitles = New System.Windows.Forms.CheckBox()
        Me.DataGridViewInnerTitles = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPageCustomize = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel10 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel19 = New System.Windows.Forms.FlowLayoutPanel()
        Me.CheckBoxCustomize = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DataGridViewCustomize = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Message = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.TabControlSettings.SuspendLayout()
        Me.TabPageRecipients.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        CType(Me.DataGridViewDomains, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel2.SuspendLayout()
        CType(Me.DataGridViewEmails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel4.SuspendLayout()
        CType(Me.NumericUpDownDeferredDeliveryInner, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownDeferredDeliveryOuter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownDeferredDeliveryPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageMustCC.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.FlowLayoutPanel8.SuspendLayout()
        Me.FlowLayoutPanel5.SuspendLayout()
        CType(Me.DataGridViewMustBCC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridViewMustCC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel6.SuspendLayout()
        Me.FlowLayoutPanel7.SuspendLayout()
        Me.FlowLayoutPanel9.SuspendLayout()
        Me.TabPageMultipleTo.SuspendLayout()
        Me.TableLayoutPanel9.SuspendLayout()
        CType(Me.DataGridViewMultipleTo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageAttachment.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.FlowLayoutPanel16.SuspendLayout()
        Me.FlowLayoutPanel15.SuspendLayout()
        Me.FlowLayoutPanel14.SuspendLayout()
        Me.FlowLayoutPanel13.SuspendLayout()
        Me.FlowLayoutPanel12.SuspendLayout()
        Me.FlowLayoutPanel11.SuspendLayout()
        CType(Me.DataGridViewAttachment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel10.SuspendLayout()
        Me.TabPagePassword.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        CType(Me.DataGridViewPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel17.SuspendLayout()
        Me.TabPageSecret.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.FlowLayoutPanel18.SuspendLayout()
        CType(Me.DataGridViewSecret, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageGreetings.SuspendLayout()
        Me.TableLayoutPanel7.SuspendLayout()
        CType(Me.DataGridViewOuterGreetings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridViewInnerGreetings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageTitles.SuspendLayout()
        Me.TableLayoutPanel8.SuspendLayout()
        CType(Me.DataGridViewOuterTitles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridViewInnerTitles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageCustomize.SuspendLayout()
        Me.TableLayoutPanel10.SuspendLayout()
        Me.FlowLayoutPanel19.SuspendLayout()
        CType(Me.DataGridViewCustomize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'ButtonOK
        Me.ButtonOK.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ButtonOK.AutoSize = True
        Me.ButtonOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOK.Font = New System.Drawing.Font("Microsoft YaHei UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonOK.Location = New System.Drawing.Point(218, 2)
        Me.ButtonOK.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(109, 38)
        Me.ButtonOK.TabIndex = 0
        Me.ButtonOK.Text = "确定(&o)"
        Me.ButtonOK.UseVisualStyleBackColor = True
        'ButtonCancel
        Me.ButtonCancel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ButtonCancel.AutoSize = True
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(331, 2)
        Me.ButtonCancel.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(108, 38)
        Me.ButtonCancel.TabIndex = 10
        Me.ButtonCancel.Text = "取消(&c)"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        'DataGridViewTextBoxColumn16
        Me.DataGridViewTextBoxColumn16.DataPropertyName = "Remark"
        Me.DataGridViewTextBoxColumn16.HeaderText = "邮件地址"
        Me.DataGridViewTextBoxColumn16.Name = "ColumnParameter"
        Me.DataGridViewTextBoxColumn16.Width = 200
        'DataGridViewTextBoxColumn15
        Me.DataGridViewTextBoxColumn15.DataPropertyName = "Name"
        Me.DataGridViewTextBoxColumn15.HeaderText = "内容"
        Me.DataGridViewTextBoxColumn15.Name = "ColumnNote"
        Me.DataGridViewTextBoxColumn15.Width = 200
        'CheckBoxDisable
        Me.CheckBoxDisable.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CheckBoxDisable.AutoSize = True
        Me.CheckBoxDisable.Location = New System.Drawing.Point(2, 9)
        Me.CheckBoxDisable.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxDisable.Name = "CheckBoxDisable"
        Me.CheckBoxDisable.Size = New System.Drawing.Size(212, 23)
        Me.CheckBoxDisable.TabIndex = 999
        Me.CheckBoxDisable.Text = "本插件的所有功能全部禁用"
        Me.GetSettingsToolTip().SetToolTip(Me.CheckBoxDisable, "跟邮件发送检查有关的全部功能全部变为禁用")
        Me.CheckBoxDisable.UseVisualStyleBackColor = True
        'CheckBoxReplyMessageTemplate
        Me.CheckBoxReplyMessageTemplate.AutoSize = True
        Me.CheckBoxReplyMessageTemplate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckBoxReplyMessageTemplate.Font = New System.Drawing.Font("Microsoft YaHei UI", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxReplyMessageTemplate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckBoxReplyMessageTemplate.Location = New System.Drawing.Point(2, 2)
        Me.CheckBoxReplyMessageTemplate.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxReplyMessageTemplate.Name = "CheckBoxReplyMessageTemplate"
        Me.CheckBoxReplyMessageTemplate.Size = New System.Drawing.Size(252, 21)
        Me.CheckBoxReplyMessageTemplate.TabIndex = 44
        Me.CheckBoxReplyMessageTemplate.Text = "仅对回复邮件有效(用于强制添加密送收件人)"
        Me.GetSettingsToolTip().SetToolTip(Me.CheckBoxReplyMessageTemplate, "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "如果勾选 监控发信人，则只检查密送收件人设置" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "设置为默认密送 立即生效(无需重启)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.CheckBoxReplyMessageTemplate.UseVisualStyleBackColor = True
        'CheckBoxDefaultReplyInnerAddCC
        Me.CheckBoxDefaultReplyInnerAddCC.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CheckBoxDefaultReplyInnerAddCC.AutoSize = True
        Me.CheckBoxDefaultReplyInnerAddCC.Location = New System.Drawing.Point(224, 2)
        Me.CheckBoxDefaultReplyInnerAddCC.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxDefaultReplyInnerAddCC.Name = "CheckBoxDefaultReplyInnerAddCC"
        Me.CheckBoxDefaultReplyInnerAddCC.Size = New System.Drawing.Size(122, 23)
        Me.CheckBoxDefaultReplyInnerAddCC.TabIndex = 8
        Me.CheckBoxDefaultReplyInnerAddCC.Text = "同时添加抄送人"
        Me.GetSettingsToolTip().SetToolTip(Me.CheckBoxDefaultReplyInnerAddCC, "在回复邮件时使用下面默认密送收件的同时仍添加默认抄送收件人" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.CheckBoxDefaultReplyInnerAddCC.UseVisualStyleBackColor = True
        'CheckBoxDefaultReplyOuterAddCC
        Me.CheckBoxDefaultReplyOuterAddCC.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CheckBoxDefaultReplyOuterAddCC.AutoSize = True
        Me.CheckBoxDefaultReplyOuterAddCC.Location = New System.Drawing.Point(224, 2)
        Me.CheckBoxDefaultReplyOuterAddCC.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxDefaultReplyOuterAddCC.Name = "CheckBoxDefaultReplyOuterAddCC"
        Me.CheckBoxDefaultReplyOuterAddCC.Size = New System.Drawing.Size(122, 23)
        Me.CheckBoxDefaultReplyOuterAddCC.TabIndex = 5
        Me.CheckBoxDefaultReplyOuterAddCC.Text = "同时添加抄送人"
        Me.GetSettingsToolTip().SetToolTip(Me.CheckBoxDefaultReplyOuterAddCC, "在回复邮件时使用下面默认密送收件的同时仍添加默认抄送收件人" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.CheckBoxDefaultReplyOuterAddCC.UseVisualStyleBackColor = True
        'TextBoxMaxAttachmentSize
        Me.TextBoxMaxAttachmentSize.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.TextBoxMaxAttachmentSize.Location = New System.Drawing.Point(167, 2)
        Me.TextBoxMaxAttachmentSize.Margin = New System.Windows.Forms.Padding(2)
        Me.TextBoxMaxAttachmentSize.MaxLength = 3
        Me.TextBoxMaxAttachmentSize.Name = "TextBoxMaxAttachmentSize"
        Me.TextBoxMaxAttachmentSize.Size = New System.Drawing.Size(50, 27)
        Me.TextBoxMaxAttachmentSize.TabIndex = 14
        Me.GetSettingsToolTip().SetToolTip(Me.TextBoxMaxAttachmentSize, "如果发现有大附件的情况就会克隆一个不带附件的，然后给克隆的邮件加上批注")
        'Label23
        Me.Label23.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(268, 6)
        Me.Label23.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(131, 19)
        Me.Label23.TabIndex = 9
        Me.Label23.Text = "个常用常用联系人"
        Me.GetSettingsToolTip().SetToolTip(Me.Label23, "新邮件收件时不宜过多，过多则查找会很困难，选择时也会翻页频繁比较会较麻烦，所以建议不宜超过一屏")
        'Label19
        Me.Label19.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(135, 6)
        Me.Label19.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(73, 19)
        Me.Label19.TabIndex = 9
        Me.Label19.Text = "行外部邮件"
        Me.GetSettingsToolTip().SetToolTip(Me.Label19, "如果发现有大附件的情况就会克隆一个不带附件的，然后给克隆的邮件加上批注")
        'Label18
        Me.Label18.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(2, 6)
        Me.Label18.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(73, 19)
        Me.Label18.TabIndex = 9
        Me.Label18.Text = "行内部邮件"
        Me.GetSettingsToolTip().SetToolTip(Me.Label18, "点此链接跳到微笑云的帮助文档")
        'LinkLabelHelp
        Me.LinkLabelHelp.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.LinkLabelHelp.AutoSize = True
        Me.LinkLabelHelp.Location = New System.Drawing.Point(443, 11)
        Me.LinkLabelHelp.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LinkLabelHelp.Name = "LinkLabelHelp"
        Me.LinkLabelHelp.Size = New System.Drawing.Size(51, 19)
        Me.LinkLabelHelp.TabIndex = 1000
        Me.LinkLabelHelp.TabStop = True
        Me.LinkLabelHelp.Text = "帮助"
        Me.GetSettingsToolTip().SetToolTip(Me.LinkLabelHelp, "点此链接跳到微笑云的帮助文档")
        'TableLayoutPanel1
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TabControlSettings, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(2)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 92.06731!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.932693!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(755, 691)
        Me.TableLayoutPanel1.TabIndex = 1001
        'FlowLayoutPanel1
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Controls.Add(Me.CheckBoxDisable)
        Me.FlowLayoutPanel1.Controls.Add(Me.ButtonOK)
        Me.FlowLayoutPanel1.Controls.Add(Me.ButtonCancel)
        Me.FlowLayoutPanel1.Controls.Add(Me.LinkLabelHelp)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(2, 638)
        Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(2)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(751, 51)
        Me.FlowLayoutPanel1.TabIndex = 4
        'TabControlSettings
        Me.TabControlSettings.Controls.Add(Me.TabPageRecipients)
        Me.TabControlSettings.Controls.Add(Me.TabPageMustCC)
        Me.TabControlSettings.Controls.Add(Me.TabPageMultipleTo)
        Me.TabControlSettings.Controls.Add(Me.TabPageAttachment)
        Me.TabControlSettings.Controls.Add(Me.TabPagePassword)
        Me.TabControlSettings.Controls.Add(Me.TabPageSecret)
        Me.TabControlSettings.Controls.Add(Me.TabPageGreetings)
        Me.TabControlSettings.Controls.Add(Me.TabPageTitles)
        Me.TabControlSettings.Controls.Add(Me.TabPageCustomize)
        Me.TabControlSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlSettings.Location = New System.Drawing.Point(2, 2)
        Me.TabControlSettings.Margin = New System.Windows.Forms.Padding(2)
        Me.TabControlSettings.Name = "TabControlSettings"
        Me.TabControlSettings.SelectedIndex = 0
        Me.TabControlSettings.Size = New System.Drawing.Size(751, 632)
        Me.TabControlSettings.TabIndex = 3
        'TabPageRecipients
        Me.TabPageRecipients.AutoScroll = True
        Me.TabPageRecipients.Controls.Add(Me.TableLayoutPanel2)
        Me.TabPageRecipients.Location = New System.Drawing.Point(4, 28)
        Me.TabPageRecipients.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPageRecipients.Name = "TabPageRecipients"
        Me.TabPageRecipients.Padding = New System.Windows.Forms.Padding(2)
        Me.TabPageRecipients.Size = New System.Drawing.Size(743, 600)
        Me.TabPageRecipients.TabIndex = 0
        Me.TabPageRecipients.Text = "收件人"
        Me.TabPageRecipients.UseVisualStyleBackColor = True
        'TableLayoutPanel2
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.FlowLayoutPanel3, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.DataGridViewDomains, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.FlowLayoutPanel2, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label1, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.DataGridViewEmails, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Label17, 0, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.FlowLayoutPanel4, 0, 6)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(2, 2)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(2)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 7
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 75.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 45.45455!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.09091!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 75.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 45.45455!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 75.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(739, 596)
        Me.TableLayoutPanel2.TabIndex = 11
        'FlowLayoutPanel3
        Me.FlowLayoutPanel3.AutoSize = True
        Me.FlowLayoutPanel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel3.Controls.Add(Me.CheckBoxEmails)
        Me.FlowLayoutPanel3.Controls.Add(Me.LabelEmails)
        Me.FlowLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel3.Location = New System.Drawing.Point(2, 258)
        Me.FlowLayoutPanel3.Margin = New System.Windows.Forms.Padding(2)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        Me.FlowLayoutPanel3.Size = New System.Drawing.Size(735, 71)
        Me.FlowLayoutPanel3.TabIndex = 14
        'CheckBoxEmails
        Me.CheckBoxEmails.AutoSize = True
        Me.CheckBoxEmails.Dock = System.Windows.Forms.DockStyle.Left
        Me.CheckBoxEmails.Location = New System.Drawing.Point(2, 2)
        Me.CheckBoxEmails.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxEmails.Name = "CheckBoxEmails"
        Me.CheckBoxEmails.Size = New System.Drawing.Size(338, 23)
        Me.CheckBoxEmails.TabIndex = 6
        Me.CheckBoxEmails.Text = "不检查以下邮件收件人(支持通配符 * )"
        Me.CheckBoxEmails.UseVisualStyleBackColor = True
        'LabelEmails
        Me.LabelEmails.AutoSize = True
        Me.LabelEmails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelEmails.Font = New System.Drawing.Font("Microsoft YaHei UI", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelEmails.Location = New System.Drawing.Point(2, 27)
        Me.LabelEmails.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelEmails.Name = "LabelEmails"
        Me.LabelEmails.Size = New System.Drawing.Size(655, 18)
        Me.LabelEmails.TabIndex = 7
        Me.LabelEmails.Text = "* 通配符，如*@xxx.com表示xxx.com域名下都不检查，*@*.xxx.com包含所有xxx.com的子域都不检查。多个和收件人之间用分号隔开 ; "
        'DataGridViewDomains
        Me.DataGridViewDomains.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DataGridViewDomains.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewDomains.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnDomain, Me.ColumnOrgnizationName, Me.ColumnRemark})
        Me.DataGridViewDomains.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewDomains.Location = New System.Drawing.Point(2, 77)
        Me.DataGridViewDomains.Margin = New System.Windows.Forms.Padding(2)
        Me.DataGridViewDomains.Name = "DataGridViewDomains"
        Me.DataGridViewDomains.RowTemplate.Height = 24
        Me.DataGridViewDomains.Size = New System.Drawing.Size(735, 147)
        Me.DataGridViewDomains.TabIndex = 8
        'ColumnDomain
        Me.ColumnDomain.DataPropertyName = "Value"
        Me.ColumnDomain.HeaderText = "域名"
        Me.ColumnDomain.Name = "ColumnDomain"
        Me.ColumnDomain.Width = 200
        'ColumnOrgnizationName
        Me.ColumnOrgnizationName.DataPropertyName = "Name"
        Me.ColumnOrgnizationName.HeaderText = "公司名"
        Me.ColumnOrgnizationName.Name = "ColumnOrgnizationName"
        Me.ColumnOrgnizationName.Width = 150
        'ColumnRemark
        Me.ColumnRemark.DataPropertyName = "Remark"
        Me.ColumnRemark.HeaderText = "备注"
        Me.ColumnRemark.Name = "ColumnRemark"
        'FlowLayoutPanel2
        Me.FlowLayoutPanel2.AutoSize = True
        Me.FlowLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel2.Controls.Add(Me.CheckBoxDomains)
        Me.FlowLayoutPanel2.Controls.Add(Me.Label24)
        Me.FlowLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(2, 2)
        Me.FlowLayoutPanel2.Margin = New System.Windows.Forms.Padding(2)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(735, 71)
        Me.FlowLayoutPanel2.TabIndex = 7
        'CheckBoxDomains
        Me.CheckBoxDomains.AutoSize = True
        Me.CheckBoxDomains.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckBoxDomains.Location = New System.Drawing.Point(2, 2)
        Me.CheckBoxDomains.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxDomains.Name = "CheckBoxDomains"
        Me.CheckBoxDomains.Size = New System.Drawing.Size(497, 23)
        Me.CheckBoxDomains.TabIndex = 6
        Me.CheckBoxDomains.Text = "不检查以下邮件收件人的域名(支持通配符 * )"
        Me.CheckBoxDomains.UseVisualStyleBackColor = True
        'Label24
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(2, 27)
        Me.Label24.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(418, 19)
        Me.Label24.TabIndex = 7
        Me.Label24.Text = "* 通配符，如 *.xxx.com 包含所有xxx.com的子域都不检查"
        'Label1
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Location = New System.Drawing.Point(2, 226)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(735, 24)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "-------------------------------------------------------"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'DataGridViewEmails
        Me.DataGridViewEmails.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DataGridViewEmails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewEmails.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn2, Me.ColumnName, Me.DataGridViewTextBoxColumn1})
        Me.DataGridViewEmails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewEmails.Location = New System.Drawing.Point(2, 333)
        Me.DataGridViewEmails.Margin = New System.Windows.Forms.Padding(2)
        Me.DataGridViewEmails.Name = "DataGridViewEmails"
        Me.DataGridViewEmails.RowTemplate.Height = 24
        Me.DataGridViewEmails.Size = New System.Drawing.Size(735, 147)
        Me.DataGridViewEmails.TabIndex = 15
        'DataGridViewTextBoxColumn2
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "Email"
        Me.DataGridViewTextBoxColumn2.HeaderText = "邮件地址"
        Me.DataGridViewTextBoxColumn2.Name = "ColumnEmail"
        Me.DataGridViewTextBoxColumn2.Width = 200
        'ColumnName
        Me.ColumnName.DataPropertyName = "Name"
        Me.ColumnName.HeaderText = "名称"
        Me.ColumnName.Name = "ColumnName"
        Me.ColumnName.Width = 150
        'DataGridViewTextBoxColumn1
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "Remark"
        Me.DataGridViewTextBoxColumn1.HeaderText = "备注"
        Me.DataGridViewTextBoxColumn1.Name = "ColumnRemark"
        'Label17
        Me.Label17.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(2, 491)
        Me.Label17.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(268, 19)
        Me.Label17.TabIndex = 8
        Me.Label17.Text = "持人工延时发送，单位为分钟，设为0为即时发送."
        'FlowLayoutPanel4
        Me.FlowLayoutPanel4.AutoSize = True
        Me.FlowLayoutPanel4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel4.Controls.Add(Me.Label18)
        Me.FlowLayoutPanel4.Controls.Add(Me.NumericUpDownDeferredDeliveryInner)
        Me.FlowLayoutPanel4.Controls.Add(Me.Label19)
        Me.FlowLayoutPanel4.Controls.Add(Me.NumericUpDownDeferredDeliveryOuter)
        Me.FlowLayoutPanel4.Controls.Add(Me.Label23)
        Me.FlowLayoutPanel4.Controls.Add(Me.NumericUpDownDeferredDeliveryPassword)
        Me.FlowLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel4.Location = New System.Drawing.Point(2, 522)
        Me.FlowLayoutPanel4.Margin = New System.Windows.Forms.Padding(2)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        Me.FlowLayoutPanel4.Size = New System.Drawing.Size(735, 72)
        Me.FlowLayoutPanel4.TabIndex = 16
        'NumericUpDownDeferredDeliveryInner
        Me.NumericUpDownDeferredDeliveryInner.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.NumericUpDownDeferredDeliveryInner.AutoSize = True
        Me.NumericUpDownDeferredDeliveryInner.Location = New System.Drawing.Point(79, 2)
        Me.NumericUpDownDeferredDeliveryInner.Margin = New System.Windows.Forms.Padding(2)
        Me.NumericUpDownDeferredDeliveryInner.Name = "NumericUpDownDeferredDeliveryInner"
        Me.NumericUpDownDeferredDeliveryInner.Size = New System.Drawing.Size(52, 27)
        Me.NumericUpDownDeferredDeliveryInner.TabIndex = 10
        'NumericUpDownDeferredDeliveryOuter
        Me.NumericUpDownDeferredDeliveryOuter.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.NumericUpDownDeferredDeliveryOuter.AutoSize = True
        Me.NumericUpDownDeferredDeliveryOuter.Location = New System.Drawing.Point(212, 2)
        Me.NumericUpDownDeferredDeliveryOuter.Margin = New System.Windows.Forms.Padding(2)
        Me.NumericUpDownDeferredDeliveryOuter.Name = "NumericUpDownDeferredDeliveryOuter"
        Me.NumericUpDownDeferredDeliveryOuter.Size = New System.Drawing.Size(52, 27)
        Me.NumericUpDownDeferredDeliveryOuter.TabIndex = 10
        'NumericUpDownDeferredDeliveryPassword
        Me.NumericUpDownDeferredDeliveryPassword.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.NumericUpDownDeferredDeliveryPassword.AutoSize = True
        Me.NumericUpDownDeferredDeliveryPassword.Location = New System.Drawing.Point(403, 2)
        Me.NumericUpDownDeferredDeliveryPassword.Margin = New System.Windows.Forms.Padding(2)
        Me.NumericUpDownDeferredDeliveryPassword.Name = "NumericUpDownDeferredDeliveryPassword"
        Me.NumericUpDownDeferredDeliveryPassword.Size = New System.Drawing.Size(52, 27)
        Me.NumericUpDownDeferredDeliveryPassword.TabIndex = 10
        'TabPageMustCC
        Me.TabPageMustCC.AutoScroll = True
        Me.TabPageMustCC.Controls.Add(Me.TableLayoutPanel3)
        Me.TabPageMustCC.Location = New System.Drawing.Point(4, 28)
        Me.TabPageMustCC.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPageMustCC.Name = "TabPageMustCC"
        Me.TabPageMustCC.Padding = New System.Windows.Forms.Padding(2)
        Me.TabPageMustCC.Size = New System.Drawing.Size(743, 600)
        Me.TabPageMustCC.TabIndex = 8
        Me.TabPageMustCC.Text = "抄送人"
        Me.TabPageMustCC.UseVisualStyleBackColor = True
        'TableLayoutPanel3
        Me.TableLayoutPanel3.ColumnCount = 1
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.FlowLayoutPanel8, 0, 6)
        Me.TableLayoutPanel3.Controls.Add(Me.FlowLayoutPanel5, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.DataGridViewMustBCC, 0, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBoxDefaultReplyInner, 0, 7)
        Me.TableLayoutPanel3.Controls.Add(Me.DataGridViewMustCC, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.FlowLayoutPanel6, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.FlowLayoutPanel7, 0, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBoxDefaultReplyOuter, 0, 5)
        Me.TableLayoutPanel3.Controls.Add(Me.FlowLayoutPanel9, 0, 8)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(2, 2)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(2)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 9
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.474071!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 15.23882!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.474071!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 15.23882!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.42911!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 15.23882!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.42912!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 15.23882!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.238345!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(739, 596)
        Me.TableLayoutPanel3.TabIndex = 49
        'FlowLayoutPanel8
        Me.FlowLayoutPanel8.AutoSize = True
        Me.FlowLayoutPanel8.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel8.Controls.Add(Me.Label21)
        Me.FlowLayoutPanel8.Controls.Add(Me.CheckBoxDefaultReplyInner)
        Me.FlowLayoutPanel8.Controls.Add(Me.CheckBoxDefaultReplyInnerAddCC)
        Me.FlowLayoutPanel8.Controls.Add(Me.CheckBoxDefaultReplyInnerAddBCC)
        Me.FlowLayoutPanel8.Controls.Add(Me.Label22)
        Me.FlowLayoutPanel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel8.Location = New System.Drawing.Point(2, 404)
        Me.FlowLayoutPanel8.Margin = New System.Windows.Forms.Padding(2)
        Me.FlowLayoutPanel8.Name = "FlowLayoutPanel8"
        Me.FlowLayoutPanel8.Size = New System.Drawing.Size(735, 64)
        Me.FlowLayoutPanel8.TabIndex = 49
        'Label21
        Me.Label21.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft YaHei UI", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(2, 5)
        Me.Label21.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(153, 17)
        Me.Label21.TabIndex = 42
        Me.Label21.Text = "回复内部邮件的缺省密送收件人"
        'CheckBoxDefaultReplyInner
        Me.CheckBoxDefaultReplyInner.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CheckBoxDefaultReplyInner.AutoSize = True
        Me.CheckBoxDefaultReplyInner.Location = New System.Drawing.Point(159, 2)
        Me.CheckBoxDefaultReplyInner.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxDefaultReplyInner.Name = "CheckBoxDefaultReplyInner"
        Me.CheckBoxDefaultReplyInner.Size = New System.Drawing.Size(61, 23)
        Me.CheckBoxDefaultReplyInner.TabIndex = 6
        Me.CheckBoxDefaultReplyInner.Text = "无内容"
        Me.CheckBoxDefaultReplyInner.UseVisualStyleBackColor = True
        'CheckBoxDefaultReplyInnerAddBCC
        Me.CheckBoxDefaultReplyInnerAddBCC.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CheckBoxDefaultReplyInnerAddBCC.AutoSize = True
        Me.CheckBoxDefaultReplyInnerAddBCC.Location = New System.Drawing.Point(350, 2)
        Me.CheckBoxDefaultReplyInnerAddBCC.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxDefaultReplyInnerAddBCC.Name = "CheckBoxDefaultReplyInnerAddBCC"
        Me.CheckBoxDefaultReplyInnerAddBCC.Size = New System.Drawing.Size(132, 23)
        Me.CheckBoxDefaultReplyInnerAddBCC.TabIndex = 8
        Me.CheckBoxDefaultReplyInnerAddBCC.Text = "同时添加密送人"
        Me.CheckBoxDefaultReplyInnerAddBCC.UseVisualStyleBackColor = True
        'Label22
        Me.Label22.AutoSize = True
        Me.Label22.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label22.Location = New System.Drawing.Point(2, 27)
        Me.Label22.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(609, 19)
        Me.Label22.TabIndex = 40
        Me.Label22.Text = "设置此密送收件人并勾选强制密送后，每封内部邮件都会自动加入密送收件人，不会弹出发送人干扰"
        'FlowLayoutPanel5
        Me.FlowLayoutPanel5.AutoSize = True
        Me.FlowLayoutPanel5.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel5.Controls.Add(Me.CheckBoxMustCC)
        Me.FlowLayoutPanel5.Controls.Add(Me.CheckBoxMustCCOnlyOuter)
        Me.FlowLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel5.Location = New System.Drawing.Point(2, 2)
        Me.FlowLayoutPanel5.Margin = New System.Windows.Forms.Padding(2)
        Me.FlowLayoutPanel5.Name = "FlowLayoutPanel5"
        Me.FlowLayoutPanel5.Size = New System.Drawing.Size(735, 28)
        Me.FlowLayoutPanel5.TabIndex = 0
        'CheckBoxMustCC
        Me.CheckBoxMustCC.AutoSize = True
        Me.CheckBoxMustCC.Location = New System.Drawing.Point(2, 2)
        Me.CheckBoxMustCC.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxMustCC.Name = "CheckBoxMustCC"
        Me.CheckBoxMustCC.Size = New System.Drawing.Size(342, 23)
        Me.CheckBoxMustCC.TabIndex = 30
        Me.CheckBoxMustCC.Text = "强制添加默认抄送收件人(抄送，暗送，密送)"
        Me.CheckBoxMustCC.UseVisualStyleBackColor = True
        'CheckBoxMustCCOnlyOuter
        Me.CheckBoxMustCCOnlyOuter.AutoSize = True
        Me.CheckBoxMustCCOnlyOuter.Location = New System.Drawing.Point(348, 2)
        Me.CheckBoxMustCCOnlyOuter.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxMustCCOnlyOuter.Name = "CheckBoxMustCCOnlyOuter"
        Me.CheckBoxMustCCOnlyOuter.Size = New System.Drawing.Size(158, 23)
        Me.CheckBoxMustCCOnlyOuter.TabIndex = 31
        Me.CheckBoxMustCCOnlyOuter.Text = "只强制外单位邮件"
        Me.CheckBoxMustCCOnlyOuter.UseVisualStyleBackColor = True
        'DataGridViewMustBCC
        Me.DataGridViewMustBCC.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DataGridViewMustBCC.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewMustBCC.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn26, Me.DataGridViewTextBoxColumn27, Me.DataGridViewTextBoxColumn28})
        Me.DataGridViewMustBCC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewMustBCC.Location = New System.Drawing.Point(2, 156)
        Me.DataGridViewMustBCC.Margin = New System.Windows.Forms.Padding(2)
        Me.DataGridViewMustBCC.Name = "DataGridViewMustBCC"
        Me.DataGridViewMustBCC.RowTemplate.Height = 24
        Me.DataGridViewMustBCC.Size = New System.Drawing.Size(735, 86)
        Me.DataGridViewMustBCC.TabIndex = 47
        'DataGridViewTextBoxColumn26
        Me.DataGridViewTextBoxColumn26.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn26.DataPropertyName = "Email"
        Me.DataGridViewTextBoxColumn26.HeaderText = "邮件地址"
        Me.DataGridViewTextBoxColumn26.MinimumWidth = 200
        Me.DataGridViewTextBoxColumn26.Name = "ColumnEmail"
        Me.DataGridViewTextBoxColumn26.Width = 200
        'DataGridViewTextBoxColumn27
        Me.DataGridViewTextBoxColumn27.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn27.DataPropertyName = "Name"
        Me.DataGridViewTextBoxColumn27.HeaderText = "名称"
        Me.DataGridViewTextBoxColumn27.MinimumWidth = 150
        Me.DataGridViewTextBoxColumn27.Name = "ColumnName"
        Me.DataGridViewTextBoxColumn27.Width = 150
        'DataGridViewTextBoxColumn28
        Me.DataGridViewTextBoxColumn28.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn28.DataPropertyName = "Remark"
        Me.DataGridViewTextBoxColumn28.HeaderText = "备注"
        Me.DataGridViewTextBoxColumn28.MinimumWidth = 100
        Me.DataGridViewTextBoxColumn28.Name = "ColumnRemark"
        'TextBoxDefaultReplyInner
        Me.TextBoxDefaultReplyInner.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBoxDefaultReplyInner.Location = New System.Drawing.Point(2, 472)
        Me.TextBoxDefaultReplyInner.Margin = New System.Windows.Forms.Padding(2)
        Me.TextBoxDefaultReplyInner.Multiline = True
        Me.TextBoxDefaultReplyInner.Name = "TextBoxDefaultReplyInner"
        Me.TextBoxDefaultReplyInner.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxDefaultReplyInner.Size = New System.Drawing.Size(735, 86)
        Me.TextBoxDefaultReplyInner.TabIndex = 7
        'DataGridViewMustCC
        Me.DataGridViewMustCC.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DataGridViewMustCC.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewMustCC.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn23, Me.DataGridViewTextBoxColumn24, Me.DataGridViewTextBoxColumn25})
        Me.DataGridViewMustCC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewMustCC.Location = New System.Drawing.Point(2, 34)
        Me.DataGridViewMustCC.Margin = New System.Windows.Forms.Padding(2)
        Me.DataGridViewMustCC.Name = "DataGridViewMustCC"
        Me.DataGridViewMustCC.RowTemplate.Height = 24
        Me.DataGridViewMustCC.Size = New System.Drawing.Size(735, 86)
        Me.DataGridViewMustCC.TabIndex = 2
        'DataGridViewTextBoxColumn23
        Me.DataGridViewTextBoxColumn23.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn23.DataPropertyName = "Email"
        Me.DataGridViewTextBoxColumn23.HeaderText = "邮件地址"
        Me.DataGridViewTextBoxColumn23.MinimumWidth = 200
        Me.DataGridViewTextBoxColumn23.Name = "ColumnEmail"
        Me.DataGridViewTextBoxColumn23.Width = 200
        'DataGridViewTextBoxColumn24
        Me.DataGridViewTextBoxColumn24.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn24.DataPropertyName = "Name"
        Me.DataGridViewTextBoxColumn24.HeaderText = "名称"
        Me.DataGridViewTextBoxColumn24.MinimumWidth = 150
        Me.DataGridViewTextBoxColumn24.Name = "ColumnName"
        Me.DataGridViewTextBoxColumn24.Width = 150
        'DataGridViewTextBoxColumn25
        Me.DataGridViewTextBoxColumn25.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn25.DataPropertyName = "Remark"
        Me.DataGridViewTextBoxColumn25.HeaderText = "备注"
        Me.DataGridViewTextBoxColumn25.MinimumWidth = 100
        Me.DataGridViewTextBoxColumn25.Name = "ColumnRemark"
        'FlowLayoutPanel6
        Me.FlowLayoutPanel6.AutoSize = True
        Me.FlowLayoutPanel6.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel6.Controls.Add(Me.CheckBoxMustBCC)
        Me.FlowLayoutPanel6.Controls.Add(Me.CheckBoxMustBCCOnlyOuter)
        Me.FlowLayoutPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel6.Location = New System.Drawing.Point(2, 124)
        Me.FlowLayoutPanel6.Margin = New System.Windows.Forms.Padding(2)
        Me.FlowLayoutPanel6.Name = "FlowLayoutPanel6"
        Me.FlowLayoutPanel6.Size = New System.Drawing.Size(735, 28)
        Me.FlowLayoutPanel6.TabIndex = 3
        'CheckBoxMustBCC
        Me.CheckBoxMustBCC.AutoSize = True
        Me.CheckBoxMustBCC.Location = New System.Drawing.Point(2, 2)
        Me.CheckBoxMustBCC.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxMustBCC.Name = "CheckBoxMustBCC"
        Me.CheckBoxMustBCC.Size = New System.Drawing.Size(352, 23)
        Me.CheckBoxMustBCC.TabIndex = 45
        Me.CheckBoxMustBCC.Text = "强制添加默认密送收件人(抄送，暗送，密送)"
        Me.CheckBoxMustBCC.UseVisualStyleBackColor = True
        'CheckBoxMustBCCOnlyOuter
        Me.CheckBoxMustBCCOnlyOuter.AutoSize = True
        Me.CheckBoxMustBCCOnlyOuter.Location = New System.Drawing.Point(358, 2)
        Me.CheckBoxMustBCCOnlyOuter.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxMustBCCOnlyOuter.Name = "CheckBoxMustBCCOnlyOuter"
        Me.CheckBoxMustBCCOnlyOuter.Size = New System.Drawing.Size(158, 23)
        Me.CheckBoxMustBCCOnlyOuter.TabIndex = 46
        Me.CheckBoxMustBCCOnlyOuter.Text = "只强制外单位邮件"
        Me.CheckBoxMustBCCOnlyOuter.UseVisualStyleBackColor = True
        'FlowLayoutPanel7
        Me.FlowLayoutPanel7.Controls.Add(Me.Label15)
        Me.FlowLayoutPanel7.Controls.Add(Me.CheckBoxDefaultReplyOuter)
        Me.FlowLayoutPanel7.Controls.Add(Me.CheckBoxDefaultReplyOuterAddCC)
        Me.FlowLayoutPanel7.Controls.Add(Me.CheckBoxDefaultReplyOuterAddBCC)
        Me.FlowLayoutPanel7.Controls.Add(Me.Label20)
        Me.FlowLayoutPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel7.Location = New System.Drawing.Point(2, 246)
        Me.FlowLayoutPanel7.Margin = New System.Windows.Forms.Padding(2)
        Me.FlowLayoutPanel7.Name = "FlowLayoutPanel7"
        Me.FlowLayoutPanel7.Size = New System.Drawing.Size(735, 64)
        Me.FlowLayoutPanel7.TabIndex = 48
        'Label15
        Me.Label15.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft YaHei UI", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(2, 5)
        Me.Label15.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(153, 17)
        Me.Label15.TabIndex = 37
        Me.Label15.Text = "回复外部邮件的缺省密送收件人"
        'CheckBoxDefaultReplyOuter
        Me.CheckBoxDefaultReplyOuter.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CheckBoxDefaultReplyOuter.AutoSize = True
        Me.CheckBoxDefaultReplyOuter.Location = New System.Drawing.Point(159, 2)
        Me.CheckBoxDefaultReplyOuter.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxDefaultReplyOuter.Name = "CheckBoxDefaultReplyOuter"
        Me.CheckBoxDefaultReplyOuter.Size = New System.Drawing.Size(61, 23)
        Me.CheckBoxDefaultReplyOuter.TabIndex = 3
        Me.CheckBoxDefaultReplyOuter.Text = "无内容"
        Me.CheckBoxDefaultReplyOuter.UseVisualStyleBackColor = True
        'CheckBoxDefaultReplyOuterAddBCC
        Me.CheckBoxDefaultReplyOuterAddBCC.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CheckBoxDefaultReplyOuterAddBCC.AutoSize = True
        Me.CheckBoxDefaultReplyOuterAddBCC.Location = New System.Drawing.Point(350, 2)
        Me.CheckBoxDefaultReplyOuterAddBCC.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxDefaultReplyOuterAddBCC.Name = "CheckBoxDefaultReplyOuterAddBCC"
        Me.CheckBoxDefaultReplyOuterAddBCC.Size = New System.Drawing.Size(132, 23)
        Me.CheckBoxDefaultReplyOuterAddBCC.TabIndex = 8
        Me.CheckBoxDefaultReplyOuterAddBCC.Text = "同时添加密送人"
        Me.CheckBoxDefaultReplyOuterAddBCC.UseVisualStyleBackColor = True
        'Label20
        Me.Label20.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(2, 27)
        Me.Label20.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(609, 19)
        Me.Label20.TabIndex = 34
        Me.Label20.Text = "设置此密送收件人并勾选强制密送后，每封内部邮件都会自动加入密送收件人，不会弹出发送人干扰"
        'TextBoxDefaultReplyOuter
        Me.TextBoxDefaultReplyOuter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBoxDefaultReplyOuter.Location = New System.Drawing.Point(2, 314)
        Me.TextBoxDefaultReplyOuter.Margin = New System.Windows.Forms.Padding(2)
        Me.TextBoxDefaultReplyOuter.Multiline = True
        Me.TextBoxDefaultReplyOuter.Name = "TextBoxDefaultReplyOuter"
        Me.TextBoxDefaultReplyOuter.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxDefaultReplyOuter.Size = New System.Drawing.Size(735, 86)
        Me.TextBoxDefaultReplyOuter.TabIndex = 4
        'FlowLayoutPanel9
        Me.FlowLayoutPanel9.AutoSize = True
        Me.FlowLayoutPanel9.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel9.Controls.Add(Me.CheckBoxReplyMessageTemplate)
        Me.FlowLayoutPanel9.Controls.Add(Me.CheckBoxNewMessageTemplate)
        Me.FlowLayoutPanel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel9.Location = New System.Drawing.Point(2, 562)
        Me.FlowLayoutPanel9.Margin = New System.Windows.Forms.Padding(2)
        Me.FlowLayoutPanel9.Name = "FlowLayoutPanel9"
        Me.FlowLayoutPanel9.Size = New System.Drawing.Size(735, 32)
        Me.FlowLayoutPanel9.TabIndex = 50
        'CheckBoxNewMessageTemplate
        Me.CheckBoxNewMessageTemplate.AutoSize = True
        Me.CheckBoxNewMessageTemplate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckBoxNewMessageTemplate.Font = New System.Drawing.Font("Microsoft YaHei UI", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxNewMessageTemplate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckBoxNewMessageTemplate.Location = New System.Drawing.Point(258, 2)
        Me.CheckBoxNewMessageTemplate.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxNewMessageTemplate.Name = "CheckBoxNewMessageTemplate"
        Me.CheckBoxNewMessageTemplate.Size = New System.Drawing.Size(297, 21)
        Me.CheckBoxNewMessageTemplate.TabIndex = 43
        Me.CheckBoxNewMessageTemplate.Text = "仅对新建邮件有效(用于强制添加抄送人)"
        Me.CheckBoxNewMessageTemplate.UseVisualStyleBackColor = True
        'TabPageMultipleTo
        Me.TabPageMultipleTo.Controls.Add(Me.TableLayoutPanel9)
        Me.TabPageMultipleTo.Location = New System.Drawing.Point(4, 28)
        Me.TabPageMultipleTo.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPageMultipleTo.Name = "TabPageMultipleTo"
        Me.TabPageMultipleTo.Padding = New System.Windows.Forms.Padding(2)
        Me.TabPageMultipleTo.Size = New System.Drawing.Size(743, 600)
        Me.TabPageMultipleTo.TabIndex = 6
        Me.TabPageMultipleTo.Text = "收件人数±1"
        Me.TabPageMultipleTo.UseVisualStyleBackColor = True
        'TableLayoutPanel9
        Me.TableLayoutPanel9.ColumnCount = 1
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel9.Controls.Add(Me.CheckBoxShowConfirmCheckBox, 0, 3)
        Me.TableLayoutPanel9.Controls.Add(Me.CheckBoxMultipleTo, 0, 0)
        Me.TableLayoutPanel9.Controls.Add(Me.DataGridViewMultipleTo, 0, 1)
        Me.TableLayoutPanel9.Controls.Add(Me.CheckBoxCheckExchangeServerMailAddress, 0, 1)
        Me.TableLayoutPanel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel9.Location = New System.Drawing.Point(2, 2)
        Me.TableLayoutPanel9.Margin = New System.Windows.Forms.Padding(2)
        Me.TableLayoutPanel9.Name = "TableLayoutPanel9"
        Me.TableLayoutPanel9.RowCount = 4
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.580645!))
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 92.41936!))
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 78.0!))
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 47.0!))
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel9.Size = New System.Drawing.Size(739, 596)
        Me.TableLayoutPanel9.TabIndex = 26
        'CheckBoxShowConfirmCheckBox
        Me.CheckBoxShowConfirmCheckBox.AutoSize = True
        Me.CheckBoxShowConfirmCheckBox.Location = New System.Drawing.Point(4, 552)
        Me.CheckBoxShowConfirmCheckBox.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBoxShowConfirmCheckBox.Name = "CheckBoxShowConfirmCheckBox"
        Me.CheckBoxShowConfirmCheckBox.Size = New System.Drawing.Size(513, 23)
        Me.CheckBoxShowConfirmCheckBox.TabIndex = 27
        Me.CheckBoxShowConfirmCheckBox.Text = "超出人数时弹出确认提示，否则自动添加到密件抄送(收件人数超过设定收件人数"
        Me.CheckBoxShowConfirmCheckBox.UseVisualStyleBackColor = True
        'CheckBoxMultipleTo
        Me.CheckBoxMultipleTo.AutoSize = True
        Me.CheckBoxMultipleTo.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBoxMultipleTo.Location = New System.Drawing.Point(2, 2)
        Me.CheckBoxMultipleTo.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxMultipleTo.Name = "CheckBoxMultipleTo"
        Me.CheckBoxMultipleTo.Size = New System.Drawing.Size(735, 23)
        Me.CheckBoxMultipleTo.TabIndex = 25
        Me.CheckBoxMultipleTo.Text = "收件人数过多检查 设定收件人数为："
        Me.CheckBoxMultipleTo.UseVisualStyleBackColor = True
        'DataGridViewMultipleTo
        Me.DataGridViewMultipleTo.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DataGridViewMultipleTo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewMultipleTo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn21})
        Me.DataGridViewMultipleTo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewMultipleTo.Location = New System.Drawing.Point(2, 37)
        Me.DataGridViewMultipleTo.Margin = New System.Windows.Forms.Padding(2)
        Me.DataGridViewMultipleTo.Name = "DataGridViewMultipleTo"
        Me.DataGridViewMultipleTo.RowTemplate.Height = 24
        Me.DataGridViewMultipleTo.Size = New System.Drawing.Size(735, 431)
        Me.DataGridViewMultipleTo.TabIndex = 24
        'DataGridViewTextBoxColumn21
        Me.DataGridViewTextBoxColumn21.DataPropertyName = "Name"
        Me.DataGridViewTextBoxColumn21.HeaderText = "关键字"
        Me.DataGridViewTextBoxColumn21.Name = "ColumnTestDomain"
        Me.DataGridViewTextBoxColumn21.Width = 416
        'CheckBoxCheckExchangeServerMailAddress
        Me.CheckBoxCheckExchangeServerMailAddress.AutoSize = True
        Me.CheckBoxCheckExchangeServerMailAddress.Location = New System.Drawing.Point(4, 474)
        Me.CheckBoxCheckExchangeServerMailAddress.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBoxCheckExchangeServerMailAddress.Name = "CheckBoxCheckExchangeServerMailAddress"
        Me.CheckBoxCheckExchangeServerMailAddress.Size = New System.Drawing.Size(566, 61)
        Me.CheckBoxCheckExchangeServerMailAddress.TabIndex = 26
        Me.CheckBoxCheckExchangeServerMailAddress.Text = "同时检查 Exchange 地址(收件人地址如果和邮件内的地址不同，则也会计" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "入收件人数里，如果 Email 地址格式的显示名)"
        Me.CheckBoxCheckExchangeServerMailAddress.UseVisualStyleBackColor = True
        'TabPageAttachment
        Me.TabPageAttachment.AutoScroll = True
        Me.TabPageAttachment.Controls.Add(Me.TableLayoutPanel4)
        Me.TabPageAttachment.Location = New System.Drawing.Point(4, 28)
        Me.TabPageAttachment.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPageAttachment.Name = "TabPageAttachment"
        Me.TabPageAttachment.Padding = New System.Windows.Forms.Padding(2)
        Me.TabPageAttachment.Size = New System.Drawing.Size(743, 600)
        Me.TabPageAttachment.TabIndex = 1
        Me.TabPageAttachment.Text = "附件"
        Me.TabPageAttachment.UseVisualStyleBackColor = True
        'TableLayoutPanel4
        Me.TableLayoutPanel4.ColumnCount = 1
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.FlowLayoutPanel16, 0, 9)
        Me.TableLayoutPanel4.Controls.Add(Me.FlowLayoutPanel15, 0, 8)
        Me.TableLayoutPanel4.Controls.Add(Me.FlowLayoutPanel14, 0, 7)
        Me.TableLayoutPanel4.Controls.Add(Me.FlowLayoutPanel13, 0, 6)
        Me.TableLayoutPanel4.Controls.Add(Me.FlowLayoutPanel12, 0, 5)
        Me.TableLayoutPanel4.Controls.Add(Me.FlowLayoutPanel11, 0, 4)
        Me.TableLayoutPanel4.Controls.Add(Me.DataGridViewAttachment, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.FlowLayoutPanel10, 0, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.CheckBoxAttachment, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.CheckBoxNeedZip, 0, 3)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(2, 2)
        Me.TableLayoutPanel4.Margin = New System.Windows.Forms.Padding(2)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 10
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.885953!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 46.02815!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.884211!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.885953!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.885953!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.885953!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.885953!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.885953!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.885953!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.885953!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(739, 596)
        Me.TableLayoutPanel4.TabIndex = 16
        'FlowLayoutPanel16
        Me.FlowLayoutPanel16.AutoSize = True
        Me.FlowLayoutPanel16.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel16.Controls.Add(Me.Label28)
        Me.FlowLayoutPanel16.Controls.Add(Me.TextBoxExcludeExts)
        Me.FlowLayoutPanel16.Controls.Add(Me.ButtonClearFolder)
        Me.FlowLayoutPanel16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel16.Location = New System.Drawing.Point(2, 562)
        Me.FlowLayoutPanel16.Margin = New System.Windows.Forms.Padding(2)
        Me.FlowLayoutPanel16.Name = "FlowLayoutPanel16"
        Me.FlowLayoutPanel16.Size = New System.Drawing.Size(735, 32)
        Me.FlowLayoutPanel16.TabIndex = 16
        'Label28
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(2, 0)
        Me.Label28.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(19, 19)
        Me.Label28.TabIndex = 10
        Me.Label28.Text = ". "
        'TextBoxExcludeExts
        Me.TextBoxExcludeExts.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.TextBoxExcludeExts.Location = New System.Drawing.Point(25, 3)
        Me.TextBoxExcludeExts.Margin = New System.Windows.Forms.Padding(2)
        Me.TextBoxExcludeExts.Name = "TextBoxExcludeExts"
        Me.TextBoxExcludeExts.Size = New System.Drawing.Size(372, 27)
        Me.TextBoxExcludeExts.TabIndex = 11
        Me.TextBoxExcludeExts.Text = "jpg|jpeg|doc|pdf"
        'ButtonClearFolder
        Me.ButtonClearFolder.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ButtonClearFolder.AutoSize = True
        Me.ButtonClearFolder.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonClearFolder.Location = New System.Drawing.Point(401, 2)
        Me.ButtonClearFolder.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonClearFolder.Name = "ButtonClearFolder"
        Me.ButtonClearFolder.Size = New System.Drawing.Size(132, 29)
        Me.ButtonClearFolder.TabIndex = 12
        Me.ButtonClearFolder.Tag = "ClearFolder"
        Me.ButtonClearFolder.Text = "清空收件箱"
        Me.ButtonClearFolder.UseVisualStyleBackColor = True
        'FlowLayoutPanel15
        Me.FlowLayoutPanel15.AutoSize = True
        Me.FlowLayoutPanel15.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel15.Controls.Add(Me.Label27)
        Me.FlowLayoutPanel15.Controls.Add(Me.CheckBoxExcludeOthers)
        Me.FlowLayoutPanel15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel15.Location = New System.Drawing.Point(2, 527)
        Me.FlowLayoutPanel15.Margin = New System.Windows.Forms.Padding(2)
        Me.FlowLayoutPanel15.Name = "FlowLayoutPanel15"
        Me.FlowLayoutPanel15.Size = New System.Drawing.Size(735, 31)
        Me.FlowLayoutPanel15.TabIndex = 15
        'Label27
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(2, 0)
        Me.Label27.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(19, 19)
        Me.Label27.TabIndex = 10
        Me.Label27.Text = ". "
        'CheckBoxExcludeOthers
        Me.CheckBoxExcludeOthers.AutoSize = True
        Me.CheckBoxExcludeOthers.Checked = True
        Me.CheckBoxExcludeOthers.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxExcludeOthers.Location = New System.Drawing.Point(25, 2)
        Me.CheckBoxExcludeOthers.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxExcludeOthers.Name = "CheckBoxExcludeOthers"
        Me.CheckBoxExcludeOthers.Size = New System.Drawing.Size(288, 23)
        Me.CheckBoxExcludeOthers.TabIndex = 10
        Me.CheckBoxExcludeOthers.Text = "不处理其它任何(微软交换服务器生成的)文件"
        Me.CheckBoxExcludeOthers.UseVisualStyleBackColor = True
        'FlowLayoutPanel14
        Me.FlowLayoutPanel14.AutoSize = True
        Me.FlowLayoutPanel14.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel14.Controls.Add(Me.Label26)
        Me.FlowLayoutPanel14.Controls.Add(Me.CheckBoxExcludeVCF)
        Me.FlowLayoutPanel14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel14.Location = New System.Drawing.Point(2, 492)
        Me.FlowLayoutPanel14.Margin = New System.Windows.Forms.Padding(2)
        Me.FlowLayoutPanel14.Name = "FlowLayoutPanel14"
        Me.FlowLayoutPanel14.Size = New System.Drawing.Size(735, 31)
        Me.FlowLayoutPanel14.TabIndex = 14
        'Label26
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(2, 0)
        Me.Label26.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(19, 19)
        Me.Label26.TabIndex = 10
        Me.Label26.Text = ". "
        'CheckBoxExcludeVCF
        Me.CheckBoxExcludeVCF.AutoSize = True
        Me.CheckBoxExcludeVCF.Checked = True
        Me.CheckBoxExcludeVCF.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxExcludeVCF.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckBoxExcludeVCF.Location = New System.Drawing.Point(25, 2)
        Me.CheckBoxExcludeVCF.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxExcludeVCF.Name = "CheckBoxExcludeVCF"
        Me.CheckBoxExcludeVCF.Size = New System.Drawing.Size(303, 23)
        Me.CheckBoxExcludeVCF.TabIndex = 9
        Me.CheckBoxExcludeVCF.Text = "不处理名片文件(文件名中含有 电子名片）"
        Me.CheckBoxExcludeVCF.UseVisualStyleBackColor = True
        'FlowLayoutPanel13
        Me.FlowLayoutPanel13.AutoSize = True
        Me.FlowLayoutPanel13.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel13.Controls.Add(Me.Label25)
        Me.FlowLayoutPanel13.Controls.Add(Me.CheckBoxExcludeICS)
        Me.FlowLayoutPanel13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel13.Location = New System.Drawing.Point(2, 457)
        Me.FlowLayoutPanel13.Margin = New System.Windows.Forms.Padding(2)
        Me.FlowLayoutPanel13.Name = "FlowLayoutPanel13"
        Me.FlowLayoutPanel13.Size = New System.Drawing.Size(735, 31)
        Me.FlowLayoutPanel13.TabIndex = 13
        'Label25
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(2, 0)
        Me.Label25.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(19, 19)
        Me.Label25.TabIndex = 10
        Me.Label25.Text = ". "
        'CheckBoxExcludeICS
        Me.CheckBoxExcludeICS.AutoSize = True
        Me.CheckBoxExcludeICS.Checked = True
        Me.CheckBoxExcludeICS.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxExcludeICS.Location = New System.Drawing.Point(25, 2)
        Me.CheckBoxExcludeICS.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxExcludeICS.Name = "CheckBoxExcludeICS"
        Me.CheckBoxExcludeICS.Size = New System.Drawing.Size(276, 23)
        Me.CheckBoxExcludeICS.TabIndex = 9
        Me.CheckBoxExcludeICS.Text = "不处理日历(邮件交换服务器生成的日历)"
        Me.CheckBoxExcludeICS.UseVisualStyleBackColor = True
        'FlowLayoutPanel12
        Me.FlowLayoutPanel12.AutoSize = True
        Me.FlowLayoutPanel12.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel12.Controls.Add(Me.Label16)
        Me.FlowLayoutPanel12.Controls.Add(Me.CheckBoxExcludeMSG)
        Me.FlowLayoutPanel12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel12.Location = New System.Drawing.Point(2, 422)
        Me.FlowLayoutPanel12.Margin = New System.Windows.Forms.Padding(2)
        Me.FlowLayoutPanel12.Name = "FlowLayoutPanel12"
        Me.FlowLayoutPanel12.Size = New System.Drawing.Size(735, 31)
        Me.FlowLayoutPanel12.TabIndex = 12
        'Label16
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(2, 0)
        Me.Label16.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(19, 19)
        Me.Label16.TabIndex = 10
        Me.Label16.Text = ". "
        'CheckBoxExcludeMSG
        Me.CheckBoxExcludeMSG.AutoSize = True
        Me.CheckBoxExcludeMSG.Checked = True
        Me.CheckBoxExcludeMSG.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxExcludeMSG.Location = New System.Drawing.Point(25, 2)
        Me.CheckBoxExcludeMSG.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxExcludeMSG.Name = "CheckBoxExcludeMSG"
        Me.CheckBoxExcludeMSG.Size = New System.Drawing.Size(289, 23)
        Me.CheckBoxExcludeMSG.TabIndex = 9
        Me.CheckBoxExcludeMSG.Text = ".msg 文件(OutLook 自动生成的备份邮件)"
        Me.CheckBoxExcludeMSG.UseVisualStyleBackColor = True
        'FlowLayoutPanel11
        Me.FlowLayoutPanel11.AutoSize = True
        Me.FlowLayoutPanel11.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel11.Controls.Add(Me.Label14)
        Me.FlowLayoutPanel11.Controls.Add(Me.CheckBoxExcludePNG)
        Me.FlowLayoutPanel11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel11.Location = New System.Drawing.Point(2, 387)
        Me.FlowLayoutPanel11.Margin = New System.Windows.Forms.Padding(2)
        Me.FlowLayoutPanel11.Name = "FlowLayoutPanel11"
        Me.FlowLayoutPanel11.Size = New System.Drawing.Size(735, 31)
        Me.FlowLayoutPanel11.TabIndex = 11
        'Label14
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(2, 0)
        Me.Label14.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(19, 19)
        Me.Label14.TabIndex = 10
        Me.Label14.Text = ". "
        'CheckBoxExcludePNG
        Me.CheckBoxExcludePNG.AutoSize = True
        Me.CheckBoxExcludePNG.Checked = True
        Me.CheckBoxExcludePNG.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxExcludePNG.Location = New System.Drawing.Point(25, 2)
        Me.CheckBoxExcludePNG.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxExcludePNG.Name = "CheckBoxExcludePNG"
        Me.CheckBoxExcludePNG.Size = New System.Drawing.Size(258, 23)
        Me.CheckBoxExcludePNG.TabIndex = 9
        Me.CheckBoxExcludePNG.Text = "不处理所有图片文件(*.png,*.jpg,*.gif..."
        Me.CheckBoxExcludePNG.UseVisualStyleBackColor = True
        'DataGridViewAttachment
        Me.DataGridViewAttachment.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DataGridViewAttachment.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewAttachment.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn3})
        Me.DataGridViewAttachment.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewAttachment.Location = New System.Drawing.Point(2, 37)
        Me.DataGridViewAttachment.Margin = New System.Windows.Forms.Padding(2)
        Me.DataGridViewAttachment.Name = "DataGridViewAttachment"
        Me.DataGridViewAttachment.RowTemplate.Height = 24
        Me.DataGridViewAttachment.Size = New System.Drawing.Size(735, 270)
        Me.DataGridViewAttachment.TabIndex = 6
        'DataGridViewTextBoxColumn3
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "Name"
        Me.DataGridViewTextBoxColumn3.HeaderText = "关键字"
        Me.DataGridViewTextBoxColumn3.Name = "ColumnAttachment"
        Me.DataGridViewTextBoxColumn3.Width = 416
        'FlowLayoutPanel10
        Me.FlowLayoutPanel10.Controls.Add(Me.Label11)
        Me.FlowLayoutPanel10.Controls.Add(Me.TextBoxMaxAttachmentSize)
        Me.FlowLayoutPanel10.Controls.Add(Me.Label13)
        Me.FlowLayoutPanel10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel10.Location = New System.Drawing.Point(2, 311)
        Me.FlowLayoutPanel10.Margin = New System.Windows.Forms.Padding(2)
        Me.FlowLayoutPanel10.Name = "FlowLayoutPanel10"
        Me.FlowLayoutPanel10.Size = New System.Drawing.Size(735, 37)
        Me.FlowLayoutPanel10.TabIndex = 8
        'Label11
        Me.Label11.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(2, 6)
        Me.Label11.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(161, 19)
        Me.Label11.TabIndex = 13
        Me.Label11.Text = "附件大于多少MB截图，小于"
        'Label13
        Me.Label13.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(221, 6)
        Me.Label13.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(21, 19)
        Me.Label13.TabIndex = 15
        Me.Label13.Text = "MB"
        'CheckBoxNeedZip
        Me.CheckBoxNeedZip.AutoSize = True
        Me.CheckBoxNeedZip.Location = New System.Drawing.Point(2, 352)
        Me.CheckBoxNeedZip.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxNeedZip.Name = "CheckBoxNeedZip"
        Me.CheckBoxNeedZip.Size = New System.Drawing.Size(507, 23)
        Me.CheckBoxNeedZip.TabIndex = 8
        Me.CheckBoxNeedZip.Text = "强制压缩加密的 7Z 压缩包（需要已经安装7zip 解压和压缩）"
        Me.CheckBoxNeedZip.UseVisualStyleBackColor = True
        'CheckBoxAttachment
        Me.CheckBoxAttachment.AutoSize = True
        Me.CheckBoxAttachment.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBoxAttachment.Location = New System.Drawing.Point(2, 2)
        Me.CheckBoxAttachment.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxAttachment.Name = "CheckBoxAttachment"
        Me.CheckBoxAttachment.Size = New System.Drawing.Size(735, 23)
        Me.CheckBoxAttachment.TabIndex = 7
        Me.CheckBoxAttachment.Text = "打开附件"
        Me.CheckBoxAttachment.UseVisualStyleBackColor = True
        'TabPagePassword
        Me.TabPagePassword.AutoScroll = True
        Me.TabPagePassword.Controls.Add(Me.TableLayoutPanel5)
        Me.TabPagePassword.Location = New System.Drawing.Point(4, 28)
        Me.TabPagePassword.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPagePassword.Name = "TabPagePassword"
        Me.TabPagePassword.Padding = New System.Windows.Forms.Padding(2)
        Me.TabPagePassword.Size = New System.Drawing.Size(743, 600)
        Me.TabPagePassword.TabIndex = 2
        Me.TabPagePassword.Text = "密码"
        Me.TabPagePassword.UseVisualStyleBackColor = True
        'TableLayoutPanel5
        Me.TableLayoutPanel5.AutoSize = True
        Me.TableLayoutPanel5.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel5.ColumnCount = 1
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.CheckBoxPassword, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.TextBoxPasswordMailBody, 0, 4)
        Me.TableLayoutPanel5.Controls.Add(Me.Label7, 0, 3)
        Me.TableLayoutPanel5.Controls.Add(Me.DataGridViewPassword, 0, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.FlowLayoutPanel17, 0, 2)
        Me.TableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(2, 2)
        Me.TableLayoutPanel5.Margin = New System.Windows.Forms.Padding(2)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 5
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.832849!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 53.46777!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.018332!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.516805!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 29.16424!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(739, 596)
        Me.TableLayoutPanel5.TabIndex = 15
        'CheckBoxPassword
        Me.CheckBoxPassword.AutoSize = True
        Me.CheckBoxPassword.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckBoxPassword.Location = New System.Drawing.Point(2, 2)
        Me.CheckBoxPassword.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxPassword.Name = "CheckBoxPassword"
        Me.CheckBoxPassword.Size = New System.Drawing.Size(735, 30)
        Me.CheckBoxPassword.TabIndex = 9
        Me.CheckBoxPassword.Text = "检查以下关键字的邮件，强制加密码"
        Me.CheckBoxPassword.UseVisualStyleBackColor = True
        'TextBoxPasswordMailBody
        Me.TextBoxPasswordMailBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBoxPasswordMailBody.Location = New System.Drawing.Point(2, 421)
        Me.TextBoxPasswordMailBody.Margin = New System.Windows.Forms.Padding(2)
        Me.TextBoxPasswordMailBody.Multiline = True
        Me.TextBoxPasswordMailBody.Name = "TextBoxPasswordMailBody"
        Me.TextBoxPasswordMailBody.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxPasswordMailBody.Size = New System.Drawing.Size(735, 173)
        Me.TextBoxPasswordMailBody.TabIndex = 11
        Me.TextBoxPasswordMailBody.Text = "密码是扫二维码关注微笑云公众号并回复邮件附件密码获取！"
        'Label7
        Me.Label7.AutoSize = True
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label7.Location = New System.Drawing.Point(2, 400)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(735, 19)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "密码正文(密码不是固定的，每次都通过下面随机的方法产生)："
        'DataGridViewPassword
        Me.DataGridViewPassword.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DataGridViewPassword.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewPassword.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn7})
        Me.DataGridViewPassword.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewPassword.Location = New System.Drawing.Point(2, 36)
        Me.DataGridViewPassword.Margin = New System.Windows.Forms.Padding(2)
        Me.DataGridViewPassword.Name = "DataGridViewPassword"
        Me.DataGridViewPassword.RowTemplate.Height = 24
        Me.DataGridViewPassword.Size = New System.Drawing.Size(735, 314)
        Me.DataGridViewPassword.TabIndex = 7
        'DataGridViewTextBoxColumn7
        Me.DataGridViewTextBoxColumn7.DataPropertyName = "Name"
        Me.DataGridViewTextBoxColumn7.HeaderText = "关键字"
        Me.DataGridViewTextBoxColumn7.Name = "ColumnKeyword"
        Me.DataGridViewTextBoxColumn7.Width = 416
        'FlowLayoutPanel17
        Me.FlowLayoutPanel17.AutoSize = True
        Me.FlowLayoutPanel17.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel17.Controls.Add(Me.CheckBoxNeedPassword)
        Me.FlowLayoutPanel17.Controls.Add(Me.Label9)
        Me.FlowLayoutPanel17.Controls.Add(Me.TextBoxDefaultPassword)
        Me.FlowLayoutPanel17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel17.Location = New System.Drawing.Point(2, 354)
        Me.FlowLayoutPanel17.Margin = New System.Windows.Forms.Padding(2)
        Me.FlowLayoutPanel17.Name = "FlowLayoutPanel17"
        Me.FlowLayoutPanel17.Size = New System.Drawing.Size(735, 31)
        Me.FlowLayoutPanel17.TabIndex = 10
        'CheckBoxNeedPassword
        Me.CheckBoxNeedPassword.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CheckBoxNeedPassword.AutoSize = True
        Me.CheckBoxNeedPassword.Location = New System.Drawing.Point(2, 4)
        Me.CheckBoxNeedPassword.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxNeedPassword.Name = "CheckBoxNeedPassword"
        Me.CheckBoxNeedPassword.Size = New System.Drawing.Size(287, 23)
        Me.CheckBoxNeedPassword.TabIndex = 11
        Me.CheckBoxNeedPassword.Text = "默认密码(如果为空则使用随机密码)："
        Me.CheckBoxNeedPassword.UseVisualStyleBackColor = True
        'Label9
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(293, 6)
        Me.Label9.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(103, 19)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "(6-16位 字母数字混合)"
        'TextBoxDefaultPassword
        Me.TextBoxDefaultPassword.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.TextBoxDefaultPassword.Location = New System.Drawing.Point(400, 2)
        Me.TextBoxDefaultPassword.Margin = New System.Windows.Forms.Padding(2)
        Me.TextBoxDefaultPassword.Name = "TextBoxDefaultPassword"
        Me.TextBoxDefaultPassword.Size = New System.Drawing.Size(163, 27)
        Me.TextBoxDefaultPassword.TabIndex = 15
        'TabPageSecret
        Me.TabPageSecret.Controls.Add(Me.TableLayoutPanel6)
        Me.TabPageSecret.Location = New System.Drawing.Point(4, 28)
        Me.TabPageSecret.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPageSecret.Name = "TabPageSecret"
        Me.TabPageSecret.Padding = New System.Windows.Forms.Padding(2)
        Me.TabPageSecret.Size = New System.Drawing.Size(743, 600)
        Me.TabPageSecret.TabIndex = 3
        Me.TabPageSecret.Text = "保密"
        Me.TabPageSecret.UseVisualStyleBackColor = True
        'TableLayoutPanel6
        Me.TableLayoutPanel6.AutoSize = True
        Me.TableLayoutPanel6.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel6.ColumnCount = 1
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel6.Controls.Add(Me.FlowLayoutPanel18, 0, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.DataGridViewSecret, 0, 1)
        Me.TableLayoutPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(2, 2)
        Me.TableLayoutPanel6.Margin = New System.Windows.Forms.Padding(2)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.RowCount = 2
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.767146!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 93.23286!))
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(739, 596)
        Me.TableLayoutPanel6.TabIndex = 13
        'FlowLayoutPanel18
        Me.FlowLayoutPanel18.AutoSize = True
        Me.FlowLayoutPanel18.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel18.Controls.Add(Me.CheckBoxSecret)
        Me.FlowLayoutPanel18.Controls.Add(Me.Label6)
        Me.FlowLayoutPanel18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel18.Location = New System.Drawing.Point(2, 2)
        Me.FlowLayoutPanel18.Margin = New System.Windows.Forms.Padding(2)
        Me.FlowLayoutPanel18.Name = "FlowLayoutPanel18"
        Me.FlowLayoutPanel18.Size = New System.Drawing.Size(735, 36)
        Me.FlowLayoutPanel18.TabIndex = 0
        'CheckBoxSecret
        Me.CheckBoxSecret.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CheckBoxSecret.AutoSize = True
        Me.CheckBoxSecret.Location = New System.Drawing.Point(2, 2)
        Me.CheckBoxSecret.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxSecret.Name = "CheckBoxSecret"
        Me.CheckBoxSecret.Size = New System.Drawing.Size(61, 23)
        Me.CheckBoxSecret.TabIndex = 13
        Me.CheckBoxSecret.Text = "无内容"
        Me.CheckBoxSecret.UseVisualStyleBackColor = True
        'Label6
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(67, 4)
        Me.Label6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(647, 19)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "一般公司都会搞个保密条款，加上后每次有人发邮件的时候都会弹出提示，勾选几个词，加上后就不会有提示了！(大小写不区分！)"
        'DataGridViewSecret
        Me.DataGridViewSecret.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DataGridViewSecret.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewSecret.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn9})
        Me.DataGridViewSecret.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewSecret.Location = New System.Drawing.Point(2, 42)
        Me.DataGridViewSecret.Margin = New System.Windows.Forms.Padding(2)
        Me.DataGridViewSecret.Name = "DataGridViewSecret"
        Me.DataGridViewSecret.RowTemplate.Height = 24
        Me.DataGridViewSecret.Size = New System.Drawing.Size(735, 552)
        Me.DataGridViewSecret.TabIndex = 10
        'DataGridViewTextBoxColumn9
        Me.DataGridViewTextBoxColumn9.DataPropertyName = "Name"
        Me.DataGridViewTextBoxColumn9.HeaderText = "关键字"
        Me.DataGridViewTextBoxColumn9.Name = "ColumnNDASecret"
        Me.DataGridViewTextBoxColumn9.Width = 416
        'TabPageGreetings
        Me.TabPageGreetings.Controls.Add(Me.TableLayoutPanel7)
        Me.TabPageGreetings.Location = New System.Drawing.Point(4, 28)
        Me.TabPageGreetings.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPageGreetings.Name = "TabPageGreetings"
        Me.TabPageGreetings.Padding = New System.Windows.Forms.Padding(2)
        Me.TabPageGreetings.Size = New System.Drawing.Size(743, 600)
        Me.TabPageGreetings.TabIndex = 4
        Me.TabPageGreetings.Text = "称呼"
        Me.TabPageGreetings.UseVisualStyleBackColor = True
        'TableLayoutPanel7
        Me.TableLayoutPanel7.ColumnCount = 1
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel7.Controls.Add(Me.DataGridViewOuterGreetings, 0, 3)
        Me.TableLayoutPanel7.Controls.Add(Me.CheckBoxInnerGreetings, 0, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.DataGridViewInnerGreetings, 0, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.CheckBoxOuterGreetings, 0, 2)
        Me.TableLayoutPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel7.Location = New System.Drawing.Point(2, 2)
        Me.TableLayoutPanel7.Margin = New System.Windows.Forms.Padding(2)
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        Me.TableLayoutPanel7.RowCount = 4
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.526898!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 36.84598!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.516581!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.11054!))
        Me.TableLayoutPanel7.Size = New System.Drawing.Size(739, 596)
        Me.TableLayoutPanel7.TabIndex = 26
        'DataGridViewOuterGreetings
        Me.DataGridViewOuterGreetings.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DataGridViewOuterGreetings.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewOuterGreetings.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn11})
        Me.DataGridViewOuterGreetings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewOuterGreetings.Location = New System.Drawing.Point(2, 297)
        Me.DataGridViewOuterGreetings.Margin = New System.Windows.Forms.Padding(2)
        Me.DataGridViewOuterGreetings.Name = "DataGridViewOuterGreetings"
        Me.DataGridViewOuterGreetings.RowTemplate.Height = 24
        Me.DataGridViewOuterGreetings.Size = New System.Drawing.Size(735, 297)
        Me.DataGridViewOuterGreetings.TabIndex = 27
        'DataGridViewTextBoxColumn11
        Me.DataGridViewTextBoxColumn11.DataPropertyName = "Name"
        Me.DataGridViewTextBoxColumn11.HeaderText = "关键字"
        Me.DataGridViewTextBoxColumn11.Name = "ColumnOuterGreetings"
        Me.DataGridViewTextBoxColumn11.Width = 416
        'CheckBoxInnerGreetings
        Me.CheckBoxInnerGreetings.AutoSize = True
        Me.CheckBoxInnerGreetings.Location = New System.Drawing.Point(2, 2)
        Me.CheckBoxInnerGreetings.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxInnerGreetings.Name = "CheckBoxInnerGreetings"
        Me.CheckBoxInnerGreetings.Size = New System.Drawing.Size(520, 23)
        Me.CheckBoxInnerGreetings.TabIndex = 14
        Me.CheckBoxInnerGreetings.Text = "新建邮件自动加入内称呼：(必须用空格隔开留两个空格再写内容，自动保存新称呼)"
        Me.CheckBoxInnerGreetings.UseVisualStyleBackColor = True
        'DataGridViewInnerGreetings
        Me.DataGridViewInnerGreetings.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DataGridViewInnerGreetings.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewInnerGreetings.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn13})
        Me.DataGridViewInnerGreetings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewInnerGreetings.Location = New System.Drawing.Point(2, 34)
        Me.DataGridViewInnerGreetings.Margin = New System.Windows.Forms.Padding(2)
        Me.DataGridViewInnerGreetings.Name = "DataGridViewInnerGreetings"
        Me.DataGridViewInnerGreetings.RowTemplate.Height = 24
        Me.DataGridViewInnerGreetings.Size = New System.Drawing.Size(735, 215)
        Me.DataGridViewInnerGreetings.TabIndex = 15
        'DataGridViewTextBoxColumn13
        Me.DataGridViewTextBoxColumn13.DataPropertyName = "Name"
        Me.DataGridViewTextBoxColumn13.HeaderText = "关键字"
        Me.DataGridViewTextBoxColumn13.Name = "ColumnInnerGreetings"
        Me.DataGridViewTextBoxColumn13.Width = 416
        'CheckBoxOuterGreetings
        Me.CheckBoxOuterGreetings.AutoSize = True
        Me.CheckBoxOuterGreetings.Location = New System.Drawing.Point(2, 253)
        Me.CheckBoxOuterGreetings.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxOuterGreetings.Name = "CheckBoxOuterGreetings"
        Me.CheckBoxOuterGreetings.Size = New System.Drawing.Size(505, 23)
        Me.CheckBoxOuterGreetings.TabIndex = 26
        Me.CheckBoxOuterGreetings.Text = "新建邮件自动加入外称呼：(必须用空格隔开留两个空格再写内容，自动保存新称呼)"
        Me.CheckBoxOuterGreetings.UseVisualStyleBackColor = True
        'TabPageTitles
        Me.TabPageTitles.Controls.Add(Me.TableLayoutPanel8)
        Me.TabPageTitles.Location = New System.Drawing.Point(4, 28)
        Me.TabPageTitles.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPageTitles.Name = "TabPageTitles"
        Me.TabPageTitles.Padding = New System.Windows.Forms.Padding(2)
        Me.TabPageTitles.Size = New System.Drawing.Size(743, 600)
        Me.TabPageTitles.TabIndex = 5
        Me.TabPageTitles.Text = "主题"
        Me.TabPageTitles.UseVisualStyleBackColor = True
        'TableLayoutPanel8
        Me.TableLayoutPanel8.ColumnCount = 1
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel8.Controls.Add(Me.CheckBoxInnerTitles, 0, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.DataGridViewOuterTitles, 0, 3)
        Me.TableLayoutPanel8.Controls.Add(Me.CheckBoxOuterTitles, 0, 2)
        Me.TableLayoutPanel8.Controls.Add(Me.DataGridViewInnerTitles, 0, 1)
        Me.TableLayoutPanel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel8.Location = New System.Drawing.Point(2, 2)
        Me.TableLayoutPanel8.Margin = New System.Windows.Forms.Padding(2)
        Me.TableLayoutPanel8.Name = "TableLayoutPanel8"
        Me.TableLayoutPanel8.RowCount = 4
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.498429!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 43.68028!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.498429!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 43.32286!))
        Me.TableLayoutPanel8.Size = New System.Drawing.Size(739, 596)
        Me.TableLayoutPanel8.TabIndex = 27
        'CheckBoxInnerTitles
        Me.CheckBoxInnerTitles.AutoSize = True
        Me.CheckBoxInnerTitles.Location = New System.Drawing.Point(2, 2)
        Me.CheckBoxInnerTitles.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxInnerTitles.Name = "CheckBoxInnerTitles"
        Me.CheckBoxInnerTitles.Size = New System.Drawing.Size(322, 23)
        Me.CheckBoxInnerTitles.TabIndex = 19
        Me.CheckBoxInnerTitles.Text = "新建内部邮件缺省主题(一个一行，自动保存)："
        Me.CheckBoxInnerTitles.UseVisualStyleBackColor = True
        'DataGridViewOuterTitles
        Me.DataGridViewOuterTitles.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DataGridViewOuterTitles.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewOuterTitles.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn4})
        Me.DataGridViewOuterTitles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewOuterTitles.Location = New System.Drawing.Point(2, 338)
        Me.DataGridViewOuterTitles.Margin = New System.Windows.Forms.Padding(2)
        Me.DataGridViewOuterTitles.Name = "DataGridViewOuterTitles"
        Me.DataGridViewOuterTitles.RowTemplate.Height = 24
        Me.DataGridViewOuterTitles.Size = New System.Drawing.Size(735, 256)
        Me.DataGridViewOuterTitles.TabIndex = 21
        'DataGridViewTextBoxColumn4
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "Name"
        Me.DataGridViewTextBoxColumn4.HeaderText = "关键字"
        Me.DataGridViewTextBoxColumn4.Name = "ColumnTitleOuter"
        Me.DataGridViewTextBoxColumn4.Width = 416
        'CheckBoxOuterTitles
        Me.CheckBoxOuterTitles.AutoSize = True
        Me.CheckBoxOuterTitles.Location = New System.Drawing.Point(2, 300)
        Me.CheckBoxOuterTitles.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxOuterTitles.Name = "CheckBoxOuterTitles"
        Me.CheckBoxOuterTitles.Size = New System.Drawing.Size(273, 23)
        Me.CheckBoxOuterTitles.TabIndex = 22
        Me.CheckBoxOuterTitles.Text = "新建外部邮件缺省主题："
        Me.CheckBoxOuterTitles.UseVisualStyleBackColor = True
        'DataGridViewInnerTitles
        Me.DataGridViewInnerTitles.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DataGridViewInnerTitles.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewInnerTitles.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn17})
        Me.DataGridViewInnerTitles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewInnerTitles.Location = New System.Drawing.Point(2, 40)
        Me.DataGridViewInnerTitles.Margin = New System.Windows.Forms.Padding(2)
        Me.DataGridViewInnerTitles.Name = "DataGridViewInnerTitles"
        Me.DataGridViewInnerTitles.RowTemplate.Height = 24
        Me.DataGridViewInnerTitles.Size = New System.Drawing.Size(735, 256)
        Me.DataGridViewInnerTitles.TabIndex = 18
        'DataGridViewTextBoxColumn17
        Me.DataGridViewTextBoxColumn17.DataPropertyName = "Name"
        Me.DataGridViewTextBoxColumn17.HeaderText = "关键字"
        Me.DataGridViewTextBoxColumn17.Name = "ColumnTitleInner"
        Me.DataGridViewTextBoxColumn17.Width = 416
        'TabPageCustomize
        Me.TabPageCustomize.Controls.Add(Me.TableLayoutPanel10)
        Me.TabPageCustomize.Location = New System.Drawing.Point(4, 28)
        Me.TabPageCustomize.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPageCustomize.Name = "TabPageCustomize"
        Me.TabPageCustomize.Padding = New System.Windows.Forms.Padding(2)
        Me.TabPageCustomize.Size = New System.Drawing.Size(743, 600)
        Me.TabPageCustomize.TabIndex = 7
        Me.TabPageCustomize.Text = "邮件发送限制"
        Me.TabPageCustomize.UseVisualStyleBackColor = True
        'TableLayoutPanel10
        Me.TableLayoutPanel10.ColumnCount = 1
        Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel10.Controls.Add(Me.FlowLayoutPanel19, 0, 0)
        Me.TableLayoutPanel10.Controls.Add(Me.DataGridViewCustomize, 0, 1)
        Me.TableLayoutPanel10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel10.Location = New System.Drawing.Point(2, 2)
        Me.TableLayoutPanel10.Margin = New System.Windows.Forms.Padding(2)
        Me.TableLayoutPanel10.Name = "TableLayoutPanel10"
        Me.TableLayoutPanel10.RowCount = 2
        Me.TableLayoutPanel10.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.58065!))
        Me.TableLayoutPanel10.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 87.41936!))
        Me.TableLayoutPanel10.Size = New System.Drawing.Size(739, 596)
        Me.TableLayoutPanel10.TabIndex = 29
        'FlowLayoutPanel19
        Me.FlowLayoutPanel19.Controls.Add(Me.CheckBoxCustomize)
        Me.FlowLayoutPanel19.Controls.Add(Me.Label4)
        Me.FlowLayoutPanel19.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel19.Location = New System.Drawing.Point(2, 2)
        Me.FlowLayoutPanel19.Margin = New System.Windows.Forms.Padding(2)
        Me.FlowLayoutPanel19.Name = "FlowLayoutPanel19"
        Me.FlowLayoutPanel19.Size = New System.Drawing.Size(735, 70)
        Me.FlowLayoutPanel19.TabIndex = 0
        'CheckBoxCustomize
        Me.CheckBoxCustomize.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CheckBoxCustomize.AutoSize = True
        Me.CheckBoxCustomize.Location = New System.Drawing.Point(2, 2)
        Me.CheckBoxCustomize.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxCustomize.Name = "CheckBoxCustomize"
        Me.CheckBoxCustomize.Size = New System.Drawing.Size(61, 23)
        Me.CheckBoxCustomize.TabIndex = 28
        Me.CheckBoxCustomize.Text = "无内容"
        Me.CheckBoxCustomize.UseVisualStyleBackColor = True
        'Label4
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft YaHei UI", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(2, 27)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(728, 36)
        Me.Label4.TabIndex = 26
        Me.Label4.Text = "在这里设置后，例如下面指定的域名，有此域名的邮件将根据下面设置的收件人、主题、称呼、附件等情况的不同返回唯一的一个密码，系统会过滤掉" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "所有此域名的收件人（注：密码可以是任意字母和数字，但最好保证唯一性，因为同一密码无论有多少人在使用，密码包里只保有一个）"
        'DataGridViewCustomize
        Me.DataGridViewCustomize.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DataGridViewCustomize.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewCustomize.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn19, Me.Message, Me.DataGridViewTextBoxColumn20})
        Me.DataGridViewCustomize.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewCustomize.Location = New System.Drawing.Point(2, 76)
        Me.DataGridViewCustomize.Margin = New System.Windows.Forms.Padding(2)
        Me.DataGridViewCustomize.Name = "DataGridViewCustomize"
        Me.DataGridViewCustomize.RowTemplate.Height = 24
        Me.DataGridViewCustomize.Size = New System.Drawing.Size(735, 518)
        Me.DataGridViewCustomize.TabIndex = 27
        'DataGridViewTextBoxColumn19
        Me.DataGridViewTextBoxColumn19.DataPropertyName = "Name"
        Me.DataGridViewTextBoxColumn19.FillWeight = 200.0!
        Me.DataGridViewTextBoxColumn19.HeaderText = "关键字"
        Me.DataGridViewTextBoxColumn19.Name = "ColumnName"
        Me.DataGridViewTextBoxColumn19.Width = 120
        'Message
        Me.Message.DataPropertyName = "Message"
        Me.Message.HeaderText = "内容"
        Me.Message.Name = "Message"
        Me.Message.Width = 500
        'DataGridViewTextBoxColumn20
        Me.DataGridViewTextBoxColumn20.DataPropertyName = "Remark"
        Me.DataGridViewTextBoxColumn20.HeaderText = "备注"
        Me.DataGridViewTextBoxColumn20.Name = "Remark"
        'FormMailCheckSettings
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(755, 691)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Microsoft YaHei UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "FormMailCheckSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "邮件发送检查设置"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.TabControlSettings.ResumeLayout(False)
        Me.TabPageRecipients.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        CType(Me.DataGridViewDomains, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        CType(Me.DataGridViewEmails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel4.PerformLayout()
        CType(Me.NumericUpDownDeferredDeliveryInner, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownDeferredDeliveryOuter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownDeferredDeliveryPassword, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageMustCC.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.FlowLayoutPanel8.ResumeLayout(False)
        Me.FlowLayoutPanel8.PerformLayout()
        Me.FlowLayoutPanel5.ResumeLayout(False)
        Me.FlowLayoutPanel5.PerformLayout()
        CType(Me.DataGridViewMustBCC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridViewMustCC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel6.ResumeLayout(False)
        Me.FlowLayoutPanel6.PerformLayout()
        Me.FlowLayoutPanel7.ResumeLayout(False)
        Me.FlowLayoutPanel7.PerformLayout()
        Me.FlowLayoutPanel9.ResumeLayout(False)
        Me.FlowLayoutPanel9.PerformLayout()
        Me.TabPageMultipleTo.ResumeLayout(False)
        Me.TableLayoutPanel9.ResumeLayout(False)
        Me.TableLayoutPanel9.PerformLayout()
        CType(Me.DataGridViewMultipleTo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageAttachment.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.FlowLayoutPanel16.ResumeLayout(False)
        Me.FlowLayoutPanel16.PerformLayout()
        Me.FlowLayoutPanel15.ResumeLayout(False)
        Me.FlowLayoutPanel15.PerformLayout()
        Me.FlowLayoutPanel14.ResumeLayout(False)
        Me.FlowLayoutPanel14.PerformLayout()
        Me.FlowLayoutPanel13.ResumeLayout(False)
        Me.FlowLayoutPanel13.PerformLayout()
        Me.FlowLayoutPanel12.ResumeLayout(False)
        Me.FlowLayoutPanel12.PerformLayout()
        Me.FlowLayoutPanel11.ResumeLayout(False)
        Me.FlowLayoutPanel11.PerformLayout()
        CType(Me.DataGridViewAttachment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel10.ResumeLayout(False)
        Me.FlowLayoutPanel10.PerformLayout()
        Me.TabPagePassword.ResumeLayout(False)
        Me.TabPagePassword.PerformLayout()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        CType(Me.DataGridViewPassword, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel17.ResumeLayout(False)
        Me.FlowLayoutPanel17.PerformLayout()
        Me.TabPageSecret.ResumeLayout(False)
        Me.TabPageSecret.PerformLayout()
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.PerformLayout()
        Me.FlowLayoutPanel18.ResumeLayout(False)
        Me.FlowLayoutPanel18.PerformLayout()
        CType(Me.DataGridViewSecret, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageGreetings.ResumeLayout(False)
        Me.TableLayoutPanel7.ResumeLayout(False)
        Me.TableLayoutPanel7.PerformLayout()
        CType(Me.DataGridViewOuterGreetings, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridViewInnerGreetings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageTitles.ResumeLayout(False)
        Me.TableLayoutPanel8.ResumeLayout(False)
        Me.TableLayoutPanel8.PerformLayout()
        CType(Me.DataGridViewOuterTitles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridViewInnerTitles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageCustomize.ResumeLayout(False)
        Me.TableLayoutPanel10.ResumeLayout(False)
        Me.FlowLayoutPanel19.ResumeLayout(False)
        Me.FlowLayoutPanel19.PerformLayout()
        CType(Me.DataGridViewCustomize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
