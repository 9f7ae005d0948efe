' Menu handlers and maintenance routines for the main MDI form, plus two helpers. Each menu click
' follows the same gate: play a sound, usually call ControlloPermesso, require controlli() to
' return 0, optionally pass ControlloIntegrità, then choose a child form from a TextBoxi* flag
' ("0" opens the plain form, otherwise a z-prefixed form or nothing), and finally reset
' ReFunControlli to 0. DuplicaTabella reads a table's columns through the shared objConnection and
' creates a table with matching columns in the Access file named by TextBox5. ControlloAPL sets
' TextBoxAPLSystem to "NO" or "APL" by combining a remote MySQL activation row with the latest
' movement date in that same Access file.
Imports System.IO.Compression
Imports CG2 = Standard.Principale
Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies only the structure of Tabella1, never its rows, into a new table Tabella2. The schema
    ''' is read through the form-wide objConnection, and the CREATE TABLE runs on a separate Jet
    ''' connection to the file path in TextBox5.Text.
    ''' </summary>
    Private Sub DuplicaTabella(ByVal Tabella1 As String, Tabella2 As String)
        Dim objconnection4 As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        If objconnection4.State = ConnectionState.Closed Then
            objconnection4.Open()
        End If
        Dim command5 As System.Data.OleDb.OleDbCommand
        Dim dataadapter4 As System.Data.OleDb.OleDbDataAdapter
        Dim cmdready As String = ""
        Dim col As Integer = 0
        Dim kp As Integer = 0
        Dim cp As Integer = 0
        Dim PrimaryK As String = ""
        ' These two target names get an extra "IDElenco int," column after the copied ones. Any
        ' other name adds nothing here.
        If Tabella2 = "VerificaInventarioBase" Or Tabella2 = "VerificaInventarioControllo" Then
            PrimaryK = "IDElenco int,"
        End If
        Try
            col = 0


            ' objConnection belongs to the form and is opened on demand. This method never closes
            ' it, so it stays open for later callers.
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If


            Dim contacolonne = 0
            cmdready = "SELECT * FROM " & Tabella1
            Dim cmd As New OleDb.OleDbCommand(cmdready, objConnection)
            Dim reader As OleDb.OleDbDataReader = cmd.ExecuteReader

            Dim table = New DataTable
            '    conta e memorizza il campo in una stringa
            table.Load(reader)
            ' The DataTable is used only for its column metadata. Its Columns collection gives the
            ' number of columns copied.
            For Each column As DataColumn In table.Columns
                contacolonne = contacolonne + 1
            Next
            ' VB array bounds are inclusive, so each array holds contacolonne + 1 slots. The loop
            ' below fills indexes 0 to contacolonne - 1, and the last slot stays unused.
            Dim colonn(contacolonne) As String
            Dim colontipi(contacolonne) As String

            table.Load(reader)

            '    conta e memorizza il campo in una stringa
            For Each column As DataColumn In table.Columns
                colonn(col) = column.ColumnName
                colontipi(col) = column.DataType.Name
                col = col + 1
            Next

            If objconnection4.State = ConnectionState.Closed Then
                objconnection4.Open()
            End If
            ' The column list is built as "name type[extra]," for each column. Every entry ends
            ' with a comma, and the trailing one is removed after the loop.
            cmdready = "create table " & Tabella2 & " ("
            For cp = 0 To contacolonne - 1
                Dim esp As String
                esp = ""
                ' A column named exactly "ID" becomes an autonumber primary key. Clearing its type
                ' keeps the .NET type name from being written alongside "Counter".
                If colonn(cp) = "ID" Then
                    esp = " Counter Primary Key "
                    colontipi(cp) = ""
                End If
                ' Only the .NET type names String, Int32 and DateTime are mapped to Jet types. Any
                ' other type name, such as Decimal or Boolean, is written unchanged into the DDL.
                cmdready &= colonn(cp) & " " & colontipi(cp).Replace("String", "Text(255)").Replace("Int32", "Int").Replace("DateTime", "Date") & esp & "," 'int32,datetime,string

            Next
            cmdready &= PrimaryK
            cmdready &= ")"
            ' This removes the final comma. For example, source columns ID (Int32) and Nome
            ' (String) give "create table X (ID  Counter Primary Key ,Nome Text(255),)". After the
            ' replace it reads "...Nome Text(255))". With the IDElenco suffix, it is the comma
            ' after "int" that goes.
            cmdready = cmdready.replace(",)", ")")

            ' The DDL goes to objconnection4, so the new table is created in the TextBox5 database
            ' whatever database objConnection points to.
            command5 = New System.Data.OleDb.OleDbCommand(cmdready, objconnection4)
            dataadapter4 = command5.ExecuteScalar()
            If objconnection4.State = ConnectionState.Open Then
                objconnection4.Close()
            End If
        Catch ex As Exception
            ' Any failure, such as an existing Tabella2 or an unknown type name in the DDL, is
            ' swallowed. The method only closes its own connection, so the caller is given no sign
            ' that the table was not created.
            If objconnection4.State = ConnectionState.Open Then
                objconnection4.Close()
            End If

        End Try

    End Sub
    Private Sub SettimanaleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SettimanaleToolStripMenuItem.Click
        Audio("Click")
        ControlloPermesso()
        ' controlli() must return exactly 0 to go on. Any other value shows the database error box
        ' and opens nothing.
        If controlli() = 0 Then
            ' Exit Sub here skips the ReFunControlli reset at the end, so that value keeps
            ' whatever the checks left in it.
            If ControlloIntegrità("Scadenzario", TextBoxiScadenzario.Text) = False Then Exit Sub
            ' The flag text "0" selects the weekly form Scadenzario. Any other text opens
            ' zScadenzario.
            If TextBoxiScadenzario.Text = "0" Then
                Scadenzario.MdiParent = Me
                Scadenzario.Show()
            Else
                zScadenzario.MdiParent = Me
                zScadenzario.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub MensileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MensileToolStripMenuItem.Click
        Audio("Click")
        ControlloPermesso()
        If controlli() = 0 Then
            If ControlloIntegrità("Scadenzario", TextBoxiScadenzario.Text) = False Then Exit Sub
            ' Unlike the weekly handler, this one has no z alternative. A flag other than "0"
            ' opens nothing.
            If TextBoxiScadenzario.Text = "0" Then
                ScadenzarioM.MdiParent = Me
                ScadenzarioM.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub SincronizzaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SincronizzaToolStripMenuItem.Click
        Audio("Click")
        ControlloPermesso()
        If controlli() = 0 Then
            ' The integrity check is run for "Anagrafica", but it is passed the Scadenzario flag,
            ' and that same flag decides whether SincronizzaDB opens.
            If ControlloIntegrità("Anagrafica", TextBoxiScadenzario.Text) = False Then Exit Sub
            If TextBoxiScadenzario.Text = "0" Then
                SincronizzaDB.MdiParent = Me
                SincronizzaDB.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub


    Private Sub AnnualeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnnualeToolStripMenuItem.Click
        Audio("Click")
        ControlloPermesso()
        If controlli() = 0 Then
            If ControlloIntegrità("Anagrafica", TextBoxiScadenzario.Text) = False Then Exit Sub
            If TextBoxiScadenzario.Text = "0" Then
                ' The form opens only when the user answers Yes. Answering No leaves everything
                ' closed and still resets ReFunControlli.
                If MsgBox("L'avvio di questa funzione potrebbe richiedere molto tempo." & Chr(13) & Chr(10) & "Procedere?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ScadenzarioA.MdiParent = Me
                    ScadenzarioA.Show()
                End If
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub CarioPerRemotoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CarioPerRemotoToolStripMenuItem.Click
        Audio("Click")
        ControlloPermesso()
        If controlli() = 0 Then
            ' The integrity check uses the Merce flag, but opening the form depends on the
            ' Scadenzario flag. Both must allow it before CaricoPerRemoto is shown.
            If ControlloIntegrità("Merce", TextBoxiMerce.Text) = False Then Exit Sub

            If TextBoxiScadenzario.Text = "0" Then
                CaricoPerRemoto.MdiParent = Me
                CaricoPerRemoto.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub GiftCardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GiftCardToolStripMenuItem.Click
        Audio("Click")
        ControlloPermesso()
        If controlli() = 0 Then
            If ControlloIntegrità("Merce", TextBoxiMerce.Text) = False Then Exit Sub

            If TextBoxiScadenzario.Text = "0" Then
                GiftCard.MdiParent = Me
                GiftCard.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub OpzioniTipologieToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpzioniTipologieToolStripMenuItem.Click
        Audio("Click")
        ControlloPermesso()
        ' No ControlloIntegrità call is made on this path. Only controlli() and the Scadenzario
        ' flag gate the form.
        If controlli() = 0 Then

            If TextBoxiScadenzario.Text = "0" Then
                ' Closing first means a window that is already open is shut and shown again as a
                ' fresh child, not just brought to the front.
                GestTipologiaMerce.Close()
                GestTipologiaMerce.MdiParent = Me
                GestTipologiaMerce.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub
    Private Sub EcommerceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EcommerceToolStripMenuItem.Click
        Audio("Click")
        ControlloPermesso()
        If controlli() = 0 Then

            If TextBoxiScadenzario.Text = "0" Then
                ecommerce.Close()
                ecommerce.MdiParent = Me
                ecommerce.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub
    Private Sub ToolStripMenuItem69_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItemecommerceTemp.Click
        ' The notice appears before any check on every click. The ecommerce form is still opened
        ' afterwards under the usual gate.
        MsgBox("Dal 01/07/2020 questa funzione sarà disponibile solamente nel Modulo " & Chr(34) & "Ordinazioni&Preventivi" & Chr(34) & ".", MsgBoxStyle.Information)
        Audio("Click")
        ControlloPermesso()
        If controlli() = 0 Then

            If TextBoxiScadenzario.Text = "0" Then
                ecommerce.Close()
                ecommerce.MdiParent = Me
                ecommerce.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub
    Private Sub InserisciCodiceValiditàToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InserisciCodiceValiditàToolStripMenuItem.Click
        Audio("Click")
        ControlloPermesso()
        If controlli() = 0 Then

            If TextBoxiScadenzario.Text = "0" Then
                InsRinnovoProdotto.Close()
                InsRinnovoProdotto.MdiParent = Me
                InsRinnovoProdotto.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub CodiceEFReedomToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CodiceEFReedomToolStripMenuItem.Click
        Audio("Click")
        ControlloPermesso()
        If controlli() = 0 Then

            If TextBoxiScadenzario.Text = "0" Then
                Codice_eFReedom.Close()
                Codice_eFReedom.MdiParent = Me
                Codice_eFReedom.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub TextBoxRinnovo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxRinnovo.TextChanged
        ' All three conditions must hold together. The listed main menus are then disabled,
        ' ToolStripMenuItem54 is enabled, and the validity-code entry is made visible. Nothing in
        ' this handler turns the menus back on when the conditions later stop holding.
        If Rinnovo = False And TextBoxDEMO.Text = "0" And TextBoxRinnovo.Text = "1" Then
            ClientiToolStripMenuItem.Enabled = False
            MerceToolStripMenuItem.Enabled = False
            ScadenzarioToolStripMenuItem1.Enabled = False
            OrdinazioniToolStripMenuItem.Enabled = False
            FatturazioneToolStripMenuItem1.Enabled = False
            ToolStripMenuItem46.Enabled = False
            DatiInterniToolStripMenuItem.Enabled = False
            ToolStripMenuItem54.Enabled = True
            InserisciCodiceValiditàToolStripMenuItem.Visible = True
        End If
    End Sub


    Private Sub ToolStripMenuItem69_Click_1(sender As Object, e As EventArgs) Handles ToolStripMenuItem69.Click
        Audio("Click")

        ' This handler skips ControlloPermesso. DatiFatt opens if any one of the three flags is
        ' "0", and zDatiFatt opens only when none of them is.
        If controlli() = 0 Then

            If TextBoxiAnagrafica.Text = "0" Or TextBoxiContabilità.Text = "0" Or TextBoxiMerce.Text = "0" Then
                DatiFatt.MdiParent = Me
                DatiFatt.Show()
            Else
                zDatiFatt.MdiParent = Me
                zDatiFatt.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub TextBoxMenuOculista_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxMenuOculista.TextChanged
        VisualizzazioneMenu(TextBoxMenuOculista.Text)
    End Sub
    ''' <summary>
    ''' OpzioneMenu is untyped, so the Select Case compares it as an Object. An empty value returns
    ''' at once, and any text other than the three cases leaves the menu visibility as it was.
    ''' </summary>
    Private Sub VisualizzazioneMenu(ByVal OpzioneMenu)
        If OpzioneMenu = "" Then Exit Sub
        Select Case OpzioneMenu

            ' "Ottica" and "Oculista" are exact opposites over these five items. "Entrambe" makes
            ' all five visible.
            Case "Ottica"
                OculistaToolStripMenuItem.Visible = False
                ClientiToolStripMenuItem.Visible = True
                MerceToolStripMenuItem.Visible = True
                OrdinazioniToolStripMenuItem.Visible = True
                FatturazioneToolStripMenuItem1.Visible = True

            Case "Oculista"
                OculistaToolStripMenuItem.Visible = True
                ClientiToolStripMenuItem.Visible = False
                MerceToolStripMenuItem.Visible = False
                OrdinazioniToolStripMenuItem.Visible = False
                FatturazioneToolStripMenuItem1.Visible = False

            Case "Entrambe"
                OculistaToolStripMenuItem.Visible = True
                ClientiToolStripMenuItem.Visible = True
                MerceToolStripMenuItem.Visible = True
                OrdinazioniToolStripMenuItem.Visible = True
                FatturazioneToolStripMenuItem1.Visible = True
        End Select
    End Sub

    Private Sub AnagraficaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AnagraficaToolStripMenuItem.Click
        Audio("Click")
        ControlloPermesso()
        If controlli() = 0 Then
            ' Here the flag is tested before the integrity check, so ControlloIntegrità runs only
            ' when the Anagrafica flag is "0".
            If TextBoxiAnagrafica.Text = "0" Then
                If ControlloIntegrità("Anagrafica", TextBoxiAnagrafica.Text) = False Then Exit Sub
                AnagraficaOculista.MdiParent = Me
                AnagraficaOculista.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0


    End Sub

    Private Sub FatturazioneToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FatturazioneToolStripMenuItem.Click


    End Sub

    Private Sub PiattaformaInvioricezioneAPLSystemToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PiattaformaInvioricezioneAPLSystemToolStripMenuItem.Click

        Audio("Click")
        ControlloPermesso()
        If controlli() = 0 Then

            ' This is the same sequence as ToolStripMenuItem71_Click, so both menu entries open
            ' the same PiattaformaAPLSystem window.
            If TextBoxiAnagrafica.Text = "0" Then
                If ControlloIntegrità("Anagrafica", TextBoxiAnagrafica.Text) = False Then Exit Sub

                PiattaformaAPLSystem.Close()
                PiattaformaAPLSystem.MdiParent = Me
                PiattaformaAPLSystem.Show()
            End If


        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0

    End Sub
    ''' <summary>
    ''' Sets TextBoxAPLSystem from the remote activation row for this PC serial and product. The
    ''' reference date is today, moved forward to the latest Operazioni date in the local Access
    ''' file if that date is later. Some combinations leave the text box unchanged, and any
    ''' exception sets it to "NO".
    ''' </summary>
    Sub ControlloAPL()
        Dim MySqlConn As MySql.Data.MySqlClient.MySqlConnection
        Dim MySqlConnString As String

        Dim appdate As Date = DateTime.Today
        'Controllo APL
        MySqlConnString = "Data Source=" & DBHost_ATT & ";Database=" & DBNome_ATT & ";User=" & DBUser_ATT & ";Password=" & DBPass_ATT & ";Connect Timeout=5;"
        ' The 5-second connect timeout bounds how long an unreachable host can block. That failure
        ' then lands in the Catch and yields "NO".
        MySqlConn = New MySql.Data.MySqlClient.MySqlConnection(MySqlConnString)
        Try
            If MySqlConn.State = ConnectionState.Closed Then
                MySqlConn.Open()
            End If
            ' The row count decides between "NO" for no registration and reading the activation
            ' fields.
            Dim cmd As Object = "SELECT count(*) FROM AttivazioneAPL WHERE NumeroPC=@NumeroPC AND Programma=@Programma"
            Dim krs As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(cmd, MySqlConn)
            krs.Parameters.AddWithValue("@NumeroPC", SERIALC.Text)
            krs.Parameters.AddWithValue("@Programma", NomeProdotto)
            Dim Kconta As MySql.Data.MySqlClient.MySqlDataReader = krs.ExecuteReader
            Kconta.Read()
            Dim KKconta As Integer = Kconta.Item(0)
            ' The reader must be closed before krs22 runs, because a MySQL connection allows only
            ' one open data reader at a time.
            Kconta.Close()
            Dim Datavalidità As Date
            Dim Attivazione As String

            If KKconta > 0 Then 'se esiste il numero di pc

                ' If several rows match, only the first one returned is read.
                cmd = "SELECT DataValidita,Attivazione FROM AttivazioneAPL WHERE NumeroPC=@NumeroPC AND Programma=@Programma"
                Dim krs22 As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(cmd, MySqlConn)
                krs22.Parameters.AddWithValue("@NumeroPC", SERIALC.Text)
                krs22.Parameters.AddWithValue("@Programma", NomeProdotto)
                Dim Kconta22 As MySql.Data.MySqlClient.MySqlDataReader = krs22.ExecuteReader
                Kconta22.Read()

                Datavalidità = Kconta22.Item(0)
                Attivazione = Kconta22.Item(1)
                Kconta22.Close()
                Dim appuntaDate As Date

                Dim objconnectionControllo As System.Data.OleDb.OleDbConnection
                'Controllo della data sui movimenti e se c'è una data più grande....
                objconnectionControllo = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
                If objconnectionControllo.State = ConnectionState.Closed Then
                    objconnectionControllo.Open()
                End If
                ' On an empty Operazioni table, MAX returns DBNull. Assigning that to a Date
                ' throws, and the Catch sets "NO".
                cmd = "SELECT MAX(Data) FROM Operazioni"
                Dim objcommand As System.Data.OleDb.OleDbCommand
                objcommand = New System.Data.OleDb.OleDbCommand(cmd, objconnectionControllo)
                Dim datareaderControllo As System.Data.OleDb.OleDbDataReader = objcommand.ExecuteReader
                datareaderControllo.Read()
                appuntaDate = datareaderControllo.Item(0)
                datareaderControllo.Close()
                If objconnectionControllo.State = ConnectionState.Open Then
                    objconnectionControllo.Close()
                End If

                ' A movement dated after today moves the reference date forward. This makes the
                ' check compare validity against the later of the clock and the stored data.
                If appuntaDate > appdate Then
                    appdate = appuntaDate
                End If

                ' Example: today is day 10 and the latest movement is day 15, so the reference is
                ' day 15. A validity of day 12 with "NO" gives "NO". A validity of day 20 with
                ' "APL" gives "APL". A validity of day 12 with "APL", an equal date, or any other
                ' Attivazione value leaves the text box unchanged.
                If Datavalidità < appdate And Attivazione = "NO" Then
                    TextBoxAPLSystem.Text = "NO"
                ElseIf Datavalidità > appdate Then
                    Select Case Attivazione
                        Case "NO"
                            TextBoxAPLSystem.Text = "NO"
                        Case "APL"
                            TextBoxAPLSystem.Text = "APL"
                    End Select


                End If
            Else
                TextBoxAPLSystem.Text = "NO"
            End If


            If MySqlConn.State = ConnectionState.Open Then
                MySqlConn.Close()
            End If
        Catch Myerror As Exception
            ' Connection, query or conversion failures all resolve to "NO". The MySQL connection
            ' is not closed on this path.
            TextBoxAPLSystem.Text = "NO"

        End Try
    End Sub
    ''' <summary>
    ''' This handler plays no sound and skips ControlloPermesso. FatturePAFast opens only when the
    ''' Contabilità flag is "0".
    ''' </summary>
    Private Sub ToolStripMenuItem70_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem70.Click

        If controlli() = 0 Then

            If TextBoxiContabilità.Text = "0" Then
                FatturePAFast.MdiParent = Me
                FatturePAFast.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0

    End Sub

    Private Sub ToolStripMenuItem71_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem71.Click

        Audio("Click")
        ControlloPermesso()
        If controlli() = 0 Then

            If TextBoxiAnagrafica.Text = "0" Then
                If ControlloIntegrità("Anagrafica", TextBoxiAnagrafica.Text) = False Then Exit Sub

                PiattaformaAPLSystem.Close()
                PiattaformaAPLSystem.MdiParent = Me
                PiattaformaAPLSystem.Show()
            End If


        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0

    End Sub

    ''' <summary>
    ''' The daily form is closed and shown again, like the option forms. The weekly and monthly
    ''' handlers show theirs without closing first.
    ''' </summary>
    Private Sub GiornalieroToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GiornalieroToolStripMenuItem.Click
        Audio("Click")
        ControlloPermesso()
        If controlli() = 0 Then
            If ControlloIntegrità("Scadenzario", TextBoxiScadenzario.Text) = False Then Exit Sub
            If TextBoxiScadenzario.Text = "0" Then
                ScadenzarioG.Close()
                ScadenzarioG.MdiParent = Me
                ScadenzarioG.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' The top-level Merce item only plays the click sound. Its work is done by its submenu
    ''' handlers.
    ''' </summary>
    Private Sub MerceToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MerceToolStripMenuItem.Click
        Audio("Click")
    End Sub

    Private Sub ToolStripMenuItem22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem22.Click
        Audio("Click")
        ' Sales handlers from here on skip ControlloPermesso. Vendita has no z alternative, so a
        ' Merce flag other than "0" opens nothing.
        If controlli() = 0 Then
            If TextBoxiMerce.Text = "0" Then
                Vendita.MdiParent = Me
                Vendita.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub ToolStripMenuItem23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem23.Click
        Audio("Click")
        If controlli() = 0 Then
            ' This is the same flag split as the weekly schedule: "0" opens SituazioneVendite,
            ' anything else opens zSituazioneVendite.
            If TextBoxiMerce.Text = "0" Then
                SituazioneVendite.MdiParent = Me
                SituazioneVendite.Show()
            Else
                zSituazioneVendite.MdiParent = Me
                zSituazioneVendite.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub StatisticheVenditeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatisticheVenditeToolStripMenuItem.Click
        Audio("Click")
        If controlli() = 0 Then
            If TextBoxiMerce.Text = "0" Then
                Marketing.MdiParent = Me
                Marketing.Show()
            Else
                zMarketing.MdiParent = Me
                zMarketing.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub NumerazioniDateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumerazioniDateToolStripMenuItem.Click
        Audio("Click")
        If controlli() = 0 Then
            ' The Contabilità flag chooses between the plain and z forms for numbering dates, and
            ' the same flag also drives the three forms below.
            If TextBoxiContabilità.Text = "0" Then
                NumerazioniDateContabilità.MdiParent = Me
                NumerazioniDateContabilità.Show()
            Else
                zNumerazioniDateContabilità.MdiParent = Me
                zNumerazioniDateContabilità.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub ToolStripMenuItem25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem25.Click
        Audio("Click")
        ' No flag is consulted here. DatiMail opens whenever controlli() returns 0.
        If controlli() = 0 Then
            ' The mail settings serve the plain and the z mail forms alike.
            DatiMail.MdiParent = Me
            DatiMail.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub ToolStripMenuItem31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem31.Click
        Audio("Click")
        If controlli() = 0 Then
            ' This is the same Contabilità split, selecting GestMisura or zGestMisura.
            If TextBoxiContabilità.Text = "0" Then
                GestMisura.MdiParent = Me
                GestMisura.Show()
            Else
                zGestMisura.MdiParent = Me
                zGestMisura.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub ToolStripMenuItem32_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem32.Click
        Audio("Click")
        If controlli() = 0 Then
            ' This is the same Contabilità split, selecting GestPagamento or zGestPagamento.
            If TextBoxiContabilità.Text = "0" Then
                GestPagamento.MdiParent = Me
                GestPagamento.Show()
            Else
                zGestPagamento.MdiParent = Me
                zGestPagamento.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub ToolStripMenuItem34_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem34.Click
        Audio("Click")
        If controlli() = 0 Then
            ' This is the same Contabilità split, selecting GestArtIva or zGestArtIva, followed by
            ' the usual ReFunControlli reset.
            If TextBoxiContabilità.Text = "0" Then
                GestArtIva.MdiParent = Me
                GestArtIva.Show()
            Else
                zGestArtIva.MdiParent = Me
                zGestArtIva.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

End Class
