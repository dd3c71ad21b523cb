Imports System.IO
Imports System.Xml

''' <summary>
''' Edits a menu template (/config/to, cc, bcc, subject, attachments, content). Opened on a file it
''' edits that template; opened on the template folder it starts a new one saved into that folder.
''' </summary>
Public Class FormEditMailTemplate
    Inherits Form

    ''' <summary>
    ''' This order sets both the order of the boxes on the form and the order of the elements in the
    ''' saved file.
    ''' </summary>
    Private Shared ReadOnly Fields As String() = {"to", "cc", "bcc", "subject", "attachments", "content"}
    Private ReadOnly _path As String
    Private ReadOnly _isFile As Boolean
    Friend ReadOnly TextBoxName As New TextBox
    Friend ReadOnly FieldBoxes As New Dictionary(Of String, TextBox)

    Public Sub New(path As String, isFile As Boolean)
        _path = path
        _isFile = isFile
        Text = If(isFile, "Edit Template - " & IO.Path.GetFileNameWithoutExtension(path), "New Template")
        ClientSize = New Size(480, 380)
        StartPosition = FormStartPosition.CenterScreen
        Dim top As Integer = 12
        ' name comes first but is not in Fields, so it is never saved as an element and only
        ' supplies the file name.
        For Each fieldName In {"name"}.Concat(Fields)
            Dim box As TextBox = If(fieldName = "name", TextBoxName, New TextBox)
            box.SetBounds(100, top, 360, If(fieldName = "content", 150, 22))
            box.Multiline = fieldName = "content"
            Controls.Add(New Label With {.Text = fieldName, .Location = New Point(12, top + 3), .AutoSize = True})
            Controls.Add(box)
            If fieldName <> "name" Then FieldBoxes(fieldName) = box
            ' Rows advance 30 pixels and content 160, so name sits at 12, to at 42 and so on to
            ' content at 192, leaving the buttons at 352.
            top += If(fieldName = "content", 160, 30)
        Next
        ' An opened file keeps its path, so its name cannot be edited.
        TextBoxName.Enabled = Not isFile
        Dim save As New Button With {.Text = "Save", .Location = New Point(300, top)}
        Dim cancel As New Button With {.Text = "Cancel", .Location = New Point(385, top), .DialogResult = DialogResult.Cancel}
        AddHandler save.Click, AddressOf SaveClicked
        AddHandler cancel.Click, Sub() Close()
        Controls.AddRange({save, cancel})
        CancelButton = cancel
        If isFile AndAlso File.Exists(path) Then
            TextBoxName.Text = IO.Path.GetFileNameWithoutExtension(path)
            ' With no resolver, Load fetches no external DTDs or entities.
            Dim doc As New XmlDocument With {.XmlResolver = Nothing}
            doc.Load(path)
            For Each field In Fields
                Dim node = doc.SelectSingleNode("/config/" & field)
                ' A missing element leaves its box empty.
                If node IsNot Nothing Then FieldBoxes(field).Text = node.InnerText
            Next
        End If
    End Sub

    ''' <summary>The file the template is saved to: the opened one, or the name in the folder.</summary>
    Public ReadOnly Property TemplateFile As String
        Get
            Return If(_isFile, _path, Path.Combine(_path, Globle.RemoveFileNameSpecialChars(TextBoxName.Text) & ".xml"))
        End Get
    End Property

    Friend Sub SaveClicked(sender As Object, e As EventArgs)
        ' The trimmed, cleaned name is only tested here. TemplateFile builds the path from the
        ' cleaned name untrimmed.
        If Not _isFile AndAlso Globle.RemoveFileNameSpecialChars(TextBoxName.Text).Trim() = "" Then
            Globle.ShowMessage("Enter a name for the template.", Nothing, False)
            Return
        End If
        ' A fresh document holds just the six fields, so anything else in an existing file is
        ' lost, and a file with the same name is overwritten.
        Dim doc As New XmlDocument
        Dim root = doc.AppendChild(doc.CreateElement("config"))
        For Each field In Fields
            root.AppendChild(doc.CreateElement(field)).InnerText = FieldBoxes(field).Text
        Next
        doc.Save(TemplateFile)
        ' The result is OK only once Save has returned.
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
