Imports MySql.Data.MySqlClient
Imports NUnit.Framework

' Anagrafica On Line > Sincronizza Anagrafica (SincronizzaAOL), started from Principale's menu.
<TestFixture>
Public Class Menu54F

    ' No network selected: Avvio says so, and says so again when it is pressed again.
    <Test>
    Public Sub SincronizzaSenzaReteAvvioRisponde()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Premi(principale, "SincronizzaAnagraficaToolStripMenuItem")
            Dim sincronizza As Form = Modulo("SincronizzaAOL")
            For i As Integer = 1 To 2
                Solleva(Casella(sincronizza, "Button1"), "OnClick")
                Application.DoEvents()
            Next
            Assert.AreEqual({"Nessuna Rete Selezionata.", "Nessuna Rete Selezionata."}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
    End Sub

    ' Two glasses of one client share a frame; the second has a right and a left lens and a frame
    ' detail, none of them dated. All are sent, the lenses linked to the second glasses.
    <Test>
    Public Sub SincronizzaLentiSenzaDataDelSecondoOcchiale()
        Rete(Sub(principale, messaggi)
                 Sqlite("Database.mdb", "INSERT INTO Occhiali (Cliente,Montatura,Data,ora,VENDUTO) SELECT Cliente,Montatura,'2022-06-15 00:00:00','11','SI' FROM Occhiali")
                 Sqlite("Database.mdb", "INSERT INTO LentiOcchialiDX (Occhiale,Note1) SELECT ID,'destra' FROM Occhiali WHERE ora='11'")
                 Sqlite("Database.mdb", "INSERT INTO LentiOcchialiSX (Occhiale,Note1) SELECT ID,'sinistra' FROM Occhiali WHERE ora='11'")
                 Sqlite("Database.mdb", "INSERT INTO DettaglioMontatura (Occhiale,Radio1) SELECT ID,'lontano' FROM Occhiali WHERE ora='11'")
                 Premi(principale, "SincronizzaAnagraficaToolStripMenuItem")
                 Dim risposte As Timer = GetType(Programma).GetField("Risponditore", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).GetValue(Nothing)
                 Dim timer As New Timer With {.Interval = 50}
                 AddHandler timer.Tick, Sub()
                                            For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                                If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                                                    Dim testo As String = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f)
                                                    messaggi.Add(testo)
                                                    f.DialogResult = If(testo.StartsWith("Si vuole Sincronizzare"), DialogResult.Yes, DialogResult.OK)
                                                End If
                                            Next
                                        End Sub
                 risposte.Stop()
                 timer.Start()
                 Try
                     Solleva(Casella(Modulo("SincronizzaAOL"), "Button1"), "OnClick")
                     For i As Integer = 1 To 3000
                         Application.DoEvents()
                         If messaggi.Contains("Sincronizzazione Terminata.") Then Exit For
                         Threading.Thread.Sleep(20)
                     Next
                 Finally
                     timer.Stop()
                     risposte.Start()
                 End Try
                 Assert.Contains("Sincronizzazione Terminata.", messaggi, String.Join(" / ", messaggi))
                 Assert.AreEqual("destra|11" & vbLf & "sinistra|11", MySqlLeggi("SELECT l.Note1,o.ora FROM LentiOcchialiDXOL1 l JOIN OcchialiOL1 o ON o.ID=l.Occhiale UNION ALL SELECT l.Note1,o.ora FROM LentiOcchialiSXOL1 l JOIN OcchialiOL1 o ON o.ID=l.Occhiale", "rol"))
                 Assert.AreEqual("lontano|", MySqlLeggi("SELECT Radio1,Prescrizione FROM DettaglioMontaturaOL1", "rol"))
             End Sub)
    End Sub

    ' The program started and connected as Negozio Roma to the network (rol on MariaDB), as
    ' Anagrafica On Line > Seleziona Rete connects it, with a client, a frame and glasses with no
    ' date; then prova. Errors of Mono's painting of the workers' progress bars are only recorded.
    Private Shared Sub Rete(ByVal prova As Action(Of Form, List(Of String)))
        Dim messaggi As New List(Of String)
        Dim errori As New List(Of String)
        Dim registra As Threading.ThreadExceptionEventHandler = Sub(o, e) errori.Add(e.Exception.ToString())
        AddHandler Application.ThreadException, registra
        Dim principale As Form = Accedi(messaggi)
        Try
            Using cn As New MySqlConnection("Data Source=127.0.0.1;User=ottica;Password=ottica;")
                cn.Open()
                Call New MySqlCommand("DROP DATABASE IF EXISTS rol", cn).ExecuteNonQuery()
            End Using
            EseguiStub("mariadb", "start")
            MySqlEsegui("INSERT INTO TABRete (Nome,PasswordX,NomeLocale,IDRete) VALUES ('Rete Ottica','segreta','Negozio Roma',1)", "rol")
            For Each impostazione As String() In {({"TextBoxDominioMySql", "127.0.0.1"}), ({"TextBoxDataBaseMySql", "rol"}), ({"TextBoxUserMySql", "ottica"}), ({"TextBoxPassMySql", "ottica"}), ({"TextBoxInternetCheck", "1"})}
                Casella(principale, impostazione(0)).Text = impostazione(1)
            Next
            Premi(principale, "ToolStripMenuItem68")
            Dim selezione As Form = Modulo("SelROL")
            Casella(selezione, "TextBox1").Text = "Rete Ottica"
            Casella(selezione, "TextBox2").Text = "segreta"
            Casella(selezione, "TextBox3").Text = "Negozio Roma"
            Solleva(Casella(selezione, "Button1"), "OnClick")
            Attendi(Function() selezione.IsDisposed)
            Casella(principale, "TextBoxInternetCheck").Text = "1"
            Sqlite("Database.mdb", "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome) VALUES ('','Verdi','Luca')")
            Sqlite("Database.mdb", "INSERT INTO Montature (Linea,Modello) VALUES ('Classica','C1')")
            Sqlite("Database.mdb", "INSERT INTO Occhiali (Cliente,Montatura,ora,VENDUTO) SELECT (SELECT ID FROM Anagrafica),(SELECT ID FROM Montature),'10','SI'")
            messaggi.Clear()
            prova(principale, messaggi)
        Finally
            Esci(principale)
            RemoveHandler Application.ThreadException, registra
        End Try
        Assert.IsEmpty(errori.Where(Function(e) Not e.Contains("GDI+")), String.Join(vbLf, errori))
    End Sub

End Class
