Imports System.Data.OleDb
Imports System.Windows.Forms

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

#Region "MENU"
#Region "Anagrafica"
    '----------------------
#Region "Dipendenti"
    '----------------------
    Private Sub AnagraficaDipendentiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnagraficaDipendentiToolStripMenuItem.Click

        ' The sound plays before the database check, so it is heard even when no form opens.
        Audio("Click") 'Audio 

        If controlli() = 0 Then 'Se la condizione è rispettata...
            ' Only the exact text "0" opens AnagraficaDipendenti. Any other value opens
            ' zAnagraficaDipendenti.
            If TextBoxiAnagrafica.Text = "0" Then 'se si tratta di account a numero singolo 
                ' Setting MdiParent before Show() makes the window open inside the main window
                ' rather than as a separate top-level window.
                AnagraficaDipendenti.MdiParent = Me 'Apre il Form come Secondario
                AnagraficaDipendenti.Show()
            Else 'altrimenti...
                zAnagraficaDipendenti.MdiParent = Me 'Apre il Form come Secondario
                zAnagraficaDipendenti.Show()
            End If
        Else
            ' When the check fails only this warning is shown. No form is opened.
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation) 'AVVISO
        End If
        ' This runs on both branches, so the next menu click starts with ReFunControlli at 0
        ' whether the check passed or failed.
        ReFunControlli = 0
    End Sub
    Private Sub ToolStripMenuItem49_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem49.Click

        Audio("Click") 'Audio 

        If controlli() = 0 Then 'Se la condizione è rispettata...
            ' TextBoxiAccount decides the form for all user-account menus: insert, edit,
            ' deactivate, reactivate, select, list and operations archive.
            If TextBoxiAccount.Text = "0" Then 'se si tratta di account a numero singolo 
                InsUtente.MdiParent = Me 'Apre il Form come Secondario
                InsUtente.Show()
            Else 'altrimenti...
                zInsUtente.MdiParent = Me 'Apre il Form come Secondario
                zInsUtente.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation) 'AVVISO
        End If
        ReFunControlli = 0
    End Sub
    Private Sub ToolStripMenuItem50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem50.Click

        Audio("Click") 'Audio 

        If controlli() = 0 Then 'Se la condizione è rispettata...
            If TextBoxiAccount.Text = "0" Then 'se si tratta di account a numero singolo 
                ModificaUtente.MdiParent = Me 'Apre il Form come Secondario
                ModificaUtente.Show()
            Else 'altrimenti...
                zModificaUtente.MdiParent = Me 'Apre il Form come Secondario
                zModificaUtente.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation) 'AVVISO
        End If
        ReFunControlli = 0
    End Sub
    Private Sub ToolStripMenuItem52_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem52.Click

        Audio("Click") 'Audio 

        If controlli() = 0 Then 'Se la condizione è rispettata...
            If TextBoxiAccount.Text = "0" Then 'se si tratta di account a numero singolo 
                RiattivaUtente.MdiParent = Me 'Apre il Form come Secondario
                RiattivaUtente.Show()
            Else 'altrimenti...
                zRiattivaUtente.MdiParent = Me 'Apre il Form come Secondario
                zRiattivaUtente.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation) 'AVVISO
        End If
        ReFunControlli = 0
    End Sub
    Private Sub ToolStripMenuItem51_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem51.Click

        Audio("Click") 'Audio 

        If controlli() = 0 Then 'Se la condizione è rispettata...
            If TextBoxiAccount.Text = "0" Then 'se si tratta di account a numero singolo 
                DisattivaUtente.MdiParent = Me 'Apre il Form come Secondario
                DisattivaUtente.Show()
            Else ' altrimenti...
                zDisattivaUtente.MdiParent = Me 'Apre il Form come Secondario
                zDisattivaUtente.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation) 'AVVISO
        End If
        ReFunControlli = 0
    End Sub
    '----------------------
