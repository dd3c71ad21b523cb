' Registers itself as an Outlook COM add-in and serves ribbon XML. On connection it makes sure its
' own per-user entry exists under Outlook's AddIns registry key and resolves an enterprise id. It
' then seeds a per-user data folder from a machine-wide Configs folder, wraps the host Application
' and hooks the new-inspector and item-send events. GetCustomUI picks an embedded ribbon resource
' by ribbon id, and OnDisconnection disposes the wrapper. Any exception during connection is shown
' in a message box and ends setup at that point.
Imports System.IO
Imports System.Resources
Imports System.Xml

Imports Microsoft.Win32
Imports System.Runtime.InteropServices

Imports Extensibility
Imports System.Windows.Forms
Imports Ionic.Zip

<ProgId("OutlookNoMissAddin.RibbonAddin"), Guid("78DB259F-233B-4E8E-BC8D-977E4B1FDD1B"), ComVisible(True)>
Partial Public Class Addin
    Implements Extensibility.IDTExtensibility2
    Implements NetOffice.OfficeApi.IRibbonExtensibility


    Public Sub New()

    End Sub

#Region "TemplatePath"

    Private Declare Auto Function SHGetFileInfo Lib "shell32.dll" (ByVal pszPath As String, ByVal dwFileAttributes As Integer, ByRef psfi As ShellFileInfo, ByVal cbFileInfo As Integer, ByVal uFlags As Integer) As IntPtr
#End Region

#Region "Constant"

    ''' <summary>
    ''' Joined with AddinName this gives the HKCU key Outlook reads to find the add-in; AddinName
    ''' must match the ProgId attribute on the class.
    ''' </summary>
    Private Shared ReadOnly OfficeAddinsKeyPath As String = "Software\Microsoft\Office\Outlook\AddIns\"
    Private Shared ReadOnly AddinName As String = "OutlookNoMissAddin.RibbonAddin"
    Private Shared ReadOnly FriendlyName As String = "OutlookNoMissAddin"
    Private Shared ReadOnly Description As String = "OutlookNoMiss"
#End Region

#Region "Constructor"
    Private _outlookApplication As NetOffice.OutlookApi.Application = Nothing
    Private _activeExplorer As NetOffice.OutlookApi.Explorer

    Private _mailCheckSettingsForm As FormMailCheckSettings

    Private _lastCheckTime As Date

    Private _isShowingPasswordMail As Boolean

    Private _currentAccount As NetOffice.OutlookApi.Account
    Private _currentItem As Object = 0

    Private _valueMailFrom As Integer = 1
    Private _folderIndex As Integer = 1

#End Region

