Imports NetOffice.OutlookApi

''' <summary>
''' Lists the recipients of a mail with a tick column (column 1; the address is column 3) and, on
''' OK, sends the mail once to each ticked recipient.
''' </summary>
Public Class DialogSplitMail
    Inherits Form

    Private ReadOnly _mail As MailItem
    ''' <summary>
    ''' The form adds no columns, so the grid needs at least four, with the tick in column 1 and the
    ''' address in column 3. Being ReadOnly, ticks change only through ToggleCheck.
    ''' </summary>
    Friend ReadOnly DataGridViewEmails As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .ReadOnly = True}

    Public Sub New(mail As MailItem)
        _mail = mail
        Text = "Send separately"
        ClientSize = New Size(640, 320)
        StartPosition = FormStartPosition.CenterScreen
        Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 36, .FlowDirection = FlowDirection.RightToLeft}
        Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
        Dim ok As New Button With {.Text = "OK"}
        AddHandler ok.Click, AddressOf SendClicked
        AddHandler DataGridViewEmails.CellClick, AddressOf ToggleCheck
        buttons.Controls.AddRange({cancel, ok})
        Controls.AddRange({DataGridViewEmails, buttons})
        CancelButton = cancel
    End Sub

    Private Sub ToggleCheck(sender As Object, e As DataGridViewCellEventArgs)
        ' RowIndex is -1 for a header click, which must not toggle.
        If e.ColumnIndex = 1 AndAlso e.RowIndex > -1 Then
            Dim cell = DataGridViewEmails.Rows(e.RowIndex).Cells(1)
            ' Convert.ToBoolean turns Nothing into False, so an empty cell is ticked on its first
            ' click.
            cell.Value = Not Convert.ToBoolean(cell.Value)
        End If
    End Sub

    Friend Sub SendClicked(sender As Object, e As EventArgs)
        For Each row As DataGridViewRow In DataGridViewEmails.Rows
            If Convert.ToBoolean(row.Cells(1).Value) Then
                Dim copy As MailItem = _mail.Copy()
                ' Items shift down after each removal, so removing item 1 until none remain clears
                ' all recipients. Three recipients take three passes.
                While copy.Recipients.Count > 0
                    copy.Recipients.Remove(1)
                End While
                copy.Recipients.Add(CStr(row.Cells(3).Value))
                copy.Send()
            End If
        Next
        ' This is reached only if every send succeeded. A throw ends the loop with the earlier
        ' copies already sent.
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
