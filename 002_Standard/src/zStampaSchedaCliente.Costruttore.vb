' Builds the form's controls, then routes each print document's PrintPage event to its own
' page-drawing handler.
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient

Partial Public Class zStampaSchedaCliente

    ' Creazione dell'istanza di connessione generale

    'costruttore
    Sub New()
        InitializeComponent()
        AddHandler PrintDocument2.PrintPage, AddressOf PrintDocument2_PrintPage
        AddHandler PrintDocument1.PrintPage, AddressOf PrintDocument1_PrintPage
    End Sub





End Class
