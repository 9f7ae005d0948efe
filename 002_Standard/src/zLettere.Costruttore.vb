' Constructor initializes components, then routes PrintDocument1's PrintPage events to
' PrintDocument1_PrintPage.
Imports System.IO
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient

Partial Public Class zLettere



    Public Sub New()
        InitializeComponent()
        AddHandler PrintDocument1.PrintPage, AddressOf PrintDocument1_PrintPage
    End Sub








End Class
