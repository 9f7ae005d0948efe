' Backs the document panel of the form. Resetstart and DocumentoGiàInviato both use the current
' document's ID and type, and DocumentoGiàInviato opens the shared objConnection only when it is
' closed. Button5 and Button7 only show a notice about an upcoming feature.
Imports System.Drawing.Printing
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.Security.Cryptography
Imports System.Web
Imports System.Xml
Imports System.Xml.Serialization

Partial Public Class SistemaTSGestione
    Inherits System.Windows.Forms.Form

#Region " Variazione NumeroDocumento "

#End Region

#Region " Variazione NumeroCassa "

#End Region

#Region " Variazione Textbox "


#End Region




#Region " Comunicazione con SistemaTS "



#End Region


#Region " Recupera Esiti "

#End Region



    ''' <summary>
    ''' This shows a fixed information message and changes nothing. Button7_Click shows the same
    ''' text.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        MsgBox("Questa funzionalità sarà disponibile dal prossimo aggiornamento (6.1.50)" & vbCrLf & vbCrLf & _
            "Sarà necessario aggiornare il Framework alla verione 4.5" & vbCrLf & vbCrLf & _
             "Se si dispone di Windows XP, non essendo più supportato da Microsoft," & vbCrLf & _
            "si potrà aggiornare il Framework solo alla versione 4.0" & vbCrLf & "Alcune funzionalità non saranno disponibili.", MsgBoxStyle.Information, "Informazioni Prossimo Aggiornamento (6.1.50)")
    End Sub
    ''' <summary>
    ''' Clears the refund fields and the result ID, then reloads the list.
    ''' </summary>
    Private Sub Resetstart()
        'Alla Chiusura

        ResetSelezione()

        'svuoto i dati
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox13.Text = ""
        TextBox14.Text = ""
        ' TextBox28 holds the protocol read by the PDF request. Clearing TextBox32 also blanks
        ' TextBox35 through its TextChanged handler.
        TextBox28.Text = ""
        TextBox29.Text = ""
        TextBox30.Text = ""
        TextBox31.Text = ""
        TextBox32.Text = ""
        EsitoID = 0

        'Riempio Elenco
        RiempiLista()

    End Sub

#Region " Indicatore Invio "

    ''' <summary>
    ''' True when at least one send ("I") row exists for this document ID and type; refund rows do
    ''' not count. Leaves the connection closed.
    ''' </summary>
    Public Function DocumentoGiàInviato() As Boolean
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' CLng throws on an empty or non-numeric TextBox6. Single quotes in the type are doubled
        ' so they stay inside the SQL literal.
        Dim CmdSQL As New OleDb.OleDbCommand("SELECT Count(*) FROM SistemaTSGestione WHERE TipoDiOperazione='I' AND IDDocumento=" & CLng(TextBox6.Text) & " AND TipoDocumento='" & TextBox2.Text.Replace("'", "''") & "'", objConnection)
        Dim DrSQL As OleDb.OleDbDataReader
        DrSQL = CmdSQL.ExecuteReader
        DrSQL.Read()
        ' Count(*) always yields exactly one row, so Read needs no check. For example, two "I"
        ' rows and one "R" row for the document give 2, and the method returns True.
        Dim NumeroRecord As Integer = DrSQL.Item(0)
        DrSQL.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' Any count of one or more counts as sent. Zero returns False.
        If NumeroRecord > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region


#Region " Avanzamento Bar "


    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        MsgBox("Questa funzionalità sarà disponibile dal prossimo aggiornamento (6.1.50)" & vbCrLf & vbCrLf & _
            "Sarà necessario aggiornare il Framework alla verione 4.5" & vbCrLf & vbCrLf & _
             "Se si dispone di Windows XP, non essendo più supportato da Microsoft," & vbCrLf & _
            "si potrà aggiornare il Framework solo alla versione 4.0" & vbCrLf & "Alcune funzionalità non saranno disponibili.", MsgBoxStyle.Information, "Informazioni Prossimo Aggiornamento (6.1.50)")
    End Sub


#End Region

End Class
