''' <summary>Shows the product name and the add-in's version.</summary>
Public Class FormVersion
    Inherits Form

    Friend ReadOnly LabelVersion As New Label With {.AutoSize = True, .Location = New Point(16, 16)}

    Public Sub New()
        Text = Globle.SystemProductName
        FormBorderStyle = FormBorderStyle.FixedDialog
        ClientSize = New Size(320, 90)
        StartPosition = FormStartPosition.CenterScreen
        ' The version is that of the assembly holding Addin, shown on the line under the product
        ' name.
        LabelVersion.Text = String.Format("{0}{1}Version {2}", Globle.SystemProductName, Environment.NewLine, GetType(Addin).Assembly.GetName().Version)
        Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(230, 55)}
        AddHandler ok.Click, Sub() Close()
        Controls.AddRange({LabelVersion, ok})
        ' Enter presses OK; since OK's DialogResult only closes a modal form, its Click handler
        ' closes the form as well.
        AcceptButton = ok
    End Sub

End Class
