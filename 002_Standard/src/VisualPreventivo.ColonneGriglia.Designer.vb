Imports System.Data
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Partial Public Class VisualPreventivo
    Inherits System.Windows.Forms.Form

    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label


#Region "Funzioni"



#End Region
End Class
