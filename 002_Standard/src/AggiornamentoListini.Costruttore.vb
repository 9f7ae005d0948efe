' Holds the construction and disposal part of a price-list update form, plus the fields it shares:
' two Jet database connections, text fields for one product record, and two web clients whose
' events handlers can subscribe to.
Imports System.Data.OleDb

Partial Public Class AggiornamentoListini
    Inherits System.Windows.Forms.Form

    'Richiesto da Progettazione Windows Form

    Dim objConnectionLOC As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\" & "Upgrade.mdb" & ";Persist Security Info=False")
    ''' <summary>
    ''' The database path is read from Principale.TextBox5 once, when this form instance is created,
    ''' so editing that box afterwards does not change this connection.
    ''' </summary>
    Dim objConnection As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    Dim CODBAR As String = ""
    Dim Linea As String = ""
    Dim Modello As String = ""
    Dim Calibro As String = ""
    Dim Calibro2 As String = ""
    Dim Ponte As String = ""
    Dim asta As String = ""
    Dim Colore As String = ""
    Dim CODEST As String = ""
    Dim Tipologia As String = ""
    Dim Fornitore As String = ""
    Dim Sesso As String = ""
    Dim Materiale As String = ""
    ''' <summary>
    ''' Prices are kept as text with a comma decimal separator, starting at zero.
    ''' </summary>
    Dim PrezzoA As String = "0,00"
    Dim PrezzoV As String = "0,00"
    Dim Foglio As String = ""
    Private WithEvents TCP00 As New System.Net.WebClient()
    Private WithEvents TCP01 As New System.Net.WebClient()

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form is disposed even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
