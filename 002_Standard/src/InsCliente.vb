Imports System.Data.Common
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient

''' <summary>
''' A new client of the register (Anagrafica): SALVA writes every column of the record, then the card
''' of the new client opens (the client with the highest ID, Principale.TextSchedaCli "3"): the
''' patients' card when the register of the patients opened the form (Principale.TextBoxInsCli "1").
''' ModCliente is the same form on a client of the register; zInsCliente and zModCliente keep the
''' register on the MySQL server.
''' </summary>
Public Class InsCliente

    ' The columns of Anagrafica in their order, as SELECT * reads them.
    Protected Shared ReadOnly Colonne() As String = {"ID", "RagioneSociale", "Cognome", "Nome", "CodiceFiscale", "DataNascita", "Sesso", "ResCitta", "ResVia", "ResN", "ResCap", "ResStato",
        "DomCitta", "DomVia", "DomN", "DomCap", "DomStato", "Piva", "Mail1", "Mail2", "Tel1", "Tel2", "Fax1", "Fax2", "Cell1", "Cell2", "Nota1", "Nota2", "Nota3", "Nota4", "Data", "ResProvincia", "DomProvincia"}

    ' The box of each text column, by its position in Colonne; the birth date (5) is DateTimePicker1,
    ' the notes (26 to 29) are TextBox26 in pieces of 250 characters, the date of entry (30) is today's.
    Protected Function Caselle() As TextBox()
        Return {Nothing, TextBox1, TextBox2, TextBox3, TextBox4, Nothing, TextBox6, TextBox8, TextBox9, TextBox10, TextBox11, TextBox12,
            TextBox17, TextBox18, TextBox19, TextBox20, TextBox21, TextBox7, TextBox16, TextBox27, TextBox23, TextBox13, TextBox14, TextBox24, TextBox15, TextBox25,
            Nothing, Nothing, Nothing, Nothing, Nothing, TextBox5, TextBox22}
    End Function

    ' True in the z forms, which keep the register on the MySQL server.
    Protected Overridable ReadOnly Property SuMySql() As Boolean
        Get
            Return False
        End Get
    End Property

    Protected Function Connessione() As DbConnection
        If SuMySql Then Return New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
        Return New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    End Function

    ' A command on the connection, with its values bound in order to @p0, @p1 ...
    Protected Function Comando(ByVal cn As DbConnection, ByVal sql As String, ByVal ParamArray valori() As Object) As DbCommand
        Dim cmd As DbCommand = cn.CreateCommand()
        cmd.CommandText = sql
        For Each valore As Object In valori
            Dim parametro As DbParameter = cmd.CreateParameter()
            parametro.ParameterName = "@p" & cmd.Parameters.Count
            parametro.Value = valore
            cmd.Parameters.Add(parametro)
        Next
        Return cmd
    End Function

    ' The columns 1 to 32 but the date of entry, as "Colonna=@pN" (Salva's UPDATE) or the names alone.
    Protected Function Campi(ByVal assegnati As Boolean) As String
        Dim elenco As New List(Of String)
        For i As Integer = 1 To 32
            If i <> 30 Then elenco.Add(Colonne(i) & If(assegnati, "=@p" & elenco.Count, ""))
        Next
        Return String.Join(",", elenco)
    End Function

    ' The values of Campi, in its order.
    Protected Function Valori() As List(Of Object)
        Dim note(3) As String
        For i As Integer = 0 To 3
            note(i) = If(TextBox26.Text.Length > 250 * i, TextBox26.Text.Substring(250 * i, Math.Min(250, TextBox26.Text.Length - 250 * i)), "")
        Next
        Dim elenco As New List(Of Object)
        For i As Integer = 1 To 32
            Select Case i
                Case 5 : elenco.Add(DateTimePicker1.Value.Date)
                Case 26 To 29 : elenco.Add(note(i - 26))
                Case 30
                Case Else : elenco.Add(Caselle()(i).Text)
            End Select
        Next
        Return elenco
    End Function

    ' The operation written in Operazioni, as the registers write theirs.
    Protected Sub Registra(ByVal cn As DbConnection, ByVal testo As String)
        Dim data As String = If(SuMySql, Principale.DataMySql(Now.Date, "D"), CStr(Now.Date))
        Dim ora As String = If(SuMySql, Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second, Now.Hour & ":" & Now.Minute)
        Comando(cn, "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (@p0,@p1,@p2,@p3)", data, ora, testo, Principale.TextBox6.Text).ExecuteNonQuery()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Principale.Audio("Insert")
        Salva()
    End Sub

    Protected Overridable Sub Salva()
        On Error GoTo L0
        Dim cn As DbConnection = Connessione()
        cn.Open()
        Dim valori As List(Of Object) = Me.Valori()
        valori.Add(Date.Today)
        Dim segnaposti As New List(Of String)
        For i As Integer = 0 To valori.Count - 1
            segnaposti.Add("@p" & i)
        Next
        Comando(cn, "INSERT INTO Anagrafica (" & Campi(False) & ",Data) VALUES (" & String.Join(",", segnaposti) & ")", valori.ToArray()).ExecuteNonQuery()
        Registra(cn, "Inserito il Cliente: " & TextBox1.Text & " " & TextBox2.Text & " " & TextBox3.Text)
        cn.Close()
        MsgBox("Il cliente è stato inserito.", MsgBoxStyle.Information)
        Principale.TextSchedaCli.Text = "3"
        If SuMySql Then
            zSchedaCliente.Close()
            zSchedaCliente.MdiParent = Principale
            zSchedaCliente.Show()
        ElseIf Principale.TextBoxInsCli.Text = "1" Then
            SchedaPaziente.Close()
            SchedaPaziente.MdiParent = Principale
            SchedaPaziente.Show()
        Else
            SchedaCliente.Close()
            SchedaCliente.MdiParent = Principale
            SchedaCliente.Show()
        End If
        Me.Close()
        Exit Sub
L0:
        Errore()
    End Sub

    ' The error shown and appended to Error.log, as the other forms do.
    Protected Sub Errore()
        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' The calculator writes the code it works out into TextBox4 when it closes.
        Principale.Audio("Click")
        CaclocaCodFisc.Close()
        CaclocaCodFisc.MdiParent = Principale
        CaclocaCodFisc.Show()
    End Sub

End Class
