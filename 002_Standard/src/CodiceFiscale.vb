''' <summary>
''' Calcolo del Codice Fiscale delle persone fisiche: tre lettere dal cognome, tre dal nome, anno,
''' lettera del mese, giorno di nascita (più 40 per le donne), codice catastale del comune e
''' carattere di controllo.
''' </summary>
Public Class CodiceFiscale
    Dim Cognome As String
    Dim Nome As String
    Dim DataNascita As Date
    Dim CodCatastale As String
    Dim Sesso As String

    Const Mesi As String = "ABCDEHLMPRST"
    Const Vocali As String = "AEIOU"
    ' Valori dei caratteri in posizione dispari (1a, 3a, ...) per A..Z e per 0..9.
    Shared ValoriDispari() As Integer = {1, 0, 5, 7, 9, 13, 15, 17, 19, 21, 2, 4, 18, 20, 11, 3, 6, 8, 12, 14, 16, 10, 22, 25, 24, 23}

    Public Sub New(ByVal cognome As String, ByVal nome As String, ByVal data As Date, ByVal codCatastale As String, ByVal sesso As String)
        Me.Cognome = cognome
        Me.Nome = nome
        Me.DataNascita = data
        Me.CodCatastale = codCatastale
        Me.Sesso = sesso
    End Sub

    Public Function calcolaCF(ByVal cognome As String, ByVal nome As String, ByVal data As Date, ByVal sesso As String, ByVal codCatastale As String) As String
        Dim CF As String
        Dim Giorno As Integer = data.Day
        If sesso = "F" Then Giorno = Giorno + 40

        CF = ParteCognome(cognome) & ParteNome(nome)
        CF = CF & (data.Year Mod 100).ToString("00")
        CF = CF & Mesi.Substring(data.Month - 1, 1)
        CF = CF & Giorno.ToString("00")
        CF = CF & codCatastale.Trim.ToUpper
        CF = CF & CarattereControllo(CF)
        Return CF
    End Function

    ''' <summary>
    ''' Solo lettere maiuscole senza accenti: spazi, apostrofi e altri segni vengono tolti.
    ''' </summary>
    Private Function SoloLettere(ByVal testo As String) As String
        Dim risultato As String = ""
        Dim c As Char
        For Each c In testo.ToUpper.Normalize(System.Text.NormalizationForm.FormD)
            If c >= "A"c And c <= "Z"c Then risultato = risultato & c
        Next
        Return risultato
    End Function

    Private Function Consonanti(ByVal testo As String) As String
        Dim risultato As String = ""
        For Each c As Char In SoloLettere(testo)
            If Vocali.IndexOf(c) = -1 Then risultato = risultato & c
        Next
        Return risultato
    End Function

    Private Function VocaliDi(ByVal testo As String) As String
        Dim risultato As String = ""
        For Each c As Char In SoloLettere(testo)
            If Vocali.IndexOf(c) <> -1 Then risultato = risultato & c
        Next
        Return risultato
    End Function

    Private Function ParteCognome(ByVal testo As String) As String
        Return (Consonanti(testo) & VocaliDi(testo) & "XXX").Substring(0, 3)
    End Function

    ''' <summary>
    ''' Con quattro o più consonanti si prendono la prima, la terza e la quarta.
    ''' </summary>
    Private Function ParteNome(ByVal testo As String) As String
        Dim cons As String = Consonanti(testo)
        If cons.Length >= 4 Then
            Return cons.Substring(0, 1) & cons.Substring(2, 2)
        End If
        Return (cons & VocaliDi(testo) & "XXX").Substring(0, 3)
    End Function

    Private Function CarattereControllo(ByVal codice As String) As String
        Dim somma As Integer = 0
        Dim valore As Integer
        For i As Integer = 0 To codice.Length - 1
            Dim c As Char = codice.Chars(i)
            If Char.IsDigit(c) Then
                valore = Asc(c) - Asc("0"c)
            Else
                valore = Asc(c) - Asc("A"c)
            End If
            ' i = 0 è la prima posizione, cioè una posizione dispari.
            If i Mod 2 = 0 Then
                somma = somma + ValoriDispari(valore)
            Else
                somma = somma + valore
            End If
        Next
        Return Chr(Asc("A"c) + (somma Mod 26))
    End Function
End Class
