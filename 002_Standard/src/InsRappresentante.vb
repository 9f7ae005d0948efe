Imports System.Data.Common

''' <summary>
''' New representative, from the supplier card (INSERISCI UN NUOVO RAPPRESENTANTE, for that
''' supplier) or from Anagrafica Rappresentanti: the screen of InsFornitore on the Rappresentanti
''' table, with the supplier the representative works for (FornitoreID).
''' </summary>
Public Class InsRappresentante

    ''' <summary>
    ''' The suppliers' IDs, in the order of ComboBox1's items.
    ''' </summary>
    Private FORNITORE As New List(Of Integer)

    ''' <summary>
    ''' The supplier card the form may be opened from.
    ''' </summary>
    Protected Overridable Function SchedaDelFornitore() As Form
        Return SchedaFornitore
    End Function

    Protected Overridable Function Registro() As Form
        Return AnagraficaRappresentanti
    End Function

    Protected Overrides Function Elenco() As Form
        Return If(SchedaDelFornitore().Visible, SchedaDelFornitore(), Registro())
    End Function

    ''' <summary>
    ''' The card reads its representatives again when its hidden CheckBox1 changes.
    ''' </summary>
    Protected Overrides Sub Aggiorna(ByVal elenco As Form)
        If elenco Is Registro() Then
            MyBase.Aggiorna(elenco)
        Else
            Dim ricarica As CheckBox = CampoDi(elenco, "CheckBox1")
            ricarica.Checked = Not ricarica.Checked
        End If
    End Sub

    Protected Overrides ReadOnly Property Tabella() As String
        Get
            Return "Rappresentanti"
        End Get
    End Property

    Protected Overrides ReadOnly Property Voce() As String
        Get
            Return "rappresentante"
        End Get
    End Property

    Protected Overrides Function Campi() As Dictionary(Of String, Control)
        Return New Dictionary(Of String, Control) From {
            {"FornitoreID", ComboBox1}, {"Cognome", TextBox2}, {"Nome", TextBox3}, {"RagioneSociale", TextBox1},
            {"Tel1", TextBox13}, {"Tel2", TextBox27}, {"Fax1", TextBox14}, {"Mail1", TextBox16}, {"Mail2", TextBox17},
            {"ResCitta", TextBox8}, {"ResVia", TextBox9}, {"ResN", TextBox10}, {"ResCap", TextBox11}, {"ResProvincia", TextBox5}, {"ResStato", TextBox12},
            {"CodiceFiscale", TextBox4}, {"Piva", TextBox7}, {"DataNascita", DateTimePicker1}, {"Cell1", TextBox15}, {"Cell2", TextBox29}}
    End Function

    Protected Overrides Function ValoreDi(ByVal controllo As Control) As Object
        If controllo Is ComboBox1 Then Return If(ComboBox1.SelectedIndex = -1, 0, FORNITORE(ComboBox1.SelectedIndex))
        Return MyBase.ValoreDi(controllo)
    End Function

    Protected Overrides Sub Mostra(ByVal controllo As Control, ByVal valore As Object)
        If controllo Is ComboBox1 Then
            ComboBox1.SelectedIndex = FORNITORE.IndexOf(If(IsDBNull(valore), 0, CInt(valore)))
        Else
            MyBase.Mostra(controllo, valore)
        End If
    End Sub

    ''' <summary>
    ''' The suppliers listed; from the card, its supplier chosen.
    ''' </summary>
    Private Sub InsRappresentante_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For Each riga As DataRow In LeggiRighe(Connessione(), "SELECT ID,RagioneSociale,Cognome,Nome FROM Fornitori ORDER BY RagioneSociale").Rows
            FORNITORE.Add(riga(0))
            ComboBox1.Items.Add(riga(1).ToString & " (" & riga(2).ToString & " " & riga(3).ToString & ")")
        Next
        If SchedaDelFornitore().Visible Then ComboBox1.SelectedIndex = FORNITORE.IndexOf(CInt(CampoDi(SchedaDelFornitore(), "TextBox35").Text))
    End Sub

End Class
