' Manages control lists for an inventory check on a Windows form: it saves the rows of
' DataGridView2 as a new named control list, loads a saved list back into that grid, and looks up
' a typed code in Table20. Every database method shares the form's objConnection, opening it if it
' is closed and closing it at the end, and closes each data reader before it issues the next
' command. The column layout of DataGridView2 links loading and saving. CaricaElencoControllo
' fills grid columns 0 to 15 from fixed table column positions, and CreaNuovoElencocontrollo reads
' those grid columns back. The notes in column 14 are split into four 250-character fields on save
' and joined again on load. The Tasto field, which Button4 sets to "Giallo", decides whether
' saving also copies the grid rows.
Imports System
Imports System.IO
Imports Microsoft.Office.Interop
Imports System.Math
Imports MySql.Data.MySqlClient

Partial Public Class VerificaInventario
    Inherits System.Windows.Forms.Form

#Region "Elenco Controllo"

    ''' <summary>
    ''' Asks for confirmation, then writes a control list header to VerificaControlloElenchi. The
    ''' first list with a name gets NumeroElenco 1, and a later list with the same name gets the
    ''' existing count plus one. Only when Tasto is "Giallo" are the rows of DataGridView2 also
    ''' written to VerificaInventarioControllo, each tagged with the highest ID in
    ''' VerificaInventarioElenchi. Answering No does nothing, not even opening the connection.
    ''' </summary>
    Private Sub CreaNuovoElencocontrollo(ByVal NomeElenco As String)
        'verifica se l'elenco è già presente nel database altrimenti lo crea
        If MsgBox("Creare l'elenco di Controllo '" & NomeElenco & "'?", vbYesNo) = MsgBoxResult.Yes Then
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            ' Campi holds the four note slices for one row; it is declared with upper bound 4, but
            ' only indices 0 to 3 are filled and written.
            Dim StringaSQL, Campi(4), MaxNota As String
            Dim NumElenco, CNumero As Integer
            'carica l'elenco inventario pendente senza note e senza state sul database
            Dim RisultatiSQL As OleDb.OleDbDataReader
            Dim ComandoSQL As OleDb.OleDbCommand

            ' The number of lists already saved under this name chooses between the first-list
            ' branch and the numbered branch below.
            StringaSQL = "SELECT count(*) FROM VerificaControlloElenchi WHERE NomeElenco=?"
            ComandoSQL = New OleDb.OleDbCommand(StringaSQL, objConnection)
            ComandoSQL.Parameters.AddWithValue("@NomeElenco", NomeElenco)
            RisultatiSQL = ComandoSQL.ExecuteReader()
            RisultatiSQL.Read()
            NumElenco = RisultatiSQL.Item(0)
            RisultatiSQL.Close()
            If NumElenco < 1 Then
                '--- Se non ci sono elenchi di controllo con lo stesso nome, crea un nuovo elenco di controllo 
                ' scrive nella tabella VerIfiaControlloElenchi il nome dell'elenco controllo
                'Cercandolo poi nella tabella si può trovare l'ID e con quello associare gli articoli che saranno
                'scritti VerifaControlloArticoli del file
                StringaSQL = "INSERT INTO VerificaControlloElenchi (NomeElenco,DataElenco,NumeroElenco) VALUES (?,'" & Date.Today.Day & "/" & Date.Today.Month & "/" & Date.Today.Year & "',1)"
                Dim ComandoSQL2 As OleDb.OleDbCommand
                Dim custDA As OleDb.OleDbDataAdapter

                ' The date goes into the SQL as an unpadded day/month/year string built from
                ' Date.Today, so day 5 of month 3 becomes 5/3/ followed by the year; NomeElenco
                ' goes in through the only placeholder.
                ComandoSQL2 = New OleDb.OleDbCommand(StringaSQL, objConnection)
                ComandoSQL2.Parameters.AddWithValue("@NomeElenco", NomeElenco)
                custDA = ComandoSQL2.ExecuteScalar()

                'INSERT ELENCO CONTROLLO SOLO SE SI TRATTA DI UN NUOVO ELENCO INVENTARIO,
                'AD INVENTARIO FINITO NON E' PIU' POSSIBILE AGGIUNGERE NULLA

                If Tasto = "Giallo" Then
                    '1. ID ELENCO INVENTARIO:
                    StringaSQL = "SELECT MAX(ID) FROM VerificaInventarioElenchi"
                    Dim ComandoSQL4 As OleDb.OleDbCommand
                    Dim RisultatiSQL4 As OleDb.OleDbDataReader
                    Dim IDInvElenco As Integer

                    ' The saved rows are tied to the newest inventory list, taken as MAX(ID) of
                    ' VerificaInventarioElenchi; an empty table gives NULL here, which cannot be
                    ' assigned to the Integer.
                    ComandoSQL4 = New OleDb.OleDbCommand(StringaSQL, objConnection)
                    RisultatiSQL4 = ComandoSQL4.ExecuteReader()
                    RisultatiSQL4.Read()
                    IDInvElenco = RisultatiSQL4.Item(0)
                    RisultatiSQL4.Close()

                    '2. Scorre l'elenco DataGridview2
                    For cout = 0 To DataGridView2.RowCount - 1
                        '2.1 Inizializza le stringhe note
                        For c1 = 0 To 3
                            ' The slots are reset for each row so that a short note does not keep
                            ' slices left over from the previous row.
                            Campi(c1) = ""
                        Next

                        '2.2 riempie i vari campi di note dividendo la stringa in parti di 250 caratteri
                        MaxNota = ""
                        MaxNota = DataGridView2.Item(14, cout).Value.ToString
                        ' Takes full 250-character slices while more than 250 characters remain,
                        ' then takes the remainder and stops. A 600-character note gives slices
                        ' 0–249 and 250–499, then Substring(500, 100), and Campi(3) stays empty.
                        ' An empty note gives one empty slice. At most 1000 characters are stored,
                        ' and anything past the fourth slice is not written.
                        For c1 = 0 To 3
                            If MaxNota.Length - 250 * c1 > 250 Then
                                Campi(c1) = MaxNota.Substring(250 * c1, 250)
                            Else
                                Campi(c1) = MaxNota.Substring(250 * c1, MaxNota.Length - 250 * c1)
                                Exit For
                            End If
                        Next

                        '2.3 Crea la stringa sql da lanciare per trasferire sul database elenco di controllo
                        StringaSQL = "INSERT INTO VerificaInventarioControllo (CODICE,CampoA1,CampoA2,CampoA3,CampoA4,CampoA5,CampoA6,"
                        StringaSQL &= "CampoA7,CampoA8,CampoA9,CampoA10,CampoA11,"
                        StringaSQL &= "CampoV1,CampoV2,"
                        StringaSQL &= "Note1,Note2,Note3,Note4,CampoN1,CampoN2,IDElenco) VALUES ("
                        StringaSQL &= "?,?,?,"
                        StringaSQL &= "?,?,"
                        StringaSQL &= "?,?,"
                        StringaSQL &= "?,?,"
                        StringaSQL &= "?,?,"
                        StringaSQL &= "?,"
                        StringaSQL &= "?,?,"
                        ' OleDb placeholders are positional, so the parameters below must be added
                        ' in exactly this column order: 19 placeholders, then CampoN2 fixed at 0
                        ' and IDElenco appended as a literal.
                        StringaSQL &= "?,?,?,?,?,0,"
                        StringaSQL &= "" & IDInvElenco & ")"

                        Dim ComandoSQL3 As OleDb.OleDbCommand
                        Dim custDA3 As OleDb.OleDbDataAdapter
                        ComandoSQL3 = New OleDb.OleDbCommand(StringaSQL, objConnection)
                        ' MerceID runs its queries on objConnection without opening it, so it
                        ' relies on the connection opened above; a code with no match in Merce is
                        ' stored as CODICE 0.
                        ComandoSQL3.Parameters.AddWithValue("@CODICE", MerceID(DataGridView2.Item(2, cout).Value.ToString).ToString)
                        ' The map from grid to field skips around: CampoV1 and CampoV2 come from
                        ' columns 5 and 10, the notes from column 14 and CampoN1 from column 1.
                        ' Keep this map in step with the layout that CaricaElencoControllo fills.
                        ComandoSQL3.Parameters.AddWithValue("@CampoA1", DataGridView2.Item(2, cout).Value.ToString)
                        ComandoSQL3.Parameters.AddWithValue("@CampoA2", DataGridView2.Item(3, cout).Value.ToString)
                        ComandoSQL3.Parameters.AddWithValue("@CampoA3", DataGridView2.Item(4, cout).Value.ToString)
                        ComandoSQL3.Parameters.AddWithValue("@CampoA4", DataGridView2.Item(6, cout).Value.ToString)
                        ComandoSQL3.Parameters.AddWithValue("@CampoA5", DataGridView2.Item(7, cout).Value.ToString)
                        ComandoSQL3.Parameters.AddWithValue("@CampoA6", DataGridView2.Item(8, cout).Value.ToString)
                        ComandoSQL3.Parameters.AddWithValue("@CampoA7", DataGridView2.Item(9, cout).Value.ToString)
                        ComandoSQL3.Parameters.AddWithValue("@CampoA8", DataGridView2.Item(11, cout).Value.ToString)
                        ComandoSQL3.Parameters.AddWithValue("@CampoA9", DataGridView2.Item(12, cout).Value.ToString)
                        ComandoSQL3.Parameters.AddWithValue("@CampoA10", DataGridView2.Item(13, cout).Value.ToString)
                        ComandoSQL3.Parameters.AddWithValue("@CampoA11", DataGridView2.Item(15, cout).Value.ToString)
                        ComandoSQL3.Parameters.AddWithValue("@CampoV1", DataGridView2.Item(5, cout).Value.ToString)
                        ComandoSQL3.Parameters.AddWithValue("@CampoV2", DataGridView2.Item(10, cout).Value.ToString)
                        ComandoSQL3.Parameters.AddWithValue("@Note1", Campi(0))
                        ComandoSQL3.Parameters.AddWithValue("@Note2", Campi(1))
                        ComandoSQL3.Parameters.AddWithValue("@Note3", Campi(2))
                        ComandoSQL3.Parameters.AddWithValue("@Note4", Campi(3))
                        ComandoSQL3.Parameters.AddWithValue("@CampoN1", DataGridView2.Item(1, cout).Value.ToString)
                        ' Each grid row becomes its own INSERT, so a grid of n rows issues n
                        ' inserts; no transaction groups them in this code.
                        custDA3 = ComandoSQL3.ExecuteScalar()
                    Next
                End If
            Else
                '--- Se ci sono elenchi di controllo con lo stesso nome, crea un elenco di controllo numerato
                ' scrive nella tabella VerIfiaControlloElenchi il nome dell'elenco controllo
                'Cercandolo poi nella tabella si può trovare l'ID e con quello associare gli articoli che saranno
                'scritti VerifaControlloArticoli del file
                StringaSQL = "SELECT count(*) FROM VerificaControlloElenchi WHERE NomeElenco=?"
                Dim ComandoSQL4 As OleDb.OleDbCommand
                Dim RisultatiSQL4 As OleDb.OleDbDataReader
                Dim IDInvElenco As Integer

                ' Repeats the name count in a new query and stores it in IDInvElenco, which here
                ' holds a count rather than an ID until MAX(ID) overwrites it further down.
                ComandoSQL4 = New OleDb.OleDbCommand(StringaSQL, objConnection)
                ComandoSQL4.Parameters.AddWithValue("@NomeElenco", NomeElenco)
                RisultatiSQL4 = ComandoSQL4.ExecuteReader()
                RisultatiSQL4.Read()
                IDInvElenco = RisultatiSQL4.Item(0)
                RisultatiSQL4.Close()

                If IDInvElenco > 0 Then
                    ' The new list is numbered one past the count of lists with the same name:
                    ' with two lists named X already saved, the new one gets NumeroElenco 3.
                    CNumero = IDInvElenco + 1
                    StringaSQL = "INSERT INTO VerificaControlloElenchi (NomeElenco,DataElenco,NumeroElenco) VALUES (?,'" & Date.Today.Day & "/" & Date.Today.Month & "/" & Date.Today.Year & "'," & CNumero & ")"
                    Dim ComandoSQL2 As OleDb.OleDbCommand
                    Dim custDA As OleDb.OleDbDataAdapter

                    ComandoSQL2 = New OleDb.OleDbCommand(StringaSQL, objConnection)
                    ComandoSQL2.Parameters.AddWithValue("@NomeElenco", NomeElenco)
                    custDA = ComandoSQL2.ExecuteScalar()

                    'INSERT CASAMENTO ELENCO CONTROLLO-INVENTARIO PENDENTE
                    '1. ID ELENCO INVENTARIO:
                    If Tasto = "Giallo" Then
                        StringaSQL = "SELECT MAX(ID) FROM VerificaInventarioElenchi"

                        ' This is the same row copy as in the first-list branch, so any change to
                        ' the column map or to the note split must be made in both places.
                        ComandoSQL4 = New OleDb.OleDbCommand(StringaSQL, objConnection)
                        RisultatiSQL4 = ComandoSQL4.ExecuteReader()
                        RisultatiSQL4.Read()
                        IDInvElenco = RisultatiSQL4.Item(0)
                        RisultatiSQL4.Close()

                        '2. Scorre l'elenco DataGridview2
                        For cout = 0 To DataGridView2.RowCount - 1
                            '2.1 Inizializza le stringhe note
                            For c1 = 0 To 3
                                Campi(c1) = ""
                            Next

                            '2.2 riempie i vari campi di note dividendo la stringa in parti di 250 caratteri
                            MaxNota = ""
                            MaxNota = DataGridView2.Item(14, cout).Value.ToString
                            For c1 = 0 To 3
                                If MaxNota.Length - 250 * c1 > 250 Then
                                    Campi(c1) = MaxNota.Substring(250 * c1, 250)
                                Else
                                    Campi(c1) = MaxNota.Substring(250 * c1, MaxNota.Length - 250 * c1)
                                    Exit For
                                End If
                            Next

                            '2.3 Crea la stringa sql da lanciare per trasferire sul database elenco di controllo
                            StringaSQL = "INSERT INTO VerificaInventarioControllo (CODICE,CampoA1,CampoA2,CampoA3,CampoA4,CampoA5,CampoA6,"
                            StringaSQL &= "CampoA7,CampoA8,CampoA9,CampoA10,CampoA11,"
                            StringaSQL &= "CampoV1,CampoV2,"

                            StringaSQL &= "Note1,Note2,Note3,Note4,CampoN1,CampoN2,IDElenco) VALUES ("
                            StringaSQL &= "?,?,?,"
                            StringaSQL &= "?,?,"
                            StringaSQL &= "?,?,"
                            StringaSQL &= "?,?,"
                            StringaSQL &= "?,?,"
                            StringaSQL &= "?,"
                            StringaSQL &= "?,?,"
                            StringaSQL &= "?,?,?,?,?,0,"
                            StringaSQL &= "" & IDInvElenco & ")"

                            Dim ComandoSQL3 As OleDb.OleDbCommand
                            Dim custDA3 As OleDb.OleDbDataAdapter
                            ComandoSQL3 = New OleDb.OleDbCommand(StringaSQL, objConnection)
                            ComandoSQL3.Parameters.AddWithValue("@CODICE", MerceID(DataGridView2.Item(2, cout).Value.ToString).ToString)
                            ComandoSQL3.Parameters.AddWithValue("@CampoA1", DataGridView2.Item(2, cout).Value.ToString)
                            ComandoSQL3.Parameters.AddWithValue("@CampoA2", DataGridView2.Item(3, cout).Value.ToString)
                            ComandoSQL3.Parameters.AddWithValue("@CampoA3", DataGridView2.Item(4, cout).Value.ToString)
                            ComandoSQL3.Parameters.AddWithValue("@CampoA4", DataGridView2.Item(6, cout).Value.ToString)
                            ComandoSQL3.Parameters.AddWithValue("@CampoA5", DataGridView2.Item(7, cout).Value.ToString)
                            ComandoSQL3.Parameters.AddWithValue("@CampoA6", DataGridView2.Item(8, cout).Value.ToString)
                            ComandoSQL3.Parameters.AddWithValue("@CampoA7", DataGridView2.Item(9, cout).Value.ToString)
                            ComandoSQL3.Parameters.AddWithValue("@CampoA8", DataGridView2.Item(11, cout).Value.ToString)
                            ComandoSQL3.Parameters.AddWithValue("@CampoA9", DataGridView2.Item(12, cout).Value.ToString)
                            ComandoSQL3.Parameters.AddWithValue("@CampoA10", DataGridView2.Item(13, cout).Value.ToString)
                            ComandoSQL3.Parameters.AddWithValue("@CampoA11", DataGridView2.Item(15, cout).Value.ToString)
                            ComandoSQL3.Parameters.AddWithValue("@CampoV1", DataGridView2.Item(5, cout).Value.ToString)
                            ComandoSQL3.Parameters.AddWithValue("@CampoV2", DataGridView2.Item(10, cout).Value.ToString)
                            ComandoSQL3.Parameters.AddWithValue("@Note1", Campi(0))
                            ComandoSQL3.Parameters.AddWithValue("@Note2", Campi(1))
                            ComandoSQL3.Parameters.AddWithValue("@Note3", Campi(2))
                            ComandoSQL3.Parameters.AddWithValue("@Note4", Campi(3))
                            ComandoSQL3.Parameters.AddWithValue("@CampoN1", DataGridView2.Item(1, cout).Value.ToString)
                            custDA3 = ComandoSQL3.ExecuteScalar()
                        Next
                    End If
                End If

            End If
            ' The connection is closed only if it is still open, matching the open-if-closed check
            ' at the start; the success message appears even when no grid rows were copied.
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Elenco di Controllo Salvato!", MsgBoxStyle.Information)
        End If

    End Sub

    ''' <summary>
    ''' Maps a CODBAR value to the ID of its Merce row, or to 0 when no row matches. It counts first
    ''' and then reads the ID of the first row returned, so with duplicate CODBAR values the
    ''' database decides which row is used. The caller must have objConnection open.
    ''' </summary>
    Public Function MerceID(ByVal CodBar As String) As Integer
        Dim RisultatiSQL As OleDb.OleDbDataReader
        Dim ComandoSQL As OleDb.OleDbCommand
        Dim NumeroMerce As Integer
        Dim StringaSQL As String

        StringaSQL = "SELECT count(*) FROM Merce WHERE CODBAR=?"
        ComandoSQL = New OleDb.OleDbCommand(StringaSQL, objConnection)
        ComandoSQL.Parameters.AddWithValue("@CODBAR", CodBar)
        RisultatiSQL = ComandoSQL.ExecuteReader()
        RisultatiSQL.Read()
        NumeroMerce = RisultatiSQL.Item(0)
        RisultatiSQL.Close()

        If NumeroMerce > 0 Then
            StringaSQL = "SELECT ID FROM Merce WHERE CODBAR=?"
            Dim ComandoSQL2 As OleDb.OleDbCommand
            Dim RisultatiSQL2 As OleDb.OleDbDataReader

            ComandoSQL2 = New OleDb.OleDbCommand(StringaSQL, objConnection)
            ComandoSQL2.Parameters.AddWithValue("@CODBAR", CodBar)
            RisultatiSQL2 = ComandoSQL2.ExecuteReader()
            RisultatiSQL2.Read()
            MerceID = RisultatiSQL2.Item(0)
            RisultatiSQL2.Close()
        Else
            MerceID = 0
        End If
    End Function

    ''' <summary>
    ''' Selecting a saved control list reloads DataGridView2. It reloads the base list only if
    ''' DataGridView1 already has rows, and then calls ConfrontaElenchi once both grids are freshly
    ''' loaded.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        ' SelectedIndex is -1 when nothing is selected, which is not a valid row of
        ' ElencoControlli.
        If ComboBox2.SelectedIndex < 0 Then Exit Sub
        CaricaElencoControllo(ComboBox2.SelectedIndex)
        If DataGridView1.RowCount > 0 Then
            CaricaElencoBase(ComboBox1.SelectedIndex)
        End If
        ConfrontaElenchi()
    End Sub

    ''' <summary>
    ''' Loads the control list at row aa of ElencoControlli into DataGridView2. Column 0 of that
    ''' array is the list ID that filters VerificaInventarioControllo, and column 1 is the name,
    ''' shown without its Inv_ prefix. Columns 2 and 3 are shown together as "value (value)".
    ''' </summary>
    Private Sub CaricaElencoControllo(ByVal aa As Integer)
        Dim RisultatiSQL As OleDb.OleDbDataReader
        Dim ComandoSQL As OleDb.OleDbCommand
        Dim StringaSQL As String
        Dim Contatore As Integer

        '---- ELENCO INVENTARIO DA CONFRONTARE ----
        DataGridView2.Rows.Clear()
        ProgressBar2.Value = 0
        TextBoxIDControllo.Text = ElencoControlli(aa, 0)
        TextBox6.Text = ElencoControlli(aa, 1).Replace("Inv_", "")
        TextBox5.Text = ElencoControlli(aa, 2) & " (" & ElencoControlli(aa, 3) & ")"
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The count sets the size of the progress bar and the number of rows the read loop takes;
        ' a count of zero leaves the grid empty.
        StringaSQL = "SELECT count(*) FROM VerificaInventarioControllo WHERE IDElenco=" & TextBoxIDControllo.Text
        ComandoSQL = New OleDb.OleDbCommand(StringaSQL, objConnection)
        RisultatiSQL = ComandoSQL.ExecuteReader()
        RisultatiSQL.Read()
        Contatore = RisultatiSQL.Item(0)
        RisultatiSQL.Close()

        If Contatore > 0 Then
            ProgressBar2.Maximum = Contatore
            StringaSQL = "SELECT * FROM VerificaInventarioControllo WHERE IDElenco=" & TextBoxIDControllo.Text
            Dim ComandoSQL2 As OleDb.OleDbCommand
            Dim RisultatiSQL2 As OleDb.OleDbDataReader

            ComandoSQL2 = New OleDb.OleDbCommand(StringaSQL, objConnection)
            RisultatiSQL2 = ComandoSQL2.ExecuteReader()

            ' The loop reads exactly Contatore rows and trusts the earlier count. Row index Cou
            ' matches the newly added grid row only because the grid was cleared at the start.
            For Cou = 0 To Contatore - 1
                RisultatiSQL2.Read()
                DataGridView2.Rows.Add(1)
                ' With Maximum set to Contatore, Value reaches Maximum exactly on the last row and
                ' never goes past it.
                ProgressBar2.Value += 1
                DataGridView2.Item(0, Cou).Value = RisultatiSQL2.Item(0) 'ID
                ' Grid cells are filled from table column positions, not names, so reordering the
                ' table's columns changes what lands in each grid column.
                DataGridView2.Item(1, Cou).Value = RisultatiSQL2.Item(25) 'Data
                DataGridView2.Item(2, Cou).Value = RisultatiSQL2.Item(2)  'Codice
                DataGridView2.Item(3, Cou).Value = RisultatiSQL2.Item(3) 'Descrizione
                DataGridView2.Item(4, Cou).Value = RisultatiSQL2.Item(4) 'Fornitore
                DataGridView2.Item(5, Cou).Value = RisultatiSQL2.Item(22)  'Depos. Controllo
                DataGridView2.Item(6, Cou).Value = RisultatiSQL2.Item(5)  'Lunghezza
                DataGridView2.Item(7, Cou).Value = RisultatiSQL2.Item(6)  'Piano
                DataGridView2.Item(8, Cou).Value = RisultatiSQL2.Item(7)  'Livello
                DataGridView2.Item(9, Cou).Value = RisultatiSQL2.Item(8) 'SottoLivello
                DataGridView2.Item(10, Cou).Value = RisultatiSQL2.Item(23)   'Note Deposito
                DataGridView2.Item(11, Cou).Value = RisultatiSQL2.Item(9) 'Formato
                DataGridView2.Item(12, Cou).Value = RisultatiSQL2.Item(10) 'Visivo
                DataGridView2.Item(13, Cou).Value = RisultatiSQL2.Item(11)  'due pezzi
                ' Joins table columns 35 to 38 into the single notes cell, which saving splits
                ' back into Note1 to Note4 in slices of 250 characters.
                DataGridView2.Item(14, Cou).Value = RisultatiSQL2.Item(35) & RisultatiSQL2.Item(36) & RisultatiSQL2.Item(37) & RisultatiSQL2.Item(38) 'note
                DataGridView2.Item(15, Cou).Value = RisultatiSQL2.Item(12) 'Quantità
            Next
            RisultatiSQL2.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Setting Tasto to "Giallo" makes the save copy the grid rows as well as the header. A name is
    ''' rejected only when it is empty or ends in spaces alone, since TrimEnd removes trailing
    ''' spaces only. The combo list is refreshed after the call whether or not the user confirmed.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Tasto = "Giallo"
        If TextBox3.Text.TrimEnd(" "c) <> "" Then
            CreaNuovoElencocontrollo(TextBox3.Text)
            RimepiComboElenchiControllo()
        Else
            MsgBox("Inserire un Nome per l'Elenco di controllo!", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        ' TextChanged fires on every keystroke, so the lookup runs when the text reaches 12
        ' characters and again at 13; other lengths do nothing.
        If TextBox4.TextLength = 13 Or TextBox4.TextLength = 12 Then
            CercaInTalbe20()
        End If
    End Sub


    ''' <summary>
    ''' Looks up the text of TextBox4 in Table20.CampoA1 and shows column 4 of the first matching
    ''' row in TextBox8. TextBox8 is blanked first, so a miss leaves it empty. When CheckBox1 is
    ''' ticked, CaricaProdottoControllo is called while the connection is still open, and the
    ''' connection is closed afterwards.
    ''' </summary>
    Private Sub CercaInTalbe20()
        'verifica se l'elemento è presente nella tabella 20 altrimenti restituisce semplicemente l'id
        TextBox8.Text = ""
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim StringaSQL, Condizioni As String
        Dim RisultatiSQL As OleDb.OleDbDataReader
        Dim ComandoSQL As OleDb.OleDbCommand
        ' Declared without a type, so it is an Object and the > 0 test below is resolved at run
        ' time.
        Dim NumeroProdotti

        Condizioni = "CampoA1=?"

        'conta il numero degli elementi che corrispondono al criterio di ricerca
        StringaSQL = "SELECT count(*) FROM Table20 WHERE " & Condizioni
        ComandoSQL = New OleDb.OleDbCommand(StringaSQL, objConnection)
        ComandoSQL.Parameters.AddWithValue("@CampoA1", TextBox4.Text)
        RisultatiSQL = ComandoSQL.ExecuteReader()
        RisultatiSQL.Read()
        NumeroProdotti = RisultatiSQL.Item(0)
        RisultatiSQL.Close()

        If NumeroProdotti > 0 Then
            StringaSQL = "SELECT * FROM Table20 WHERE " & Condizioni
            Dim ComandoSQL2 As OleDb.OleDbCommand
            Dim RisultatiSQL2 As OleDb.OleDbDataReader

            ComandoSQL2 = New OleDb.OleDbCommand(StringaSQL, objConnection)
            ComandoSQL2.Parameters.AddWithValue("@CampoA1", TextBox4.Text)
            RisultatiSQL2 = ComandoSQL2.ExecuteReader()

            ' Only the first matching row is read; any further matches are ignored.
            RisultatiSQL2.Read()

            'VA BENE QUESTO SOLO SE RIPORTA IL CODICE E LA DESCR ESATTA, esempio CodeSonic
            TextBox8.Text = RisultatiSQL2.Item(4)
            RisultatiSQL2.Close()
            If CheckBox1.Checked Then
                CaricaProdottoControllo()
            End If

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' Runs the same count-then-select lookup as CercaInTalbe20 on Table20.CampoA1, using the text
    ''' of TextBox4, and opens and closes objConnection around it.
    ''' </summary>
    Private Sub RiempiCampiDaMerce()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim StringaSQL, Condizioni As String
        Dim RisultatiSQL As OleDb.OleDbDataReader
        Dim ComandoSQL As OleDb.OleDbCommand
        Dim NumeroProdotti

        Condizioni = "CampoA1=?"

        'conta il numero degli elementi che corrispondono al criterio di ricerca
        StringaSQL = "SELECT count(*) FROM Table20 WHERE " & Condizioni
        ' The count decides whether the full row query runs at all; with no match, only the count
        ' query is issued.
        ComandoSQL = New OleDb.OleDbCommand(StringaSQL, objConnection)
        ComandoSQL.Parameters.AddWithValue("@CampoA1", TextBox4.Text)
        RisultatiSQL = ComandoSQL.ExecuteReader()
        RisultatiSQL.Read()
        NumeroProdotti = RisultatiSQL.Item(0)
        RisultatiSQL.Close()

        If NumeroProdotti > 0 Then
            StringaSQL = "SELECT * FROM Table20 WHERE " & Condizioni
            Dim ComandoSQL2 As OleDb.OleDbCommand
            Dim RisultatiSQL2 As OleDb.OleDbDataReader

            ComandoSQL2 = New OleDb.OleDbCommand(StringaSQL, objConnection)
            ComandoSQL2.Parameters.AddWithValue("@CampoA1", TextBox4.Text)
            RisultatiSQL2 = ComandoSQL2.ExecuteReader()

            RisultatiSQL2.Read()

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

End Class