#End Region
    Private Sub ToolStripMenuItem47_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem47.Click

        Audio("Click") 'Audio 

        If controlli() = 0 Then 'Se la condizione è rispettata...
            ' Leaving here returns before ReFunControlli is reset to 0 at the end of the handler.
            ' No form opens.
            If ControlloIntegrità("MutliAccount", TextBoxiAccount.Text) = False Then 'se non si tratta di account a numero singolo ma non è attivata la funzione la esce...
                Exit Sub
            ElseIf TextBoxiAccount.Text = "0" Then 'se si tratta di account a numero singolo carica la form
                SelUtente.MdiParent = Me 'Apre il Form come Secondario
                SelUtente.Show()
            Else 'altrimenti ...
                zSelUtente.MdiParent = Me 'Apre il Form come Secondario
                zSelUtente.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation) 'AVVISO
        End If
        ReFunControlli = 0
    End Sub
    Private Sub ElencoUtentiToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ElencoUtentiToolStripMenuItem.Click

        Audio("Click") 'Audio 

        If controlli() = 0 Then 'Se la condizione è rispettata...
            If TextBoxiAccount.Text = "0" Then 'se si tratta di account a numero singolo 
                ElencoUtenti.MdiParent = Me 'Apre il Form come Secondario
                ElencoUtenti.Show()
            Else 'altrimenti...
                zElencoUtenti.MdiParent = Me 'Apre il Form come Secondario
                zElencoUtenti.Show()
            End If

        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation) 'AVVISO
        End If
        ReFunControlli = 0
    End Sub
    Private Sub ToolStripMenuItem53_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem53.Click

        Audio("Click") 'Audio 

        If controlli() = 0 Then 'Se la condizione è rispettata...
            ' Leaving here returns before ReFunControlli is reset to 0 at the end of the handler.
            ' No form opens.
            If ControlloIntegrità("MutliAccount", TextBoxiAccount.Text) = False Then 'se non si tratta di account a numero singolo ma non è attivata la funzione la esce...
                Exit Sub
            ElseIf TextBoxiAccount.Text = "0" Then 'se si tratta di account a numero singolo carica la form
                ArchivioOperazioni.MdiParent = Me 'Apre il Form come Secondario
                ArchivioOperazioni.Show()
            Else 'altrimenti ...
                zArchivioOperazioni.MdiParent = Me 'Apre il Form come Secondario
                zArchivioOperazioni.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation) 'AVVISO
        End If
        ReFunControlli = 0
    End Sub
'--------------
#End Region
#Region "Backup"
    Private Sub EsportaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EsportaToolStripMenuItem.Click
        Audio("Click") 'Audio 

        ' Backup opens the same form whatever the TextBoxi* flags say. Only the database check
        ' gates it.
        If controlli() = 0 Then 'Se la condizione è rispettata... 
            Backup.MdiParent = Me 'Apre il Form come Secondario
            Backup.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation) 'AVVISO
        End If
        ReFunControlli = 0
    End Sub
    Private Sub ImportaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportaToolStripMenuItem.Click
        Audio("Click") 'Audio 

        ' When IMPORT1 is not 0, ImportDB opens without calling controlli() and without resetting
        ' ReFunControlli.
        If IMPORT1 = 0 Then
            If controlli() = 0 Then 'Se la condizione è rispettata... 
                ImportDB.MdiParent = Me 'Apre il Form come Secondario
                ImportDB.Show()
            Else
                MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation) 'AVVISO
            End If
            ReFunControlli = 0
        Else
            ImportDB.MdiParent = Me 'Apre il Form come Secondario
            ImportDB.Show()
        End If

    End Sub
#End Region
#Region "About"
    Private Sub ToolStripMenuItem56_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem56.Click
        Audio("Click") 'Audio 

        ' About opens the same form whatever the flags say. Only the database check gates it.
        If controlli() = 0 Then 'Se la condizione è rispettata... 
            About.MdiParent = Me 'Apre il Form come Secondario
            About.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation) 'AVVISO
        End If
        ReFunControlli = 0
    End Sub
