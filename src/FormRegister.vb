Imports LicenseVerification

''' <summary>
''' Registers a licence number: LicenseValidator checks it against this machine's serial, and a
''' valid number is stored where CheckOutgoingMail reads it. Any failure is shown, never passed.
''' </summary>
Public Class FormRegister
    Inherits Form

    Friend ReadOnly LabelSerial As New Label With {.AutoSize = True, .Location = New Point(16, 16)}
    Friend ReadOnly TextBoxNumber As New TextBox With {.Location = New Point(16, 44), .Width = 280}
    Friend ReadOnly ButtonRegister As New Button With {.Text = "Register", .Location = New Point(140, 76)}

    ''' <summary>
    ''' Controls are created in the field initializers; the constructor only lays them out and wires
    ''' the handlers, so ShowSerial runs on Load, after the form's handle exists, not here.
    ''' </summary>
    Public Sub New()
        Text = Globle.SystemProductName & " - Register"
        FormBorderStyle = FormBorderStyle.FixedDialog
        ClientSize = New Size(320, 112)
        StartPosition = FormStartPosition.CenterScreen
        Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(222, 76)}
        ' Close is needed too when the form is shown modelessly, where a button's DialogResult
        ' alone does not close the form.
        AddHandler cancel.Click, Sub() Close()
        AddHandler ButtonRegister.Click, AddressOf RegisterClicked
        Controls.AddRange({LabelSerial, TextBoxNumber, ButtonRegister, cancel})
        CancelButton = cancel
        AddHandler Load, AddressOf ShowSerial
    End Sub

    Private Sub ShowSerial(sender As Object, e As EventArgs)
        Try
            ' The serial is the last of the stored codes; an empty array throws, and the Catch
            ' below turns that into "unavailable" plus a message.
            Dim codes As Long() = New LicenseValidator().GetStoredCodes()
            LabelSerial.Text = "Serial: " & codes(codes.Length - 1)
        Catch ex As Exception
            LabelSerial.Text = "Serial: unavailable"
            Globle.ShowMessage("The serial of this machine cannot be read.", ex, False)
        End Try
    End Sub

    Private Sub RegisterClicked(sender As Object, e As EventArgs)
        Try
            Dim number As Long
            ' Dashes are stripped before parsing, so "1234-5678" is tried as 12345678; OrElse
            ' skips validation when parsing fails, and both failures give the same message and
            ' store nothing.
            If Not Long.TryParse(TextBoxNumber.Text.Replace("-", ""), number) OrElse Not New LicenseValidator().IsCodeValid(number) Then
                Globle.ShowMessage("The registration number is not valid.", Nothing, False)
                Return
            End If
            ' The text is stored as typed, dashes kept, not the parsed number; CreateSubKey opens
            ' the key when it already exists.
            Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(StringResources.StringLookup.GetString(12718))
            key.SetValue(StringResources.StringLookup.GetString(3406), TextBoxNumber.Text)
            key.Close()
            DialogResult = DialogResult.OK
            Close()
        Catch ex As Exception
            Globle.ShowMessage("Registration failed.", ex, False)
        End Try
    End Sub

End Class

''' <summary>Registration for an enterprise id other than the trial one; shows that id too.</summary>
Public Class FormRegisterEnterprise
    Inherits FormRegister

    Public Sub New()
        ' The base constructor has already built the whole form; only the title is replaced, with
        ' the enterprise id added.
        Text = Globle.SystemProductName & " - Register " & Globle.EnterpriseId
    End Sub

End Class
