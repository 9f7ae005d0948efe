' Lists exam folders found on a drive root or in a chosen folder, lets the user pick one, previews
' its image and PDFs, and copies its measurements into the SchedaCliente form. Cerca2WinUSB writes
' the detected root into TextBox2 and ticks CheckBox1; RiempiLista and Aggiorna then scan
' TextBox2, while RiempiListaLAN scans a folder picked in a dialog. A grid click stores the row
' index, the full folder path and its "\name" tail in TextBox3, TextBox5 and TextBox4, and the
' image, PDF and import actions build their file paths from those three boxes. RadioButton2
' chooses between two folder-name layouts, and CheckBox2 with DateTimePicker1 filters the listed
' rows by date.
Imports System.Runtime.InteropServices
Imports System.IO
Public Class Import2WIN
    Private Sub Import2WIN_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' Runs once the form is visible. It clears the status label and the selection boxes, then
    ''' fills the list only when automatic detection found a root folder, because RiempiLista scans
    ''' TextBox2.
    ''' </summary>
    Private Sub Import2WIN_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Label1.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        If Cerca2WinUSB() Then
            RiempiLista()
        End If
    End Sub
    Private Declare Function InternetGetConnectedState Lib "wininet.dll" (ByRef Description As Integer, ByVal ReservedValue As Integer) As Boolean
    ''' <summary>
    ''' Walks the logical drives in order and stops at the first whose root holds the folder for the
    ''' selected layout: the newer exams folder when RadioButton2 is checked, otherwise "Patients\".
    ''' On success it ticks CheckBox1 and writes that path, with its trailing backslash, into
    ''' TextBox2 for RiempiLista and Aggiorna. Directory.Exists returns False rather than throwing
    ''' for a drive that is not ready.
    ''' </summary>
    Public Function Cerca2WinUSB() As Boolean
        Dim di As IO.DriveInfo
        For Each drive As String In Directory.GetLogicalDrives()
            di = New IO.DriveInfo(drive)
            If RadioButton2.Checked Then
                If Directory.Exists(di.Name & "2WIN Exams\") Then
                    CheckBox1.Checked = True
                    TextBox2.Text = di.Name & "2WIN Exams\"
                    Return True
                End If
            Else
                If Directory.Exists(di.Name & "Patients\") Then
                    CheckBox1.Checked = True
                    TextBox2.Text = di.Name & "Patients\"
                    Return True
                End If
            End If
        Next drive
        ' Reached when no drive matches; CheckBox1 and TextBox2 keep whatever they held before.
        Return False
    End Function
    <DllImport("kernel32.dll")> _
    Friend Shared Function GetVolumeInformation( _
        ByVal lpRootPathName As String, _
        ByVal lpVolumeNameBuffer As String, _
        ByVal nVolumeNameSize As Integer, _
        ByRef lpVolumeSerialNumber As Integer, _
        ByRef lpMaximumComponentLength As Integer, _
        ByRef lpFileSystemFlags As Integer, _
        ByVal lpFileSystemNameBuffer As String, _
        ByVal nFileSystemNameSize As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Lists the folders directly under Percorso, the path chosen in the dialog, with the same
    ''' filtering and columns as RiempiLista. It does not write TextBox2 or CheckBox1, so a later
    ''' Aggiorna rescans TextBox2 and not this path. Exceptions from unexpected folder names reach
    ''' Button1_Click, which catches them.
    ''' </summary>
    Private Sub RiempiListaLAN(ByVal Percorso As String)
        'Scandisce la SD e riempie DataGridView1 con l'elenco delle visite
        DataGridView1.Rows.Clear()
        Dim ElencoFolder() As String = Directory.GetDirectories(Percorso)
        Dim tempFolderName As String
        Dim Ok As Integer = 0
        Dim NumVisite As Integer = 0

        tempFolderName = ""
        For Each singleFolder In ElencoFolder
            ' The tail keeps its leading backslash, e.g. "\ABC" for "E:\dir\ABC", so token 0 of
            ' each split below starts with that backslash.
            tempFolderName = singleFolder.Substring(singleFolder.LastIndexOf("\"), singleFolder.Length - singleFolder.LastIndexOf("\"))
            ' The words are tested on the whole path, not just the last segment, so when Percorso
            ' itself contains "Exams" or "Patient" every subfolder passes.
            If singleFolder.Contains("Exams") Or singleFolder.Contains("Patient") Then
                If CheckBox2.Checked Then
                    Dim Data As String
                    ' Gives "dd Mon yyyy"; split on spaces, token 0 is the day, 1 the month
                    ' abbreviation and 2 the year.
                    Data = ElaboraData()
                    If singleFolder.Contains("Exams") Then 'Se la versione è la 3.6 o superiore
                        ' Newer layout: after removing "#", space tokens 3, 4 and 5 must contain
                        ' the month, the day and the year of Data, in that order. Contains is a
                        ' substring test, so a token such as "#05" still matches day "05".
                        If tempFolderName.Split(" ").GetValue(3).ToString.Replace("#", "").Contains(Data.Split(" ").GetValue(1)) And tempFolderName.Split(" ").GetValue(4).ToString.Replace("#", "").Contains(Data.Split(" ").GetValue(0)) And tempFolderName.Split(" ").GetValue(5).ToString.Replace("#", "").Contains(Data.Split(" ").GetValue(2)) Then
                            Ok = 1
                        Else
                            Ok = 0
                        End If
                    Else 'Se la versione è fino alla 3.6
                        ' Older layout: underscore tokens 3, 4 and 5 are checked against month,
                        ' day and year in the same order, with no "#" removal.
                        If tempFolderName.Split("_").GetValue(3).ToString.Contains(Data.Split(" ").GetValue(1)) And tempFolderName.Split("_").GetValue(4).ToString.Contains(Data.Split(" ").GetValue(0)) And tempFolderName.Split("_").GetValue(5).ToString.Contains(Data.Split(" ").GetValue(2)) Then
                            Ok = 1
                        Else
                            Ok = 0
                        End If
                    End If

                Else
                    ' Without the date filter, every folder that passed the word test is listed.
                    Ok = 1
                End If
                If Ok = 1 Then
                    ' The grid was cleared at the start and one row is added per accepted folder,
                    ' so NumVisite is the index of the row just added.
                    DataGridView1.Rows.Add(1)
                    ' Column 0 holds the zero-based index and column 1 the one-based number used
                    ' in Button2_Click's prompt. Column 5 holds the full path, which
                    ' DataGridView1_CellClick reads back.
                    DataGridView1.Item(0, NumVisite).Value = NumVisite
                    DataGridView1.Item(1, NumVisite).Value = NumVisite + 1

                    If singleFolder.Contains("Exams") Then
                        tempFolderName = singleFolder.Substring(singleFolder.LastIndexOf("\"), singleFolder.Length - singleFolder.LastIndexOf("\"))
                        ' The name comes from space token 1 with "#" removed.
                        DataGridView1.Item(2, NumVisite).Value = tempFolderName.Split(" ").GetValue(1).ToString.Replace("#", "")
                        ' Date column: the 11 characters starting 18 from the end, with spaces
                        ' turned into slashes. The time column takes the last five characters with
                        ' underscores turned into colons, so "10_30" becomes "10:30". Substring
                        ' throws for names shorter than 18 characters.
                        DataGridView1.Item(3, NumVisite).Value = tempFolderName.Substring(tempFolderName.Length - 18, 11).Replace(" ", "/")
                        DataGridView1.Item(4, NumVisite).Value = tempFolderName.Substring(tempFolderName.Length - 5, 5).Replace("_", ":")
                        DataGridView1.Item(5, NumVisite).Value = singleFolder
                    Else
                        tempFolderName = singleFolder.Substring(singleFolder.LastIndexOf("\"), singleFolder.Length - singleFolder.LastIndexOf("\"))
                        ' The older layout takes the name from underscore token 1 and turns
                        ' underscores in the date slice into slashes.
                        DataGridView1.Item(2, NumVisite).Value = tempFolderName.Split("_").GetValue(1).ToString()
                        DataGridView1.Item(3, NumVisite).Value = tempFolderName.Substring(tempFolderName.Length - 18, 11).Replace("_", "/")
                        DataGridView1.Item(4, NumVisite).Value = tempFolderName.Substring(tempFolderName.Length - 5, 5).Replace("_", ":")
                        DataGridView1.Item(5, NumVisite).Value = singleFolder
                    End If

                    NumVisite = NumVisite + 1
                    Ok = 0
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Formats DateTimePicker1's date with fixed English three-letter month names, whatever the
    ''' culture. For example, day 5 in month 3 gives "05 Mar " followed by the four-digit year.
    ''' </summary>
    Function ElaboraData() As String
        Dim Giorno As Integer
        Dim Anno As Integer
        Dim Mese As Integer
        Dim Str As String

        Giorno = DateTimePicker1.Value.Day
        Anno = DateTimePicker1.Value.Year
        Mese = DateTimePicker1.Value.Month
        Dim tmpGior As String = ""
        Dim tmpMese As String = ""
        Dim tmpAnno As String = ""

        tmpAnno = Anno.ToString
        Str = ""

        ' Pads single-digit days, so 5 becomes "05" and compares against two-digit days in folder
        ' names.
        If Giorno < 10 Then
            tmpGior = "0" & Giorno.ToString
        Else
            tmpGior = Giorno.ToString
        End If
        Select Case Mese
            Case 1
                tmpMese = "Jan"
            Case 2
                tmpMese = "Feb"
            Case 3
                tmpMese = "Mar"
            Case 4
                tmpMese = "Apr"
            Case 5
                tmpMese = "May"
            Case 6
                tmpMese = "Jun"
            Case 7
                tmpMese = "Jul"
            Case 8
                tmpMese = "Aug"
            Case 9
                tmpMese = "Sep"
            Case 10
                tmpMese = "Oct"
            Case 11
                tmpMese = "Nov"
            Case 12
                tmpMese = "Dec"
        End Select
        Str = tmpGior & " " & tmpMese & " " & tmpAnno

        Return Str
    End Function
    ''' <summary>
    ''' Lists the exam folders directly under TextBox2, so it needs Cerca2WinUSB to have filled that
    ''' box first. Directory.GetDirectories throws when the path is empty or missing. The filtering
    ''' and columns match RiempiListaLAN, except that the name tail is computed only for folders
    ''' that pass the word test.
    ''' </summary>
    Private Sub RiempiLista()
        'Scandisce la SD e riempie DataGridView1 con l'elenco delle visite
        DataGridView1.Rows.Clear()
        Dim ElencoFolder() As String
        Dim Ok As Integer = 0
        Dim tempFolderName As String
        tempFolderName = ""
        ElencoFolder = Directory.GetDirectories(TextBox2.Text)
        Dim NumVisite As Integer = 0
        Dim Data As String
        For Each singleFolder In ElencoFolder
            ' As in RiempiListaLAN, the words are matched against the full path.
            If singleFolder.Contains("Exams") Or singleFolder.Contains("Patient") Then
                tempFolderName = singleFolder.Substring(singleFolder.LastIndexOf("\"), singleFolder.Length - singleFolder.LastIndexOf("\"))
                If CheckBox2.Checked Then
                    Data = ElaboraData()
                    If singleFolder.Contains("Exams") Then 'Se la versione è la 3.6 o superiore
                        ' The same token positions and order as in RiempiListaLAN: month, day,
                        ' year.
                        If tempFolderName.Split(" ").GetValue(3).ToString.Replace("#", "").Contains(Data.Split(" ").GetValue(1)) And tempFolderName.Split(" ").GetValue(4).ToString.Replace("#", "").Contains(Data.Split(" ").GetValue(0)) And tempFolderName.Split(" ").GetValue(5).ToString.Replace("#", "").Contains(Data.Split(" ").GetValue(2)) Then
                            Ok = 1
                        Else
                            Ok = 0
                        End If
                    Else 'Se la versione è fino alla 3.6
                        If tempFolderName.Split("_").GetValue(3).ToString.Contains(Data.Split(" ").GetValue(1)) And tempFolderName.Split("_").GetValue(4).ToString.Contains(Data.Split(" ").GetValue(0)) And tempFolderName.Split("_").GetValue(5).ToString.Contains(Data.Split(" ").GetValue(2)) Then
                            Ok = 1
                        Else
                            Ok = 0
                        End If
                    End If
                Else
                    Ok = 1
                End If
                If Ok = 1 Then
                    DataGridView1.Rows.Add(1)
                    DataGridView1.Item(0, NumVisite).Value = NumVisite
                    DataGridView1.Item(1, NumVisite).Value = NumVisite + 1
                    If singleFolder.Contains("Exams") Then
                        DataGridView1.Item(2, NumVisite).Value = tempFolderName.Split(" ").GetValue(1).ToString.Replace("#", "")
                        DataGridView1.Item(3, NumVisite).Value = tempFolderName.Substring(tempFolderName.Length - 18, 11).Replace(" ", "/")
                        DataGridView1.Item(4, NumVisite).Value = tempFolderName.Substring(tempFolderName.Length - 5, 5).Replace("_", ":")
                        DataGridView1.Item(5, NumVisite).Value = singleFolder
                    Else
                        DataGridView1.Item(2, NumVisite).Value = tempFolderName.Split("_").GetValue(1).ToString()
                        DataGridView1.Item(3, NumVisite).Value = tempFolderName.Substring(tempFolderName.Length - 18, 11).Replace("_", "/")
                        DataGridView1.Item(4, NumVisite).Value = tempFolderName.Substring(tempFolderName.Length - 5, 5).Replace("_", ":")
                        DataGridView1.Item(5, NumVisite).Value = singleFolder
                    End If

                    NumVisite = NumVisite + 1
                    Ok = 0
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Records the selection the other actions share: TextBox3 gets the row index, TextBox5 the
    ''' full path from column 5, and TextBox4 the last segment with its leading backslash.
    ''' VisualizzaImg runs last because it builds its path from TextBox4 and TextBox5.
    ''' </summary>
    Private Sub DataGridView1_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick

        ' An empty grid has no current row, so the handler exits and the previous selection stays.
        If Me.DataGridView1.CurrentRow Is Nothing Then Exit Sub
        EvidenziaLinea()
        TextBox3.Text = Me.DataGridView1.CurrentRow.Index
        TextBox5.Text = DataGridView1.Item(5, Me.DataGridView1.CurrentRow.Index).Value
        ' For example, "E:\Patients\ABC" yields "\ABC".
        TextBox4.Text = TextBox5.Text.Substring(TextBox5.Text.LastIndexOf("\"), TextBox5.Text.Length - TextBox5.Text.LastIndexOf("\"))
        VisualizzaImg()

    End Sub
    ''' <summary>
    ''' Resets every row to white before painting the current row yellow, so only one row stays
    ''' highlighted.
    ''' </summary>
    Private Sub EvidenziaLinea()
        'Colora di giallo la riga attiva
        If Me.DataGridView1.RowCount > 0 Then
            For q As Integer = 0 To Me.DataGridView1.RowCount - 1
                Me.DataGridView1.Rows(q).DefaultCellStyle.BackColor = Color.White
            Next
            DataGridView1.CurrentRow.DefaultCellStyle.BackColor = Color.Yellow
        End If


    End Sub

    ''' <summary>
    ''' Rescans the list, then clears the selection and the preview, because row indices from the
    ''' old list no longer apply. The success message checks the same two conditions as Aggiorna's
    ''' guards, so it appears only when the scan was attempted.
    ''' </summary>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        Aggiorna()
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        PictureBox2.Image = ArcImg.PictureBoxNoFoto.Image
        Label1.Text = ""
        If CheckBox1.Checked AndAlso IO.Directory.Exists(TextBox2.Text) Then
            MsgBox("Aggiornamento effettuato.", MsgBoxStyle.Information)
        End If

    End Sub
    ''' <summary>
    ''' Performs the same scan as RiempiLista, behind two guards: CheckBox1 must be ticked and the
    ''' TextBox2 folder must still exist.
    ''' </summary>
    Private Sub Aggiorna()
        Dim Ok As Integer = 0
        If CheckBox1.Checked = False Then
            MsgBox("2WIN non collegata!", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' TextBox2 keeps the path found at detection, so removing the storage afterwards is caught
        ' here before GetDirectories would throw.
        If IO.Directory.Exists(TextBox2.Text) = False Then
            MsgBox("Impossibile effetture l'aggiornamento!" & vbCrLf & "Provare a ripetere l'operazione di Collegamento alla 2WIN.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        DataGridView1.Rows.Clear()
        Dim ElencoFolder() As String
        Dim tempFolderName As String
        tempFolderName = ""
        ElencoFolder = Directory.GetDirectories(TextBox2.Text)
        Dim NumVisite As Integer = 0
        Dim Data As String
        For Each singleFolder In ElencoFolder
            If singleFolder.Contains("Exams") Or singleFolder.Contains("Patient") Then
                tempFolderName = singleFolder.Substring(singleFolder.LastIndexOf("\"), singleFolder.Length - singleFolder.LastIndexOf("\"))
                If CheckBox2.Checked Then
                    Data = ElaboraData()
                    If singleFolder.Contains("Exams") Then 'Se la versione è la 3.6 o superiore
                        If tempFolderName.Split(" ").GetValue(3).ToString.Replace("#", "").Contains(Data.Split(" ").GetValue(1)) And tempFolderName.Split(" ").GetValue(4).ToString.Replace("#", "").Contains(Data.Split(" ").GetValue(0)) And tempFolderName.Split(" ").GetValue(5).ToString.Replace("#", "").Contains(Data.Split(" ").GetValue(2)) Then
                            Ok = 1
                        Else
                            Ok = 0
                        End If
                    Else 'Se la versione è fino alla 3.6
                        If tempFolderName.Split("_").GetValue(3).ToString.Contains(Data.Split(" ").GetValue(1)) And tempFolderName.Split("_").GetValue(4).ToString.Contains(Data.Split(" ").GetValue(0)) And tempFolderName.Split("_").GetValue(5).ToString.Contains(Data.Split(" ").GetValue(2)) Then
                            Ok = 1
                        Else
                            Ok = 0
                        End If
                    End If
                Else
                    Ok = 1
                End If
                If Ok = 1 Then
                    DataGridView1.Rows.Add(1)
                    DataGridView1.Item(0, NumVisite).Value = NumVisite
                    DataGridView1.Item(1, NumVisite).Value = NumVisite + 1
                    If singleFolder.Contains("Exams") Then
                        DataGridView1.Item(2, NumVisite).Value = tempFolderName.Split(" ").GetValue(1).ToString.Replace("#", "")
                        DataGridView1.Item(3, NumVisite).Value = tempFolderName.Substring(tempFolderName.Length - 18, 11).Replace(" ", "/")
                        DataGridView1.Item(4, NumVisite).Value = tempFolderName.Substring(tempFolderName.Length - 5, 5).Replace("_", ":")
                        DataGridView1.Item(5, NumVisite).Value = singleFolder
                    Else
                        DataGridView1.Item(2, NumVisite).Value = tempFolderName.Split("_").GetValue(1).ToString()
                        DataGridView1.Item(3, NumVisite).Value = tempFolderName.Substring(tempFolderName.Length - 18, 11).Replace("_", "/")
                        DataGridView1.Item(4, NumVisite).Value = tempFolderName.Substring(tempFolderName.Length - 5, 5).Replace("_", ":")
                        DataGridView1.Item(5, NumVisite).Value = singleFolder
                    End If

                    NumVisite = NumVisite + 1
                    Ok = 0
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Refuses when nothing is selected. Otherwise it asks for confirmation, naming the one-based
    ''' number from column 1 of the row stored in TextBox3, and imports on Yes.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        If TextBox3.Text = "" Then
            MsgBox("Nessuna visita selezionata.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' Int converts the row index, stored as text in TextBox3, back into a number for the grid
        ' lookup.
        If MsgBox("Importare la visita N° " & DataGridView1.Item(1, Int(TextBox3.Text)).Value & " da 2WIN?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Importa()
        End If

    End Sub
    ''' <summary>
    ''' Each file sits in a subfolder named like the exam folder. For TextBox5 "E:\Patients\ABC" and
    ''' TextBox4 "\ABC", the base path is "E:\Patients\ABC\ABC\ABC" plus the extension. Names
    ''' containing "Exam" prefer .json and fall back to .xml; other names use .xml only.
    ''' </summary>
    Private Sub Importa()
        If TextBox4.Text.Contains("Exam") Then
            If System.IO.File.Exists(TextBox5.Text & TextBox4.Text & TextBox4.Text & ".json") Then
                ImportaJSON(TextBox5.Text & TextBox4.Text & TextBox4.Text & ".json")
            ElseIf System.IO.File.Exists(TextBox5.Text & TextBox4.Text & TextBox4.Text & ".xml") Then
                ImportaXML(TextBox5.Text & TextBox4.Text & TextBox4.Text & ".xml")
            Else
                MsgBox("File mancante! Impossibile importare la visita.", MsgBoxStyle.Critical)
            End If
        Else
            If System.IO.File.Exists(TextBox5.Text & TextBox4.Text & TextBox4.Text & ".xml") Then
                ImportaXML(TextBox5.Text & TextBox4.Text & TextBox4.Text & ".xml")
            Else
                MsgBox("File mancante! Impossibile importare la visita.", MsgBoxStyle.Critical)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reads the whole file into one string and takes each value from a fixed position: the Nth
    ''' comma-separated piece, then the text after a colon. It therefore depends on the exact field
    ''' order and on no earlier value containing a comma. After SchedaCliente.PreparaNuovaVisita it
    ''' fills the visit date, the notes box TextBox10 and row 0 of SchedaCliente's two grids, then
    ''' refreshes both tables.
    ''' </summary>
    Private Sub ImportaJSON(ByVal File As String)
        'Procede con l'importazione della visita selezionata in formato JSON.
        Dim StreamReader As System.IO.StreamReader
        Dim ElencoFileCorrente As String
        Dim ContenutoJsonString As String = ""
        StreamReader = System.IO.File.OpenText(File)

        ' Peek returns -1 at the end of the stream. ReadLine drops the line breaks, so the lines
        ' are joined directly.
        While StreamReader.Peek <> -1
            ElencoFileCorrente = StreamReader.ReadLine
            ContenutoJsonString = ContenutoJsonString & ElencoFileCorrente
        End While
        StreamReader.Close()
        ' Called before any SchedaCliente field is written, so the values below land on the
        ' freshly prepared visit.
        SchedaCliente.PreparaNuovaVisita()

        '\/ Variabili lette da JSON e modificate per inserirle nella scheda.
        Dim tempAsseDX As Double
        Dim tempAsseSX As Double
        Dim tempSferaDX As Double
        Dim tempSferaSX As Double
        Dim tempCilDX As Double
        Dim tempCilSX As Double

        '\/ Dichiarazione delle stringe temporanee
        Dim tempSegno As String
        Dim tempData As String
        Dim tempD As String

        Dim tempAaMmGg As String
        tempAaMmGg = ContenutoJsonString
        Dim tempAnno As String
        Dim tempMese As String
        Dim tempGiorno As String

        ' Takes the first comma piece, its fourth space token, and the ten characters after that
        ' token's first character. Splitting those on "-" gives year, month and day.
        tempAnno = tempAaMmGg.Split(",").GetValue(0).ToString.Split(" ").GetValue(3).ToString.Substring(1, 10).Split("-").GetValue(0)
        tempMese = tempAaMmGg.Split(",").GetValue(0).ToString.Split(" ").GetValue(3).ToString.Substring(1, 10).Split("-").GetValue(1)
        tempGiorno = tempAaMmGg.Split(",").GetValue(0).ToString.Split(" ").GetValue(3).ToString.Substring(1, 10).Split("-").GetValue(2)

        tempData = tempGiorno & "/" & tempMese & "/" & tempAnno
        ' CDate reads the "day/month/year" text using the current culture's date order.
        SchedaCliente.DateTimePicker5.Value = CDate(tempData) 'Assegna la data della visita

        '\/  Completamento del campo NOTE VISITA TextBox10
        'Costruzione del testo
        tempD = ""
        ' The system description comes from piece 118, after its second colon, with quotes
        ' stripped and leading spaces trimmed. Pieces 121 and 119 supply the two bracketed values,
        ' and the first also loses its closing " } }".
        tempD &= "Sistema di rilievo : " & ContenutoJsonString.Split(",").GetValue(118).ToString.Split(":").GetValue(2).ToString.Replace("""", "").TrimStart(" ") & " "
        tempD &= "(Sof:" & ContenutoJsonString.Split(",").GetValue(121).ToString.Split(":").GetValue(1).ToString.Replace("""", "").Replace(" } }", "").TrimStart(" ")
        tempD &= ") (Har:" & ContenutoJsonString.Split(",").GetValue(119).ToString.Split(":").GetValue(1).ToString.Replace("""", "").TrimStart(" ") & ")" & vbCrLf
        tempD &= "Rilievo :" & vbCrLf

        Dim tempSKDDX As Double
        Dim tempSKDAX As Double
        Dim tempSKDAY As Double
        Dim tempSKDAJ As Double
        Dim tempSKSDX As Double
        Dim tempSKSAX As Double
        Dim tempSKSAY As Double
        Dim tempSKSAJ As Double
        Dim tempSCMIV As Double
        Dim tempSCMIO As Double
        Dim tempSCGIV As Double
        Dim tempSCGIO As Double

        ' Each value is the text after the first colon of a fixed piece. The dot becomes a comma
        ' so that the implicit String-to-Double conversion reads the fraction under a
        ' comma-decimal culture: "1.25" becomes "1,25", then 1.25.
        tempSKDDX = ContenutoJsonString.Split(",").GetValue(105).ToString.Split(":").GetValue(1).ToString.Replace(".", ",")
        tempSKSDX = ContenutoJsonString.Split(",").GetValue(88).ToString.Split(":").GetValue(1).ToString.Replace(".", ",")
        tempSKDAX = ContenutoJsonString.Split(",").GetValue(106).ToString.Split(":").GetValue(1).ToString.Replace(".", ",")
        tempSKSAX = ContenutoJsonString.Split(",").GetValue(89).ToString.Split(":").GetValue(1).ToString.Replace(".", ",")
        tempSKDAY = ContenutoJsonString.Split(",").GetValue(109).ToString.Split(":").GetValue(1).ToString.Replace(".", ",")
        tempSKSAY = ContenutoJsonString.Split(",").GetValue(92).ToString.Split(":").GetValue(1).ToString.Replace(".", ",")
        tempSCMIV = ContenutoJsonString.Split(",").GetValue(107).ToString.Split(":").GetValue(1).ToString.Replace(".", ",")
        tempSCMIO = ContenutoJsonString.Split(",").GetValue(90).ToString.Split(":").GetValue(1).ToString.Replace(".", ",")
        tempSCGIV = ContenutoJsonString.Split(",").GetValue(104).ToString.Split(":").GetValue(1).ToString.Replace(".", ",")
        tempSCGIO = ContenutoJsonString.Split(",").GetValue(87).ToString.Split(":").GetValue(1).ToString.Replace(".", ",")
        tempSKDAJ = ContenutoJsonString.Split(",").GetValue(117).ToString.Split(":").GetValue(1).ToString.Replace(".", ",").Replace("}", "")
        ' Piece 116 carries its value after a second colon, and piece 117 ends with "}", which is
        ' removed before conversion.
        tempSKSAJ = ContenutoJsonString.Split(",").GetValue(116).ToString.Split(":").GetValue(2).ToString.Replace(".", ",")

        tempD &= "Equival. Sferico OD : " & Math.Round(tempSKDAY, 2) & "    OS : " & Math.Round(tempSKSAY, 2) & vbCrLf
        ' Math.Round defaults to rounding halves to even, so 30.5 becomes 30 and 31.5 becomes 32.
        tempD &= "Affidabilità OD : " & Math.Round(tempSCMIV, 0) & "    OS : " & Math.Round(tempSCMIO, 0) & vbCrLf
        tempD &= "Dim. Pupilla OD : " & Math.Round(tempSCGIV, 1) & "mm  OS : " & Math.Round(tempSCGIO, 1) & "mm" & vbCrLf

        ' Arrows follow the sign of the horizontal value: negative gives a left arrow, positive a
        ' right arrow, and exactly zero none. The vertical arrows below use the same rule with
        ' down and up.
        Dim tempSkdX As String
        Dim tempSksX As String
        If tempSKDDX < 0 Then
            tempSkdX = "(←)"
        Else
            tempSkdX = "(→)"
        End If
        If tempSKDDX = 0 Then
            tempSkdX = ""
        End If
        Dim tempSkdY As String
        Dim tempSksY As String
        If tempSKDAX < 0 Then
            tempSkdY = "(↓)"
        Else
            tempSkdY = "(↑)"
        End If
        If tempSKDAX = 0 Then
            tempSkdY = ""
        End If
        tempD &= "Sguardo Fisso OD x : " & Math.Round(tempSKDDX, 1) & "° " & tempSkdX & "   y : " & Math.Round(tempSKDAX, 1) & "° " & tempSkdY & vbCrLf
        If tempSKSDX < 0 Then
            tempSksX = "(←)"
        Else
            tempSksX = "(→)"
        End If
        If tempSKSDX = 0 Then
            tempSksX = ""
        End If
        If tempSKSAX < 0 Then
            tempSksY = "(↓)"
        Else
            tempSksY = "(↑)"
        End If
        If tempSKSAX = 0 Then
            tempSksY = ""
        End If
        tempD &= "Sguardo Fisso OS x : " & Math.Round(tempSKSDX, 1) & "° " & tempSksX & "   y : " & Math.Round(tempSKSAX, 1) & "° " & tempSksY & vbCrLf
        tempD &= "Distanza Interpupillare : " & Math.Round(tempSKDAJ, 1) & "mm" & vbCrLf
        tempD &= "Inclinazione : " & Math.Round(tempSKSAJ, 1) & "°" & vbCrLf
        ' Every occurrence of "-1000" in the finished text is displayed as "---".
        SchedaCliente.TextBox10.Text = tempD.Replace("-1000", "---")

        '\/  Assegnazione dell asse findamentale à Rif dx
        tempAsseDX = ContenutoJsonString.Split(",").GetValue(103).ToString.Split(":").GetValue(1).ToString.Replace(".", ",")
        ' The right-grid axis is shifted by -90 and the left-grid axis by +90 before rounding, so
        ' a value of 120 becomes 30 in DataGridView1 and 210 in DataGridView2.
        SchedaCliente.DataGridView1.Item(2, 0).Value = Math.Round(tempAsseDX - 90, 0)

        '\/  Assegnazione dell asse findamentale à Rif sx
        tempAsseSX = ContenutoJsonString.Split(",").GetValue(86).ToString.Split(":").GetValue(1).ToString.Replace(".", ",")
        SchedaCliente.DataGridView2.Item(2, 0).Value = Math.Round(tempAsseSX + 90, 0)

        '\/  Assegnazione delle sfere sfere1
        tempSferaDX = ContenutoJsonString.Split(",").GetValue(102).ToString.Split(":").GetValue(2).ToString.Replace(".", ",")
        ' The sphere is stored with its sign flipped, so 1.25 is shown as -1.25.
        SchedaCliente.DataGridView1.Item(1, 0).Value = Math.Round(tempSferaDX * -1, 2)

        '\/  Assegnazione delle sfere sfere2
        tempSferaSX = ContenutoJsonString.Split(",").GetValue(85).ToString.Split(":").GetValue(2).ToString.Replace(".", ",")
        SchedaCliente.DataGridView2.Item(1, 0).Value = Math.Round(tempSferaSX * -1, 2)

        '\/  Assegnazione dei cilindri cilindro1
        tempSegno = ""
        ' Column 0 gets the raw value plus the unflipped sphere. For example, a raw -0.5 with a
        ' sphere of 1.25 gives 0.75, shown as "+0.75".
        tempCilDX = ContenutoJsonString.Split(",").GetValue(108).ToString.Split(":").GetValue(1).ToString.Replace(".", ",")
        tempCilDX += tempSferaDX
        If tempCilDX > 0 Then
            tempSegno = "+"
        Else
            tempSegno = ""
        End If
        ' The plus sign is added explicitly because the rounded number, turned into text, shows
        ' only a minus sign; zero gets no prefix.
        SchedaCliente.DataGridView1.Item(0, 0).Value = tempSegno & Math.Round(tempCilDX, 2)

        '\/  Assegnazione dei cilindri cilindro2
        tempCilSX = ContenutoJsonString.Split(",").GetValue(91).ToString.Split(":").GetValue(1).ToString.Replace(".", ",")
        tempCilSX += tempSferaSX
        If tempCilSX > 0 Then
            tempSegno = "+"
        Else
            tempSegno = ""
        End If
        SchedaCliente.DataGridView2.Item(0, 0).Value = tempSegno & Math.Round(tempCilSX, 2)

        'aggiorna
        SchedaCliente.AggiornaTabellaDXVisita()
        SchedaCliente.AggiornaTabellaSXVisita()

    End Sub
    ''' <summary>
    ''' Returns the characters of Testo from index Inizio up to, but not including, the first
    ''' occurrence of Fine. For example, "42.5&lt;/a" from 0 with "&lt;" gives "42.5", and a Fine at
    ''' Inizio gives an empty string.
    ''' </summary>
    Function SubFinoA(ByVal Testo As String, ByVal Inizio As Integer, ByVal Fine As String) As String
        Dim i As Integer
        Dim tempStr As String
        tempStr = ""
        For i = Inizio To Testo.ToString.Length
            If Testo.ToString.Chars(i) = Fine Then
                Exit For
            End If
            tempStr = tempStr & Testo.ToString.Chars(i)
        Next
        Return tempStr
    End Function
    ''' <summary>
    ''' Imports the same values as ImportaJSON, but from the XML file. Splitting on "&gt;" makes
    ''' each piece start with the content after a closing bracket, and SubFinoA cuts it at the next
    ''' "&lt;" to yield an element's text. Every value comes from a fixed piece number, so the
    ''' element order in the file must not change.
    ''' </summary>
    Private Sub ImportaXML(ByVal File As String)
        'Procede con l'importazione della visita selezionata in formato XML.
        Dim StreamReader As System.IO.StreamReader
        Dim ElencoFileCorrente As String
        Dim ContenutoJsonString As String = ""
        StreamReader = System.IO.File.OpenText(File)

        While StreamReader.Peek <> -1
            ElencoFileCorrente = StreamReader.ReadLine
            ContenutoJsonString = ContenutoJsonString & ElencoFileCorrente
        End While
        StreamReader.Close()
        SchedaCliente.PreparaNuovaVisita()

        '\/ Variabili lette da XML e modificate per inserirle nella scheda.
        Dim tempAsseDX As Double
        Dim tempAsseSX As Double
        Dim tempSferaDX As Double
        Dim tempSferaSX As Double
        Dim tempCilDX As Double
        Dim tempCilSX As Double

        '\/ Dichiarazione delle stringe temporanee
        Dim tempSegno As String
        Dim tempData As String
        Dim tempD As String

        Dim tempAnno As String
        Dim tempMese As String
        Dim tempGiorno As String

        ' Piece 14's text is split on spaces; tokens 1, 2 and 3 are the month name, the day and
        ' the year, with quotes removed.
        tempAnno = SubFinoA(ContenutoJsonString.Split(">").GetValue(14).ToString, 0, "<").Split(" ").GetValue(3).ToString.Replace("""", "")
        tempMese = SubFinoA(ContenutoJsonString.Split(">").GetValue(14).ToString, 0, "<").Split(" ").GetValue(1).ToString.Replace("""", "")
        tempGiorno = SubFinoA(ContenutoJsonString.Split(">").GetValue(14).ToString, 0, "<").Split(" ").GetValue(2).ToString.Replace("""", "")

        ' Turns the English month abbreviation into its number. tempMese is a String, so it
        ' receives e.g. "3", and an unmatched name stays as text when it reaches CDate.
        Select Case tempMese
            Case "Jan"
                tempMese = 1
            Case "Feb"
                tempMese = 2
            Case "Mar"
                tempMese = 3
            Case "Apr"
                tempMese = 4
            Case "May"
                tempMese = 5
            Case "Jun"
                tempMese = 6
            Case "Jul"
                tempMese = 7
            Case "Aug"
                tempMese = 8
            Case "Sep"
                tempMese = 9
            Case "Oct"
                tempMese = 10
            Case "Nov"
                tempMese = 11
            Case "Dec"
                tempMese = 12
        End Select


        tempData = tempGiorno & "/" & tempMese & "/" & tempAnno
        SchedaCliente.DateTimePicker5.Value = CDate(tempData) 'Assegna la data della visita

        '\/  Completamento del campo NOTE VISITA TextBox10
        'Costruzione del testo
        tempD = ""
        ' The system description and the two bracketed values come from pieces 4, 6 and 8.
        tempD &= "Sistema di rilievo : " & Me.SubFinoA(ContenutoJsonString.Split(">").GetValue(4).ToString, 0, "<").ToString.Replace("""", "") & " "
        tempD &= "(Sof:" & Me.SubFinoA(ContenutoJsonString.Split(">").GetValue(6).ToString, 0, "<").ToString.Replace("""", "")
        tempD &= ") (Har:" & Me.SubFinoA(ContenutoJsonString.Split(">").GetValue(8).ToString, 0, "<").ToString.Replace("""", "") & ")" & vbCrLf
        tempD &= "Rilievo :" & vbCrLf

        Dim tempSKDDX As Double
        Dim tempSKDAX As Double
        Dim tempSKDAY As Double
        Dim tempSKDAJ As Double
        Dim tempSKSDX As Double
        Dim tempSKSAX As Double
        Dim tempSKSAY As Double
        Dim tempSKSAJ As Double
        Dim tempSCMIV As Double
        Dim tempSCMIO As Double
        Dim tempSCGIV As Double
        Dim tempSCGIO As Double

        ' Uses the same dot-to-comma conversion as ImportaJSON. Values labelled OD come from
        ' pieces 76 to 84, those labelled OS from 46 to 54, and the last two lines from 100 and
        ' 102.
        tempSKDDX = Me.SubFinoA(ContenutoJsonString.Split(">").GetValue(80).ToString, 0, "<").Replace(".", ",")
        tempSKSDX = Me.SubFinoA(ContenutoJsonString.Split(">").GetValue(50).ToString, 0, "<").Replace(".", ",")
        tempSKDAX = Me.SubFinoA(ContenutoJsonString.Split(">").GetValue(82).ToString, 0, "<").Replace(".", ",")
        tempSKSAX = Me.SubFinoA(ContenutoJsonString.Split(">").GetValue(52).ToString, 0, "<").Replace(".", ",")
        tempSKDAY = Me.SubFinoA(ContenutoJsonString.Split(">").GetValue(78).ToString, 0, "<").Replace(".", ",")
        tempSKSAY = Me.SubFinoA(ContenutoJsonString.Split(">").GetValue(48).ToString, 0, "<").Replace(".", ",")
        tempSCMIV = Me.SubFinoA(ContenutoJsonString.Split(">").GetValue(84).ToString, 0, "<").Replace(".", ",")
        tempSCMIO = Me.SubFinoA(ContenutoJsonString.Split(">").GetValue(54).ToString, 0, "<").Replace(".", ",")
        tempSCGIV = Me.SubFinoA(ContenutoJsonString.Split(">").GetValue(76).ToString, 0, "<").Replace(".", ",")
        tempSCGIO = Me.SubFinoA(ContenutoJsonString.Split(">").GetValue(46).ToString, 0, "<").Replace(".", ",")
        tempSKDAJ = Me.SubFinoA(ContenutoJsonString.Split(">").GetValue(100).ToString, 0, "<").Replace(".", ",")
        tempSKSAJ = Me.SubFinoA(ContenutoJsonString.Split(">").GetValue(102).ToString, 0, "<").Replace(".", ",")

        tempD &= "Equival. Sferico OD : " & Math.Round(tempSKDAY, 2) & "    OS : " & Math.Round(tempSKSAY, 2) & vbCrLf
        tempD &= "Affidabilità OD : " & Math.Round(tempSCMIV, 0) & "    OS : " & Math.Round(tempSCMIO, 0) & vbCrLf
        tempD &= "Dim. Pupilla OD : " & Math.Round(tempSCGIV, 1) & "mm  OS : " & Math.Round(tempSCGIO, 1) & "mm" & vbCrLf

        Dim tempSkdX As String
        Dim tempSksX As String
        If tempSKDDX < 0 Then
            tempSkdX = "(←)"
        Else
            tempSkdX = "(→)"
        End If
        If tempSKDDX = 0 Then
            tempSkdX = ""
        End If
        Dim tempSkdY As String
        Dim tempSksY As String
        If tempSKDAX < 0 Then
            tempSkdY = "(↓)"
        Else
            tempSkdY = "(↑)"
        End If
        If tempSKDAX = 0 Then
            tempSkdY = ""
        End If
        tempD &= "Sguardo Fisso OD x : " & Math.Round(tempSKDDX, 1) & "° " & tempSkdX & "   y : " & Math.Round(tempSKDAX, 1) & "° " & tempSkdY & vbCrLf
        If tempSKSDX < 0 Then
            tempSksX = "(←)"
        Else
            tempSksX = "(→)"
        End If
        If tempSKSDX = 0 Then
            tempSksX = ""
        End If
        If tempSKSAX < 0 Then
            tempSksY = "(↓)"
        Else
            tempSksY = "(↑)"
        End If
        If tempSKSAX = 0 Then
            tempSksY = ""
        End If
        tempD &= "Sguardo Fisso OS x : " & Math.Round(tempSKSDX, 1) & "° " & tempSksX & "   y : " & Math.Round(tempSKSAX, 1) & "° " & tempSksY & vbCrLf
        tempD &= "Distanza Interpupillare : " & Math.Round(tempSKDAJ, 1) & "mm" & vbCrLf
        tempD &= "Inclinazione : " & Math.Round(tempSKSAJ, 1) & "°" & vbCrLf
        SchedaCliente.TextBox10.Text = tempD.Replace("-1000", "---")

        '\/  Assegnazione dell asse findamentale à Rif dx
        tempAsseDX = Me.SubFinoA(ContenutoJsonString.Split(">").GetValue(74).ToString, 0, "<").Replace(".", ",")
        SchedaCliente.DataGridView1.Item(2, 0).Value = Math.Round(tempAsseDX - 90, 0)

        '\/  Assegnazione dell asse findamentale à Rif sx
        tempAsseSX = Me.SubFinoA(ContenutoJsonString.Split(">").GetValue(44).ToString, 0, "<").Replace(".", ",")
        SchedaCliente.DataGridView2.Item(2, 0).Value = Math.Round(tempAsseSX + 90, 0)

        '\/  Assegnazione delle sfere sfere1
        tempSferaDX = Me.SubFinoA(ContenutoJsonString.Split(">").GetValue(72).ToString, 0, "<").Replace(".", ",")
        SchedaCliente.DataGridView1.Item(1, 0).Value = Math.Round(tempSferaDX * -1, 2)

        '\/  Assegnazione delle sfere sfere2
        tempSferaSX = Me.SubFinoA(ContenutoJsonString.Split(">").GetValue(42).ToString, 0, "<").Replace(".", ",")
        SchedaCliente.DataGridView2.Item(1, 0).Value = Math.Round(tempSferaSX * -1, 2)

        '\/  Assegnazione dei cilindri cilindro1
        tempSegno = ""
        tempCilDX = Me.SubFinoA(ContenutoJsonString.Split(">").GetValue(70).ToString, 0, "<").Replace(".", ",")
        tempCilDX += tempSferaDX
        If tempCilDX > 0 Then
            tempSegno = "+"
        Else
            tempSegno = ""
        End If
        SchedaCliente.DataGridView1.Item(0, 0).Value = tempSegno & Math.Round(tempCilDX, 2)

        '\/  Assegnazione dei cilindri cilindro2
        tempCilSX = Me.SubFinoA(ContenutoJsonString.Split(">").GetValue(40).ToString, 0, "<").Replace(".", ",")
        tempCilSX += tempSferaSX
        If tempCilSX > 0 Then
            tempSegno = "+"
        Else
            tempSegno = ""
        End If
        SchedaCliente.DataGridView2.Item(0, 0).Value = tempSegno & Math.Round(tempCilSX, 2)

        'aggiorna
        SchedaCliente.AggiornaTabellaDXVisita()
        SchedaCliente.AggiornaTabellaSXVisita()

    End Sub



    Private Sub DataGridView1_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' Yes lets the user pick a folder, and RiempiListaLAN lists it. Any exception from that scan,
    ''' such as an empty path or a folder name too short to parse, ends in one error message. No
    ''' runs detection on drive roots, followed by RiempiLista.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        If MsgBox("'Yes' per procedere con la ricerca manuale." & vbCrLf & "'No' per procedere con la ricerca automatica (solo USB).", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            MsgBox("Selezionare la scheda SD della 2WIN", MsgBoxStyle.Information)
            FolderBrowserDialog1.RootFolder = System.Environment.SpecialFolder.MyComputer
            FolderBrowserDialog1.ShowDialog()
            Try

                RiempiListaLAN(FolderBrowserDialog1.SelectedPath)

            Catch ex As Exception
                MsgBox("Errore! Verificare il percorso della scheda SD.", MsgBoxStyle.Critical)
            End Try
        Else
            ' RiempiLista scans TextBox2, so automatic detection runs first to fill it.
            If Cerca2WinUSB() Then
                RiempiLista()
            Else
                MsgBox("2WIN non collegata!", MsgBoxStyle.Critical)
            End If
        End If
        ' The list was rebuilt, so the stored selection no longer matches it and is cleared.
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""

    End Sub
    ''' <summary>
    ''' Shows "name.jpg" from the exam's subfolder in PictureBox2. When the file is missing or
    ''' unreadable, it shows the placeholder image from ArcImg.PictureBoxNoFoto instead.
    ''' </summary>
    Private Sub VisualizzaImg()
        Dim imageFromFile As Image
        If System.IO.File.Exists(TextBox5.Text & TextBox4.Text & TextBox4.Text & ".jpg") Then
            Try
                Using fs As FileStream = New FileStream(TextBox5.Text & TextBox4.Text & TextBox4.Text & ".jpg", FileMode.Open, FileAccess.Read)
                    ' Image.FromStream needs its stream for the image's whole lifetime, so the
                    ' picture is copied into a new Bitmap before the Using blocks close the file.
                    ' This also leaves the file unlocked.
                    Using tmpImg As Image = Image.FromStream(fs)
                        imageFromFile = New Bitmap(tmpImg)
                    End Using
                    PictureBox2.Image = imageFromFile
                    Label1.Text = ""
                    fs.Close()
                End Using
            Catch ex As Exception
                ' Any failure opening or decoding the file falls back to the placeholder; Label1
                ' keeps its current text.
                PictureBox2.Image = ArcImg.PictureBoxNoFoto.Image
                Exit Sub
            End Try
        Else
            Label1.Text = "Impossibile visualizzare l'immagine."
            PictureBox2.Image = ArcImg.PictureBoxNoFoto.Image
        End If

    End Sub
    ''' <summary>
    ''' Needs a selection; VisualizzaPdf then opens "name.pdf" from the exam's subfolder.
    ''' </summary>
    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        If TextBox3.Text = "" Then
            MsgBox("Nessuna visita selezionata.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        VisualizzaPdf()
    End Sub
    Private Sub VisualizzaPdf()
        If System.IO.File.Exists(TextBox5.Text & TextBox4.Text & TextBox4.Text & ".pdf") Then
            ' Process.Start hands the path to the shell, which opens it with the application
            ' associated with its extension.
            Process.Start(TextBox5.Text & TextBox4.Text & TextBox4.Text & ".pdf", "open")
        Else
            MsgBox("File mancante! Impossibile visualizzare il documento.", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Works like Button5, but for "name_screening.pdf".
    ''' </summary>
    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        If TextBox3.Text = "" Then
            MsgBox("Nessuna visita selezionata.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        VisualizzaPdfS()
    End Sub
    Private Sub VisualizzaPdfS()
        If System.IO.File.Exists(TextBox5.Text & TextBox4.Text & TextBox4.Text & "_screening.pdf") Then
            Process.Start(TextBox5.Text & TextBox4.Text & TextBox4.Text & "_screening.pdf", "open")
        Else
            MsgBox("File mancante! Impossibile visualizzare il documento.", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Builds and shows the help text covering connection, layout choice, the date filter, import
    ''' and PDF viewing.
    ''' </summary>
    Private Sub Button34_Click(sender As System.Object, e As System.EventArgs) Handles Button34.Click
        Dim Stringa As String = ""
        Stringa &= "Collegare la 2WIN :" & vbCrLf & vbCrLf
        Stringa &= "Se la 2WIN è collegata tramite porta USB, il sistema dovrebbe riconoscerla" & vbCrLf
        Stringa &= "automaticamente al suo avvio." & vbCrLf
        Stringa &= "Se la 2WIN è stata individuata allora il checkbox risulterà fleggato." & vbCrLf
        Stringa &= "In caso contrario o sel la 2WIN è collegata in LAN, è possibile collegarla" & vbCrLf
        Stringa &= "manualmente usando la funzione 'collega 2WIN'." & vbCrLf & vbCrLf & vbCrLf
        Stringa &= "Impostare la Versione 2WIN:" & vbCrLf & vbCrLf
        Stringa &= "A seconda della versione di cui si dispone sarà necessario selezionare" & vbCrLf
        Stringa &= "'fino alla 3.6' oppure '3.6 o superiore'." & vbCrLf
        Stringa &= "Una volta modificata questa opzione premere il tasto 'Riavvia'." & vbCrLf & vbCrLf & vbCrLf
        Stringa &= "Utilizzare il filtro Data:" & vbCrLf & vbCrLf
        Stringa &= "Se si desidera visualizzare solamente i rilievi effettuati in una " & vbCrLf
        Stringa &= "determinata data si può attivare il 'Filtro Data'." & vbCrLf
        Stringa &= "Una volta attivato il filtro si dovrà premere il tasto 'Aggiorna Lista'." & vbCrLf & vbCrLf & vbCrLf
        Stringa &= "Importare una visita dalla 2WIN:" & vbCrLf & vbCrLf
        Stringa &= "Selezionare dall'elenco la visita desiderata assicurarsi che i dati" & vbCrLf
        Stringa &= "della visita compaiano nel riquadro sotto l'elenco." & vbCrLf
        Stringa &= "(Se necessario aggiornare l'elenco con la funzione 'Aggiorna Lista')" & vbCrLf
        Stringa &= "Usare la funzione 'Importa Dati' per importare la visita selezionata." & vbCrLf & vbCrLf & vbCrLf
        Stringa &= "Visionare i dati dalla 2WIN:" & vbCrLf & vbCrLf
        Stringa &= "Dopo aver selezionato una visita dall'elenco, sarà possibile visionare" & vbCrLf
        Stringa &= "il report in pdf e/o lo screening in pdf." & vbCrLf & vbCrLf

        MsgBox(Stringa, MsgBoxStyle.MsgBoxHelp, "Importazione visita da 2WIN")
    End Sub

    Private Sub RadioButton1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton1.CheckedChanged

    End Sub

    Private Sub RadioButton2_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton2.CheckedChanged

    End Sub

    ''' <summary>
    ''' The prompt names the layout chosen with the radio buttons. On Yes, detection reruns with
    ''' that choice, because Cerca2WinUSB looks for a different root folder per layout, and the list
    ''' is rebuilt only when a root is found.
    ''' </summary>
    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        Dim versione As String = " fino alla versione 3.6?"
        If RadioButton2.Checked Then
            versione = "per la versione 3.6 o superiore?"
        End If
        If MsgBox("Riavviare per la versione " & versione, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            If Cerca2WinUSB() Then
                RiempiLista()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens a fixed web address through the shell, which passes it to the default browser.
    ''' </summary>
    Private Sub PictureBox3_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox3.Click
        System.Diagnostics.Process.Start("http://www.adaptica.com/")
    End Sub
End Class