#End Region
#Region "Magazzino"
#Region "Inventariazione Magazzino"
    Private Sub InserisciMagazzinoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InserisciMagazzinoToolStripMenuItem.Click

        Audio("Click") 'Audio 

        If controlli() = 0 Then 'Se la condizione è rispettata...
            ' TextBoxiMerce decides the form for the warehouse and goods menus. TextBoxiAnagrafica
            ' decides it for the staff, supplier, representative and phone-book menus.
            If TextBoxiMerce.Text = "0" Then 'se si tratta di account a numero singolo 
                InsMagazzino.MdiParent = Me 'Apre il Form come Secondario
                InsMagazzino.Show()
            Else 'altrimenti...
                zInsMagazzino.MdiParent = Me 'Apre il Form come Secondario
                zInsMagazzino.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation) 'AVVISO
        End If
        ReFunControlli = 0
    End Sub
    Private Sub ModificaMagazzinoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModificaMagazzinoToolStripMenuItem.Click

        Audio("Click") 'Audio 

        If controlli() = 0 Then 'Se la condizione è rispettata...
            If TextBoxiMerce.Text = "0" Then 'se si tratta di account a numero singolo 
                ModMagazzino.MdiParent = Me 'Apre il Form come Secondario
                ModMagazzino.Show()
            Else 'altrimenti...
                zModMagazzino.MdiParent = Me 'Apre il Form come Secondario
                zModMagazzino.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation) 'AVVISO
        End If
        ReFunControlli = 0
    End Sub
    Private Sub CancellaMagazzinoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancellaMagazzinoToolStripMenuItem.Click

        Audio("Click") 'Audio 

        If controlli() = 0 Then 'Se la condizione è rispettata...
            If TextBoxiMerce.Text = "0" Then 'se si tratta di account a numero singolo 
                DelMagazzino.MdiParent = Me 'Apre il Form come Secondario
                DelMagazzino.Show()
            Else 'altrimenti...
                zDelMagazzino.MdiParent = Me 'Apre il Form come Secondario
                zDelMagazzino.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation) 'AVVISO
        End If
        ReFunControlli = 0
    End Sub
    Private Sub InventarioMagazzinoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InventarioMagazzinoToolStripMenuItem.Click

        Audio("Click") 'Audio  
        ' ControlloPermesso runs before the database check, and it runs even when that check then
        ' fails.
        ControlloPermesso() 'Funzione di controllo di permessi e di integrità funzionale

        If controlli() = 0 Then 'Se la condizione è rispettata...

            ' Leaving here returns before ReFunControlli is reset to 0 at the end of the handler.
            ' No form opens.
            If ControlloIntegrità("Merce", TextBoxiMerce.Text) = False Then 'se non si tratta di account a numero singolo ma non è attivata la funzione la esce...
                Exit Sub
            ElseIf TextBoxiMerce.Text = "0" Then 'se si tratta di account a numero singolo carica la form
                InventarioMagazzini.MdiParent = Me 'Apre il Form come Secondario
                InventarioMagazzini.Show()
            Else 'altrimenti ...
                zInventarioMagazzini.MdiParent = Me 'Apre il Form come Secondario
                zInventarioMagazzini.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation) 'AVVISO
        End If

        ReFunControlli = 0
    End Sub
    Private Sub DatiFatturazioneToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatiFatturazioneToolStripMenuItem.Click
        Audio("Click") 'Audio 

        If controlli() = 0 Then
            ' DatiFatt opens if any one of the three flags is "0". zDatiFatt opens only when all
            ' three differ from "0".
            If TextBoxiAnagrafica.Text = "0" Or TextBoxiContabilità.Text = "0" Or TextBoxiMerce.Text = "0" Then
                DatiFatt.MdiParent = Me 'Apre il Form come Secondario
                DatiFatt.Show()
            Else
                zDatiFatt.MdiParent = Me 'Apre il Form come Secondario
                zDatiFatt.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation) 'AVVISO
        End If

        ReFunControlli = 0
    End Sub
    Private Sub CaricoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CaricoToolStripMenuItem.Click

    End Sub
#Region "Anagrafica Fornitori"
    Private Sub AnagraficaFornitoriToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnagraficaFornitoriToolStripMenuItem.Click
        Audio("Click") 'Audio 

        If controlli() = 0 Then 'Se la condizione è rispettata...
            If TextBoxiAnagrafica.Text = "0" Then 'se si tratta di account a numero singolo 
                AnagraficaFornitori.MdiParent = Me 'Apre il Form come Secondario
                AnagraficaFornitori.Show()
            Else 'altrimenti...
                zAnagraficaFornitori.MdiParent = Me 'Apre il Form come Secondario
                zAnagraficaFornitori.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation) 'AVVISO
        End If

        ReFunControlli = 0
    End Sub
