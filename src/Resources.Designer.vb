' Typed access to Resources.resx.
Namespace My.Resources

    Friend Module Resources

        Private _resourceManager As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager As Global.System.Resources.ResourceManager
            Get
                If _resourceManager Is Nothing Then _resourceManager = New Global.System.Resources.ResourceManager("OutlookNoMissAddin.Resources", GetType(Resources).Assembly)
                Return _resourceManager
            End Get
        End Property

        Friend ReadOnly Property AddInMailCountLimit As String
            Get
                Return ResourceManager.GetString("AddInMailCountLimit")
            End Get
        End Property

        Friend ReadOnly Property AltL As String
            Get
                Return ResourceManager.GetString("AltL")
            End Get
        End Property

        Friend ReadOnly Property ConfirmAddAddressInContect As String
            Get
                Return ResourceManager.GetString("ConfirmAddAddressInContect")
            End Get
        End Property

        Friend ReadOnly Property ConfirmNoNotice As String
            Get
                Return ResourceManager.GetString("ConfirmNoNotice")
            End Get
        End Property

        Friend ReadOnly Property ConfirmYesNotice As String
            Get
                Return ResourceManager.GetString("ConfirmYesNotice")
            End Get
        End Property

        Friend ReadOnly Property Contact As String
            Get
                Return ResourceManager.GetString("Contact")
            End Get
        End Property

        Friend ReadOnly Property CtlEnd As String
            Get
                Return ResourceManager.GetString("CtlEnd")
            End Get
        End Property

        Friend ReadOnly Property CtlF6 As String
            Get
                Return ResourceManager.GetString("CtlF6")
            End Get
        End Property

        Friend ReadOnly Property CtlV As String
            Get
                Return ResourceManager.GetString("CtlV")
            End Get
        End Property

        Friend ReadOnly Property DLSt As String
            Get
                Return ResourceManager.GetString("DLSt")
            End Get
        End Property

        Friend ReadOnly Property Down As String
            Get
                Return ResourceManager.GetString("Down")
            End Get
        End Property

        Friend ReadOnly Property Dynamic_Template_Tag_Subject As String
            Get
                Return ResourceManager.GetString("Dynamic_Template_Tag_Subject")
            End Get
        End Property

        Friend ReadOnly Property Enter As String
            Get
                Return ResourceManager.GetString("Enter")
            End Get
        End Property

        Friend ReadOnly Property [Error] As String
            Get
                Return ResourceManager.GetString("Error")
            End Get
        End Property

        Friend ReadOnly Property ErrorMessage As String
            Get
                Return ResourceManager.GetString("ErrorMessage")
            End Get
        End Property

        Friend ReadOnly Property ErrorOnAction As String
            Get
                Return ResourceManager.GetString("ErrorOnAction")
            End Get
        End Property

        Friend ReadOnly Property MailAddressAddedToContact As String
            Get
                Return ResourceManager.GetString("MailAddressAddedToContact")
            End Get
        End Property

        Friend ReadOnly Property MailCheckSettingFileIsNothing As String
            Get
                Return ResourceManager.GetString("MailCheckSettingFileIsNothing")
            End Get
        End Property

        Friend ReadOnly Property MessageBoxCopyTools As String
            Get
                Return ResourceManager.GetString("MessageBoxCopyTools")
            End Get
        End Property

        Friend ReadOnly Property MessageBoxInstallExtension As String
            Get
                Return ResourceManager.GetString("MessageBoxInstallExtension")
            End Get
        End Property

        Friend ReadOnly Property No As String
            Get
                Return ResourceManager.GetString("No")
            End Get
        End Property

        Friend ReadOnly Property NoEmail As String
            Get
                Return ResourceManager.GetString("NoEmail")
            End Get
        End Property

        Friend ReadOnly Property ScheduleLaterInfomation As String
            Get
                Return ResourceManager.GetString("ScheduleLaterInfomation")
            End Get
        End Property

        Friend ReadOnly Property ShiftEnd As String
            Get
                Return ResourceManager.GetString("ShiftEnd")
            End Get
        End Property

        Friend ReadOnly Property Supertip_BCC As String
            Get
                Return ResourceManager.GetString("Supertip_BCC")
            End Get
        End Property

        Friend ReadOnly Property Supertip_CC As String
            Get
                Return ResourceManager.GetString("Supertip_CC")
            End Get
        End Property

        Friend ReadOnly Property Supertip_Content As String
            Get
                Return ResourceManager.GetString("Supertip_Content")
            End Get
        End Property

        Friend ReadOnly Property Supertip_Subject As String
            Get
                Return ResourceManager.GetString("Supertip_Subject")
            End Get
        End Property

        Friend ReadOnly Property Supertip_To As String
            Get
                Return ResourceManager.GetString("Supertip_To")
            End Get
        End Property

        Friend ReadOnly Property UnknowOnAction As String
            Get
                Return ResourceManager.GetString("UnknowOnAction")
            End Get
        End Property

        Friend ReadOnly Property does_not_have_settings As String
            Get
                Return ResourceManager.GetString("does_not_have_settings")
            End Get
        End Property

        Friend ReadOnly Property message_file_is_missing As String
            Get
                Return ResourceManager.GetString("message_file_is_missing")
            End Get
        End Property

        Friend ReadOnly Property message_insert_template_error As String
            Get
                Return ResourceManager.GetString("message_insert_template_error")
            End Get
        End Property

        Friend ReadOnly Property message_insert_template_error_detail As String
            Get
                Return ResourceManager.GetString("message_insert_template_error_detail")
            End Get
        End Property

        Friend ReadOnly Property message_insert_template_ribbon_Popup As String
            Get
                Return ResourceManager.GetString("message_insert_template_ribbon_Popup")
            End Get
        End Property

        Friend ReadOnly Property message_warning As String
            Get
                Return ResourceManager.GetString("message_warning")
            End Get
        End Property

        Friend ReadOnly Property tooltip_add_template_dynamic_menu_item_button As String
            Get
                Return ResourceManager.GetString("tooltip_add_template_dynamic_menu_item_button")
            End Get
        End Property

        Friend ReadOnly Property tooltip_dynamic_route_tempilate_button As String
            Get
                Return ResourceManager.GetString("tooltip_dynamic_route_tempilate_button")
            End Get
        End Property

        Friend ReadOnly Property tooltip_dynamic_summary_tempilate_button As String
            Get
                Return ResourceManager.GetString("tooltip_dynamic_summary_tempilate_button")
            End Get
        End Property

        Friend ReadOnly Property AddNewDocumentHS As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("AddNewDocumentHS"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property EditTemplate As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("EditTemplate"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FormOutlookRouteTemplateImageMso As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("FormOutlookRouteTemplateImageMso"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FormOutlookSummaryTemplateImageMso As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("FormOutlookSummaryTemplateImageMso"), Global.System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace
