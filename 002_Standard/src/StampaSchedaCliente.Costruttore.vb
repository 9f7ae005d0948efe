' Builds the form's controls, then sends each of two print documents' page events to its own
' handler.
Imports System.Data.OleDb
Imports System.Math
Imports System.Drawing.Drawing2D

Partial Public Class StampaSchedaCliente

    Public Sub New()
        InitializeComponent()
        AddHandler PrintDocument1.PrintPage, AddressOf PrintDocument1_PrintPage
        AddHandler PrintDocument2.PrintPage, AddressOf PrintDocument2_PrintPage
    End Sub


End Class
