Partial Class Principale
    Inherits System.Windows.Forms.Form

End Class
