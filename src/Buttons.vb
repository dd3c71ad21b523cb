''' <summary>Ids of the ribbon and context-menu buttons OnAction dispatches on.</summary>
Public NotInheritable Class Buttons
    ''' <summary>
    ''' Every value here spells its constant's name exactly. A comparison with a control id sees
    ''' only the value, so renaming a constant alone changes nothing at run time, while changing a
    ''' value alone breaks that match.
    ''' </summary>
    Public Const ButtonReserved1 As String = "ButtonReserved1"
    Public Const ButtonReserved2 As String = "ButtonReserved2"
    Public Const ButtonReserved3 As String = "ButtonReserved3"
    Public Const ButtonShowVersion As String = "ButtonShowVersion"
    Public Const ButtonSettings As String = "ButtonSettings"
    Public Const ButtonMakeContacts As String = "ButtonMakeContacts"
    Public Const ButtonRegister As String = "ButtonRegister"
    Public Const ButtonShowInformation As String = "ButtonShowInformation"
    Public Const ButtonShowInformationMenu As String = "ButtonShowInformationMenu"
    Public Const RiboonAddinOfficeNN As String = "RiboonAddinOfficeNN"
    Public Const ContextMenuAddinOfficeNN As String = "ContextMenuAddinOfficeNN"
End Class

''' <summary>Ids of the template menus and their buttons.</summary>
Public NotInheritable Class RibbonControlIds
    ''' <summary>
    ''' Being Const, these values are copied into the code that uses them when that code is
    ''' compiled, so a changed value reaches a caller only once the caller is rebuilt.
    ''' </summary>
    Public Const summary_template_dynamic_menu_item_button As String = "summary_template_dynamic_menu_item_button"
    Public Const route_template_dynamic_menu_item_button As String = "route_template_dynamic_menu_item_button"
    Public Const add_template_dynamic_menu_item_button As String = "add_template_dynamic_menu_item_button"
    Public Const edit_template_button As String = "edit_template_button"
End Class

Public NotInheritable Class ResouceMessages
    Public Const Info As String = "OutlookNoMiss"
End Class
