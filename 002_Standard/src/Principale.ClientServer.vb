' Decides which optional menus and connection settings the main form exposes, and lets the user
' switch the workstation between server and client database modes. Each module check reads Sblocco
' from the DatiSoftware row with ID 0, appends a suffix of its own and counts matching Table19
' rows; a count of exactly one enables the module, and some modules also accept one fixed Sblocco
' value. Stored connection fields are restored with Decodifica, which reverses Codifica by
' shifting each character code. The client/server methods keep a shifted path to a remote database
' in the Table19 rows with CODICE 'NET', and the presence of such a row is what makes
' controlloCLIENT treat the workstation as a client. The database methods open the shared
' objConnection only when it is closed and close it again when their work completes, so it may be
' in either state before any of them is called.
Imports System.IO
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Net.Mail
Imports System.Math
Imports System.Data.Odbc
Imports IMAPI_CDBurner.PInvoke
Imports Standard.GestioneExcel
Imports Microsoft.Win32

Partial Public Class Principale
    Inherits System.Windows.Forms.Form


    '************************************************************************************************** 
    '*** Sub :            ModuloFattureOnLine
    '*** Descrizione :    Abilita/Disabilita il modulo funzionante tramite FOL se inserito.
    '************************************************************************************************** 
    Private Sub ModuloFattureOnLine()
        ' Any failing statement is skipped and execution continues, so a failed query or missing
        ' row leaves NumeroRec at 0 and the module ends up disabled instead of raising an error.
        On Error Resume Next

        ' The shared connection may arrive open or closed; it is opened only when closed because
        ' opening an already open connection throws.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim comando As OleDbCommand
        Dim ris As OleDbDataReader
        Dim commando As OleDbCommand
        Dim risS As OleDbDataReader
        Dim Stringa As String
        Dim Sblocco As String
        Dim NumeroRec As Integer
        Dim strsql As Object

        '********************************** RICERCA ECCEZIONI  *****************
        'Controllo, blocco e vengo al modulo di installazione 
        strsql = "SELECT Sblocco FROM DatiSoftware WHERE ID=0"
        ' Only the row with ID 0 is read; its Sblocco value is the base to which each module
        ' appends its own suffix to form the key it looks for in Table19.
        commando = New OleDbCommand(strsql, objConnection)
        risS = commando.ExecuteReader()
        risS.Read()
        Sblocco = risS(0)
        risS.Close()

        ' OleDb binds each ? placeholder by position, so the name given to AddWithValue is only a
        ' label and the key is sent as a value rather than spliced into the SQL.
        strsql = "SELECT Count(*) FROM Table19 WHERE (CODICE='FOL' AND CampoA3='4C') and Note3=?"
        comando = New OleDbCommand(strsql, objConnection)
        comando.Parameters.AddWithValue("@Note3", Sblocco & "ACO")
        ris = comando.ExecuteReader()
        ris.Read()
        NumeroRec = ris(0)
        ris.Close()

        ' Closed between the count and the detail read; the connection is reopened below only when
        ' the module turns out to be enabled.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' Only a count of exactly one enables the module: zero rows and duplicate rows (count 2 or
        ' more) both fall to the else branch.
        If NumeroRec = 1 Then
            ' The outcome is kept as the text '1' or '0' in TextBoxFOL.
            TextBoxFOL.Text = "1"

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            'Modulo Fatture On Line ir risultato '1' > True (Installo il modulo)
            strsql = "SELECT CampoA5,CampoA6,CampoA7,CampoA8,CampoN1,CampoN2 FROM Table19 WHERE (CODICE='FOL' AND CampoA3='4C') and Note3=?"
            ' Repeats the same filter to fetch the stored connection fields of the matching row;
            ' only the first row returned is read.
            commando = New OleDbCommand(strsql, objConnection)
            commando.Parameters.AddWithValue("@Note3", Sblocco & "ACO")
            ris = commando.ExecuteReader()
            ris.Read()
            'Attenzione i campi e le validazioni, vedi modulo fatture in cloud
            TextBoxDominioFatture.Text = Decodifica(ris(0).ToString, 5)
            TextBoxDataBaseFatture.Text = Decodifica(ris(1).ToString, 5)
            TextBoxUserFatture.Text = Decodifica(ris(2).ToString, 5)
            TextBoxPassFatture.Text = Decodifica(ris(3).ToString, 5)
            ' Column order matters here: index 5 (CampoN2) feeds the circuit box and index 4
            ' (CampoN1) the shop box, and both are read as plain text without decoding.
            TextBoxCircuitoFatture.Text = ris(5).ToString
            TextBoxNegozioFatture.Text = ris(4).ToString
            ris.Close()

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

        Else
            ' On the else path the connection fields are not touched, so the text boxes keep
            ' whatever they held before.
            TextBoxFOL.Text = "0"
        End If
    End Sub

    '************************************************************************************************** 
    '*** Sub :            ModuloFatturePlus
    '*** Descrizione :    Abilita/Disabilita le fatture plus in due modalità in funzione della versione del modulo.
    '*** Modifiche :      Caricamento Protocollo appositamente per Ver. 06 per deviare la nuova VER. 07
    '**************************************************************************************************
    Private Sub ModuloFatturePlus()
        On Error Resume Next

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim comando As OleDbCommand
        Dim ris As OleDbDataReader
        Dim strsql As String
        Dim Sblocco As String
        Dim NumeroRec As Integer
        Dim DataOggi As Date
        Dim DataVerCorrente As Date

        'Leggo il vecchio Sblocco
        strsql = "SELECT Sblocco,DataInstall FROM DatiSoftware WHERE ID=0"
        comando = New OleDbCommand(strsql, objConnection)
        ris = comando.ExecuteReader()
        ris.Read()
        Sblocco = ris(0)
        DataVerCorrente = CDate(ris(1))
        ris.Close()

        'Sumulo 2010 attivo
        strsql = "SELECT Count(*) FROM Table19 WHERE (CODICE='FP' AND CampoA1='Q') and Note2=?"
        comando = New OleDbCommand(strsql, objConnection)
        comando.Parameters.AddWithValue("@Note2", Sblocco & "YLK")
        ris = comando.ExecuteReader()
        ris.Read()
        NumeroRec = ris(0)
        ris.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        'Sblocco solo per il 2012
        'Se i secondi 10 zeri sono stati eliminati e la data di installazione è < 18/01/2013, 
        'allorà attivo protocollo e fatture elettroniche vecchie
        DataOggi = CDate("18/01/2013")
        ' VB's Or does not short-circuit, so both sides are evaluated; the module is on with
        ' exactly one FP key row, or with the fixed Sblocco value combined with an installation
        ' date earlier than the cutoff.
        If NumeroRec = 1 Or (Sblocco = "0000000000" And CDate(DataVerCorrente) < DataOggi) Then
            ' TextBox7 records the outcome as the text SI or NO.
            TextBox7.Text = "SI"

            ' Both branches enable the same two items; only the labels differ, showing whether the
            ' module came from a key row or from the fallback condition.
            If NumeroRec = 1 Then
                'Comprende anche protocollo ...
                FatturazioneElettronicaToolStripMenuItem.Enabled = True
                FatturazioneElettronicaToolStripMenuItem.Text = "Fatture Elettroniche"
                ProtocolloToolStripMenuItem.Enabled = True
                ProtocolloToolStripMenuItem.Text = "Protocollo"

            Else
                'Serve a darmi il protocollo di vecchio stile in caso di numrec = 0 e sblocco adattato
                'Comprende anche protocollo ...
                FatturazioneElettronicaToolStripMenuItem.Enabled = True
                FatturazioneElettronicaToolStripMenuItem.Text = "Fatture Elettroniche (mod agg)"
                ProtocolloToolStripMenuItem.Enabled = True
                ProtocolloToolStripMenuItem.Text = "Protocollo (mod agg)"

            End If
        Else
            ' Without the module the electronic invoice item stays enabled but carries the add-on
            ' label, while the Protocol item is disabled.
            TextBox7.Text = "NO"
            'Comprende anche protocollo ...
            FatturazioneElettronicaToolStripMenuItem.Enabled = True
            FatturazioneElettronicaToolStripMenuItem.Text = "Fatture Elettroniche (mod agg)"
            ProtocolloToolStripMenuItem.Enabled = False
            ProtocolloToolStripMenuItem.Text = "Protocollo (mod agg)"
        End If

        ' Runs after the branches above, so the fixed Sblocco value re-enables Protocol even when
        ' the installation date failed the cutoff test.
        If Sblocco = "0000000000" Then
            ProtocolloToolStripMenuItem.Enabled = True
        End If

    End Sub

    '************************************************************************************************** 
    '*** Sub :            ModuloPreventivi()
    '*** Descrizione :    Mostra il menù dei preventivi fino alla data di sblocco temporaneo
    '**************************************************************************************************
    Private Sub ModuloPreventivi()
        ' Shows the quotes menu item only while today is before a fixed cutoff date, with no
        ' database check.
        Dim DataOggi As Date
        Dim DataSblocco As Date
        DataOggi = System.DateTime.Today.Date
        ' Date.TryParse uses the current culture; if parsing fails DataSblocco stays at
        ' Date.MinValue, the comparison is false and the item is hidden.
        Date.TryParse("15/10/2010", DataSblocco)
        If DataOggi < DataSblocco Then
            ToolStripMenuItem5.Visible = True

        Else
            ToolStripMenuItem5.Visible = False
        End If
    End Sub

    '************************************************************************************************** 
    '*** Sub :            ModuloOrdinazioni()
    '*** Descrizione :    Sblocco temporaneo per le consegne
    '**************************************************************************************************
    Private Sub ModuloOrdinazioni()
        ' Same cutoff rule as ModuloPreventivi, applied to the orders menu item.
        Dim DataOggi As Date
        Dim DataSblocco As Date
        DataOggi = System.DateTime.Today.Date
        Date.TryParse("15/10/2010", DataSblocco)
        If DataOggi < DataSblocco Then
            OrdinazioniToolStripMenuItem.Visible = True
        Else
            OrdinazioniToolStripMenuItem.Visible = False
        End If
    End Sub

    '************************************************************************************************** 
    '*** Sub :            ModuloFidelity
    '*** Descrizione :    Modulo Fidelity costi tessere Fidelity
    '**************************************************************************************************
    Private Sub ModuloFidelity()
        ' Failing statements are skipped, so any error in the queries leaves NumeroRec at 0 and
        ' the Fidelity item follows the disabled branch.
        On Error Resume Next

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim comando As OleDbCommand
        Dim ris As OleDbDataReader
        Dim commando As OleDbCommand
        Dim risS As OleDbDataReader
        Dim Stringa As String
        Dim Sblocco As String
        Dim NumeroRec As Integer

        Dim strsql As String
        strsql = "SELECT Sblocco FROM DatiSoftware WHERE ID=0"
        commando = New OleDbCommand(strsql, objConnection)
        risS = commando.ExecuteReader()
        risS.Read()
        Sblocco = risS(0)
        risS.Close()

        ' The Fidelity key is Sblocco followed by the suffix X1X, matched against Note2 on TF
        ' rows.
        strsql = "SELECT Count(*) FROM Table19 WHERE (CODICE='TF' AND CampoA1='C') and Note2=?"
        comando = New OleDbCommand(strsql, objConnection)
        comando.Parameters.AddWithValue("@Note2", Sblocco & "X1X")
        ris = comando.ExecuteReader()
        ris.Read()
        NumeroRec = ris(0)
        ris.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' Enabled by exactly one key row or by the fixed Sblocco value; only the latter case, and
        ' the disabled case, relabel the item as an add-on.
        If NumeroRec = 1 Or Sblocco = "0000000000" Then
            ToolStripSeparator9.Visible = True
            ToolStripMenuItem10.Enabled = True
            If Sblocco = "0000000000" Then
                ToolStripMenuItem10.Text = "Tessere Fidelity (Mod Agg)"
            End If
        Else
            ' The separator is shown in both branches, so the item stays visible even when it is
            ' disabled.
            ToolStripSeparator9.Visible = True
            ToolStripMenuItem10.Enabled = False
            ToolStripMenuItem10.Text = "Tessere Fidelity (Mod Agg)"
        End If

        'TESSERE FIDELITY
        If PermessoStraordinarioDiUtilizzo("Fidelity") = True Then
            ToolStripSeparator9.Visible = True
            ToolStripMenuItem10.Enabled = True
        End If

    End Sub

    '************************************************************************************************** 
    '*** Sub :            ModuloRicercaOnLine()
    '*** Descrizione :    Carico i parametri di connessione alla Rete On-Line
    '**************************************************************************************************
    Public Sub ModuloRicercaOnLine()
        ' Failing statements are skipped, so a failed key query leaves NumeroRec at 0 and the
        ' online search stays disabled.
        On Error Resume Next

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim comando As OleDbCommand
        Dim ris As OleDbDataReader
        Dim commando As OleDbCommand
        Dim risS As OleDbDataReader
        Dim Stringa As String
        Dim Sblocco As String
        Dim NumeroRec As Integer

        'Attivo la ricerca in rete per i dati del cliente
        Dim strsql As Object
        strsql = "SELECT Sblocco FROM DatiSoftware WHERE ID=0"
        commando = New OleDbCommand(strsql, objConnection)
        risS = commando.ExecuteReader()
        risS.Read()
        Sblocco = risS(0)
        risS.Close()

        ' The online search key is Sblocco followed by the suffix MMS, matched against Note2 on
        ' ROL rows.
        strsql = "SELECT Count(*) FROM Table19 WHERE (CODICE='ROL' AND CampoA2='B') and Note2=?"
        comando = New OleDbCommand(strsql, objConnection)
        comando.Parameters.AddWithValue("@Note2", Sblocco & "MMS")
        ris = comando.ExecuteReader()
        ris.Read()
        NumeroRec = ris(0)
        ris.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' Exactly one ROL key row enables the menu, loads the shop identity and decodes the remote
        ' connection fields.
        If NumeroRec = 1 Then
            ToolStripSeparator17.Visible = True 'Menù
            RiceraOnLineToolStripMenuItem.Enabled = True

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            'NumeroROL
            strsql = "SELECT ID,NomeLocale FROM ReteOnLine Where CODICE=0"
            comando = New OleDbCommand(strsql, objConnection)
            ris = comando.ExecuteReader()
            ris.Read()
            If ris(0) <> 0 Then
                TextBoxROL.Text = ris(0)
                TextBoxLocal.Text = ris(1)
            End If
            ris.Close()

            'Modulo Ricerca On-Line
            strsql = "SELECT CampoA6,CampoA1,CampoA3,CampoA4 FROM Table19 WHERE (CODICE='ROL' AND CampoA2='B') and Note2=?"
            commando = New OleDbCommand(strsql, objConnection)
            commando.Parameters.AddWithValue("@Note2", Sblocco & "MMS")
            ris = commando.ExecuteReader()
            ris.Read()
            TextBoxDominioMySql.Text = Decodifica(ris(0).ToString, 8)
            TextBoxDataBaseMySql.Text = Decodifica(ris(1).ToString, 8)
            TextBoxUserMySql.Text = Decodifica(ris(2).ToString, 8)
            TextBoxPassMySql.Text = Decodifica(ris(3).ToString, 8)
            ris.Close()

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            ' ApriRicercaOnline is set to 1 only on this path; the else branch leaves its previous
            ' value in place.
            ApriRicercaOnline = 1
            ToolStripStatusLabel2.Visible = True
            ToolStripStatusLabel3.Visible = True
            ToolStripMenuItem67.Enabled = True
        Else
            ' When disabled the separator stays visible and the item gets the add-on label; status
            ' label 3 is not hidden on this path.
            ToolStripSeparator17.Visible = True
            RiceraOnLineToolStripMenuItem.Enabled = False
            RiceraOnLineToolStripMenuItem.Text = "Ricerca On Line (Mod Agg)"
            ToolStripStatusLabel2.Visible = False
            ToolStripMenuItem67.Enabled = False
        End If

    End Sub

    '************************************************************************************************** 
    '*** FUNZIONE :      Decodifica; Codifica
    '*** Descrizione :   codifica e decodifica una stringa di testo spostando il codice di ogni carattere
    '**************************************************************************************************
    Public Function Decodifica(ByVal testo As String, ByVal numero As Integer)
        Dim risultato As String = ""
        Dim lunghezza As Integer
        Dim indice As Integer

        For indice = 0 To testo.Length - 1
            risultato = risultato & Chr((Asc(testo.Substring(indice, 1))) + numero)
        Next

        Return risultato
    End Function
    ''' <summary>
    ''' Subtracts numero from each character code, the inverse of Decodifica; for example 'F' (70)
    ''' with 5 gives back 'A' (65).
    ''' </summary>
    Public Function Codifica(ByVal testo As String, ByVal numero As Integer)
        Dim risultato As String = ""
        Dim lunghezza As Integer
        Dim indice As Integer

        For indice = 0 To testo.Length - 1
            risultato = risultato & Chr((Asc(testo.Substring(indice, 1))) - numero)
        Next

        Return risultato
    End Function

    '************************************************************************************************** 
    '*** Sub :            ModuloPrimaNota()
    '*** Descrizione :    Visualizzo gli oggetti e abilito le funzioni PrimaNota 
    '**************************************************************************************************
    Private Sub ModuloPrimaNota()
        ' Failing statements are skipped, so any query error leaves NumeroRec at 0 and the Prima
        ' Nota item takes the disabled branch.
        On Error Resume Next

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim comando As OleDbCommand
        Dim ris As OleDbDataReader
        Dim commando As OleDbCommand
        Dim risS As OleDbDataReader
        Dim Stringa As String
        Dim Sblocco As String
        Dim NumeroRec As Integer
        '*************************************************
        Dim strsql As String
        strsql = "SELECT Sblocco FROM DatiSoftware WHERE ID=0"
        commando = New OleDbCommand(strsql, objConnection)
        risS = commando.ExecuteReader()
        risS.Read()
        ' Unlike the other module checks, Sblocco is converted with ToString before assignment.
        Sblocco = risS(0).ToString
        risS.Close()
        strsql = "SELECT Count(*) FROM Table19 WHERE (CODICE='PN' AND CampoA3='W') and Note3=?"
        comando = New OleDbCommand(strsql, objConnection)
        ' Both operands are strings, so + concatenates here; the key is Sblocco followed by the
        ' suffix FR, matched against Note3.
        comando.Parameters.AddWithValue("@Note3", Sblocco + "FR")
        ris = comando.ExecuteReader()
        ris.Read()
        NumeroRec = ris(0)
        ris.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' Exactly one key row or the fixed Sblocco value enables Prima Nota; the fixed value also
        ' adds the add-on label.
        If NumeroRec = 1 Or Sblocco = "0000000000" Then
            ToolStripSeparator10.Visible = True
            PrimaNotaToolStripMenuItem.Enabled = True
            If Sblocco = "0000000000" Then
                'Solo per il 2011 annullato nel 2012
                PrimaNotaToolStripMenuItem.Text = "Prima Nota (Mod Agg)"
            End If
        Else
            ToolStripSeparator10.Visible = True
            PrimaNotaToolStripMenuItem.Enabled = False
            PrimaNotaToolStripMenuItem.Text = "Prima Nota (Mod Agg)"
        End If

        ' Evaluated last so that a true result overrides a disabled state set above; it never
        ' disables the item.
        If PermessoStraordinarioDiUtilizzo("PrimaNota") = True Then
            ToolStripSeparator10.Visible = True
            PrimaNotaToolStripMenuItem.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Handles clicks on the Fidelity menu item but does nothing; its enabled state and label are
    ''' set in ModuloFidelity.
    ''' </summary>
    Private Sub ToolStripMenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem10.Click

    End Sub


    '************************************************************************************************** 
    '*** Sub :            controlloCLIENT()
    '*** Descrizione :    Controllo Se il programma viene avviato in modalità CLIENT
    '**************************************************************************************************
    Private Sub controlloCLIENT()
        ' Controllo dell'effettivo collegamento Client / Server
        If objConnection.State = ConnectionState.Closed Then
            ' This method has no error trap, so any failing query raises an exception to the
            ' caller.
            objConnection.Open()
        End If

        Dim PercercoClient As Integer
        Dim StringaClient As String
        Dim rstClient As OleDbDataReader
        Dim CommandoClient As OleDbCommand
        Dim Hide As String

        'Controllo se il programma è previsto in modalità Client
        StringaClient = "SELECT count(*) FROM Table19 WHERE CODICE='NET'"
        CommandoClient = New OleDbCommand(StringaClient, objConnection)
        rstClient = CommandoClient.ExecuteReader()
        rstClient.Read()

        PercercoClient = rstClient(0)
        rstClient.Close()

        If PercercoClient > 0 Then '<- conta record 
            ' Clan holds the shifted server database path; NET rows with an empty Clan mean client
            ' mode was requested but no path is stored yet.
            StringaClient = "SELECT count(*) FROM Table19 WHERE CODICE='NET' AND Clan<>''"
            Dim com As OleDbCommand = New OleDbCommand(StringaClient, objConnection)
            Dim rst As OleDbDataReader = com.ExecuteReader()
            rst.Read()
            Dim conta As Integer = rst(0)
            rst.Close()

            If conta > 0 Then

                'Leggo il percorso del Server e la password di Aperto/Chiuso
                StringaClient = "SELECT Clan,CampoA10 FROM Table19 WHERE CODICE='NET'"
                Dim com1 As OleDbCommand = New OleDbCommand(StringaClient, objConnection)
                Dim rst4 As OleDbDataReader = com1.ExecuteReader()
                rst4.Read()
                Dim StrCodificata As String = rst4(0)

                Hide = rst4(1).ToString
                rst4.Close()

                ' Each character code is reduced by 3, undoing the +3 shift applied when the path
                ' was saved; for example 'F' becomes 'C'.
                Dim Ar(StrCodificata.Length) As String
                Dim l, k As Integer
                For l = 0 To StrCodificata.Length - 1
                    Ar(l) = Chr(Asc(StrCodificata.Substring(l, 1)) - 3)
                Next
                TextBox5.Text = ""
                For k = 0 To StrCodificata.Length - 1
                    TextBox5.Text &= Ar(k)
                Next

                ' The comparison is case-sensitive: only the exact text Si in CampoA10 gives Si,
                ' and any other value, including empty, gives No.
                If Hide = "Si" Then
                    EscluseFatture.Text = "Si"
                Else
                    EscluseFatture.Text = "No"
                End If
                ' TextBox5 ends up holding the database path to use: the decoded remote path when
                ' that file exists, otherwise Database.mdb next to the executable.
                If File.Exists(TextBox5.Text) = True Then
                    MsgBox("Client Collegato.", MsgBoxStyle.Information)
                    Me.Text = "TORVALIO Ottica - modalità Client"
                Else
                    MsgBox("Impossibile trovare il Database del Server remoto." & vbCr & "Il software sarà avviato in modalità Server.", MsgBoxStyle.Critical)
                    TextBox5.Text = Application.StartupPath & "\Database.mdb"
                    Me.Text = "TORVALIO Ottica - modalità Server"
                End If
            Else
                ' The expected password joins two fixed strings with today's month and day; the
                ' numbers are not zero-padded, so the required text changes every day.
                Dim esito As String
                esito = InputBox("", "Inserire la password")
                Dim a As String = "27"
                Dim b As String = Date.Today.Month
                Dim c As String = "1676"
                If esito = a & b & c & Date.Today.Day Then
                    ' The filter only shows .mdb files; CheckFileExists is the dialog's own
                    ' setting and makes the dialog itself refuse names of missing files.
                    OpenFileDialog1.InitialDirectory = "C:\"
                    OpenFileDialog1.Filter = ("Text Files (*.mdb)|*.mdb")
                    Dim scelta As DialogResult = OpenFileDialog1.ShowDialog()

                    ' The chosen name must contain 'Database' with that exact casing, otherwise
                    ' the selection is rejected and the program starts in server mode.
                    If scelta = DialogResult.OK And OpenFileDialog1.CheckFileExists = True And OpenFileDialog1.FileName.Contains("Database") = True Then
                        If MsgBox("ATTENZIONE !!!" & vbCr & "Si sta per impostare il percorso di rete del cliente." & vbCr & "PROCEDERE?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                            Dim StringaCode As String = ""
                            TextBox5.Text = OpenFileDialog1.FileName

                            Dim p As Integer
                            For p = 0 To OpenFileDialog1.FileName.Length - 1
                                ' Adds 3 to each character code, the inverse of the decoding loop
                                ' above, so the path can be restored at the next startup.
                                StringaCode &= Chr(Asc(OpenFileDialog1.FileName.Substring(p, 1)) + 3)
                            Next


                            'Aggiorno il database inserendo il percorso di rete del DB
                            StringaClient = "UPDATE Table19 SET Clan=? WHERE CODICE='NET'"
                            Dim command As OleDbCommand = New OleDbCommand(StringaClient, objConnection)
                            command.Parameters.AddWithValue("@Clan", StringaCode)
                            Dim ExeguireAggiornamento As OleDbDataAdapter = command.ExecuteScalar()

                            MsgBox("Client Collegato.", MsgBoxStyle.Information)
                            Me.Text = "TORVALIO Ottica - modalità Client"
                        Else
                            MsgBox("Operazione annullata!" & vbCr & "Il software sarà avviato in modalità Server.", MsgBoxStyle.Information)
                            TextBox5.Text = Application.StartupPath & "\Database.mdb"
                            Me.Text = "TORVALIO Ottica - modalità Server"

                        End If
                    Else
                        MsgBox("Operazione Annullata!" & vbCr & "Collegamento non effettuato." & vbCr & vbCr & "Il software sarà avviato in modalità Server.", MsgBoxStyle.Information)
                        TextBox5.Text = Application.StartupPath & "\Database.mdb"
                        Me.Text = "TORVALIO Ottica - modalità Server"
                    End If
                Else
                    MsgBox("Password Errata!" & vbCr & "Il software sarà avviato in modalità Server.", MsgBoxStyle.Information)
                    TextBox5.Text = Application.StartupPath & "\Database.mdb"
                    Me.Text = "TORVALIO Ottica - modalità Server"
                End If
            End If
        Else ' ***** ELSE DI PERCERCO > 0
            ' No NET row: the local Database.mdb beside the executable is used and the title shows
            ' server mode.
            TextBox5.Text = Application.StartupPath & "\Database.mdb"
            Me.Text = "TORVALIO Ottica - modalità Server"
        End If

        ' Closed only when the method reaches its end; the server/client choice itself lives in
        ' TextBox5 and the window title.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    '************************************************************************************************** 
    '*** Sub :            ServerClientToolStripMenuItem_Click
    '*** Descrizione :    Interrompe le connessioni alle  risorsese imposto il programma per un corretto
    '***                  comportamento Server/Client
    '**************************************************************************************************
    Private Sub ServerClientToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ServerClientToolStripMenuItem.Click
        ' Switching is refused while TextBoxiSystem holds '1'; otherwise the work is done by
        ' Client_Server.
        Audio("Click")
        If TextBoxiSystem.Text = "1" Then
            MsgBox("Impossibile accedere alle funzioni Server/Clinet." & vbNewLine & "Il Prodotto è in modalità Server Remoto.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Client_Server()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Toggles the workstation role: with no NET row it offers to become a client by storing a
    ''' shifted remote path, otherwise it offers to revert to server by deleting the NET rows;
    ''' either change restarts the application.
    ''' </summary>
    Private Sub Client_Server()
        ' Controllo dell'effettivo collegamento Client / Server
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim PercercoClient As Integer
        Dim StringaClient As String
        Dim rstClient As OleDbDataReader
        Dim CommandoClient As OleDbCommand

        'Controllo se il programma è previsto in modalità Client
        StringaClient = "SELECT count(*) FROM Table19 WHERE CODICE='NET'"
        CommandoClient = New OleDbCommand(StringaClient, objConnection)
        rstClient = CommandoClient.ExecuteReader()
        rstClient.Read()
        PercercoClient = rstClient(0)
        rstClient.Close()

        '************************************************************************
        '*** La Postazione è server ...
        '************************************************************************
        If PercercoClient = 0 Then
            If MsgBox("Questa postazione è attualmente impostata come SERVER." & vbCr & "Si desidera modificarla in modalità CLIENT?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                OpenFileDialog1.InitialDirectory = "C:\"
                OpenFileDialog1.Filter = ("Text Files (*.mdb)|*.mdb")
                Dim scelta As DialogResult = OpenFileDialog1.ShowDialog()

                ' Same acceptance rule as in controlloCLIENT: the dialog must return OK and the
                ' file name must contain 'Database'.
                If scelta = DialogResult.OK And OpenFileDialog1.CheckFileExists = True And OpenFileDialog1.FileName.Contains("Database") = True Then
                    If MsgBox("ATTENZIONE !!!" & vbCr & "Si sta per impostare il percorso di rete del cliente." & vbCr & "PROCEDERE?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                        '--------------------------------------------------------------------------
                        '-- Inserimento file
                        Dim StringaCode As String = ""
                        TextBox5.Text = OpenFileDialog1.FileName

                        ' A separate connection opens the chosen remote file only to read its
                        ' first Operazioni date; the Using block disposes it even if an exception
                        ' is raised.
                        Using cn As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")

                            Dim p As Integer
                            ' Adds 3 to each character code so controlloCLIENT can recover the
                            ' path by subtracting 3; for example 'C' becomes 'F'.
                            For p = 0 To OpenFileDialog1.FileName.Length - 1
                                StringaCode &= Chr(Asc(OpenFileDialog1.FileName.Substring(p, 1)) + 3)
                            Next

                            If cn.State = ConnectionState.Closed Then
                                cn.Open()
                            End If
                            Dim risdata As OleDbDataReader

                            'Cerco data dell'ultima installazione ...
                            StringaClient = "SELECT Data FROM Operazioni ORDER BY ID"
                            Dim comm As OleDbCommand = New OleDbCommand(StringaClient, cn)
                            risdata = comm.ExecuteReader()
                            risdata.Read()
                            Dim dataSoftware As Date = risdata(0)
                            risdata.Close()
                            If cn.State = ConnectionState.Open Then
                                cn.Close()
                            End If

                            'Aggiorno il database inserendo il percorso di rete del DB
                            StringaClient = "INSERT INTO Table19 (Clan,CODICE) VALUES (?,'NET')"
                            Dim commando As OleDbCommand = New OleDbCommand(StringaClient, objConnection)
                            commando.Parameters.AddWithValue("@Clan", StringaCode)
                            Dim AggiornaSoftware As OleDbDataAdapter = commando.ExecuteScalar()

                            'Nel percorso del Server ...
                            StringaClient = "SELECT Data FROM Operazioni ORDER BY ID"
                            Dim com As OleDbCommand = New OleDbCommand(StringaClient, objConnection)
                            Dim ris As OleDbDataReader = com.ExecuteReader()
                            ris.Read()
                            Dim DataVersoClient As Date = ris(0)
                            ris.Close()

                            ' DataInstall is changed only when the remote date is earlier, so this
                            ' branch can move the stored installation date back but never forward.
                            If dataSoftware.Date < DataVersoClient.Date Then

                                'Imposto l'ultima data di installazione confrontndo le date del Client Server
                                Dim com2 As OleDbCommand = New OleDbCommand("UPDATE DatiSoftware SET DataInstall='" & dataSoftware.Month & "/" & dataSoftware.Day & "/" & dataSoftware.Year & "' WHERE ID=0", objConnection)
                                Dim aggiornamento As OleDbDataAdapter = com2.ExecuteScalar()
                            End If
                        End Using

                        MsgBox("Postazione impostata come CLIENT." & vbCr & "Il software sarà riavviato per rendere effettive le modifiche.", MsgBoxStyle.Information)
                        ' Starts a new instance with the argument 'open' and closes this form, so
                        ' the new role is picked up by the startup check of the new instance.
                        Process.Start(Application.ExecutablePath, "open")
                        Me.Close()
                        '--------------------------------------------------------------------------
                    Else
                        MsgBox("Operazione annullata!", MsgBoxStyle.Information)
                    End If
                Else
                    MsgBox("Operazione Annullata!" & vbCr & "Collegamento non effettuato.", MsgBoxStyle.Information)
                End If
            Else
                MsgBox("Nessuna modifica apportata.", MsgBoxStyle.Information)
            End If

        Else

            '************************************************************************
            '*** La Postazione è Client ...
            '************************************************************************

            If MsgBox("Questa postazione è attualmente impostata come CLINET." & vbCr & "Si desidera modificarla in modalità SERVER?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                '--------------------------------------------------------------------------
                '-- Imposto il percorso standard del Server
                Dim strsql As String = "DELETE FROM Table19 WHERE CODICE='NET'"
                Dim command As OleDbCommand = New OleDbCommand(strsql, objConnection)
                Dim x As OleDbDataAdapter = command.ExecuteScalar()

                'Cerco data dell'ultima installazione ...
                Dim comm As OleDbCommand
                Dim risdata As OleDbDataReader
                Dim dataSoftware As Date
                ' Reads the Data of the lowest-ID Operazioni row from the database currently open.
                StringaClient = "SELECT Data FROM Operazioni ORDER BY ID"
                comm = New OleDbCommand(StringaClient, objConnection)
                risdata = comm.ExecuteReader()
                risdata.Read()
                dataSoftware = risdata(0)
                risdata.Close()

                'Imposto l'ultima data di installazione confrontndo le date del Client Server
                Dim com2 As OleDbCommand = New OleDbCommand("UPDATE DatiSoftware SET DataInstall='" & dataSoftware.Month & "/" & dataSoftware.Day & "/" & dataSoftware.Year & "' WHERE ID=0", objConnection)
                Dim aggiornamento As OleDbDataAdapter = com2.ExecuteScalar()

                ' Points back to Database.mdb beside the executable before the restart.
                TextBox5.Text = Application.StartupPath & "\Database.mdb"
                MsgBox("Postazione impostata come SERVER." & vbCr & "Il software sarà riavviato per rendere effettive le modifiche.", MsgBoxStyle.Information)
                Process.Start(Application.ExecutablePath, "open")
                Me.Close()
                '--------------------------------------------------------------------------
            Else
                MsgBox("Nessuna modifica apportata.", MsgBoxStyle.Information)
            End If
        End If

        ' Reached only when the user did not switch roles or after Me.Close has been requested,
        ' and closes the shared connection in either case.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub


End Class
