Imports NetOffice.OfficeApi

''' <summary>
''' Tests the add-in's ribbon button actions. Each test starts from a new data folder, connects the
''' add-in to a fresh Outlook application and fires a button by passing a RibbonControl with that id
''' to OnAction. A Dialogs instance answers the message boxes and records their texts. Windows other
''' than message boxes are found through Dialogs.OpenForms and checked control by control.
''' </summary>
Public Class ActionTests

    <Fact>
    Public Sub ButtonShowVersionOpensTheVersionWindow()
        UseNewDataFolder()
        Dim addin = Connect(New NetOffice.OutlookApi.Application())
        Using dialogs As New Dialogs()
            addin.OnAction(New RibbonControl(Buttons.ButtonShowVersion))

            ' Each Single call fails the test unless exactly one version window is open and it has
            ' exactly one label.
            Dim label = Dialogs.OpenForms().OfType(Of FormVersion)().Single().Controls.OfType(Of Label)().Single()
            Assert.Contains(Globle.SystemProductName, label.Text)
            Assert.Contains(GetType(Addin).Assembly.GetName().Version.ToString(), label.Text)
        End Using
    End Sub

    <Fact>
    Public Sub InformationUnknownAndReservedButtons()
        UseNewDataFolder()
        Dim addin = Connect(New NetOffice.OutlookApi.Application())
        Using dialogs As New Dialogs()
            ' The two information buttons each show the same notice, the three reserved buttons
            ' show nothing, and the unknown id shows one box naming it, which gives the three
            ' expected texts.
            For Each id In {Buttons.ButtonShowInformation, Buttons.ButtonShowInformationMenu, Buttons.ButtonReserved1, Buttons.ButtonReserved2, Buttons.ButtonReserved3, "ButtonNobodyKnows"}
                addin.OnAction(New RibbonControl(id))
            Next
            Dim info = Resource("ScheduleLaterInfomation")
            Assert.Equal({info, info, Resource("UnknowOnAction") & "ButtonNobodyKnows"}, dialogs.Texts)
        End Using
    End Sub

    <Theory>
    <InlineData("00000302", GetType(FormRegister))>
    <InlineData("12345678", GetType(FormRegisterEnterprise))>
    Public Sub ButtonRegisterOpensTheFormOfTheEnterpriseIdAndFailsVisibly(enterpriseId As String, formType As Type)
        UseNewDataFolder()
        Dim addin = Connect(New NetOffice.OutlookApi.Application())
        ' This is set after Connect, because connecting installs the id "00000302" and would
        ' overwrite a value set before it.
        Globle.EnterpriseId = enterpriseId
        Using dialogs As New Dialogs()
            addin.OnAction(New RibbonControl(Buttons.ButtonRegister))
            ' OfType also returns derived types, so this one query finds the register form in both
            ' cases; the assert below then tells the two form types apart.
            Dim form = Dialogs.OpenForms().OfType(Of FormRegister)().Single()
            Assert.Equal(formType, form.GetType())
            Dim number = form.Controls.OfType(Of TextBox)().Single()
            Dim register = form.Controls.OfType(Of Button)().Single(Function(b) b.Text = "Register")

            ' Two clicks with bad numbers together show three message boxes, checked in order
            ' below.
            number.Text = "12"
            register.PerformClick()
            number.Text = "123456789"
            register.PerformClick()

            Assert.Equal(3, dialogs.Texts.Count)
            Assert.Contains("serial", dialogs.Texts(0))
            Assert.Contains("not valid", dialogs.Texts(1))
            Assert.Contains("Registration failed", dialogs.Texts(2))
            Assert.Contains("string table is not part of this source", dialogs.Texts(2))
            ' A failed registration leaves the form open so the user can try again.
            Assert.True(form.Visible)
        End Using
    End Sub

End Class
