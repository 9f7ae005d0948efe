' Holds part of the main form's state: version number, flags, contact strings, an OLE DB
' connection to a Jet database beside the executable, and several WebClient instances, plus the
' constructor and Dispose. Field initializers run before New calls InitializeComponent, so they
' cannot use designer-created controls.
Imports IFCSO.Modulo.VariabiliGlobali
Imports Standard.Modulo
Imports System.Security.Cryptography
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports System.Data.OleDb
Imports System.Drawing.Printing

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    'Richiesto da Progettazione Windows Form

    Dim NumeroV As Integer = 1000149
    ''' <summary>
    ''' VB runs field initializers in declaration order, so NumeroVersione reads NumeroV only
    ''' because NumeroV is declared above it; placed below, it would get 0.
    ''' </summary>
    Public NumeroVersione As Integer = NumeroV

    Dim AggTXT As String = ""
    Dim numcell As String = "000/0000001"
    Dim numcell2 As String = "000/0000002"
    Dim numtel As String = "0000/000003"
    Dim numtelTEC As String = "0000/000003"

    Dim controlloMySqlN As Integer = 0
    Dim NoCod As Integer = 0
    Dim NumeroVagg As Integer = 0
    Dim NumeroAssistenza As Integer = 0

    Dim m_ChildFormNumber As Integer = 0
    ''' <summary>
    ''' The path comes from Application.StartupPath when the form is created, so Database.mdb must
    ''' be in the executable's folder; constructing the connection does not open it.
    ''' </summary>
    Private objConnection As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\" & "Database.mdb;Persist Security Info=False")

    Dim PRIMO As Integer = 1
    Dim Primoaccesso = 0
    Dim ReFunControlli = 0
    Dim IMPORT1 = 0

    Dim Merce As Integer = 0
    Dim BloccoFatture As Integer = 0
    Dim GiorniDemo As Integer = 90
    Dim NomeProdotto As String = "TORVALIO Ottica"
    Dim NDEMO As String = "Demo"
    Dim ProgrammaDEMO As String = "NO"
    Dim SbloccoPermessi As String = "SI"
    Dim ChiusuraForzata As Integer = 0
    Public OneSave As Integer = 0

    Dim InternetCheck As Integer = 0
    Dim UscitaRapida As Integer = 0
    Public PercorsoDati As String = Application.StartupPath
    Dim PrimoFocus As Integer = 0
    Dim AudioCH As String = "SI"
    Dim LinkPubblicità As String = "www.torvalio.it"

    ''' <summary>
    ''' WithEvents lets Handles clauses in this class bind to each client's events.
    ''' </summary>
    Public WithEvents TCP00 As New System.Net.WebClient
    Public WithEvents TCP01 As New System.Net.WebClient
    Public WithEvents TCP02 As New System.Net.WebClient
    Public WithEvents SMS001 As New System.Net.WebClient
    Public WithEvents SMS002 As New System.Net.WebClient
    Public WithEvents SMS003 As New System.Net.WebClient
    Public WithEvents TCP00A As New System.Net.WebClient
    Public WithEvents TCP00R As New System.Net.WebClient
    Dim StoAggiornando As Integer = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The null check lets Dispose work when the designer added no components; the base Dispose
        ' runs in every case.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
