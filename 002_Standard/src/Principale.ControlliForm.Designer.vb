Partial Class Principale
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentControlliForm()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Principale))
        '
        'TextBoxInsCli
        '
        Me.TextBoxInsCli.Size = New System.Drawing.Size(64, 22)
        Me.TextBoxInsCli.TabIndex = 122
        Me.TextBoxInsCli.Text = "0"
        Me.TextBoxInsCli.Visible = False
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.Location = New System.Drawing.Point(8, 9)
        Me.Label89.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(133, 17)
        Me.Label89.TabIndex = 116
        Me.Label89.Text = "Ottica/Oculista - 0/1"
        Me.Label89.Visible = False
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.Location = New System.Drawing.Point(1475, 507)
        Me.Label92.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(84, 17)
        Me.Label92.TabIndex = 257
        Me.Label92.Text = "APL System"
        Me.Label92.Visible = False
        '
        'TextBoxAPLSystem
        '
        Me.TextBoxAPLSystem.Location = New System.Drawing.Point(1591, 504)
        Me.TextBoxAPLSystem.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxAPLSystem.Name = "TextBoxAPLSystem"
        Me.TextBoxAPLSystem.Size = New System.Drawing.Size(68, 22)
        Me.TextBoxAPLSystem.TabIndex = 256
        Me.TextBoxAPLSystem.Text = "NO"
        Me.TextBoxAPLSystem.Visible = False
        '
        'TextBoxAPLNumMAZ
        '
        Me.TextBoxAPLNumMAZ.Location = New System.Drawing.Point(1667, 504)
        Me.TextBoxAPLNumMAZ.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxAPLNumMAZ.Name = "TextBoxAPLNumMAZ"
        Me.TextBoxAPLNumMAZ.Size = New System.Drawing.Size(42, 22)
        Me.TextBoxAPLNumMAZ.TabIndex = 258
        Me.TextBoxAPLNumMAZ.Text = "0"
        Me.TextBoxAPLNumMAZ.Visible = False
        '
        'Principale
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1765, 915)
        Me.Controls.Add(Me.TextBoxAPLNumMAZ)
        Me.Controls.Add(Me.Label92)
        Me.Controls.Add(Me.TextBoxAPLSystem)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.DateTimePickerOnLine)
        Me.Controls.Add(Me.Label87)
        Me.Controls.Add(Me.Label85)
        Me.Controls.Add(Me.Label86)
        Me.Controls.Add(Me.TextBoxRinnovo)
        Me.Controls.Add(Me.TextBoxAggAuto)
        Me.Controls.Add(Me.Label84)
        Me.Controls.Add(Me.Label83)
        Me.Controls.Add(Me.DBOLcorrente)
        Me.Controls.Add(Me.Label82)
        Me.Controls.Add(Me.TextBoxPass1Ac)
        Me.Controls.Add(Me.TextBoxMagID)
        Me.Controls.Add(Me.Label81)
        Me.Controls.Add(Me.TextBoxMagNome)
        Me.Controls.Add(Me.Label79)
        Me.Controls.Add(Me.TextBoxREanagrafica)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Label77)
        Me.Controls.Add(Me.TextBoxLoad)
        Me.Controls.Add(Me.Label76)
        Me.Controls.Add(Me.TextBoxPresentazione)
        Me.Controls.Add(Me.Label74)
        Me.Controls.Add(Me.TextBoxInternetCheck)
        Me.Controls.Add(Me.Label69)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Label59)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Label58)
        Me.Controls.Add(Me.TextBoxiAccount)
        Me.Controls.Add(Me.Label57)
        Me.Controls.Add(Me.TextBoxiPreventivi)
        Me.Controls.Add(Me.Label56)
        Me.Controls.Add(Me.TextBoxiScadenzario)
        Me.Controls.Add(Me.Label55)
        Me.Controls.Add(Me.TextBoxiContabilità)
        Me.Controls.Add(Me.Label54)
        Me.Controls.Add(Me.TextBoxiMerce)
        Me.Controls.Add(Me.Label53)
        Me.Controls.Add(Me.TextBoxiAnagrafica)
        Me.Controls.Add(Me.Label52)
        Me.Controls.Add(Me.TextBoxiSystem)
        Me.Controls.Add(Me.Label48)
        Me.Controls.Add(Me.TextBoxiPassword)
        Me.Controls.Add(Me.Label49)
        Me.Controls.Add(Me.TextBoxiUser)
        Me.Controls.Add(Me.Label50)
        Me.Controls.Add(Me.TextBoxiDatabase)
        Me.Controls.Add(Me.Label51)
        Me.Controls.Add(Me.TextBoxiIndirizzo)
        Me.Controls.Add(Me.Label44)
        Me.Controls.Add(Me.TextBoxSTAR)
        Me.Controls.Add(Me.Label45)
        Me.Controls.Add(Me.TextBoxSILVER)
        Me.Controls.Add(Me.Label46)
        Me.Controls.Add(Me.TextBoxIVORY)
        Me.Controls.Add(Me.Label47)
        Me.Controls.Add(Me.TextBoxGOLD)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.CheckBox3)
        Me.Controls.Add(Me.Label43)
        Me.Controls.Add(Me.TextBoxDEMO)
        Me.Controls.Add(Me.Label42)
        Me.Controls.Add(Me.TextBoxPermesso)
        Me.Controls.Add(Me.Label41)
        Me.Controls.Add(Me.TextBoxSMS)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Label39)
        Me.Controls.Add(Me.TextBoxTelTec)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.BoxTessereFidelity)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.CaricoINS)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.RicCliTip)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.SistemaVisite)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.SERIALC)
        Me.Controls.Add(Me.VARIVA2)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.VARIVA1)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.IVA2123)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.TextBoxNMaxFatture)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.TextBoxNegozioFatture)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.TextBoxCircuitoFatture)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.TextBoxPassFatture)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.TextBoxUserFatture)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.TextBoxDataBaseFatture)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.TextBoxDominioFatture)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.TextBoxFOL)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.IVA2021)
        Me.Controls.Add(Me.Label80)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.TextBoxDaCPR)
        Me.Controls.Add(Me.TextBoxPassMySql)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.TextBoxUserMySql)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.TextBoxDataBaseMySql)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.TextBoxDominioMySql)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.OrdinazioneINS)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.TextBoxLocal)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.TextBoxROL)
        Me.Controls.Add(Me.TextModuliN)
        Me.Controls.Add(Me.TextModuli)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.TextSchedaCli)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.TextCompleanni)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.EscluseFatture)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.FattureINS)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.BustaCLi)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "Principale"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "TORVALIO Ottica"
        Me.TransparencyKey = System.Drawing.SystemColors.Control
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
