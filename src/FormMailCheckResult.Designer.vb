<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMailCheckResult
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMailCheckResult))
        Me.ToolTipCheckResult = New System.Windows.Forms.ToolTip(Me.components)
        Me.TextBoxPassword = New System.Windows.Forms.TextBox()
        Me.TextBoxZipFileName = New System.Windows.Forms.TextBox()
        Me.LinkLabelHelp = New System.Windows.Forms.LinkLabel()
        Me.CheckBoxCreatePasswordEmail = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.ButtonCompress = New System.Windows.Forms.Button()
        Me.LabelCompress = New System.Windows.Forms.Label()
        Me.DataGridViewError = New System.Windows.Forms.DataGridView()
        Me.DataGridViewEmails = New System.Windows.Forms.DataGridView()
        Me.ColumnCheck = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ColumnType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnEmail = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnScope = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnSort = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnInAddressBook = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ColumnAddressBookLastName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnAddressBookFirstName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnCompanyName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnDepartmentName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnMemo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.ButtonSend = New System.Windows.Forms.Button()
        Me.LinkLabelReport = New System.Windows.Forms.LinkLabel()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.ButtonChangeSettings = New System.Windows.Forms.Button()
        Me.ButtonSendSplit = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabelSendingAccount = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.NumericUpDownDeferredDeliveryTime = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LabelTime = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Type = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Message = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FlowLayoutPanel2.SuspendLayout()
        CType(Me.DataGridViewError, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridViewEmails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        CType(Me.NumericUpDownDeferredDeliveryTime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBoxPassword
        '
        Me.TextBoxPassword.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.TextBoxPassword.Location = New System.Drawing.Point(553, 3)
        Me.TextBoxPassword.Margin = New System.Windows.Forms.Padding(2)
        Me.TextBoxPassword.MaxLength = 10
        Me.TextBoxPassword.Name = "TextBoxPassword"
        Me.TextBoxPassword.ReadOnly = True
        Me.TextBoxPassword.Size = New System.Drawing.Size(62, 23)
        Me.TextBoxPassword.TabIndex = 13
        Me.ToolTipCheckResult.SetToolTip(Me.TextBoxPassword, "点此可复制密码")
        '
        'TextBoxZipFileName
        '
        Me.TextBoxZipFileName.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.TextBoxZipFileName.Location = New System.Drawing.Point(619, 3)
        Me.TextBoxZipFileName.Margin = New System.Windows.Forms.Padding(2)
        Me.TextBoxZipFileName.Name = "TextBoxZipFileName"
        Me.TextBoxZipFileName.ReadOnly = True
        Me.TextBoxZipFileName.Size = New System.Drawing.Size(129, 23)
        Me.TextBoxZipFileName.TabIndex = 12
        Me.ToolTipCheckResult.SetToolTip(Me.TextBoxZipFileName, "点击打开Excel文件")
        '
        'LinkLabelHelp
        '
        Me.LinkLabelHelp.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.LinkLabelHelp.AutoSize = True
        Me.LinkLabelHelp.Location = New System.Drawing.Point(95, 8)
        Me.LinkLabelHelp.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LinkLabelHelp.Name = "LinkLabelHelp"
        Me.LinkLabelHelp.Size = New System.Drawing.Size(41, 15)
        Me.LinkLabelHelp.TabIndex = 14
        Me.LinkLabelHelp.TabStop = True
        Me.LinkLabelHelp.Text = "帮助(&H)"
        Me.ToolTipCheckResult.SetToolTip(Me.LinkLabelHelp, "点击打开帮助页面")
        '
        'CheckBoxCreatePasswordEmail
        '
        Me.CheckBoxCreatePasswordEmail.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CheckBoxCreatePasswordEmail.AutoSize = True
        Me.CheckBoxCreatePasswordEmail.Location = New System.Drawing.Point(327, 6)
        Me.CheckBoxCreatePasswordEmail.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBoxCreatePasswordEmail.Name = "CheckBoxCreatePasswordEmail"
        Me.CheckBoxCreatePasswordEmail.Size = New System.Drawing.Size(148, 19)
        Me.CheckBoxCreatePasswordEmail.TabIndex = 14
        Me.CheckBoxCreatePasswordEmail.Text = "创建邮件口令新邮(&P"
        Me.ToolTipCheckResult.SetToolTip(Me.CheckBoxCreatePasswordEmail, "勾选本项，系统将生成新邮件，发件人为您自己，" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "收件人为您自己" &
        "，内容为Excel附件的口令。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.CheckBoxCreatePasswordEmail.UseVisualStyleBackColor = True
        Me.CheckBoxCreatePasswordEmail.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(747, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(0, 15)
        Me.Label4.TabIndex = 16
        Me.ToolTipCheckResult.SetToolTip(Me.Label4, "共有1个收件人不在您的地址簿中，你确定要继续吗？")
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.AutoSize = True
        Me.FlowLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel2.Controls.Add(Me.TextBoxZipFileName)
        Me.FlowLayoutPanel2.Controls.Add(Me.TextBoxPassword)
        Me.FlowLayoutPanel2.Controls.Add(Me.ButtonCompress)
        Me.FlowLayoutPanel2.Controls.Add(Me.LabelCompress)
        Me.FlowLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel2.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(2, 423)
        Me.FlowLayoutPanel2.Margin = New System.Windows.Forms.Padding(2)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(750, 31)
        Me.FlowLayoutPanel2.TabIndex = 22
        '
        'ButtonCompress
        '
        Me.ButtonCompress.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ButtonCompress.AutoSize = True
        Me.ButtonCompress.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonCompress.Location = New System.Drawing.Point(508, 2)
        Me.ButtonCompress.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonCompress.Name = "ButtonCompress"
        Me.ButtonCompress.Size = New System.Drawing.Size(41, 25)
        Me.ButtonCompress.TabIndex = 2
        Me.ButtonCompress.Text = "压缩"
        Me.ButtonCompress.UseVisualStyleBackColor = True
        '
        'LabelCompress
        '
        Me.LabelCompress.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.LabelCompress.AutoSize = True
        Me.LabelCompress.Location = New System.Drawing.Point(270, 7)
        Me.LabelCompress.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelCompress.Name = "LabelCompress"
        Me.LabelCompress.Size = New System.Drawing.Size(234, 15)
        Me.LabelCompress.TabIndex = 7
        Me.LabelCompress.Text = "如有超过20M的附件可用压缩发送"
        '
        'DataGridViewError
        '
        Me.DataGridViewError.AllowUserToAddRows = False
        Me.DataGridViewError.AllowUserToDeleteRows = False
        Me.DataGridViewError.AllowUserToOrderColumns = True
        Me.DataGridViewError.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.DataGridViewError.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.DataGridViewError.BackgroundColor = System.Drawing.Color.White
        Me.DataGridViewError.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.DataGridViewError.ColumnHeadersVisible = False
        Me.DataGridViewError.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Type, Me.Message})
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle9.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewError.DefaultCellStyle = DataGridViewCellStyle9
        Me.DataGridViewError.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewError.GridColor = System.Drawing.SystemColors.ButtonShadow
        Me.DataGridViewError.Location = New System.Drawing.Point(2, 269)
        Me.DataGridViewError.Margin = New System.Windows.Forms.Padding(2)
        Me.DataGridViewError.Name = "DataGridViewError"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewError.RowHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.DataGridViewError.RowHeadersVisible = False
        Me.DataGridViewError.RowHeadersWidth = 20
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewError.RowsDefaultCellStyle = DataGridViewCellStyle11
        Me.DataGridViewError.RowTemplate.Height = 24
        Me.DataGridViewError.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridViewError.Size = New System.Drawing.Size(750, 150)
        Me.DataGridViewError.TabIndex = 5
        '
        'DataGridViewEmails
        '
        Me.DataGridViewEmails.AllowUserToAddRows = False
        Me.DataGridViewEmails.AllowUserToDeleteRows = False
        Me.DataGridViewEmails.AllowUserToOrderColumns = True
        Me.DataGridViewEmails.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DataGridViewEmails.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders
        Me.DataGridViewEmails.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewEmails.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.DataGridViewEmails.ColumnHeadersHeight = 30
        Me.DataGridViewEmails.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnCheck, Me.ColumnType, Me.ColumnName, Me.ColumnEmail, Me.ColumnScope, Me.ColumnSort, Me.ColumnInAddressBook, Me.ColumnAddressBookLastName, Me.ColumnAddressBookFirstName, Me.ColumnCompanyName, Me.ColumnDepartmentName, Me.ColumnMemo})
        Me.DataGridViewEmails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewEmails.EnableHeadersVisualStyles = False
        Me.DataGridViewEmails.Location = New System.Drawing.Point(2, 2)
        Me.DataGridViewEmails.Margin = New System.Windows.Forms.Padding(2)
        Me.DataGridViewEmails.Name = "DataGridViewEmails"
        Me.DataGridViewEmails.ReadOnly = True
        Me.DataGridViewEmails.RowHeadersVisible = False
        Me.DataGridViewEmails.RowHeadersWidth = 50
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle13.ForeColor = System.Drawing.Color.Black
        Me.DataGridViewEmails.RowsDefaultCellStyle = DataGridViewCellStyle13
        Me.DataGridViewEmails.RowTemplate.Height = 24
        Me.DataGridViewEmails.RowTemplate.ReadOnly = True
        Me.DataGridViewEmails.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridViewEmails.ShowEditingIcon = False
        Me.DataGridViewEmails.Size = New System.Drawing.Size(750, 228)
        Me.DataGridViewEmails.TabIndex = 4
        '
        'ColumnCheck
        '
        Me.ColumnCheck.DataPropertyName = "Check"
        Me.ColumnCheck.FalseValue = ""
        Me.ColumnCheck.HeaderText = "发送"
        Me.ColumnCheck.Name = "ColumnCheck"
        Me.ColumnCheck.ReadOnly = True
        Me.ColumnCheck.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ColumnCheck.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.ColumnCheck.TrueValue = "1"
        Me.ColumnCheck.Width = 56
        '
        'ColumnType
        '
        Me.ColumnType.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.ColumnType.DataPropertyName = "Type"
        Me.ColumnType.HeaderText = "收件类型"
        Me.ColumnType.Name = "ColumnType"
        Me.ColumnType.ReadOnly = True
        Me.ColumnType.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnType.Width = 58
        '
        'ColumnName
        '
        Me.ColumnName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ColumnName.DataPropertyName = "Name"
        Me.ColumnName.HeaderText = "姓名"
        Me.ColumnName.MinimumWidth = 80
        Me.ColumnName.Name = "ColumnName"
        Me.ColumnName.ReadOnly = True
        Me.ColumnName.Width = 80
        '
        'ColumnEmail
        '
        Me.ColumnEmail.DataPropertyName = "Email"
        Me.ColumnEmail.HeaderText = "电子邮件地址"
        Me.ColumnEmail.MinimumWidth = 300
        Me.ColumnEmail.Name = "ColumnEmail"
        Me.ColumnEmail.ReadOnly = True
        Me.ColumnEmail.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnEmail.Width = 300
        '
        'ColumnScope
        '
        Me.ColumnScope.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ColumnScope.DataPropertyName = "Scope"
        Me.ColumnScope.HeaderText = "收获附件范围"
        Me.ColumnScope.MinimumWidth = 70
        Me.ColumnScope.Name = "ColumnScope"
        Me.ColumnScope.ReadOnly = True
        Me.ColumnScope.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnScope.Width = 86
        '
        'ColumnSort
        '
        Me.ColumnSort.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ColumnSort.DataPropertyName = "Sort"
        Me.ColumnSort.HeaderText = "排序"
        Me.ColumnSort.Name = "ColumnSort"
        Me.ColumnSort.ReadOnly = True
        Me.ColumnSort.Visible = False
        Me.ColumnSort.Width = 44
        '
        'ColumnInAddressBook
        '
        Me.ColumnInAddressBook.DataPropertyName = "InAddressBook"
        Me.ColumnInAddressBook.HeaderText = "地址簿"
        Me.ColumnInAddressBook.Name = "ColumnInAddressBook"
        Me.ColumnInAddressBook.ReadOnly = True
        Me.ColumnInAddressBook.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnInAddressBook.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.ColumnInAddressBook.Width = 79
        '
        'ColumnAddressBookLastName
        '
        Me.ColumnAddressBookLastName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ColumnAddressBookLastName.DataPropertyName = "AddressBookLastName"
        Me.ColumnAddressBookLastName.HeaderText = "姓"
        Me.ColumnAddressBookLastName.Name = "ColumnAddressBookLastName"
        Me.ColumnAddressBookLastName.ReadOnly = True
        Me.ColumnAddressBookLastName.Width = 44
        '
        'ColumnAddressBookFirstName
        '
        Me.ColumnAddressBookFirstName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ColumnAddressBookFirstName.DataPropertyName = "AddressBookFirstName"
        Me.ColumnAddressBookFirstName.HeaderText = "名"
        Me.ColumnAddressBookFirstName.Name = "ColumnAddressBookFirstName"
        Me.ColumnAddressBookFirstName.ReadOnly = True
        Me.ColumnAddressBookFirstName.Width = 44
        '
        'ColumnCompanyName
        '
        Me.ColumnCompanyName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ColumnCompanyName.DataPropertyName = "CompanyName"
        Me.ColumnCompanyName.HeaderText = "单位"
        Me.ColumnCompanyName.Name = "ColumnCompanyName"
        Me.ColumnCompanyName.ReadOnly = True
        Me.ColumnCompanyName.Width = 68
        '
        'ColumnDepartmentName
        '
        Me.ColumnDepartmentName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ColumnDepartmentName.DataPropertyName = "DepartmentName"
        Me.ColumnDepartmentName.HeaderText = "部门"
        Me.ColumnDepartmentName.Name = "ColumnDepartmentName"
        Me.ColumnDepartmentName.ReadOnly = True
        Me.ColumnDepartmentName.Width = 56
        '
        'ColumnMemo
        '
        Me.ColumnMemo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ColumnMemo.DataPropertyName = "Memo"
        Me.ColumnMemo.HeaderText = "备注"
        Me.ColumnMemo.Name = "ColumnMemo"
        Me.ColumnMemo.ReadOnly = True
        Me.ColumnMemo.Visible = False
        Me.ColumnMemo.Width = 49
        '
        'FlowLayoutPanel3
        '
        Me.FlowLayoutPanel3.AutoSize = True
        Me.FlowLayoutPanel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel3.Controls.Add(Me.Label4)
        Me.FlowLayoutPanel3.Controls.Add(Me.ButtonSend)
        Me.FlowLayoutPanel3.Controls.Add(Me.LinkLabelReport)
        Me.FlowLayoutPanel3.Controls.Add(Me.ButtonCancel)
        Me.FlowLayoutPanel3.Controls.Add(Me.CheckBoxCreatePasswordEmail)
        Me.FlowLayoutPanel3.Controls.Add(Me.ButtonChangeSettings)
        Me.FlowLayoutPanel3.Controls.Add(Me.ButtonSendSplit)
        Me.FlowLayoutPanel3.Controls.Add(Me.LinkLabelHelp)
        Me.FlowLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel3.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel3.Location = New System.Drawing.Point(2, 458)
        Me.FlowLayoutPanel3.Margin = New System.Windows.Forms.Padding(2)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        Me.FlowLayoutPanel3.Size = New System.Drawing.Size(750, 34)
        Me.FlowLayoutPanel3.TabIndex = 23
        '
        'ButtonSend
        '
        Me.ButtonSend.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ButtonSend.AutoSize = True
        Me.ButtonSend.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonSend.Font = New System.Drawing.Font("微软雅黑", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSend.Location = New System.Drawing.Point(604, 2)
        Me.ButtonSend.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonSend.Name = "ButtonSend"
        Me.ButtonSend.Size = New System.Drawing.Size(138, 28)
        Me.ButtonSend.TabIndex = 1
        Me.ButtonSend.Text = "提交确认发送(&S)"
        Me.ButtonSend.UseVisualStyleBackColor = True
        '
        'LinkLabelReport
        '
        Me.LinkLabelReport.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.LinkLabelReport.AutoSize = True
        Me.LinkLabelReport.Location = New System.Drawing.Point(556, 8)
        Me.LinkLabelReport.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LinkLabelReport.Name = "LinkLabelReport"
        Me.LinkLabelReport.Size = New System.Drawing.Size(44, 15)
        Me.LinkLabelReport.TabIndex = 12
        Me.LinkLabelReport.TabStop = True
        Me.LinkLabelReport.Text = "报告(&R)"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ButtonCancel.AutoSize = True
        Me.ButtonCancel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(479, 3)
        Me.ButtonCancel.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(73, 25)
        Me.ButtonCancel.TabIndex = 0
        Me.ButtonCancel.Text = "返回修改(&C)"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ButtonChangeSettings
        '
        Me.ButtonChangeSettings.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ButtonChangeSettings.AutoSize = True
        Me.ButtonChangeSettings.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonChangeSettings.Location = New System.Drawing.Point(274, 3)
        Me.ButtonChangeSettings.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonChangeSettings.Name = "ButtonChangeSettings"
        Me.ButtonChangeSettings.Size = New System.Drawing.Size(49, 25)
        Me.ButtonChangeSettings.TabIndex = 6
        Me.ButtonChangeSettings.Text = "设置(&E)"
        Me.ButtonChangeSettings.UseVisualStyleBackColor = True
        '
        'ButtonSendSplit
        '
        Me.ButtonSendSplit.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ButtonSendSplit.AutoSize = True
        Me.ButtonSendSplit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonSendSplit.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.ButtonSendSplit.Font = New System.Drawing.Font("微软雅黑", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSendSplit.Location = New System.Drawing.Point(140, 2)
        Me.ButtonSendSplit.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonSendSplit.Name = "ButtonSendSplit"
        Me.ButtonSendSplit.Size = New System.Drawing.Size(130, 28)
        Me.ButtonSendSplit.TabIndex = 15
        Me.ButtonSendSplit.Text = "直接完全发送(&X)"
        Me.ButtonSendSplit.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Controls.Add(Me.Label1)
        Me.FlowLayoutPanel1.Controls.Add(Me.LabelSendingAccount)
        Me.FlowLayoutPanel1.Controls.Add(Me.Label2)
        Me.FlowLayoutPanel1.Controls.Add(Me.NumericUpDownDeferredDeliveryTime)
        Me.FlowLayoutPanel1.Controls.Add(Me.Label3)
        Me.FlowLayoutPanel1.Controls.Add(Me.LabelTime)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(2, 234)
        Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(2)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(750, 31)
        Me.FlowLayoutPanel1.TabIndex = 21
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(2, 6)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 15)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "发件人账户：   "
        '
        'LabelSendingAccount
        '
        Me.LabelSendingAccount.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.LabelSendingAccount.AutoSize = True
        Me.LabelSendingAccount.Location = New System.Drawing.Point(86, 6)
        Me.LabelSendingAccount.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelSendingAccount.Name = "LabelSendingAccount"
        Me.LabelSendingAccount.Size = New System.Drawing.Size(0, 15)
        Me.LabelSendingAccount.TabIndex = 14
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(90, 6)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 15)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "延迟发送:"
        '
        'NumericUpDownDeferredDeliveryTime
        '
        Me.NumericUpDownDeferredDeliveryTime.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.NumericUpDownDeferredDeliveryTime.AutoSize = True
        Me.NumericUpDownDeferredDeliveryTime.Location = New System.Drawing.Point(149, 2)
        Me.NumericUpDownDeferredDeliveryTime.Margin = New System.Windows.Forms.Padding(2)
        Me.NumericUpDownDeferredDeliveryTime.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.NumericUpDownDeferredDeliveryTime.Name = "NumericUpDownDeferredDeliveryTime"
        Me.NumericUpDownDeferredDeliveryTime.Size = New System.Drawing.Size(65, 23)
        Me.NumericUpDownDeferredDeliveryTime.TabIndex = 17
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(218, 6)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(31, 15)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "分钟"
        '
        'LabelTime
        '
        Me.LabelTime.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.LabelTime.AutoSize = True
        Me.LabelTime.Font = New System.Drawing.Font("微软雅黑", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelTime.Location = New System.Drawing.Point(253, 6)
        Me.LabelTime.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelTime.Name = "LabelTime"
        Me.LabelTime.Size = New System.Drawing.Size(0, 14)
        Me.LabelTime.TabIndex = 18
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel3, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.DataGridViewEmails, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.DataGridViewError, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel2, 0, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(2)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 37.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(754, 494)
        Me.TableLayoutPanel1.TabIndex = 19
        '
        'Type
        '
        Me.Type.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Type.DataPropertyName = "Type"
        Me.Type.HeaderText = "收件类型"
        Me.Type.MinimumWidth = 2
        Me.Type.Name = "Type"
        Me.Type.Visible = False
        '
        'Message
        '
        Me.Message.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Message.DataPropertyName = "Message"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle14.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Message.DefaultCellStyle = DataGridViewCellStyle14
        Me.Message.HeaderText = "提示"
        Me.Message.MinimumWidth = 10
        Me.Message.Name = "Message"
        Me.Message.Width = 730
        '
        'FormMailCheckResult
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(754, 494)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "FormMailCheckResult"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "邮件发送检查结果"
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        CType(Me.DataGridViewError, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridViewEmails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        CType(Me.NumericUpDownDeferredDeliveryTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTipCheckResult As ToolTip
    Friend WithEvents FlowLayoutPanel2 As FlowLayoutPanel
    Friend WithEvents TextBoxZipFileName As TextBox
    Friend WithEvents TextBoxPassword As TextBox
    Friend WithEvents ButtonCompress As Button
    Friend WithEvents LabelCompress As Label
    Friend WithEvents DataGridViewError As DataGridView
    Friend WithEvents DataGridViewEmails As DataGridView
    Friend WithEvents FlowLayoutPanel3 As FlowLayoutPanel
    Friend WithEvents Label4 As Label
    Friend WithEvents ButtonSend As Button
    Friend WithEvents LinkLabelReport As LinkLabel
    Friend WithEvents ButtonCancel As Button
    Friend WithEvents CheckBoxCreatePasswordEmail As CheckBox
    Friend WithEvents ButtonChangeSettings As Button
    Friend WithEvents ButtonSendSplit As Button
    Friend WithEvents LinkLabelHelp As LinkLabel
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents Label1 As Label
    Friend WithEvents LabelSendingAccount As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents NumericUpDownDeferredDeliveryTime As NumericUpDown
    Friend WithEvents Label3 As Label
    Friend WithEvents LabelTime As Label
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents ColumnCheck As DataGridViewCheckBoxColumn
    Friend WithEvents ColumnType As DataGridViewTextBoxColumn
    Friend WithEvents ColumnName As DataGridViewTextBoxColumn
    Friend WithEvents ColumnEmail As DataGridViewTextBoxColumn
    Friend WithEvents ColumnScope As DataGridViewTextBoxColumn
    Friend WithEvents ColumnSort As DataGridViewTextBoxColumn
    Friend WithEvents ColumnInAddressBook As DataGridViewCheckBoxColumn
    Friend WithEvents ColumnAddressBookLastName As DataGridViewTextBoxColumn
    Friend WithEvents ColumnAddressBookFirstName As DataGridViewTextBoxColumn
    Friend WithEvents ColumnCompanyName As DataGridViewTextBoxColumn
    Friend WithEvents ColumnDepartmentName As DataGridViewTextBoxColumn
    Friend WithEvents ColumnMemo As DataGridViewTextBoxColumn
    Friend WithEvents Type As DataGridViewTextBoxColumn
    Friend WithEvents Message As DataGridViewTextBoxColumn
End Class
