Imports MySql.Data.MySqlClient

Partial Public Class zStampabusta
    Inherits System.Windows.Forms.Form

    Friend WithEvents CheckBox11 As System.Windows.Forms.CheckBox














End Class
