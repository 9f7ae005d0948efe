' Adds one integer field, Immediata, to the zModFattura Windows Forms form; the "Fatture On Line"
' region holds no code.
Imports System.Data
Imports MySql.Data.MySqlClient
Imports System.io

Partial Public Class zModFattura
    Inherits System.Windows.Forms.Form

    Dim Immediata As Integer

#Region "Fatture On Line"


#End Region





End Class
