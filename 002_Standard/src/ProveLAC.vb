' Form that prepares data access for one client record, building a Jet OLE DB connection from a
' database path held on the Principale form and reading the client ID from the SchedaCliente form,
' with a page counter starting at 1.
Imports System.Data.OleDb
Partial Public Class ProveLAC
    Inherits System.Windows.Forms.Form

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox35 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Field initializers run when the form is constructed, before InitializeComponent, so
    ''' Principale.TextBox5 must already hold the database path; the connection is only created
    ''' here, not opened.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' CInt throws when SchedaCliente.TextBox35 is empty or not numeric, which makes constructing
    ''' this form fail.
    ''' </summary>
    Dim IDCliente As Integer = CInt(SchedaCliente.TextBox35.Text)
    Dim Pagina As Integer = 1

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base disposal run even if disposing components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
