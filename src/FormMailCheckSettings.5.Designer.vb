Partial Class FormMailCheckSettings
    Inherits System.Windows.Forms.Form

End Class
