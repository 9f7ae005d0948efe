Imports System.Data.OleDb
Imports System.Object
Imports System
Imports Microsoft
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.IO

Partial Public Class ModFatturaR
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox




End Class
