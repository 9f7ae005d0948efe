Imports System.Data.OleDb

Public Class OpzioniSistema
    ''' <summary>
    ''' The options are kept in TORVALIOOpzioni of the Access file, where Principale.CaricaOpzioni
    ''' reads them at every start, in either mode.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")

    ' The rows of TORVALIOOpzioni (Descrizione) shown in ComboBox1 to ComboBox8, in this order.
    Dim Voci() As String = {"AvvisoCompleanni", "AutoSaveDB", "AutoCodIntEst", "PrecedenzaListini", "MarchioCE", "Audio", "AggiornamentoAutomatico", "MenuOculista"}

    Private Function Caselle() As ComboBox()
        Return New ComboBox() {ComboBox1, ComboBox2, ComboBox3, ComboBox4, ComboBox5, ComboBox6, ComboBox7, ComboBox8}
    End Function

    Private Sub OpzioniSistema_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        riempi()
    End Sub

    Private Sub riempi()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        For i = 0 To Voci.Length - 1
            Dim objCommand As OleDbCommand = New OleDbCommand("SELECT Stato1 FROM TORVALIOOpzioni WHERE Descrizione=?", objConnection)
            objCommand.Parameters.AddWithValue("@Descrizione", Voci(i))
            Dim objDataReader As OleDbDataReader = objCommand.ExecuteReader()
            ' A missing row (MenuOculista before its first save) leaves the list empty.
            If objDataReader.Read() Then
                Caselle()(i).SelectedItem = objDataReader.Item(0).ToString
            End If
            objDataReader.Close()
        Next
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim strSQL As String
        Dim Testo As String = "Modificate le opzioni di sistema:"
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        For i = 0 To Voci.Length - 1
            If Caselle()(i).SelectedIndex < 0 Then Continue For
            Dim objCommand As OleDbCommand = New OleDbCommand("SELECT count(*) FROM TORVALIOOpzioni WHERE Descrizione=?", objConnection)
            objCommand.Parameters.AddWithValue("@Descrizione", Voci(i))
            Dim objDataReader As OleDbDataReader = objCommand.ExecuteReader()
            objDataReader.Read()
            Dim NAriprogo As Integer = objDataReader.Item(0)
            objDataReader.Close()
            If NAriprogo > 0 Then
                strSQL = "UPDATE TORVALIOOpzioni SET Stato1=? WHERE Descrizione=?"
            Else
                strSQL = "INSERT INTO TORVALIOOpzioni (Stato1,Descrizione,Stato2,Stato3,Valore1,Valore2,Valore3,Valore4,Note1) VALUES (?,?,'','',0,0,0,0,' ')"
            End If
            Dim objCommand2 As OleDbCommand = New OleDbCommand(strSQL, objConnection)
            objCommand2.Parameters.AddWithValue("@Stato1", Caselle()(i).Text)
            objCommand2.Parameters.AddWithValue("@Descrizione", Voci(i))
            Dim objDataAdapter1 As OleDbDataAdapter
            objDataAdapter1 = objCommand2.ExecuteScalar
            Testo = Testo & " " & Voci(i) & "=" & Caselle()(i).Text
        Next

        Dim temp_utente As String
        temp_utente = Principale.TextBox6.Text  'utente loggato
        strSQL = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?);"
        Dim objCommand1 As OleDbCommand = New OleDbCommand(strSQL, objConnection)
        objCommand1.Parameters.AddWithValue("@Data", CStr(Now.Date()))
        objCommand1.Parameters.AddWithValue("@Ora", Now.Hour & ":" & Now.Minute)
        objCommand1.Parameters.AddWithValue("@Testo", Testo)
        objCommand1.Parameters.AddWithValue("@Utente", temp_utente)
        Dim objDataAdapter As OleDbDataAdapter
        objDataAdapter = objCommand1.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        MsgBox("Le opzioni di sistema sono state salvate.", MsgBoxStyle.OkOnly, Nothing)
        ' Principale reads them again as at the start, so the menus and the rest follow at once.
        Principale.RicaricaOpzioni()
        Close()
    End Sub
End Class
