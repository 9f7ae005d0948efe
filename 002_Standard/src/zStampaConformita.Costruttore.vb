' Sets up the form's controls, then wires each of the two print documents to its own PrintPage
' handler.
Imports MySql.Data.MySqlClient
Imports MySql.Data
Imports System.Web
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports System.Drawing.Color
Imports System.Net.Mail
Imports System.Security.Cryptography
Imports System.Data.OleDb


Partial Public Class zStampaConformita

    Public Sub New()
        InitializeComponent()
        ' Every page that either document prints goes to its matching handler.
        AddHandler PrintDocument1.PrintPage, AddressOf PrintDocument1_PrintPage
        AddHandler PrintDocument2.PrintPage, AddressOf PrintDocument2_PrintPage
    End Sub



End Class
