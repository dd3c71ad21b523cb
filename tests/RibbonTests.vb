Imports System.Xml.Linq
Imports Microsoft.Win32
Imports NetOffice.OfficeApi

''' <summary>
''' Checks that both custom ribbons the add-in returns are wired to real code. It parses the XML for
''' the explorer and compose ribbons and collects every element id. For every callback attribute it
''' checks that a method of that name exists on Addin, and it calls GetScreenTip and GetImage where
''' the XML asks for them. Finally every constant in Buttons and RibbonControlIds must appear among
''' the collected ids.
''' </summary>
Public Class RibbonTests

    <Fact>
    Public Sub BothRibbonsWireEveryIdToCallbacksThatAnswer()
        UseNewDataFolder()
        Dim addin = Connect(New NetOffice.OutlookApi.Application())
        Dim ids As New List(Of String)

        For Each ribbonId In {"Microsoft.Outlook.Explorer", "Microsoft.Outlook.Mail.Compose"}
            ' Only elements with an id attribute are checked, since the callbacks take the control
            ' id.
            For Each element In XDocument.Parse(addin.GetCustomUI(ribbonId)).Descendants().Where(Function(e) e.Attribute("id") IsNot Nothing)
                Dim control As New RibbonControl(element.Attribute("id").Value)
                ids.Add(control.Id)
                For Each callback In {"onAction", "getContent", "getScreentip", "getImage", "getSupertip"}
                    ' Type.GetMethod by name finds public methods only, so a callback named in the
                    ' XML must be public on Addin.
                    If element.Attribute(callback) IsNot Nothing Then Assert.NotNull(GetType(Addin).GetMethod(element.Attribute(callback).Value))
                Next
                If element.Attribute("getScreentip") IsNot Nothing Then Assert.NotEqual("", addin.GetScreenTip(control))
                If element.Attribute("getImage") IsNot Nothing Then Assert.NotNull(addin.GetImage(control))
            Next
        Next

        ' GetFields returns the public constants, and GetValue(Nothing) reads them because
        ' constants are shared.
        Dim expected = GetType(Buttons).GetFields().Concat(GetType(RibbonControlIds).GetFields()).Select(Function(f) CStr(f.GetValue(Nothing)))
        ' The fixed count of 15 makes adding or removing an id without updating this test fail.
        Assert.Equal(15, expected.Count())
        Assert.All(expected, Sub(id) Assert.Contains(id, ids))
        ' The tips of both template menus must show the folder they list.
        Assert.Contains(Globle.OutlookTemplateFolder, addin.GetScreenTip(New RibbonControl(RibbonControlIds.summary_template_dynamic_menu_item_button)))
        Assert.Contains(Globle.OutlookTemplateFolder, addin.GetScreenTip(New RibbonControl(RibbonControlIds.route_template_dynamic_menu_item_button)))
    End Sub

End Class

Public Class RegistrationTests

    ''' <summary>
    ''' Registry path of the add-in's class, the GUID upper-cased inside braces as under the CLSID
    ''' key.
    ''' </summary>
    Private Shared ReadOnly Clsid As String = "CLSID\{" & GetType(Addin).GUID.ToString().ToUpper() & "}"

    <Fact>
    Public Sub RegisterWritesClassKeysAndSetsWordDefaultOnlyWhenEmpty()
        ' Passing False makes the delete quiet when the key is absent, so each run starts without
        ' these keys.
        Registry.ClassesRoot.DeleteSubKeyTree(Clsid, False)
        Registry.ClassesRoot.DeleteSubKeyTree("Word.Application", False)

        Addin.RegisterFunction(GetType(Addin))

        For Each subKey In {"Programmable", "InprocServer32"}
            Using key = Registry.ClassesRoot.OpenSubKey(Clsid & "\" & subKey)
                Assert.Equal(GetType(Addin).Assembly.CodeBase, key.GetValue("CodeBase"))
            End Using
        Next
        Assert.NotNull(Registry.ClassesRoot.OpenSubKey(Clsid & "\Control"))
        ' With the Word.Application key missing, registering writes "OK" as its default value.
        Assert.Equal("OK", Registry.ClassesRoot.OpenSubKey("Word.Application").GetValue(""))

        ' The second registration must leave an existing default value as it is.
        Registry.ClassesRoot.CreateSubKey("Word.Application").SetValue("", "Word.Application.16")
        Addin.RegisterFunction(GetType(Addin))
        Assert.Equal("Word.Application.16", Registry.ClassesRoot.OpenSubKey("Word.Application").GetValue(""))
    End Sub

    <Fact>
    Public Sub UnregisterRemovesItsKeysAndTakesMissingOnesQuietly()
        ' Keys are created first so there is something to remove; the second call then meets only
        ' missing keys.
        Registry.ClassesRoot.CreateSubKey(Clsid & "\Implemented Categories").Close()
        Registry.CurrentUser.CreateSubKey(AddinKey).Close()

        Using dialogs As New Dialogs()
            Addin.UnregisterFunction(GetType(Addin))
            Addin.UnregisterFunction(GetType(Addin))
            ' Neither call shows a message box, so removing keys that are already gone passes
            ' silently.
            Assert.Empty(dialogs.Texts)
        End Using
        Assert.Null(Registry.ClassesRoot.OpenSubKey(Clsid & "\Implemented Categories"))
        Assert.Null(Registry.CurrentUser.OpenSubKey(AddinKey))
    End Sub

End Class
