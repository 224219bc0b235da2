Partial Class LumForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TxPlanoTrab As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TxLarg As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxComp As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxAltSusp As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxPd As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxNomeAmb As System.Windows.Forms.TextBox
    Friend WithEvents TbLin As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TbCol As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TbLlf As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TbReflCoef As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TbFiltro As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents CbApli As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents CbInst As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents CbOpt As System.Windows.Forms.ComboBox
    Friend WithEvents DgLumResult As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents BtCalcQt As System.Windows.Forms.Button
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents CbAtividade As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ChbLinear As System.Windows.Forms.CheckBox
    Friend WithEvents TbIluminancia As System.Windows.Forms.TextBox
    Friend WithEvents CbIluminancia As System.Windows.Forms.ComboBox
    Friend WithEvents LbEmax As System.Windows.Forms.Label
    Friend WithEvents LbEmin As System.Windows.Forms.Label
    Friend WithEvents LbEm As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TbCodBak As System.Windows.Forms.TextBox
    Friend WithEvents CbCod As System.Windows.Forms.ComboBox
    Friend WithEvents CbDescr As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents LbIP As System.Windows.Forms.Label
    Friend WithEvents CbIP As System.Windows.Forms.ComboBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TbFiltro = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.CbApli = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.CbInst = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.CbOpt = New System.Windows.Forms.ComboBox()
        Me.ChbLinear = New System.Windows.Forms.CheckBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.DgLumResult = New System.Windows.Forms.DataGridView()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxComp = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxLarg = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxPd = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TxPlanoTrab = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxAltSusp = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TbLlf = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TbReflCoef = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TbLin = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TbCol = New System.Windows.Forms.TextBox()
        Me.BtCalcQt = New System.Windows.Forms.Button()
        Me.TbIluminancia = New System.Windows.Forms.TextBox()
        Me.LbEm = New System.Windows.Forms.Label()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.CbCod = New System.Windows.Forms.ComboBox()
        Me.CbDescr = New System.Windows.Forms.ComboBox()
        Me.LbCor = New System.Windows.Forms.Label()
        Me.CbCor = New System.Windows.Forms.ComboBox()
        Me.LbIP = New System.Windows.Forms.Label()
        Me.CbIP = New System.Windows.Forms.ComboBox()
        Me.LbTensao = New System.Windows.Forms.Label()
        Me.CbTensao = New System.Windows.Forms.ComboBox()
        Me.LbDimer = New System.Windows.Forms.Label()
        Me.CbDimer = New System.Windows.Forms.ComboBox()
        Me.LbCabo = New System.Windows.Forms.Label()
        Me.CbCabo = New System.Windows.Forms.ComboBox()
        Me.LbComprCabo = New System.Windows.Forms.Label()
        Me.CbComprCabo = New System.Windows.Forms.ComboBox()
        Me.LbGarantia = New System.Windows.Forms.Label()
        Me.CbGarantia = New System.Windows.Forms.ComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TbObs = New System.Windows.Forms.TextBox()
        Me.LbCoresp = New System.Windows.Forms.Label()
        Me.TbCoresp = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        CType(Me.DgLumResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 15)
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "Nome ou descrição"
        '
        'TbFiltro
        '
        Me.TbFiltro.Location = New System.Drawing.Point(120, 12)
        Me.TbFiltro.Name = "TbFiltro"
        Me.TbFiltro.Size = New System.Drawing.Size(150, 20)
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(285, 15)
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "Aplicação"
        '
        'CbApli
        '
        Me.CbApli.Location = New System.Drawing.Point(345, 12)
        Me.CbApli.Name = "CbApli"
        Me.CbApli.Size = New System.Drawing.Size(110, 21)
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(470, 15)
        Me.Label14.Name = "Label14"
        Me.Label14.Text = "Instalação"
        '
        'CbInst
        '
        Me.CbInst.Location = New System.Drawing.Point(535, 12)
        Me.CbInst.Name = "CbInst"
        Me.CbInst.Size = New System.Drawing.Size(110, 21)
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(660, 15)
        Me.Label15.Name = "Label15"
        Me.Label15.Text = "Óptica"
        '
        'CbOpt
        '
        Me.CbOpt.Location = New System.Drawing.Point(705, 12)
        Me.CbOpt.Name = "CbOpt"
        Me.CbOpt.Size = New System.Drawing.Size(110, 21)
        '
        'ChbLinear
        '
        Me.ChbLinear.Location = New System.Drawing.Point(830, 14)
        Me.ChbLinear.Name = "ChbLinear"
        Me.ChbLinear.Size = New System.Drawing.Size(70, 17)
        Me.ChbLinear.Text = "Linear"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(905, 10)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(75, 23)
        Me.Button5.Text = "Filtrar"
        '
        'DgLumResult
        '
        Me.DgLumResult.AllowUserToAddRows = False
        Me.DgLumResult.ReadOnly = True
        Me.DgLumResult.Location = New System.Drawing.Point(12, 45)
        Me.DgLumResult.Name = "DgLumResult"
        Me.DgLumResult.Size = New System.Drawing.Size(750, 220)
        '
        'PictureBox1
        '
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.Location = New System.Drawing.Point(775, 45)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(205, 220)
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 286)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Comprimento (m)"
        '
        'TxComp
        '
        Me.TxComp.Location = New System.Drawing.Point(150, 283)
        Me.TxComp.Name = "TxComp"
        Me.TxComp.Size = New System.Drawing.Size(70, 20)
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 312)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Largura (m)"
        '
        'TxLarg
        '
        Me.TxLarg.Location = New System.Drawing.Point(150, 309)
        Me.TxLarg.Name = "TxLarg"
        Me.TxLarg.Size = New System.Drawing.Size(70, 20)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 338)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Pé-direito (m)"
        '
        'TxPd
        '
        Me.TxPd.Location = New System.Drawing.Point(150, 335)
        Me.TxPd.Name = "TxPd"
        Me.TxPd.Size = New System.Drawing.Size(70, 20)
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(12, 364)
        Me.Label13.Name = "Label13"
        Me.Label13.Text = "Plano de trabalho (m)"
        '
        'TxPlanoTrab
        '
        Me.TxPlanoTrab.Location = New System.Drawing.Point(150, 361)
        Me.TxPlanoTrab.Name = "TxPlanoTrab"
        Me.TxPlanoTrab.Size = New System.Drawing.Size(70, 20)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 390)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Altura de suspensão (m)"
        '
        'TxAltSusp
        '
        Me.TxAltSusp.Location = New System.Drawing.Point(150, 387)
        Me.TxAltSusp.Name = "TxAltSusp"
        Me.TxAltSusp.Size = New System.Drawing.Size(70, 20)
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(240, 286)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Fator de perdas"
        '
        'TbLlf
        '
        Me.TbLlf.Location = New System.Drawing.Point(350, 283)
        Me.TbLlf.Name = "TbLlf"
        Me.TbLlf.Size = New System.Drawing.Size(70, 20)
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(240, 312)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "Coef. de reflexão"
        '
        'TbReflCoef
        '
        Me.TbReflCoef.Location = New System.Drawing.Point(350, 309)
        Me.TbReflCoef.Name = "TbReflCoef"
        Me.TbReflCoef.Size = New System.Drawing.Size(70, 20)
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(240, 338)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Linhas"
        '
        'TbLin
        '
        Me.TbLin.Location = New System.Drawing.Point(350, 335)
        Me.TbLin.Name = "TbLin"
        Me.TbLin.Size = New System.Drawing.Size(70, 20)
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(240, 364)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Colunas"
        '
        'TbCol
        '
        Me.TbCol.Location = New System.Drawing.Point(350, 361)
        Me.TbCol.Name = "TbCol"
        Me.TbCol.Size = New System.Drawing.Size(70, 20)
        '
        'BtCalcQt
        '
        Me.BtCalcQt.Location = New System.Drawing.Point(240, 385)
        Me.BtCalcQt.Name = "BtCalcQt"
        Me.BtCalcQt.Size = New System.Drawing.Size(105, 23)
        Me.BtCalcQt.Text = "Calcular p/ (lx):"
        '
        'TbIluminancia
        '
        Me.TbIluminancia.Location = New System.Drawing.Point(350, 387)
        Me.TbIluminancia.Name = "TbIluminancia"
        Me.TbIluminancia.Size = New System.Drawing.Size(70, 20)
        '
        'LbEm
        '
        Me.LbEm.AutoSize = True
        Me.LbEm.Location = New System.Drawing.Point(240, 416)
        Me.LbEm.Name = "LbEm"
        Me.LbEm.Text = "Em="
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(350, 413)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(70, 23)
        Me.Button4.Text = "Recalcular"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(440, 286)
        Me.Label18.Name = "Label18"
        Me.Label18.Text = "Código"
        '
        'CbCod
        '
        Me.CbCod.Location = New System.Drawing.Point(560, 283)
        Me.CbCod.Name = "CbCod"
        Me.CbCod.Size = New System.Drawing.Size(130, 21)
        '
        'CbDescr
        '
        Me.CbDescr.Location = New System.Drawing.Point(560, 309)
        Me.CbDescr.Name = "CbDescr"
        Me.CbDescr.Size = New System.Drawing.Size(130, 21)
        '
        'LbCor
        '
        Me.LbCor.AutoSize = True
        Me.LbCor.Location = New System.Drawing.Point(440, 338)
        Me.LbCor.Name = "LbCor"
        Me.LbCor.Text = "Cor"
        '
        'CbCor
        '
        Me.CbCor.Location = New System.Drawing.Point(560, 335)
        Me.CbCor.Name = "CbCor"
        Me.CbCor.Size = New System.Drawing.Size(130, 21)
        '
        'LbIP
        '
        Me.LbIP.AutoSize = True
        Me.LbIP.Location = New System.Drawing.Point(440, 364)
        Me.LbIP.Name = "LbIP"
        Me.LbIP.Text = "IP"
        '
        'CbIP
        '
        Me.CbIP.Location = New System.Drawing.Point(560, 361)
        Me.CbIP.Name = "CbIP"
        Me.CbIP.Size = New System.Drawing.Size(130, 21)
        '
        'LbTensao
        '
        Me.LbTensao.AutoSize = True
        Me.LbTensao.Location = New System.Drawing.Point(440, 390)
        Me.LbTensao.Name = "LbTensao"
        Me.LbTensao.Text = "Tensão"
        '
        'CbTensao
        '
        Me.CbTensao.Location = New System.Drawing.Point(560, 387)
        Me.CbTensao.Name = "CbTensao"
        Me.CbTensao.Size = New System.Drawing.Size(130, 21)
        '
        'LbDimer
        '
        Me.LbDimer.AutoSize = True
        Me.LbDimer.Location = New System.Drawing.Point(440, 416)
        Me.LbDimer.Name = "LbDimer"
        Me.LbDimer.Text = "Dimerização"
        '
        'CbDimer
        '
        Me.CbDimer.Location = New System.Drawing.Point(560, 413)
        Me.CbDimer.Name = "CbDimer"
        Me.CbDimer.Size = New System.Drawing.Size(130, 21)
        '
        'LbCabo
        '
        Me.LbCabo.AutoSize = True
        Me.LbCabo.Location = New System.Drawing.Point(710, 286)
        Me.LbCabo.Name = "LbCabo"
        Me.LbCabo.Text = "Tipo de cabo"
        '
        'CbCabo
        '
        Me.CbCabo.Location = New System.Drawing.Point(820, 283)
        Me.CbCabo.Name = "CbCabo"
        Me.CbCabo.Size = New System.Drawing.Size(160, 21)
        '
        'LbComprCabo
        '
        Me.LbComprCabo.AutoSize = True
        Me.LbComprCabo.Location = New System.Drawing.Point(710, 312)
        Me.LbComprCabo.Name = "LbComprCabo"
        Me.LbComprCabo.Text = "Compr. do cabo"
        '
        'CbComprCabo
        '
        Me.CbComprCabo.Location = New System.Drawing.Point(820, 309)
        Me.CbComprCabo.Name = "CbComprCabo"
        Me.CbComprCabo.Size = New System.Drawing.Size(160, 21)
        '
        'LbGarantia
        '
        Me.LbGarantia.AutoSize = True
        Me.LbGarantia.Location = New System.Drawing.Point(710, 338)
        Me.LbGarantia.Name = "LbGarantia"
        Me.LbGarantia.Text = "Garantia"
        '
        'CbGarantia
        '
        Me.CbGarantia.Location = New System.Drawing.Point(820, 335)
        Me.CbGarantia.Name = "CbGarantia"
        Me.CbGarantia.Size = New System.Drawing.Size(160, 21)
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(710, 364)
        Me.Label26.Name = "Label26"
        Me.Label26.Text = "Observações"
        '
        'TbObs
        '
        Me.TbObs.Location = New System.Drawing.Point(820, 361)
        Me.TbObs.Name = "TbObs"
        Me.TbObs.Size = New System.Drawing.Size(160, 20)
        '
        'LbCoresp
        '
        Me.LbCoresp.AutoSize = True
        Me.LbCoresp.Location = New System.Drawing.Point(710, 390)
        Me.LbCoresp.Name = "LbCoresp"
        Me.LbCoresp.Text = "Correspondência"
        '
        'TbCoresp
        '
        Me.TbCoresp.Location = New System.Drawing.Point(820, 387)
        Me.TbCoresp.Name = "TbCoresp"
        Me.TbCoresp.Size = New System.Drawing.Size(160, 20)
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(560, 450)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(100, 25)
        Me.Button2.Text = "Inserir"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(665, 450)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(100, 25)
        Me.Button1.Text = "Inserir pontual"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(770, 450)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(100, 25)
        Me.Button3.Text = "Inserir linear"
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(880, 450)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(100, 25)
        Me.Button6.Text = "Cancelar"
        '
        'LumForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(992, 487)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.TbFiltro)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.CbApli)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.CbInst)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.CbOpt)
        Me.Controls.Add(Me.ChbLinear)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.DgLumResult)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TxComp)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TxLarg)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxPd)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.TxPlanoTrab)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxAltSusp)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TbLlf)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TbReflCoef)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TbLin)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TbCol)
        Me.Controls.Add(Me.BtCalcQt)
        Me.Controls.Add(Me.TbIluminancia)
        Me.Controls.Add(Me.LbEm)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.CbCod)
        Me.Controls.Add(Me.CbDescr)
        Me.Controls.Add(Me.LbCor)
        Me.Controls.Add(Me.CbCor)
        Me.Controls.Add(Me.LbIP)
        Me.Controls.Add(Me.CbIP)
        Me.Controls.Add(Me.LbTensao)
        Me.Controls.Add(Me.CbTensao)
        Me.Controls.Add(Me.LbDimer)
        Me.Controls.Add(Me.CbDimer)
        Me.Controls.Add(Me.LbCabo)
        Me.Controls.Add(Me.CbCabo)
        Me.Controls.Add(Me.LbComprCabo)
        Me.Controls.Add(Me.CbComprCabo)
        Me.Controls.Add(Me.LbGarantia)
        Me.Controls.Add(Me.CbGarantia)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.TbObs)
        Me.Controls.Add(Me.LbCoresp)
        Me.Controls.Add(Me.TbCoresp)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button6)
        Me.Name = "LumForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Luminárias"
        CType(Me.DgLumResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
