' Lets the user pick a template file from a folder and returns its full path through
' SelectedTemplatePath and DialogResult. The folder comes from a per-user registry value whose
' name is held in TemplatePathKey, which the caller has to set before the form loads. On load, and
' whenever the user browses to another folder, Render rebuilds TemplatePaths and the list box
' together, so a list box index maps straight to a path. Enter, double-click and OK accept, while
' Escape and Cancel dismiss, and the handlers with a Try block pass exceptions to ShowMessage
' instead of letting them escape.
Imports System.IO

Public Class DialogNewMailItem
    ''' <summary>
    ''' Joined with TemplatePathKeyName, this forms the HKCU subkey that both Load and
    ''' ButtonChangePath_Click open.
    ''' </summary>
    Private Shared ReadOnly AddinKeyPath As String = Globle.SoftwareKeyPath & PathAddin
    Private TemplatePaths As List(Of String)
    ''' <summary>
    ''' Holds the full file path, while the list box shows only the name without its extension;
    ''' Cancel leaves it unchanged.
    ''' </summary>
    Public SelectedTemplatePath As String
    ''' <summary>
    ''' Load reads this value name, so it must be assigned before the dialog is shown.
    ''' </summary>
    Public TemplatePathKey As String

    Private Sub AcceptClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ' This relies on TemplatePaths and the list box items being in the same order, which
        ' Render keeps by filling both from the one sorted list.
        SelectedTemplatePath = TemplatePaths(ListBoxTemplate.SelectedIndex)
        Me.Close()
    End Sub
    Private Sub CancelClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub dialog_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                ' With nothing selected, Enter still closes with OK but returns an empty path, so
                ' callers can see OK together with "".
                If ListBoxTemplate.SelectedItems.Count > 0 Then
                    SelectedTemplatePath = TemplatePaths(ListBoxTemplate.SelectedIndex)
                Else
                    SelectedTemplatePath = ""
                End If
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            ElseIf e.KeyCode = Keys.Escape Then
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Me.Close()
            End If
        Catch ex As Exception
            ShowMessage("", ex, False)
        End Try
    End Sub

    Private Sub DialogNewMailItem_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The key is created when absent and opened writable, so a default folder can be stored.
            Dim PathKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(AddinKeyPath & TemplatePathKeyName)
            Dim PathTemplateValue As String = ""

            If PathKey IsNot Nothing Then
                ' GetValue returns Nothing when the value is absent, and IsNullOrEmpty below
                ' treats that the same as a stored empty string.
                PathTemplateValue = PathKey.GetValue(TemplatePathKey)
            End If

            If String.IsNullOrEmpty(PathTemplateValue) Then
                ' On first use, the default folder under OutlookTemplateFolder is written back, so
                ' later openings read it from the registry instead of working it out again.
                PathTemplateValue = Path.Combine(OutlookTemplateFolder, "NomissTemplates")

                If PathKey IsNot Nothing Then
                    PathKey.SetValue(TemplatePathKey, PathTemplateValue)
                End If

            End If

            If PathKey IsNot Nothing Then
                PathKey.Close()
            End If


            LinkLabelTemplatePath.Text = PathTemplateValue
            ListBoxTemplate.ColumnWidth = ListBoxTemplate.Width
            Render(PathTemplateValue)
            ' OK is enabled only when Render found at least one template, and in that case Render
            ' has already selected the first item, so AcceptClick gets a valid index.
            If ListBoxTemplate.Items.Count = 0 Then

                OK_Button.Enabled = False
            Else
                OK_Button.Enabled = True
                OK_Button.Select()
            End If
        Catch ex As Exception
            ShowMessage("", ex, False)
        End Try
    End Sub

    Private Sub ButtonChangePath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonChangeTemplatePath.Click
        Try
            FolderBrowserDialogTemplatePath.RootFolder = Environment.SpecialFolder.MyComputer
            ' The browser starts at the current folder, and the new choice is stored before the
            ' list is rebuilt, so the next opening of the dialog starts there.
            FolderBrowserDialogTemplatePath.SelectedPath = LinkLabelTemplatePath.Text
            If FolderBrowserDialogTemplatePath.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

                Dim PathKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(AddinKeyPath & TemplatePathKeyName)
                PathKey.SetValue(TemplatePathKey, FolderBrowserDialogTemplatePath.SelectedPath)
                PathKey.Close()
                LinkLabelTemplatePath.Text = FolderBrowserDialogTemplatePath.SelectedPath
                Render(LinkLabelTemplatePath.Text)
                If ListBoxTemplate.Items.Count = 0 Then

                    OK_Button.Enabled = False
                Else
                    OK_Button.Enabled = True
                    OK_Button.Select()
                End If

            End If
        Catch ex As Exception
            ShowMessage("", ex, False)
        End Try
    End Sub

    Private Sub Render(ByVal path As String)
        Try
            ' A new list on each call keeps paths from a previously shown folder out of the
            ' lookup; the list box is emptied with it, before a missing folder can throw.
            TemplatePaths = New List(Of String)
            ListBoxTemplate.Items.Clear()

            ' The pattern matches files ending in OutlookTemplateFileExtension; a missing or
            ' unreadable folder throws here, leaving the list empty and reported through
            ' ShowMessage.
            Dim files() As String = Directory.GetFiles(path, "*" & OutlookTemplateFileExtension)

            For Each fileName As String In files
                Dim fi As New FileInfo(fileName)
                If (fi.Length > 0) Then ' Ignore empty files
                    TemplatePaths.Add(fileName)
                End If
            Next
            ' Since the paths share one folder, the order follows the file names; for example,
            ' ...\b.oft and ...\a.oft become a then b, at indexes 0 and 1 in both lists.
            TemplatePaths.Sort()
            For Each templatePath As String In TemplatePaths
                ListBoxTemplate.Items.Add(System.IO.Path.GetFileNameWithoutExtension(templatePath))
            Next

            If ListBoxTemplate.Items.Count > 0 Then
                ListBoxTemplate.SetSelected(0, True)
            End If


        Catch ex As Exception
            ShowMessage("", ex, False)
        End Try
    End Sub

    Private Sub ListBoxTemplate_DoubleClick(sender As System.Object, e As System.EventArgs) Handles ListBoxTemplate.DoubleClick
        Try
            ' This uses the same index lookup as AcceptClick, but any exception is caught below
            ' and the form stays open.
            SelectedTemplatePath = TemplatePaths(ListBoxTemplate.SelectedIndex)
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ShowMessage("", ex, False)
        End Try
    End Sub

    Private Sub LinkLabelTemplatePath_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabelTemplatePath.LinkClicked
        Try
            If System.IO.Directory.Exists(LinkLabelTemplatePath.Text) Then
                ' Process.Start with a directory path passes it to the shell, which opens it in a
                ' file window.
                Process.Start(LinkLabelTemplatePath.Text)
            End If
        Catch ex As Exception
            ShowMessage("", ex, False)
        End Try
    End Sub

    Private Sub LinkLabelHelp_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabelHelp.LinkClicked
        Try
            ' HelpUrl is passed to the shell, which opens it with its registered handler.
            Process.Start(HelpUrl)
        Catch ex As Exception
            ShowMessage("", ex, False)
        End Try
    End Sub

End Class
