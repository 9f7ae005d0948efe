''' <summary>
''' Archivio nascosto delle immagini: non viene mai mostrato, le altre form ne leggono le
''' PictureBox (sfondi delle pagine stampate, icone dei menu, foto mancante, sfondo base).
''' Le immagini vengono create qui, bianche; PictureBox9 riceve lo sfondo scelto con Load.
''' </summary>
Public Class ArcImg

    Public Sub New()
        InitializeComponent()

        ' Sfondi di pagina: disegnati a 800x1000 o 800x1200 sotto il testo.
        For Each Pagina As PictureBox In New PictureBox() {PictureBox1, PictureBox4, PictureBox5, PictureBox6, PictureBox7, PictureBox12, PictureBox13, PictureBox26}
            Pagina.Image = ImmagineBianca(80, 120)
        Next
        ' Icone dei menu di Principale.
        For Each Icona As PictureBox In New PictureBox() {PictureBox10, PictureBox11, PictureBox14, PictureBox15, PictureBox16, PictureBox17, PictureBox18, PictureBox19}
            Icona.Image = ImmagineBianca(16, 16)
        Next
        PictureBox8.Image = ImmagineBianca(80, 60)
        PictureBox9.Image = ImmagineBianca(80, 60)
        PictureBoxNoFoto.Image = ImmagineBianca(100, 100)
        PictureBoxMod1A.Image = ImmagineBianca(100, 140)
        PictureBoxMod2A.Image = ImmagineBianca(100, 140)
        PictureBoxDEMO.Image = ImmagineDEMO()
    End Sub

    Private Function ImmagineBianca(ByVal Larghezza As Integer, ByVal Altezza As Integer) As Image
        Dim Immagine As New Bitmap(Larghezza, Altezza)
        Using g As Graphics = Graphics.FromImage(Immagine)
            g.Clear(Color.White)
        End Using
        Return Immagine
    End Function

    ''' <summary>
    ''' Scritta DEMO su fondo trasparente: in modalità demo viene disegnata sopra la pagina stampata.
    ''' </summary>
    Private Function ImmagineDEMO() As Image
        Dim Immagine As New Bitmap(350, 550)
        Using g As Graphics = Graphics.FromImage(Immagine)
            g.Clear(Color.Transparent)
            g.TranslateTransform(175, 275)
            g.RotateTransform(-60)
            Using Carattere As New Font("Arial", 72, FontStyle.Bold)
                Using Pennello As New SolidBrush(Color.FromArgb(90, Color.Gray))
                    Dim Misura As SizeF = g.MeasureString("DEMO", Carattere)
                    g.DrawString("DEMO", Carattere, Pennello, -Misura.Width / 2, -Misura.Height / 2)
                End Using
            End Using
        End Using
        Return Immagine
    End Function
End Class
