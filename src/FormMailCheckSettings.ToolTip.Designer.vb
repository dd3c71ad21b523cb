Partial Class FormMailCheckSettings
    Inherits System.Windows.Forms.Form

    Private Sub SetSettingsToolTip(toolTip As System.Windows.Forms.ToolTip)
        ToolTipCheckSettings = toolTip
    End Sub

    Private Function GetSettingsToolTip() As System.Windows.Forms.ToolTip
        Return ToolTipCheckSettings
    End Function

End Class
