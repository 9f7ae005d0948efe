Imports MySql.Data.MySqlClient
Imports System.Data
Imports System.Math
Imports System.IO

Partial Public Class zDelPreventivo
    Inherits System.Windows.Forms.Form

    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog






End Class
