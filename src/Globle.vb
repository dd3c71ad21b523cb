' Shared helpers for the add-in: paths built from the add-in assembly location and the user's
' Documents folder, registry and naming constants, and utility routines. Errors are reported
' through ShowMessage, which the empty-input branches of both CompressZip overloads and the error
' branch of the second overload call. Archiving runs the zip.exe in DllFolder, passing file names
' either on its command line or through its standard input. The other routines strip path
' characters from names, match names against wildcard patterns, read the browser command from the
' registry and test whether text is all single-byte in Shift_JIS.
Imports Microsoft.Win32
Imports System.IO
Imports System.Text

Public Class Globle

    Public Shared DllPath As String = System.IO.Path.GetFullPath(GetType(Addin).Assembly.Location)


    Public Shared DllFolder As String = System.IO.Path.GetDirectoryName(DllPath)
    ''' <summary>
    ''' Shared fields are initialized in the order they are declared, so DataFolder must stay above
    ''' the fields that combine it, such as the template folder, settings file and report file.
    ''' </summary>
    Public Shared DataFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "OutlookNoMissData")
    Public Shared OutlookTemplateFolder As String = Path.Combine(DataFolder, "OutLookTemplate")
    Public Shared MailCheckSettingXml As String = Path.Combine(DataFolder, "MailCheckerSetting.xml")
    Public Shared EnterpriseId As String = ""
    Public Shared mailRules As MailRules = Nothing

    Public Shared ReadOnly SystemProductName As String = "OutlookNoMiss"
    ' Registry key of DialogNewMailItem's template folders: HKCU\Software\OutlookNoMissAddin\TemplatePath.
    Public Shared ReadOnly SoftwareKeyPath As String = "Software\"
    ''' <summary>
    ''' The trailing backslashes let these pieces be joined by plain concatenation into the key path
    ''' named above.
    ''' </summary>
    Public Shared ReadOnly PathAddin As String = "OutlookNoMissAddin\"
    Public Shared ReadOnly TemplatePathKeyName As String = "TemplatePath"
    Public Shared ReadOnly OutlookTemplateFileExtension As String = ".xml"
    Public Shared ReadOnly HelpUrl As String = "https://help.example/templates"
    Public Shared ReportTmpFile As String = Path.Combine(DataFolder, Helper.ReportTmpFileName)


    ''' <summary>
    ''' Up to two levels of inner exception messages are added to the text, each on its own line.
    ''' For example, "Save failed" with an exception whose inner message is "Disk full" shows "Save
    ''' failed", then "Disk full", then the outer exception message. When there is no extra text,
    ''' the exception message alone is shown, with the stack trace added if needShowStack is set.
    ''' </summary>
    Public Shared Sub ShowMessage(message As String, Optional ex As Exception = Nothing, Optional needShowStack As Boolean = False)
        Dim InnerEx As String = ""
        If ex IsNot Nothing AndAlso ex.InnerException IsNot Nothing Then
            InnerEx = InnerEx & vbCrLf & ex.InnerException.Message
            If ex.InnerException.InnerException IsNot Nothing Then
                InnerEx = InnerEx & vbCrLf & ex.InnerException.InnerException.Message
            End If

        End If
        message += InnerEx
        If ex Is Nothing Then
            MsgBox(message, MsgBoxStyle.Critical, SystemProductName)
        Else
            If ("".Equals(message) Or message Is Nothing) Then
                If needShowStack Then
                    MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, SystemProductName)
                Else
                    MsgBox(ex.Message, MsgBoxStyle.Critical, SystemProductName)
                End If

            Else
                If needShowStack Then
                    MsgBox(message & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, SystemProductName)
                Else
                    MsgBox(message & vbCrLf & ex.Message, MsgBoxStyle.Critical, SystemProductName)
                End If
            End If
        End If
    End Sub

    Public Shared Function RemoveFileNameSpecialChars(fullFilePath As String) As String

        ' Only characters are removed, so a result such as "C:\a\b.txt" becomes "Cab.txt" and is
        ' no longer a path.
        Return fullFilePath.Replace("\", "").Replace("\", "").Replace("/", "").Replace(":", "").Replace("*", "").Replace("""", "").Replace("?", "").Replace("<", "").Replace(">", "").Replace("|", "").Replace(";", "")


    End Function
    ''' <summary>
    ''' Each entry is a VB Like pattern, and both sides are lowercased so the match ignores case.
    ''' For example, "Report.PDF" against "*.pdf" returns True. An empty list returns False.
    ''' </summary>
    Public Shared Function IsExcluded(fileName As String, ExcludeExts As List(Of String)) As Boolean

        For Each ex As String In ExcludeExts
            If fileName.ToLower() Like ex.ToLower() Then
                Return True
            End If
        Next
        Return False
    End Function
    Public Shared Function GetDefaultBrowser() As String

        Dim browserPath As String = String.Empty
        Dim key As RegistryKey = Nothing
        Dim quote As String = """"

        Try
            ' The default value of this key holds the command line for http links. There is no
            ' Catch, so any exception here reaches the caller, and Finally still closes the key.
            key = Registry.ClassesRoot.OpenSubKey("HTTP\shell\open\command", False)

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ''ココでレジストリのデフォルトブラウザのパスを取得'
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            browserPath = key.GetValue(Nothing).ToString().ToLower().Replace(quote, "")
            ' After lowercasing and removing quotes, a value such as c:\b\x.exe -- "%1" becomes
            ' c:\b\x.exe -- %1. It is then cut just after the last ".exe", which leaves
            ' c:\b\x.exe.
            If (Not browserPath.EndsWith("exe")) Then
                '' 何故か最後に「" -- "」という文字があったのでカットする
                browserPath = browserPath.Substring(0, browserPath.LastIndexOf(".exe") + 4)
            End If


        Finally
            If (key IsNot Nothing) Then
                key.Close()
            End If

        End Try

        Return browserPath

    End Function
    ''' <summary>
    ''' Only the top level of sourceCompressDir is archived, and -j stores bare file names. An empty
    ''' folder shows a message and still returns True. Any exception returns False without a
    ''' message.
    ''' </summary>
    Public Shared Function CompressZip(sourceCompressDir As String, targetCompressName As String, zipType As String, password As String) As Boolean
        Try
            Dim zipCmd As String = System.IO.Path.Combine(DllFolder, "zip.exe")
            Dim CompressFiles = Directory.GetFiles(sourceCompressDir, "*.*")
            If CompressFiles.Length = 0 Then
                ShowMessage("圧縮ファイルは無いです。", Nothing)
                Return True

            End If
            Dim files As String = Nothing
            For Each f In CompressFiles
                ' Each name is quoted and followed by a space so that paths containing spaces stay
                ' single arguments.
                files &= """" & f & """ "
            Next

            Dim processInfo = New System.Diagnostics.ProcessStartInfo()
            processInfo.FileName = zipCmd
            If password <> "" Then
                processInfo.Arguments = String.Format("-{0} -j -p""{3}"" ""{1}"" {2}", zipType, targetCompressName, files, password)
            Else
                processInfo.Arguments = String.Format("-{0} -j ""{1}"" {2}", zipType, targetCompressName, files)
            End If
            Process.Start(processInfo).WaitForExit()
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    Public Shared Function CompressZip(fileCompressList As List(Of String), targetCompressName As String, zipType As String, password As String, Optional KeepDirectories As Boolean = False) As Boolean
        Try
            Dim formatNoPassword As String
            Dim formatPassword As String
            ' -@ makes zip read the names to add from standard input, where the list written to
            ' the file is passed below; -j, without KeepDirectories, stores bare file names.
            If KeepDirectories Then
                formatNoPassword = "-{0} ""{1}"" -@"
                formatPassword = "-{0} -p ""{3}"" ""{1}"" -@"
            Else
                formatNoPassword = "-{0} -j ""{1}"" -@"
                formatPassword = "-{0} -j -p ""{3}"" ""{1}"" -@"
            End If
            Dim zipCmd As String = System.IO.Path.Combine(DllFolder, "zip.exe")
            Dim FileListPath As String = System.IO.Path.Combine(DataFolder, "zipfiles.txt")

            If fileCompressList.Count = 0 Then
                ShowMessage("圧縮ファイルは無いです。", Nothing)
                Return True

            End If
            Dim sb = New StringBuilder
            Dim dirs As New List(Of String)
            ' Each file's directory is written once, just before the first file from that
            ' directory. For example, C:\a\1.txt and C:\a\2.txt produce C:\a, C:\a\1.txt and
            ' C:\a\2.txt.
            For Each f In fileCompressList
                If Not dirs.Contains(Path.GetDirectoryName(f)) Then
                    dirs.Add(Path.GetDirectoryName(f))
                    sb.Append(Path.GetDirectoryName(f)).AppendLine()
                End If

                sb.Append(f).AppendLine()
            Next

            File.WriteAllText(FileListPath, sb.ToString, Encoding.UTF8)

            Dim processInfo = New System.Diagnostics.ProcessStartInfo()
            processInfo.FileName = zipCmd
            ' Standard input can be redirected only when UseShellExecute is False.
            processInfo.UseShellExecute = False
            processInfo.RedirectStandardInput = True
            If password <> "" Then
                processInfo.Arguments = String.Format(formatPassword, zipType, targetCompressName, FileListPath, password)
            Else
                processInfo.Arguments = String.Format(formatNoPassword, zipType, targetCompressName, FileListPath)
            End If
            Using zipProcess As Process = Process.Start(processInfo)
                zipProcess.StandardInput.Write(sb.ToString())
                ' Closing standard input ends the name list for zip. Without it, zip would keep
                ' waiting for more names and WaitForExit would not return.
                zipProcess.StandardInput.Close()
                zipProcess.WaitForExit()
            End Using
        Catch ex As Exception '' 何かエラーが発生したら表示して終了
            '' ＜エラー表示＞
            ShowMessage(ex.Message, ex)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Every character that Shift_JIS encodes as one byte makes the byte count equal the character
    ''' count. For example, "abc" gives 3 bytes for 3 characters, so the result is True. Any
    ''' character that takes two bytes makes it False.
    ''' </summary>
    Public Shared Function isHankaku(str As String) As Boolean
        ' 半角文字にあたるバイト数を数えていく
        If Encoding.GetEncoding("Shift_JIS").GetByteCount(str) = str.Length Then
            Return True
        Else
            Return False
        End If
    End Function
End Class
