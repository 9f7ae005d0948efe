Imports System.Data.OleDb

Partial Public Class NuovoVolantino
    Inherits System.Windows.Forms.Form

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' The path is read once, when this form is constructed, so Principale.TextBox5 must already
    ''' hold it; later changes to it are not seen. zNuovoVolantino keeps the flyers on the MySQL server.
    ''' </summary>
    Dim objConnection As Common.DbConnection = Connessione()
    Dim NumPagParziale As Integer = 1
    Dim STARTC As Integer = 0
    Dim ENDC As Integer = 0
    Dim RIGHEfatte As Integer = 0
    Dim RigheAssegnatePerPagina As Integer = 3

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overridable Function Connessione() As Common.DbConnection
        Return ConnessioneAccess()
    End Function

    ' A command on the form's connection, its values bound in order to the ? of sql.
    Private Function Comando(ByVal sql As String, ByVal ParamArray valori() As Object) As Common.DbCommand
        Dim parti() As String = sql.Split("?"c)
        For i As Integer = 1 To parti.Length - 1
            parti(i) = "@p" & (i - 1) & parti(i)
        Next
        Return NuovoComando(objConnection, String.Concat(parti), valori)
    End Function

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Kept in Finally so base cleanup runs even if components.Dispose throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
