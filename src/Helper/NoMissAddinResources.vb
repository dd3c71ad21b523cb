Namespace Helper

    ''' <summary>XPaths and attribute names of the settings file, in the layout
    ''' FormMailCheckSettings.SaveSettingXml writes.</summary>
    Public NotInheritable Class NoMissAddinResources

        ''' <summary>
        ''' Names with a leading slash are absolute XPaths from the root MailCheck element; names
        ''' without one are element or attribute names read relative to a node found by a path.
        ''' </summary>
        Public Const check As String = "enable"
        Public Const MailRulesCheck As String = "/MailCheck"

        Public Const DeferredDeliveryTime As String = "/MailCheck/DeferredDelivery"
        ''' <summary>
        ''' The constant names differ from their text: Inner reads
        ''' DomainCountToAlertDeferredDelivery and Outer EmailCountToAlertDeferredDelivery, so match
        ''' the file by the value, not by the name.
        ''' </summary>
        Public Const Inner As String = "DomainCountToAlertDeferredDelivery"
        Public Const Outer As String = "EmailCountToAlertDeferredDelivery"
        Public Const Password As String = "CanAlertDeferredDeliveryCount"

        ' Row columns: the element text, then the attributes the grids' second and third cells are saved in.
        Public Const Domain As String = "domain"
        ''' <summary>
        ''' UserId and Message both hold "mode", so those two columns are told apart only by the
        ''' element they are read from.
        ''' </summary>
        Public Const FullDomain As String = "level"
        Public Const Email As String = "MailAddress"
        Public Const UserId As String = "mode"
        Public Const Descriptor As String = "KeyWord"
        Public Const Message As String = "mode"
        Public Const AlternateDomain As String = "name"

        Public Const DomainsCheck As String = "/MailCheck/DeferredDelivery/DomainCheck"
        ''' <summary>
        ''' Row paths append the row element to their section path, e.g. Domains gives
        ''' /MailCheck/DeferredDelivery/DomainCheck/domain; renaming a section constant moves its
        ''' rows with it.
        ''' </summary>
        Public Const Domains As String = DomainsCheck & "/domain"
        Public Const EmailsCheck As String = "/MailCheck/DeferredDelivery/MailAddressCheck"
        Public Const Emails As String = EmailsCheck & "/MailAddress"

        Public Const AttachmentCheck As String = "/MailCheck/AttachmentCheck"
        ''' <summary>
        ''' The attachment, password, secret, multiple-To and customize keyword lists all end in
        ''' /MustSendAttachmentCheck/KeyWord, so each list is kept apart only by its section path.
        ''' </summary>
        Public Const AttachmentKeywords As String = AttachmentCheck & "/MustSendAttachmentCheck/KeyWord"
        Public Const MaxAttachmentSize As String = AttachmentCheck & "/maxAttachmentSize"
        Public Const ExcludeOthersExts As String = AttachmentCheck & "/excludeExts"
        Public Const NeedZip As String = "needZip"
        Public Const NeedPassword As String = "needPassword"
        Public Const ExcludePNG As String = "excludePNG"
        Public Const ExcludeMSG As String = "excludeMSG"
        Public Const ExcludeICS As String = "excludeICS"
        Public Const ExcludeVCF As String = "excludeVCF"
        Public Const ExcludeOthers As String = "excludeOthers"

        Public Const PasswordCheck As String = "/MailCheck/AttachmentPasswordCheck"
        Public Const PasswordKeywords As String = PasswordCheck & "/MustSendAttachmentCheck/KeyWord"
        Public Const PasswordMailBody As String = PasswordCheck & "/CheckMailBodyKeyWord"
        Public Const DefaultPassword As String = PasswordCheck & "/DefaultCheckAttachmentPassword"

        Public Const SecretCheck As String = "/MailCheck/SecretCheck"
        Public Const SecretKeywords As String = SecretCheck & "/MustSendAttachmentCheck/KeyWord"

        Public Const InnerGreetingsCheck As String = "/MailCheck/Greetings/InnerGreetings"
        Public Const InnerGreetings As String = InnerGreetingsCheck & "/Word"
        Public Const OuterGreetingsCheck As String = "/MailCheck/Greetings/OuterGreetings"
        Public Const OuterGreetings As String = OuterGreetingsCheck & "/Word"
        ''' <summary>
        ''' The title paths reuse the InnerGreetings and OuterGreetings element names under Titles,
        ''' differing from the greeting paths only in that second step.
        ''' </summary>
        Public Const InnerTitlesCheck As String = "/MailCheck/Titles/InnerGreetings"
        Public Const InnerTitles As String = InnerTitlesCheck & "/Word"
        Public Const OuterTitlesCheck As String = "/MailCheck/Titles/OuterGreetings"
        Public Const OuterTitles As String = OuterTitlesCheck & "/Word"

        Public Const MultipleToCheck As String = "/MailCheck/MultipleToMailCheck"
        Public Const MultipleToKeywords As String = MultipleToCheck & "/MustSendAttachmentCheck/KeyWord"
        Public Const CheckExchangeServerMailAddress As String = "checkExchangeServerMailAddress"
        Public Const CheckShowConfirmCheckBox As String = "showConfirmCheckBox"

        Public Const CustomizeCheck As String = "/MailCheck/CustomizeCheckCollection"
        Public Const CustomizeKeywords As String = CustomizeCheck & "/MustSendAttachmentCheck/KeyWord"

        Public Const MustCCCheck As String = "/MailCheck/MustCC"
        ''' <summary>
        ''' Must-CC and must-BCC addresses share the same row layout, each under its own section.
        ''' </summary>
        Public Const MustCCEmails As String = MustCCCheck & "/MailAddressCheck/MailAddress"
        Public Const MustBCCCheck As String = "/MailCheck/MustBCC"
        Public Const MustBCCEmails As String = MustBCCCheck & "/MailAddressCheck/MailAddress"
        Public Const OnlyOuter As String = "onlyRequireOuter"

        Public Const TemplateAction As String = "/MailCheck/MessageTemplates"
        ''' <summary>
        ''' The template defaults reuse the greeting element names, here under MessageTemplates.
        ''' </summary>
        Public Const DefaultReplyOuterCheck As String = TemplateAction & "/OuterGreetings"
        Public Const DefaultReplyInnerCheck As String = TemplateAction & "/InnerGreetings"
        Public Const AddCCCheck As String = "defaultEnableReplyAddCC"
        Public Const AddBCCCheck As String = "defaultEnableReplyAddBCC"

        Public NotInheritable Class Action
            ''' <summary>
            ''' New is a Visual Basic keyword, so the name needs brackets; callers write Action.new.
            ''' </summary>
            Public Const [new] As String = "defaultEnableNewMessageTemplate"
            Public Const reply As String = "defaultEnableReplyMessageTemplate"
        End Class

        ''' <summary>
        ''' A user message rather than a path or a name, unlike the other constants.
        ''' </summary>
        Public Const Skip_the_corrupt_Operation As String = "The mail check settings file is corrupt; the settings that could not be read keep their defaults."
        Public Const [Error] As String = "Error"

    End Class

End Namespace
