Imports System.IO
Imports OutlookNoMissAddin.Helper

Partial Public Class FormMailCheckSettings
       Inherits System.Windows.Forms.Form


       Private Sub SaveClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
           ' The millisecond timestamp keeps each backup name distinct, since File.Copy without
           ' overwrite throws if the name already exists.
           ' Backups go into DataFolder\Backup, the folder Clear backup folder empties.
           Dim backupFolder As String = Directory.CreateDirectory(Path.Combine(Globle.DataFolder, "Backup")).FullName
           Dim bak As String = Path.Combine(backupFolder, Path.GetFileName(_settingsFilePath)) & String.Format(".{0}", DateTime.Now.ToString("yyyy-MM-dd HH.mm.ss.fff"))
           ' With no settings file, no backup is made, so a later restore attempt fails and is
           ' ignored.
           If File.Exists(_settingsFilePath) Then
               File.Copy(_settingsFilePath, bak)
           End If

           Try
               ' A refused value has been reported and leaves the file and the form as they are.
               If Not SaveSettingXml() Then Return

               ' An exception from Close or the message box still restores the backup over the
               ' newly saved file.
               Close()

               MessageBox.Show(String.Format("File {0} saved.", _settingsFilePath), Globle.SystemProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
           Catch ex As Exception

               Try
                   ' A failed restore is swallowed so the original save error is still reported.
                   File.Copy(bak, _settingsFilePath, True)                               'Restore the backup file
               Catch

               End Try

               Globle.ShowMessage(String.Format("Error writing {0}" & vbCrLf & "{1}", _settingsFilePath, ex.Message), ex, False)
           End Try

       End Sub

       Private Sub ClearDataFolder(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClearFolder.Click
           ' Any error stops deleting and is shown; files already deleted stay deleted.
           Try
               If MessageBox.Show(String.Format("All the files in folder {0} will be deleted along with the Subfolders. Are you sure, you want to empty the folder?", Path.Combine(Globle.DataFolder, "Backup")), "Clear Backup folder", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.Yes Then

                   ' GetFiles is not recursive, so only files directly in the Backup folder are
                   ' removed.
                   For Each item As String In Directory.GetFiles(Path.Combine(Globle.DataFolder, "Backup"))
                       If File.Exists(item) Then
                           File.Delete(item)
                       End If
                   Next

               End If

           Catch ex As Exception
               Globle.ShowMessage("", ex, False)
           End Try
       End Sub

       Private Sub OnLinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabelHelp.LinkClicked
           Try
               Process.Start("https://help.example/mail-check-settings")

           Catch ex As Exception
               Globle.ShowMessage("", ex, False)
		End Try
	End Sub

       Private Function ToStringOrEmpty(ByVal value As Object) As String
           Dim text As String
           If value Is Nothing Then
               text = ""
           Else
               text = value.ToString()
           End If
           Return text
       End Function


End Class
