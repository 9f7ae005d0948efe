Imports System.Data.Common

''' <summary>
''' Merce > Carico per Remoto: goods of this shop (Merce, by barcode) sent to another shop of the
''' network. The load is written into CaricoPerRemoto here and CaricoPerRemotoOL of the network,
''' confirmed and not yet downloaded; the shop it is for loads it into its goods and stock when it
''' connects to the network (Seleziona Rete).
''' </summary>
Public Class CaricoPerRemoto

    ''' <summary>
    ''' The goods found: CODBAR, CODINT, Campo1-10, the note, FornitoreNome, MarchioCE.
    ''' </summary>
    Private Merce As Object()

    Private Sub CaricoPerRemoto_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            For Each riga As DataRow In LeggiRighe(ConnessioneRete(), "SELECT NomeLocale FROM TABRete WHERE IDRete=@p0 AND NomeLocale<>@p1 ORDER BY NomeLocale", Principale.TextBoxROL.Text, Principale.TextBoxLocal.Text).Rows
                ComboBox1.Items.Add(riga(0))
            Next
            riempilista()
        Catch ex As Exception
            SegnalaErrore(Me.Name)
        End Try
    End Sub

    Private Sub riempilista()
        DataGridView1.Rows.Clear()
        For Each riga As DataRow In LeggiRighe(ConnessioneAccess(), "SELECT DataUpload,CODBAR,Campo1,QTA,Destinazione,DownloadOL FROM CaricoPerRemoto ORDER BY ID DESC").Rows
            DataGridView1.Rows.Add(CDate(riga(0)).ToShortDateString, riga(1), riga(2), riga(3), riga(4), If(riga(5).ToString = "1", "SI", "NO"))
        Next
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim trovata As DataTable = LeggiRighe(ConnessioneAccess(), "SELECT CODBAR,CODINT,Campo1,Campo2,Campo3,Campo4,Campo5,Campo6,Campo7,Campo8,Campo9,Campo10,FornitoreNome,MarchioCE,Nota1,Nota2,Nota3,Nota4 FROM Merce WHERE CODBAR=@p0", TextBox1.Text.Trim)
        If trovata.Rows.Count = 0 Then
            Merce = Nothing
            TextBox2.Text = ""
            MsgBox("Nessuna merce con questo codice.", MsgBoxStyle.Exclamation)
        Else
            Dim riga() As Object = trovata.Rows(0).ItemArray
            Merce = riga.Take(12).Concat({riga(14).ToString & riga(15).ToString & riga(16).ToString & riga(17).ToString, riga(12), riga(13)}).ToArray()
            TextBox2.Text = Merce(2).ToString
        End If
        Button2.Enabled = Merce IsNot Nothing
    End Sub

    ''' <summary>
    ''' The load written here and in the network, for the shop chosen.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If ComboBox1.Text = "" Then
            MsgBox("Selezionare il punto vendita di destinazione.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Try
            Dim valori As New List(Of Object)(Merce)
            valori.AddRange({Principale.TextBoxLocal.Text, ComboBox1.Text, Date.Today, Date.Today, CInt(NumericUpDown1.Value)})
            Dim sql As String = " (CODBAR,CODINT,Campo1,Campo2,Campo3,Campo4,Campo5,Campo6,Campo7,Campo8,Campo9,Campo10,Nota,FornitoreNome,MarchioCE,Partenza,Destinazione,Nblocco,Conferma,DataConerma,DDTid,UploadOL,DataUpload,DownloadOL,Carico,Sincronizzazione,QTA,IvaCo) VALUES (" & Segnaposti(17) & ",0,'1',@p17,0,'1',@p18,'0','0','0',@p19,0)"
            EseguiComando(ConnessioneRete(), "INSERT INTO CaricoPerRemotoOL" & Principale.TextBoxROL.Text & sql, valori.ToArray())
            Dim cn As DbConnection = ConnessioneAccess()
            EseguiComando(cn, "INSERT INTO CaricoPerRemoto" & sql, valori.ToArray())
            RegistraOperazione(cn, "Carico per remoto a " & ComboBox1.Text & ": " & NumericUpDown1.Value & " " & TextBox2.Text)
            MsgBox("Il carico è stato inviato a " & ComboBox1.Text & ".")
            riempilista()
        Catch ex As Exception
            SegnalaErrore(Me.Name)
        End Try
    End Sub

End Class