#Region "Connection"
    ''' <summary>
    ''' Implements Extensibility.IDTExtensibility2.OnConnection
    ''' </summary>
    ''' <param name="Application">Host Application</param>
    ''' <param name="ConnectMode">Extensibility.ext_ConnectMode</param>
    ''' <param name="AddInInst">Extensibility.AddIn</param>
    ''' <param name="custom">Empty SafeArray</param>
    ''' <remarks>Implements Extensibility.IDTExtensibility2.OnConnection</remarks>
    Public Sub OnConnection(ByVal Application As Object, ByVal ConnectMode As Extensibility.ext_ConnectMode, ByVal AddInInst As Object, ByRef custom As System.Array) Implements IDTExtensibility2.OnConnection

        Try

            ' Opened writable; Nothing on the first run, when the key does not exist yet.
            Dim keyOutlookAddin As RegistryKey = Registry.CurrentUser.OpenSubKey(OfficeAddinsKeyPath & AddinName, True)

            If Nothing Is keyOutlookAddin Then
                ' CreateSubKey returns an open key, which is closed at once and reopened writable
                ' so the values below can be set. LoadBehavior 3 tells Outlook to load the add-in
                ' at startup.
                Registry.CurrentUser.CreateSubKey(OfficeAddinsKeyPath & AddinName).Close()

                keyOutlookAddin = Registry.CurrentUser.OpenSubKey(OfficeAddinsKeyPath & AddinName, True)

                keyOutlookAddin.SetValue("LoadBehavior", 3)
                keyOutlookAddin.SetValue("FriendlyName", FriendlyName)
                keyOutlookAddin.SetValue("Description", Description)

                keyOutlookAddin.Close()
            Else
                ' An existing key is left untouched, so its values are not rewritten on later
                ' starts.
                keyOutlookAddin.Close()
            End If

            ' Machine-wide source folder, CommonApplicationData\DRAVEVIOEmailMissAddin\Configs,
            ' from which the seed files below are copied.
            Dim configurePath As String = Path.Combine(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "DRAVEVIOEmailMissAddin"), "Configs")

            If Not File.Exists(Path.Combine(configurePath, "EnterpriseId.txt")) Then

                ' Without EnterpriseId.txt a fixed default id is used, and the registry is not
                ' consulted at all.
                Globle.EnterpriseId = "00000302"
            Else

                ' With the file present, the registry value EnterpriseId wins. The file's text,
                ' including any trailing newline, is used only when that value is missing or
                ' empty.
                keyOutlookAddin = Registry.CurrentUser.OpenSubKey(OfficeAddinsKeyPath & AddinName, True)

                Globle.EnterpriseId = CStr(keyOutlookAddin.GetValue("EnterpriseId", ""))

                keyOutlookAddin.Close()

                If Globle.EnterpriseId = "" Then
                    Globle.EnterpriseId = File.ReadAllText(Path.Combine(configurePath, "EnterpriseId.txt"))
                End If

            End If

            ' Each seeding step runs only when its target is missing. Copies a user has already
            ' edited are therefore never overwritten on later starts.
            If Not Directory.Exists(Globle.DataFolder) Then
                Directory.CreateDirectory(Globle.DataFolder)
            End If

            If Not File.Exists(Globle.MailCheckSettingXml) Then
                ' Copied without overwrite. If the source file is missing, the exception goes to
                ' the outer handler and every later step is skipped.
                File.Copy(Path.Combine(configurePath, "CheckSetting.xml"), Globle.MailCheckSettingXml)
            End If

            If Not Directory.Exists(Globle.OutlookTemplateFolder) Then
                CopyDirectory(Path.Combine(configurePath, "Template"), Globle.OutlookTemplateFolder)
            End If


            If Not Directory.Exists(Path.Combine(Globle.DataFolder, "Resources")) Then
                Directory.CreateDirectory(Path.Combine(Globle.DataFolder, "Resources"))
            End If

            ' Events are hooked only after all file and registry setup succeeds. Any earlier
            ' exception leaves the add-in loaded but with no mail handlers.
            Me._outlookApplication = New NetOffice.OutlookApi.Application(Nothing, Application)

            AddHandler Me._outlookApplication.Inspectors.NewInspectorEvent, AddressOf ProcessInspector
            AddHandler Me._outlookApplication.ItemSendEvent, AddressOf CheckOutgoingMail

        Catch ex As Exception
            MessageBox.Show(String.Format("Addin error:{0}{1}", Environment.NewLine, ex.Message), AddinName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Recursive copy in which existing destination files are overwritten. The source must exist,
    ''' or GetFileSystemInfos throws.
    ''' </summary>
    Public Sub CopyDirectory(sourcePath As String, destinationPath As String)
        Dim info As DirectoryInfo = New DirectoryInfo(sourcePath)
        If Not Directory.Exists(destinationPath) Then
            Directory.CreateDirectory(destinationPath)
        End If

        Dim fileSystemInfo As FileSystemInfo
        For Each fileSystemInfo In info.GetFileSystemInfos()
            Dim destinationFileName As String = Path.Combine(destinationPath, fileSystemInfo.Name)
            ' Any entry that is not a FileInfo is treated as a subdirectory and copied by
            ' recursion.
            Dim sourceFile = TryCast(fileSystemInfo, FileInfo)
            If sourceFile Is Nothing Then
                CopyDirectory(fileSystemInfo.FullName, destinationFileName)
            Else
                File.Copy(fileSystemInfo.FullName, destinationFileName, True)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Implements Extensibility.IDTExtensibility2.OnDisconnection
    ''' </summary>
    ''' <param name="RemoveMode">Extensibility.ext_DisconnectMode</param>
    ''' <param name="custom">Empty SafeArray</param>
    ''' <remarks>Implements Extensibility.IDTExtensibility2.OnDisconnection</remarks>
    Public Sub OnDisconnection(ByVal RemoveMode As Extensibility.ext_DisconnectMode, ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnDisconnection

        Try

            ' Nothing when OnConnection failed before the wrapper was created.
            If (Not IsNothing(_outlookApplication)) Then
                _outlookApplication.Dispose()
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("Addin error:{0}{1}", Environment.NewLine, ex.Message), AddinName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Implements Extensibility.IDTExtensibility2.OnStartupComplete
    ''' </summary>
    ''' <param name="custom">Empty SafeArray</param>
    ''' <remarks>Implements Extensibility.IDTExtensibility2.OnStartupComplete</remarks>
    Public Sub OnStartupComplete(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnStartupComplete

    End Sub

    ''' <summary>
    ''' Implements Extensibility.IDTExtensibility2.OnAddInsUpdate
    ''' </summary>
    ''' <param name="custom">Empty SafeArray</param>
    ''' <remarks>Implements Extensibility.IDTExtensibility2.OnAddInsUpdate</remarks>
    Public Sub OnAddInsUpdate(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnAddInsUpdate

    End Sub

    ''' <summary>
    ''' Implements Extensibility.IDTExtensibility2.OnBeginShutdown
    ''' </summary>
    ''' <param name="custom">Empty SafeArray</param>
    ''' <remarks>Implements Extensibility.IDTExtensibility2.OnBeginShutdown</remarks>
    Public Sub OnBeginShutdown(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnBeginShutdown

    End Sub
#End Region

#Region "Ribbon XML"
    ''' <summary>
    ''' Implements NetOffice.OfficeApi.IRibbonExtensibility.GetCustomUI
    ''' </summary>
    ''' <param name="RibbonID">String</param>
    ''' <returns>String</returns>
    ''' <remarks>Implements NetOffice.OfficeApi.IRibbonExtensibility.GetCustomUI</remarks>
    Public Function GetCustomUI(ByVal RibbonID As String) As String Implements NetOffice.OfficeApi.IRibbonExtensibility.GetCustomUI
        Try

            ' Only the explorer ribbon id gets the "explorer" resource. Every other id, such as
            ' any inspector window type, gets "inspector".
            If RibbonID = "Microsoft.Outlook.Explorer" Then
                Return ReadEmbeddedResource("explorer")
            Else
                Return ReadEmbeddedResource("inspector")
            End If

        Catch ex As Exception

            ' Format argument 1, the newline, comes before the message, so the text reads
            ' "GetCustomUI:" followed by a newline and then ex.Message.
            Dim message As String = String.Format("GetCustomUI:{1}{0}", ex.Message, Environment.NewLine)

            MessageBox.Show("Error!" + message, "An unhandled error occured in " + AddinName, MessageBoxButtons.OK, MessageBoxIcon.Error)

            ' Returning an empty string gives that ribbon no custom UI instead of letting the
            ' exception reach the COM host.
            Return ""
        End Try
    End Function
#End Region

End Class