#End Region
    Private Sub ScadenzarioToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScadenzarioToolStripMenuItem.Click
        Audio("Click") 'Audio  
        ControlloPermesso() 'Funzione di controllo di permessi e di integrità funzionale

        If controlli() = 0 Then 'Se la condizione è rispettata...
            ' This is compared with the number 0, not the string "0". VB converts the text first,
            ' so "00" or " 0" also opens Scadenzario here, while the other menus accept only
            ' exactly "0".
            If TextBoxiScadenzario.Text = 0 Then  'se si tratta di account a numero singolo
                Scadenzario.MdiParent = Me 'Apre il Form come Secondario
                Scadenzario.Show()
            Else 'altrimenti ...
                zScadenzario.MdiParent = Me 'Apre il Form come Secondario
                zScadenzario.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation) 'AVVISO
        End If
        ReFunControlli = 0
    End Sub
    Private Sub CalendarioToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalendarioToolStripMenuItem.Click
        Audio("Click") 'Audio 

        ' Calendario opens the same form whatever the flags say. Only the database check gates it.
        If controlli() = 0 Then 'Se la condizione è rispettata... 
            Calendario.MdiParent = Me 'Apre il Form come Secondario
            Calendario.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation) 'AVVISO
        End If
        ReFunControlli = 0
    End Sub
    Private Sub ScaricoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScaricoToolStripMenuItem.Click

        Audio("Click") 'Audio 

        If controlli() = 0 Then 'Se la condizione è rispettata...
            If TextBoxiMerce.Text = "0" Then 'se si tratta di account a numero singolo 
                ScaricoMerce.MdiParent = Me 'Apre il Form come Secondario
                ScaricoMerce.Show()
            Else 'altrimenti...
                zScaricoMerce.MdiParent = Me 'Apre il Form come Secondario
                zScaricoMerce.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation) 'AVVISO
        End If
        ReFunControlli = 0
    End Sub
    Private Sub AggiornamentoListiniToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AggiornamentoListiniToolStripMenuItem.Click
        Audio("Click") 'Audio  

        ' The permission check runs before ControlloPermesso and controlli(). A user without the
        ' stored password never reaches the database check or the form.
        If ControlloPermessoListini() = True Then
            ControlloPermesso() 'Funzione di controllo di permessi e di integrità funzionale
            If controlli() = 0 Then 'Se la condizione è rispettata...
                AggiornamentoListini.MdiParent = Me 'Apre il Form come Secondario
                AggiornamentoListini.Show()
            Else
                MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation) 'AVVISO
            End If
            ReFunControlli = 0
        Else
            ' The & operator treats a Nothing string as empty. An unset contact number just leaves
            ' that line without a number.
            Dim PasswordListini As String = InputBox("Per tutelare le informazioni riguardanti i prezzi confidenziali, permettendone la visione solamente agli addetti ai lavori è richiesta una password che viene fornita esclusivamente alle ottiche." & ControlChars.CrLf & "Se non si dispone della password richiederla al fornitore del software ai seguenti recapiti:" & ControlChars.CrLf & " - Ufficio Tecnico " & numtelTEC & ControlChars.CrLf & " - Ufficio Commerciale " & numtel & ControlChars.CrLf & " - Cellulare " & numcell & ControlChars.CrLf & " - E-Mail info@fornitore.example" & ControlChars.CrLf & "Inserire la Password per poter accedere ai listini", "Password Listini")

            ' This is an exact match. Under the default Option Compare Binary it is
            ' case-sensitive, and spaces count. Cancel on the InputBox never matches, so it shows
            ' the wrong-password message.
            If PasswordListini = "PASSWORD_LISTINI" Then
                ''Reset listini.
                If objConnection.State = ConnectionState.Closed Then
                    objConnection.Open()
                End If

                Dim strSQL
                Dim objCommand As OleDbCommand 'Definisce
                Dim objDataReader As OleDbDataAdapter
                ' Stores the same literal that ControlloPermessoListini compares against. Both
                ' places must stay identical, or the unlock will not persist. Only row ID=1 is
                ' touched, so if that row is absent nothing is stored.
                strSQL = "UPDATE PermessoListini SET PassList='PASSWORD_LISTINI' WHERE ID=1"
                objCommand = New OleDbCommand(strSQL, objConnection)
                objDataReader = objCommand.ExecuteScalar()

                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If

                MsgBox("La Password inserita è corretta!" & ControlChars.CrLf & ControlChars.CrLf & "La funzione per l'aggionamento dei listini è stata sbloccata su questa postazione.", MsgBoxStyle.Information)
                ' This repeats the steps of the already-permitted branch, so the form opens in the
                ' same click that unlocked it.
                ControlloPermesso() 'Funzione di controllo di permessi e di integrità funzionale
                If controlli() = 0 Then 'Se la condizione è rispettata...
                    AggiornamentoListini.MdiParent = Me 'Apre il Form come Secondario
                    AggiornamentoListini.Show()
                Else
                    MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation) 'AVVISO
                End If
                ReFunControlli = 0
            Else
                MsgBox("La Password inserita NON è corretta!", MsgBoxStyle.Critical)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Reads PassList from row ID=1 of PermessoListini and grants access only if it equals the
    ''' stored literal. It is called on every price-list menu click, so once the value is stored the
    ''' password is never asked again on this database.
    ''' </summary>
    Function ControlloPermessoListini() As Boolean
        ' The connection is opened only if it is closed, but closed again below whenever it is
        ' open. After this call it is always closed, even if a caller had it open.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strSQL
        Dim objCommand As OleDbCommand 'Definisce
        Dim objDataReader As OleDbDataReader
        Dim objProva As Object
        strSQL = "SELECT PassList FROM PermessoListini WHERE ID=1"
        objCommand = New OleDbCommand(strSQL, objConnection)
        objDataReader = objCommand.ExecuteReader()
        ' The result of Read() is not checked. Row ID=1 must exist in PermessoListini, or reading
        ' column 0 below fails.
        objDataReader.Read()
        objProva = objDataReader(0)
        objDataReader.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' A NULL PassList comes back as DBNull, whose ToString is an empty string, so it counts as
        ' permission denied.
        If objProva.ToString = "PASSWORD_LISTINI" Then 'permesso accordato
            ControlloPermessoListini = True
        Else 'permesso negato
            ControlloPermessoListini = False
        End If
    End Function
    Private Sub SpostamentiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpostamentiToolStripMenuItem.Click

        Audio("Click") 'Audio 

        If controlli() = 0 Then 'Se la condizione è rispettata...
            If TextBoxiMerce.Text = "0" Then 'se si tratta di account a numero singolo 
                SpostaMerce.MdiParent = Me 'Apre il Form come Secondario
                SpostaMerce.Show()
            Else 'altrimenti...
                zSpostaMerce.MdiParent = Me 'Apre il Form come Secondario
                zSpostaMerce.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation) 'AVVISO
        End If
        ReFunControlli = 0
    End Sub
    Private Sub RicercaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RicercaToolStripMenuItem.Click

        Audio("Click") 'Audio 

        If controlli() = 0 Then 'Se la condizione è rispettata...
            If TextBoxiMerce.Text = "0" Then 'se si tratta di account a numero singolo 
                RicercaMerce.MdiParent = Me 'Apre il Form come Secondario
                RicercaMerce.Show()
            Else 'altrimenti...
                zRicercaMerce.MdiParent = Me 'Apre il Form come Secondario
                zRicercaMerce.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation) 'AVVISO
        End If
        ReFunControlli = 0
    End Sub
    Private Sub RubricaTelefonicaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RubricaTelefonicaToolStripMenuItem.Click

        Audio("Click") 'Audio 

        If controlli() = 0 Then 'Se la condizione è rispettata...
            If TextBoxiAnagrafica.Text = "0" Then 'se si tratta di account a numero singolo 
                RubricaTelefonica.MdiParent = Me 'Apre il Form come Secondario
                RubricaTelefonica.Show()
            Else 'altrimenti...
                zRubricaTelefonica.MdiParent = Me 'Apre il Form come Secondario
                zRubricaTelefonica.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation) 'AVVISO
        End If
        ReFunControlli = 0
    End Sub
    Private Sub AnagraficaRappresentatiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnagraficaRappresentatiToolStripMenuItem.Click
        Audio("Click") 'Audio 

        If controlli() = 0 Then 'Se la condizione è rispettata...
            If TextBoxiAnagrafica.Text = "0" Then 'se si tratta di account a numero singolo 
                AnagraficaRappresentanti.MdiParent = Me 'Apre il Form come Secondario
                AnagraficaRappresentanti.Show()
            Else 'altrimenti...
                zAnagraficaRappresentanti.MdiParent = Me 'Apre il Form come Secondario
                zAnagraficaRappresentanti.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation) 'AVVISO
        End If

        ReFunControlli = 0
    End Sub
    Private Sub ModificaMerceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModificaMerceToolStripMenuItem.Click

        Audio("Click") 'Audio 

        If controlli() = 0 Then 'Se la condizione è rispettata...
            If TextBoxiMerce.Text = "0" Then 'se si tratta di account a numero singolo 
                ModMerce.MdiParent = Me 'Apre il Form come Secondario
                ModMerce.Show()
            Else 'altrimenti...
                zModMerce.MdiParent = Me 'Apre il Form come Secondario
                zModMerce.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation) 'AVVISO
        End If
        ReFunControlli = 0
    End Sub
#End Region
#End Region
#End Region
End Class
