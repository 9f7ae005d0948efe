Imports System.Data.OleDb
Imports System.IO
Imports System.Math
Partial Public Class RevOrdinazione
    Inherits System.Windows.Forms.Form

    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog












End Class
