' Gives zDatiFatt a parameterless constructor whose only step calls InitializeComponent.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.Windows.Forms
Imports System.Drawing
Partial Public Class zDatiFatt


    Public Sub New()
        InitializeComponent()
    End Sub















End Class
