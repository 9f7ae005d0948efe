Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System
Imports excel = Microsoft.Office.Interop.Excel

Partial Public Class zStampabusta
    Inherits System.Windows.Forms.Form

    Friend WithEvents Column36 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label



End Class
