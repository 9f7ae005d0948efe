Imports System.Data.Common
Imports System.Data.OleDb
Imports System.IO
Imports MySql.Data.MySqlClient

''' <summary>
''' What the registers of suppliers, employees and representatives, the agenda and the network forms
''' share, so that one form serves both storages: the plain form works on the Access file and its z
''' twin, which inherits it, on the MySQL server of the iNet mode. Values go as parameters @p0, @p1...
''' in the order of the SQL; the Jet provider binds them by position and MySQL by name.
''' </summary>
Module Archivio

    Function ConnessioneAccess() As DbConnection
        Return New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    End Function

    Function ConnessioneMySql() As DbConnection
        Return New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    End Function

    ''' <summary>
    ''' The database of the shops' network (Ricerca On Line), from the settings Principale holds.
    ''' </summary>
    Function ConnessioneRete() As MySqlConnection
        Return New MySqlConnection("Data Source=" & Principale.TextBoxDominioMySql.Text & ";Database=" & Principale.TextBoxDataBaseMySql.Text & ";User=" & Principale.TextBoxUserMySql.Text & ";Password=" & Principale.TextBoxPassMySql.Text & ";Connect Timeout=30;Convert Zero Datetime=True")
    End Function

    ''' <summary>
    ''' A command on cn, opened if closed, with valori bound to @p0, @p1... in order.
    ''' </summary>
    Function NuovoComando(ByVal cn As DbConnection, ByVal sql As String, ByVal ParamArray valori() As Object) As DbCommand
        If cn.State = ConnectionState.Closed Then cn.Open()
        Dim cmd As DbCommand = cn.CreateCommand()
        cmd.CommandText = sql
        For i As Integer = 0 To valori.Length - 1
            Dim p As DbParameter = cmd.CreateParameter()
            p.ParameterName = "@p" & i
            p.Value = valori(i)
            cmd.Parameters.Add(p)
        Next
        Return cmd
    End Function

    ''' <summary>
    ''' "@p0,@p1,...", n placeholders for an INSERT.
    ''' </summary>
    Function Segnaposti(ByVal n As Integer, Optional ByVal primo As Integer = 0) As String
        Return String.Join(",", Enumerable.Range(primo, n).Select(Function(i) "@p" & i))
    End Function

    ''' <summary>
    ''' The first value of the query, or Nothing when it returns no row.
    ''' </summary>
    Function LeggiValore(ByVal cn As DbConnection, ByVal sql As String, ByVal ParamArray valori() As Object) As Object
        LeggiValore = NuovoComando(cn, sql, valori).ExecuteScalar()
        cn.Close()
    End Function

    ''' <summary>
    ''' The rows of the query, read whole and the connection closed again.
    ''' </summary>
    Function LeggiRighe(ByVal cn As DbConnection, ByVal sql As String, ByVal ParamArray valori() As Object) As DataTable
        LeggiRighe = New DataTable
        Using dr As DbDataReader = NuovoComando(cn, sql, valori).ExecuteReader()
            LeggiRighe.Load(dr)
        End Using
        cn.Close()
    End Function

    Sub EseguiComando(ByVal cn As DbConnection, ByVal sql As String, ByVal ParamArray valori() As Object)
        NuovoComando(cn, sql, valori).ExecuteNonQuery()
        cn.Close()
    End Sub

    ''' <summary>
    ''' The row of the Operazioni log that every save writes: date, hour:minute, text, user.
    ''' </summary>
    Sub RegistraOperazione(ByVal cn As DbConnection, ByVal testo As String)
        EseguiComando(cn, "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (@p0,@p1,@p2,@p3)", Date.Today, Now.Hour & ":" & Now.Minute, testo, Principale.TextBox6.Text)
    End Sub

    ''' <summary>
    ''' A note split into the four 250-character columns Nota1-Nota4; what is past 1000 is dropped.
    ''' </summary>
    Function DividiNote(ByVal testo As String) As Object()
        Return Enumerable.Range(0, 4).Select(Function(i) CObj(If(testo.Length > 250 * i, testo.Substring(250 * i, Math.Min(250, testo.Length - 250 * i)), ""))).ToArray()
    End Function

    ''' <summary>
    ''' A control of another form, by its name, as the forms read each other's fields.
    ''' </summary>
    Function CampoDi(ByVal form As Form, ByVal nome As String) As Control
        Return form.Controls.Find(nome, True)(0)
    End Function

    ''' <summary>
    ''' The ID in the first cell of the current row of a register's list (DataGridView1 or the grid named).
    ''' </summary>
    Function IDScelto(ByVal form As Form, Optional ByVal griglia As String = "DataGridView1") As Integer
        Dim elenco As DataGridView = CampoDi(form, griglia)
        Return elenco.Item(0, elenco.CurrentRow.Index).Value
    End Function

    ''' <summary>
    ''' The error message and the Error.log line of the program's error handlers.
    ''' </summary>
    Sub SegnalaErrore(ByVal form As String)
        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & form & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & form & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
    End Sub

End Module
