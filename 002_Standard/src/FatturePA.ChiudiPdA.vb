' Takes an archiving package (PdA) through its later stages. It can close the package by
' generating an iPdA index, remove a file while the package is still open, record a file's SHA-256
' hash, and register signed, time-stamped and archived copies of the package. Every database
' command runs on the shared objConnection, which is opened when found closed and closed again by
' most handlers. The selected PdA comes from DataGridView24 and TextBox369, and its files come
' from DataGridView25. The signing, marking and archiving buttons follow the order set by
' CheckBox65 to CheckBox68 (zipped, signed, marked, archived): each refuses to run unless the
' previous box is set and its own is not, then refreshes the boxes through aggiornaCheck.
Imports System.Data.OleDb
Imports System.Xml
Imports System.IO
Partial Public Class FatturePA
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Closes the selected PdA after confirmation: writes an iPdA XML index to disk, sets the PdA's
    ''' Chiuso flag and stores the XML and a readable summary in a new iPdA row. AggiornaListaPdA
    ''' runs at the end even when the user declines. A current row in DataGridView24 is required,
    ''' since CurrentRow.Index is read from it.
    ''' </summary>
    Private Sub ChiudiPdA()
        If MsgBox("Si vuole chiudere il PdA " & DataGridView24.Item(1, DataGridView24.CurrentRow.Index).Value & " e generarne l'iPdA?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' A PdA with no files is closed only after a second confirmation, and the loops below
            ' then produce an empty FileGruppo element and an empty file list.
            If DataGridView25.RowCount = 0 Then
                If MsgBox("Il PdA " & DataGridView24.Item(1, DataGridView24.CurrentRow.Index).Value & " non contiene file! Procedere ugualmente?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            ' The connection is shared by the whole form, so it is opened only when closed and
            ' otherwise reused as it is.
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If


            Dim oleTestoXclsGen As String
            Dim oleTestoXcls As String
            Dim oleAggiornaDatabase As OleDbCommand
            Dim oleLeggeDatabase, oleEseguiComando As OleDbCommand
            Dim oleFaDataAdapter, oleDatTesto As OleDbDataAdapter
            Dim oleLeggeRecord As OleDbDataReader
            Dim DataMarca As String
            Dim MeseMarca As String
            Dim GiornoMarca As String
            Dim OraMarca As String
            Dim MinutoMarca As String
            Dim NumeroVersione As Object
            Dim ubicazione, Versione As String
            Dim QueryDB As Object

            ' The row with ID 0 must exist, because Item(0) is read right after Read.
            QueryDB = "SELECT NumeroV FROM TABNumeroV WHERE ID=0"
            oleLeggeDatabase = New OleDbCommand(QueryDB, objConnection)
            oleLeggeRecord = oleLeggeDatabase.ExecuteReader
            oleLeggeRecord.Read()
            NumeroVersione = oleLeggeRecord.Item(0)
            oleLeggeRecord.Close()

            ' Builds major.minor.patch from characters 3, 4 and 5-6 of the stored number, so the
            ' number needs at least seven characters. Under late binding, 6 plus a digit string
            ' adds numerically: a stored 1234567 gives 6+4=10, then 5, then 67, so the result is
            ' 10.5.67.
            Versione = (6 + NumeroVersione.ToString.Substring(3, 1)) & "." & NumeroVersione.ToString.Substring(4, 1) & "." & NumeroVersione.ToString.Substring(5, 2)

            MeseMarca = ""
            GiornoMarca = ""
            OraMarca = ""
            MinutoMarca = ""
            ' Three spaces make one indentation level in both the XML text and the plain-text
            ' summary.
            ubicazione = "   "
            Dim SecondoMarcaA As String = ""

            ' Each part below 10 gets a leading zero so that every field of DataMarca has two
            ' digits.
            If Date.Today.Month < 10 Then
                MeseMarca = "0"
            End If

            If Date.Today.Day < 10 Then
                GiornoMarca = "0"
            End If

            If Date.Now.Hour < 10 Then
                OraMarca = "0"
            End If

            If Date.Now.Minute < 10 Then
                MinutoMarca = "0"
            End If

            If Date.Now.Second < 10 Then
                SecondoMarcaA = "0"
            End If

            ' Gives a timestamp of the form YYYY-MM-DDThh:mm:ss with a fixed +01 offset. For
            ' example, month 3, day 5 at 9:07:03 gives -03-05T09:07:03+01 after the year. The date
            ' parts come from Date.Today and the time parts from Date.Now, each read separately.
            DataMarca = Date.Today.Year & "-" & MeseMarca & Date.Today.Month & "-" & GiornoMarca & Date.Today.Day & "T" & OraMarca & Date.Now.Hour & ":" & MinutoMarca & Date.Now.Minute & ":" & SecondoMarcaA & Date.Now.Second & "+01"

            '   DATI PER IPdA IN ZIP E IN FILE XML
            '=======================================
            '=======================================
            '=======================================

            oleTestoXcls = ""
            ' oleTestoXcls holds the XML index that is written to the .xml file and also stored in
            ' the FileXML column. It is built by plain string concatenation.
            oleTestoXcls = "<iPdA>" & vbNewLine
            'INIZIO DATI GENERICI
            oleTestoXcls = oleTestoXcls & (ubicazione & "<DescGenerale>" & vbNewLine)
            ' TextBox368 carries the iPdA ID, used here, in the folder and file name and as IDiPdA
            ' in the insert. TextBox369 carries the PdA ID.
            oleTestoXcls = oleTestoXcls & (ubicazione & ubicazione & "<ID>" & TextBox368.Text & "</ID>" & vbNewLine)
            oleTestoXcls = oleTestoXcls & (ubicazione & ubicazione & "<Applicazione>" & vbNewLine)
            ' The application name is the About form's caption with its fixed prefix removed. The
            ' same expression feeds the summary and the ApplicazioneNome column.
            oleTestoXcls = oleTestoXcls & (ubicazione & ubicazione & ubicazione & "<ApplicazioneNome>" & About.Text.Replace("Infornazioni sul software ", "") & "</ApplicazioneNome>" & vbNewLine)
            oleTestoXcls = oleTestoXcls & (ubicazione & ubicazione & ubicazione & "<ApplicazioneVersione>" & Versione & "</ApplicazioneVersione>" & vbNewLine)
            oleTestoXcls = oleTestoXcls & (ubicazione & ubicazione & ubicazione & "<ApplicazioneProduttore>Software Esempio Srl</ApplicazioneProduttore>" & vbNewLine)
            oleTestoXcls = oleTestoXcls & (ubicazione & ubicazione & "</Applicazione>" & vbNewLine)
            oleTestoXcls = oleTestoXcls & (ubicazione & "</DescGenerale>" & vbNewLine)

            'FINE DATI GENERICI
            'inizio File del PdA

            oleTestoXcls = oleTestoXcls & (ubicazione & "<PdA>" & vbNewLine)
            oleTestoXcls = oleTestoXcls & (ubicazione & ubicazione & "<ID>" & TextBox369.Text & "</ID>" & vbNewLine)
            oleTestoXcls = oleTestoXcls & (ubicazione & "</PdA>" & vbNewLine)
            oleTestoXcls = oleTestoXcls & (ubicazione & "<FileGruppo>" & vbNewLine)

            ' Writes one File element per row of DataGridView25, with the name taken from column
            ' 2. Only this value goes through SecurityElement.Escape, so characters such as & or <
            ' in a file name still give valid XML.
            For oleRigaCorrente = 0 To DataGridView25.RowCount - 1
                oleTestoXcls = oleTestoXcls & (ubicazione & ubicazione & "<File>" & vbNewLine)
                '   Inizio caricamento file del PdA
                oleTestoXcls = oleTestoXcls & (ubicazione & ubicazione & ubicazione & "<ID>" & System.Security.SecurityElement.Escape(Convert.ToString(DataGridView25.Item(2, oleRigaCorrente).Value)) & "</ID>" & vbNewLine)
                ' Impronta gives only the algorithm name; no hash value is written into the index.
                oleTestoXcls = oleTestoXcls & (ubicazione & ubicazione & ubicazione & "<Impronta>SHA-256</Impronta>" & vbNewLine)
                oleTestoXcls = oleTestoXcls & (ubicazione & ubicazione & "</File>" & vbNewLine)
            Next

            'Fine caricamento  file del PdA
            oleTestoXcls = oleTestoXcls & (ubicazione & "</FileGruppo>" & vbNewLine)
            'FINE file del PdA

            'INIZIO del Processo


            oleTestoXcls = oleTestoXcls & (ubicazione & "<Processo>" & vbNewLine)
            oleTestoXcls = oleTestoXcls & (ubicazione & ubicazione & "<Soggetto>" & vbNewLine)
            ' The responsible subject is identified by the serial shown in Principale.SERIALC.
            oleTestoXcls = oleTestoXcls & (ubicazione & ubicazione & ubicazione & "<SoggettoID>" & Principale.SERIALC.Text & "</SoggettoID>" & vbNewLine)
            oleTestoXcls = oleTestoXcls & (ubicazione & ubicazione & "</Soggetto>" & vbNewLine)
            oleTestoXcls = oleTestoXcls & (ubicazione & ubicazione & "<Tempo>" & vbNewLine)
            oleTestoXcls = oleTestoXcls & (ubicazione & ubicazione & ubicazione & "<MarcaAttached>" & DataMarca & "</MarcaAttached>" & vbNewLine)
            oleTestoXcls = oleTestoXcls & (ubicazione & ubicazione & "</Tempo>" & vbNewLine)
            oleTestoXcls = oleTestoXcls & (ubicazione & ubicazione & "<ExtraInfo>Il soggetto responsabile, civilmente e penalmente, è il propietario della licenza in uso.</ExtraInfo>" & vbNewLine)
            oleTestoXcls = oleTestoXcls & (ubicazione & "</Processo>" & vbNewLine)

            'FINE del Processo

            oleTestoXcls = oleTestoXcls & "</iPdA>" 'Inserimento stringa chiusura file XML

            ' oleTestoXclsGen is a plain-text version of the same data, stored in the FileChiaro
            ' column. The file names in it are written unescaped.
            oleTestoXclsGen = ""

            '   DATI PER IPdA IN DB
            '=======================================
            '=======================================
            '=======================================
            oleTestoXclsGen = "iPdA" & vbNewLine
            '==============
            'INIZIO DATI GENERICI
            oleTestoXclsGen = oleTestoXclsGen & (ubicazione & "Descrizione Generale:" & vbNewLine)
            oleTestoXclsGen = oleTestoXclsGen & (ubicazione & ubicazione & "ID:" & TextBox368.Text & vbNewLine)
            oleTestoXclsGen = oleTestoXclsGen & (ubicazione & ubicazione & "Applicazione: " & About.Text.Replace("Infornazioni sul software ", "") & " Versione:" & Versione & " Produttore:Software Esempio Srl" & vbNewLine & vbNewLine)

            'FINE DATI GENERICI
            'inizio File del PdA

            oleTestoXclsGen = oleTestoXclsGen & (ubicazione & "Pacchetto di Archiviazione (PdA) ID:" & TextBox369.Text & vbNewLine & vbNewLine)
            'Inizio caricamento file del PdA
            oleTestoXclsGen = oleTestoXclsGen & (ubicazione & "File Contenuti nel pacchetto:" & vbNewLine)
            For oleRigaCorrente = 0 To DataGridView25.RowCount - 1
                oleTestoXclsGen = oleTestoXclsGen & (ubicazione & ubicazione & "File: " & DataGridView25.Item(2, oleRigaCorrente).Value & " Impronta(hash):SHA-256" & vbNewLine)
            Next

            'Fine caricamento  file del PdA
            'FINE file del PdA
            'INIZIO del Processo
            oleTestoXclsGen = oleTestoXclsGen & (ubicazione & "Soggetto responsabile del Processo di Conservazione:" & vbNewLine)
            oleTestoXclsGen = oleTestoXclsGen & (ubicazione & ubicazione & "ID: " & Principale.SERIALC.Text & vbNewLine)


            oleTestoXclsGen = oleTestoXclsGen & (ubicazione & ubicazione & "Riferimento Temporale: " & DataMarca & vbNewLine)
            oleTestoXclsGen = oleTestoXclsGen & (ubicazione & ubicazione & "ExtraInfo: Il soggetto responsabile, civilmente e penalmente, è il propietario della licenza in uso." & vbNewLine)
            'FINE del Processo

            'DATI PER IL DB


            Directory.CreateDirectory(Principale.PercorsoDati & "\ArchivioFtPA\iPdA\" & TextBox368.Text & "\")

            ' An existing index is deleted first, because AppendAllText would otherwise add to it.
            ' CreateDirectory above does nothing if the folder already exists, so closing the same
            ' iPdA ID again rewrites the file.
            If File.Exists(Principale.PercorsoDati & "\ArchivioFtPA\iPdA\" & TextBox368.Text & "\" & "iPdA_" & TextBox368.Text & ".xml") Then
                File.Delete(Principale.PercorsoDati & "\ArchivioFtPA\iPdA\" & TextBox368.Text & "\" & "iPdA_" & TextBox368.Text & ".xml")
            End If

            File.AppendAllText(Principale.PercorsoDati & "\ArchivioFtPA\iPdA\" & TextBox368.Text & "\" & "iPdA_" & TextBox368.Text & ".xml", oleTestoXcls)

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            '============================
            '============================
            '============================
            'Aggiorna PDA in DB
            '============================
            '============================
            '============================
            QueryDB = "UPDATE PdA SET Chiuso='SI' WHERE IDPdA=?"
            ' OleDb binds ? placeholders by position, not by name, so parameters must be added in
            ' the order they appear in the SQL.
            oleAggiornaDatabase = New OleDbCommand(QueryDB, objConnection)
            oleAggiornaDatabase.Parameters.AddWithValue("?", TextBox369.Text)
            oleDatTesto = oleAggiornaDatabase.ExecuteScalar


            '============================
            '============================
            '============================
            'Inserisce IPdA in DB
            '============================
            '============================
            '============================
            QueryDB = "INSERT INTO iPdA (IDiPdA,ApplicazioneNome,ApplicazioneVersione,ApplicazioneProduttore,PdaID,Tempo,FileXML,FileChiaro,Firmato,Marcato,Archiviato) VALUES (?,?,?,'Software Esempio Srl',?,?,?,?,'NO','NO','NO')"
            ' The new row is what Button84_Click later counts to decide that the PdA is closed.
            ' Its Firmato, Marcato and Archiviato start at NO, while the signing, marking and
            ' archiving steps update the flags of the same name in the PdA table.
            oleEseguiComando = New OleDbCommand(QueryDB, objConnection)
            oleEseguiComando.Parameters.AddWithValue("?", TextBox368.Text)
            oleEseguiComando.Parameters.AddWithValue("?", About.Text.Replace("Infornazioni sul software ", ""))
            oleEseguiComando.Parameters.AddWithValue("?", Versione)
            oleEseguiComando.Parameters.AddWithValue("?", TextBox369.Text)
            oleEseguiComando.Parameters.AddWithValue("?", DataMarca)
            ' The full XML and summary strings are stored as well, so the database keeps the same
            ' index text as the file on disk.
            oleEseguiComando.Parameters.AddWithValue("?", oleTestoXcls)
            oleEseguiComando.Parameters.AddWithValue("?", oleTestoXclsGen)
            oleFaDataAdapter = oleEseguiComando.ExecuteScalar

            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End If
        AggiornaListaPdA()
    End Sub

    ''' <summary>
    ''' Removes the selected file from its PdA, both its FileGruppo row and the stored file, unless
    ''' the PdA already has an iPdA. In DataGridView25, column 0 is the FileGruppo ID, column 1 the
    ''' PdA ID and column 2 the file name. The file list is refreshed whether or not the user
    ''' confirms.
    ''' </summary>
    Private Sub Button84_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button84.Click
        If MsgBox("Rimuovere il file " & DataGridView25.Item(2, DataGridView25.CurrentRow.Index).Value & " dal PdA ID:" & DataGridView24.Item(1, DataGridView24.CurrentRow.Index).Value & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            Dim SenzaDati2 As String
            Dim TotaleRecord As Integer
            Dim oleLeggeDatabase, oleEseguiComando As OleDbCommand
            Dim oleFaDataAdapter As OleDbDataAdapter
            Dim oleLeggeRecord As OleDbDataReader
            ' A PdA counts as closed once any iPdA row points to it, which matches the row
            ' ChiudiPdA inserts.
            SenzaDati2 = "SELECT Count(*) FROM iPdA WHERE PdaID=?"
            oleLeggeDatabase = New OleDbCommand(SenzaDati2, objConnection)
            oleLeggeDatabase.Parameters.AddWithValue("?", DataGridView25.Item(1, DataGridView25.CurrentRow.Index).Value.ToString)
            oleLeggeRecord = oleLeggeDatabase.ExecuteReader
            oleLeggeRecord.Read()
            TotaleRecord = oleLeggeRecord.Item(0)
            oleLeggeRecord.Close()
            If TotaleRecord > 0 Then
                MsgBox("PdA già chiuso. Impossibile Rimuovere il file.", MsgBoxStyle.Critical)
                If objConnection.State = ConnectionState.Open Then objConnection.Close()
                Exit Sub
            End If


            SenzaDati2 = "DELETE FROM FileGruppo WHERE ID=?"

            oleEseguiComando = New OleDbCommand(SenzaDati2, objConnection)
            oleEseguiComando.Parameters.AddWithValue("?", DataGridView25.Item(0, DataGridView25.CurrentRow.Index).Value)
            oleFaDataAdapter = oleEseguiComando.ExecuteScalar
            File.Delete(Principale.PercorsoDati & "\ArchivioFtPA\PdA\" & DataGridView25.Item(1, DataGridView25.CurrentRow.Index).Value & "\" & DataGridView25.Item(2, DataGridView25.CurrentRow.Index).Value)
        End If
        AggiornaListaFilePdA()
    End Sub

    Private Sub Button89_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button89.Click

    End Sub

    ''' <summary>
    ''' Runs only when Principale.TextBox7 reads SI. Hashes the file whose path is in TextBox357 and
    ''' writes the hash to ArchivioFtPA\File\&lt;name&gt;.hash. It then copies that file to a folder
    ''' the user picks and, when FileGruppo has a row with that name, stores the hash as its
    ''' Impronta.
    ''' </summary>
    Private Sub Button90_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button90.Click
        If Not Principale.TextBox7.Text = "SI" Then
            MsgBox("Funzione disponibile solo con l'acquisto del modulo ""Fatturazione Plus"".", MsgBoxStyle.Information)
            Exit Sub
        End If
        Dim OleNomeFile, SenzaDati2 As String
        Dim oleLeggeDatabase As OleDbCommand
        Dim oleLeggeRecord As OleDbDataReader
        FolderBrowserDialog1.ShowDialog()
        ' An empty SelectedPath ends the handler before anything is written.
        If FolderBrowserDialog1.SelectedPath = "" Then Exit Sub


        ' Keeps the text from the last backslash on, so the name includes that backslash:
        ' a\b\f.xml gives \f.xml. The leading backslash is what separates SelectedPath from the
        ' name in the copy below, and the same value is matched against FileNome. A path with no
        ' backslash makes LastIndexOf return -1, and Substring then throws.
        OleNomeFile = TextBox357.Text.Substring(TextBox357.Text.LastIndexOf("\"), TextBox357.TextLength - TextBox357.Text.LastIndexOf("\"))

        ' The old .hash file is deleted first so that AppendAllText writes only the new hash.
        If File.Exists(Principale.PercorsoDati & "\ArchivioFtPA\File\" & OleNomeFile & ".hash") Then
            File.Delete(Principale.PercorsoDati & "\ArchivioFtPA\File\" & OleNomeFile & ".hash")
        End If

        File.AppendAllText(Principale.PercorsoDati & "\ArchivioFtPA\File\" & OleNomeFile & ".hash", FileHASHSHA1(TextBox357.Text))

        ' File.Copy is called without overwrite, so it throws if the chosen folder already holds a
        ' file of that name.
        File.Copy(Principale.PercorsoDati & "\ArchivioFtPA\File\" & OleNomeFile & ".hash", FolderBrowserDialog1.SelectedPath & OleNomeFile & ".hash")


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        SenzaDati2 = "SELECT count(*) FROM FileGruppo  WHERE FileNome=?"
        oleLeggeDatabase = New OleDbCommand(SenzaDati2, objConnection)
        oleLeggeDatabase.Parameters.AddWithValue("?", OleNomeFile)
        oleLeggeRecord = oleLeggeDatabase.ExecuteReader
        oleLeggeRecord.Read()

        ' The count only decides whether the ID lookup and update run.
        If oleLeggeRecord.Item(0) > 0 Then

            Dim oleLeggeFileDatabase, oleEseguiFileComando As OleDbCommand
            Dim oleFaDataAdapter As OleDbDataAdapter
            Dim oleLeggeFileRecord As OleDbDataReader


            ' Only the first row this query returns is read, so when several FileGruppo rows share
            ' the name, only that one gets the new Impronta.
            SenzaDati2 = "SELECT ID FROM FileGruppo  WHERE FileNome=?"
            oleLeggeFileDatabase = New OleDbCommand(SenzaDati2, objConnection)
            oleLeggeFileDatabase.Parameters.AddWithValue("?", OleNomeFile)

            oleLeggeFileRecord = oleLeggeFileDatabase.ExecuteReader
            oleLeggeFileRecord.Read()


            SenzaDati2 = "UPDATE FileGruppo SET Impronta=? WHERE ID=?"

            oleEseguiFileComando = New OleDbCommand(SenzaDati2, objConnection)
            ' The file is hashed again here; this call reads the same TextBox357 path as the one
            ' that wrote the .hash file, so the two agree while the file is unchanged.
            oleEseguiFileComando.Parameters.AddWithValue("?", FileHASHSHA1(TextBox357.Text))
            oleEseguiFileComando.Parameters.AddWithValue("?", oleLeggeFileRecord.Item(0))
            oleFaDataAdapter = oleEseguiFileComando.ExecuteScalar
            oleLeggeFileRecord.Close()
        End If
        oleLeggeRecord.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub


    ''' <summary>
    ''' Streams the whole file through SHA-256 and returns the 32-byte digest as Base64, which is 44
    ''' characters long. Using closes the stream even if hashing throws; a missing file makes
    ''' OpenRead throw before hashing starts.
    ''' </summary>
    Public Function FileHASHSHA1(ByVal NomeFILE As String) As String
        Using objFileStream As FileStream = File.OpenRead(NomeFILE)
            Dim objSHA As System.Security.Cryptography.SHA256
            Dim btSHAHash As Byte()
            objSHA = System.Security.Cryptography.SHA256.Create()
            btSHAHash = objSHA.ComputeHash(objFileStream)
            Return Convert.ToBase64String(btSHAHash)
        End Using
    End Function

    ''' <summary>
    ''' Signing needs a zipped (CheckBox65) and not yet signed (CheckBox66) PdA. aggiornaCheck runs
    ''' after FirmaPdA whether or not the user completed it.
    ''' </summary>
    Private Sub Button100_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button100.Click

        If CheckBox65.Checked = False Then
            MsgBox("Il PdA non risulta Zippato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If CheckBox66.Checked = True Then
            MsgBox("Il PdA risulta già Firmato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        FirmaPdA()
        aggiornaCheck()
    End Sub
    ''' <summary>
    ''' Registers an externally signed copy of the PdA. The user picks the file, it is copied into
    ''' the PdA's ZIP folder, and the PdA row gets Firmato='SI' with the stored path and name. A
    ''' cancelled dialog or a missing file ends with a message and no database change.
    ''' </summary>
    Private Sub FirmaPdA()
        OpenFileDialog1.Title = "Selezionare il file PdA firmato."
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            If System.IO.File.Exists(OpenFileDialog1.FileName) Then
                ' The target folder is the PdA ID followed directly by ZIP, so ID 12 gives
                ' ...\PdA\12ZIP\. The copy is skipped when the chosen file already is that target,
                ' since copying a file onto itself fails; otherwise an existing file of that name
                ' is overwritten.
                If Not OpenFileDialog1.FileName = Principale.PercorsoDati & "\ArchivioFtPA\PdA\" & TextBox369.Text & "ZIP\" & OpenFileDialog1.SafeFileName Then
                    System.IO.File.Copy(OpenFileDialog1.FileName, Principale.PercorsoDati & "\ArchivioFtPA\PdA\" & TextBox369.Text & "ZIP\" & OpenFileDialog1.SafeFileName, True)
                End If
            Else
                MsgBox("File Inesistente! Operazione Annullata!", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        Else
            MsgBox("Operazione Annullata!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        '============================
        '============================
        '============================
        'Aggiorna PDA Con FirmaA
        '============================
        '============================
        '============================

        Dim oleAggiornaDatabase As OleDbCommand
        Dim oleDatTesto As OleDbDataAdapter
        Dim QueryDB As Object
        QueryDB = "UPDATE PdA SET Firmato='SI',FileFirmato=?,NomeFileFirmato=? WHERE IDPdA=?"
        oleAggiornaDatabase = New OleDbCommand(QueryDB, objConnection)
        ' FileFirmato gets the full path inside the ZIP folder and NomeFileFirmato only the file
        ' name; both bind in the order of the ? marks.
        oleAggiornaDatabase.Parameters.AddWithValue("?", Principale.PercorsoDati & "\ArchivioFtPA\PdA\" & TextBox369.Text & "ZIP\" & OpenFileDialog1.SafeFileName)
        oleAggiornaDatabase.Parameters.AddWithValue("?", OpenFileDialog1.SafeFileName)
        oleAggiornaDatabase.Parameters.AddWithValue("?", TextBox369.Text)
        oleDatTesto = oleAggiornaDatabase.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Marking needs a signed (CheckBox66) and not yet marked (CheckBox67) PdA.
    ''' </summary>
    Private Sub Button101_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button101.Click
        If CheckBox66.Checked = False Then
            MsgBox("Il PdA non risulta Firmato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If CheckBox67.Checked = True Then
            MsgBox("Il PdA risulta già Marcato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        MarcaPdA()
        aggiornaCheck()
    End Sub

    ''' <summary>
    ''' Handles the time-stamped file the same way FirmaPdA handles the signed one. It also records
    ''' in MarcaturaTemporale2 whether this file is the same as the signed file.
    ''' </summary>
    Private Sub MarcaPdA()
        Dim oleAggiornaDatabase As OleDbCommand
        Dim oleDatTesto As OleDbDataAdapter
        ' MarcaTemp is 2 by default and becomes 1 when the user says the signed and marked files
        ' coincide. The question comes before the file dialog, and its answer is dropped if the
        ' dialog is cancelled.
        Dim MarcaTemp As Integer = 2
        If MsgBox("Il File Firmato ed il File Marcato coincidono?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            MarcaTemp = 1
        End If
        OpenFileDialog1.Title = "Selezionare il file PdA Marcato."
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            If System.IO.File.Exists(OpenFileDialog1.FileName) Then
                If Not OpenFileDialog1.FileName = Principale.PercorsoDati & "\ArchivioFtPA\PdA\" & TextBox369.Text & "ZIP\" & OpenFileDialog1.SafeFileName Then
                    System.IO.File.Copy(OpenFileDialog1.FileName, Principale.PercorsoDati & "\ArchivioFtPA\PdA\" & TextBox369.Text & "ZIP\" & OpenFileDialog1.SafeFileName, True)
                End If
            Else
                MsgBox("File Inesistente! Operazione Annullata!", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        Else
            MsgBox("Operazione Annullata!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        '============================
        '============================
        '============================
        'Aggiorna PDA Con MarcatoA
        '============================
        '============================
        '============================

        Dim QueryDB As Object
        ' MarcaTemp, which can only be 1 or 2, goes into the SQL text as a quoted literal, while
        ' the three ? values bind in order.
        QueryDB = "UPDATE PdA SET MarcaturaTemporale2='" & MarcaTemp & "',Marcato='SI',FileMarcato=?,NomeFileMarcato=? WHERE IDPdA=?"
        oleAggiornaDatabase = New OleDbCommand(QueryDB, objConnection)
        oleAggiornaDatabase.Parameters.AddWithValue("?", Principale.PercorsoDati & "\ArchivioFtPA\PdA\" & TextBox369.Text & "ZIP\" & OpenFileDialog1.SafeFileName)
        oleAggiornaDatabase.Parameters.AddWithValue("?", OpenFileDialog1.SafeFileName)
        oleAggiornaDatabase.Parameters.AddWithValue("?", TextBox369.Text)
        oleDatTesto = oleAggiornaDatabase.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Archiving needs a marked (CheckBox67) and not yet archived (CheckBox68) PdA.
    ''' </summary>
    Private Sub Button102_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button102.Click
        If CheckBox67.Checked = False Then
            MsgBox("Il PdA non risulta Marcato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If CheckBox68.Checked = True Then
            MsgBox("Il PdA risulta già Archiviato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ArchiviaPdA()
        aggiornaCheck()
    End Sub

    ''' <summary>
    ''' Registra il PdA (TextBox369) come archiviato, con il nome dell'archivio di conservazione indicato.
    ''' </summary>
    Private Sub ArchiviaPdA()
        ' InputBox returns an empty string both on Cancel and on an empty entry, so either one
        ' aborts before the database is touched.
        Dim NomeArchivio As String = InputBox("Indicare il nome dell'archivio in cui è conservato il PdA.", "Archiviazione PdA", "")
        If NomeArchivio = "" Then
            MsgBox("Operazione Annullata!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim oleAggiornaDatabase As New OleDbCommand("UPDATE PdA SET Archiviato='SI',NomeArchivio=? WHERE IDPdA=?", objConnection)
        oleAggiornaDatabase.Parameters.AddWithValue("?", NomeArchivio)
        oleAggiornaDatabase.Parameters.AddWithValue("?", TextBox369.Text)
        Dim oleDatTesto As OleDbDataAdapter = oleAggiornaDatabase.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
End Class
