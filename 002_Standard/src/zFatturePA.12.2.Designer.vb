Partial Class zFatturePA
    Inherits System.Windows.Forms.Form

End Class
