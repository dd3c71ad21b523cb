' Shows a dialog for ZIP compression settings (code page, archive file name, password, AES-256
' option) and keeps them under a per-user registry key. Load creates the key, reads the stored
' values, sets the check boxes (whose change handlers fill or lock the text boxes) and binds the
' code-page list. OK checks the input and writes the choices back to the same key. The caller must
' set DefaultPassword before the dialog loads, and reads the outcome from DialogResult.
Imports Microsoft.Win32

Public Class DialogCompress

    ''' <summary>
    ''' Joined with REG_SUBKEY_NAME to form the one key under HKEY_CURRENT_USER that both Load and
    ''' OK use.
    ''' </summary>
    Private Shared ReadOnly REG_STORE As String = "Software\OutlookNoMissAddin\"
    Private Shared ReadOnly REG_SUBKEY_NAME As String = "CompressPassword"
    ''' <summary>
    ''' Filled in by the caller; Load and unchecking the generate-password box both put it into the
    ''' password box.
    ''' </summary>
    Public DefaultPassword As String

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Try
            ' Both checks return before the registry is opened, so invalid input saves nothing and
            ' the dialog stays open.
            If ComboBoxCodePage.SelectedValue Is Nothing Then
                MessageBox.Show(Me, "不正な文字コードです", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If
            If TextBoxZipFileName.Text = "" Then
                MessageBox.Show(Me, "不正なファイル名です", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If
            Dim regKey As RegistryKey
            ' Opened writable; Load has already created this key by the time OK can be clicked.
            regKey = Registry.CurrentUser.OpenSubKey(REG_STORE & REG_SUBKEY_NAME, True)
            regKey.SetValue("CodePage", ComboBoxCodePage.SelectedValue)
            ' A generated name is not saved, so the last typed name stays stored for the next time
            ' auto-naming is turned off.
            If CheckBoxGenerateFileName.Checked = False Then
                regKey.SetValue("ZipFileName", TextBoxZipFileName.Text)
            End If
            ' Generated or empty passwords are never saved; only a typed one is stored, encrypted
            ' for the current Windows user.
            If CheckBoxGeneratePassword.Checked = False And Not TextBoxPassword.Text = "" Then
                regKey.SetValue("ZipPassword", System.Security.Cryptography.ProtectedData.Protect(System.Text.Encoding.UTF8.GetBytes(TextBoxPassword.Text), Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser))
            End If
            ' Boolean values are stored as text ("True"/"False"), which Load converts back to
            ' Boolean when it reads them.
            regKey.SetValue("AutoGenerateFileName", CheckBoxGenerateFileName.Checked)
            regKey.SetValue("AutoGeneratePassword", CheckBoxGeneratePassword.Checked)
            regKey.SetValue("UseAse256", CheckBoxAes256.Checked)
            regKey.Close()
            ' Setting OK is how the caller tells a confirmed dialog from a cancelled one.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checking the box replaces the name with a date-based one (two-digit year, month, day, then
    ''' ".zip") and locks it. Unchecking only unlocks the box and keeps the current text.
    ''' </summary>
    Private Sub CheckBoxGenerateFileName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxGenerateFileName.CheckedChanged
        If CheckBoxGenerateFileName.Checked Then
            TextBoxZipFileName.Text = String.Format("{0}.zip", DateTime.Now.ToString("yyMMdd"))
            TextBoxZipFileName.ReadOnly = True
        Else
            TextBoxZipFileName.ReadOnly = False
        End If
    End Sub

    ''' <summary>
    ''' Checking the box puts a new 10-character random password in the box and locks it. Unchecking
    ''' puts DefaultPassword back, which throws away any typed text.
    ''' </summary>
    Private Sub CheckBoxGeneratePassword_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxGeneratePassword.CheckedChanged
        If CheckBoxGeneratePassword.Checked Then
            TextBoxPassword.Text = RandomPassword.Generate(10)
            TextBoxPassword.ReadOnly = True
        Else
            TextBoxPassword.Text = DefaultPassword
            TextBoxPassword.ReadOnly = False
        End If
    End Sub

    ''' <summary>
    ''' Esc has the same effect as Cancel.
    ''' </summary>
    Private Sub DialogCompress_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    Private Sub DialogCompress_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The key is created on the first run, so that OK finds it.
        Dim regKey As RegistryKey = Registry.CurrentUser.CreateSubKey(REG_STORE & REG_SUBKEY_NAME)
        ' If no value is stored, 932 (Shift-JIS in the list below) is used and then parsed as text
        ' further down.
        Dim codePage As String = regKey.GetValue("CodePage", 932)
        Dim zipFileName As String = regKey.GetValue("ZipFileName", "")
        ' The encrypted ZipPassword written by OK is not read here; the starting password always
        ' comes from DefaultPassword.
        Dim zipPassword As String = DefaultPassword
        Dim generateFileName As Boolean = regKey.GetValue("AutoGenerateFileName", False)
        Dim generatePassword As Boolean = regKey.GetValue("AutoGeneratePassword", False)
        Dim useAse256 As Boolean = regKey.GetValue("UseAse256", False)
        regKey.Close()
        ' Setting Checked raises the CheckedChanged handlers only when the value actually changes,
        ' so a true stored value fills and locks the matching box here.
        CheckBoxGenerateFileName.Checked = generateFileName
        CheckBoxGeneratePassword.Checked = generatePassword
        CheckBoxAes256.Checked = useAse256
        ' When auto-naming is off, no handler has run, so the stored name is copied in directly.
        If generateFileName = False Then
            TextBoxZipFileName.Text = zipFileName
            CheckBoxGenerateFileName.Checked = False
        Else
            CheckBoxGenerateFileName.Checked = True
        End If
        ' When a generated password is used, the handler has already filled the box, so only the
        ' off case needs the DefaultPassword copy.
        If generatePassword = False Then
            TextBoxPassword.Text = zipPassword
            CheckBoxGeneratePassword.Checked = False
        End If
        ' Keys are the code page numbers; with ValueMember "Key", SelectedValue is the Integer
        ' that OK writes to the registry.
        Dim cp As Dictionary(Of Integer, String) = New Dictionary(Of Integer, String)
        cp.Add(65001, "UTF-8")
        cp.Add(932, "Japanese Shift-Jis")
        cp.Add(51932, "Japanese EUC")
        cp.Add(20932, "Japanese EUC-JP")
        cp.Add(50220, "Japanese JIS")
        cp.Add(936, "Chinese Simplified Chusjp Cncjs1")
        cp.Add(1200, "Unicode")
        cp.Add(950, "Chinese Traditional Chttia Ct")
        cp.Add(1201, "Unicode (Big-Endian)")
        cp.Add(1250, "Central European Roman Windows Latin 2 Windows Latin 2")
        cp.Add(1251, "Cyrillic Ansi Cyrillic")
        cp.Add(1252, "Latin Ansi")
        cp.Add(1253, "Greek Ansi Greek")
        cp.Add(1254, "Turkish Latin Iso  Windows Latin 5 Windows Latin 5")
        cp.Add(1255, "Hebrew Ansi Hebrew")
        cp.Add(1256, "Arabic Ansi Arabic")
        cp.Add(1257, "Baltic Windows Baltic Windows Baltic")
        cp.Add(1258, "Vietnamese Vietnamese")
        cp.Add(12000, "Unicode (UTF-32)")
        cp.Add(12001, "Unicode (UTF-32 BigEndian)")
        cp.Add(28591, "Western European ISO")
        cp.Add(28592, "Central European ISO")
        cp.Add(28593, "Latin 3 ISO")
        cp.Add(28594, "Baltic ISO")
        cp.Add(28595, "Cyrillic ISO")
        cp.Add(28596, "Arabic ISO")
        cp.Add(28597, "Greek ISO")
        cp.Add(28598, "Hebrew ISO")
        cp.Add(28599, "Turkish ISO")
        cp.Add(28603, "Estonian ISO")
        cp.Add(28605, "Latin 9 ISO")
        cp.Add(29001, "Europa")
        cp.Add(38598, "Hebrew ISO")
        cp.Add(50221, "Japanese JIS Allow 1 byte Kana")
        cp.Add(50222, "Japanese JIS")
        cp.Add(50225, "Korean ISO")
        cp.Add(50227, "Chinese Simplified ISO-2022")
        cp.Add(51936, "Chinese Simplified EUC")
        cp.Add(51949, "Korean EUC")
        cp.Add(52936, "Chinese Simplified HZ")
        cp.Add(54936, "Chinese Simplified GB18030")
        cp.Add(57002, "ISCII Devanagari")
        cp.Add(57003, "ISCII Bengali")
        cp.Add(57004, "ISCII Tamil")
        cp.Add(57005, "ISCII Telugu")
        cp.Add(57006, "ISCII Assamese")
        cp.Add(57007, "ISCII Oriya")
        cp.Add(57008, "ISCII Kannada")
        cp.Add(57009, "ISCII Malayalam")
        cp.Add(57010, "ISCII Gujarati")
        cp.Add(57011, "ISCII Punjabi")
        cp.Add(65000, "Unicode (UTF-7)")
        ' Items are cleared before the DataSource is set, so any designer-added entries do not mix
        ' with the bound list.
        ComboBoxCodePage.Items.Clear()
        ComboBoxCodePage.DataSource = New BindingSource(cp, Nothing)
        ComboBoxCodePage.DisplayMember = "Value"
        ComboBoxCodePage.ValueMember = "Key"
        Try
            ' A stored value that is not a number or not in the list is ignored, and the list
            ' keeps the selection that data binding gave it.
            ComboBoxCodePage.SelectedValue = IIf(codePage Is Nothing, 932, Integer.Parse(codePage))
        Catch ex As Exception

        End Try
        ' Focusing OK lets Enter confirm the loaded settings straight away.
        Me.OK_Button.Select()
    End Sub

    Private Sub LinkLabelHelp_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabelHelp.LinkClicked
        Try
            ' Opens the help page with the system's default handler; Using only disposes the
            ' returned process object, and any failure is shown by Globle.ShowMessage instead of
            ' being thrown.
            Using proc As System.Diagnostics.Process = System.Diagnostics.Process.Start("http://help.example/?page_id=104")
            End Using
        Catch ex As Exception
            Globle.ShowMessage("", ex, False)
        End Try
    End Sub
End Class
