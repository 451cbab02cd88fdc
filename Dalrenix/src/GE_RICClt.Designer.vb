<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GE_RICClt
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GE_RICClt))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtSvr = New System.Windows.Forms.TextBox()
        Me.txtIdRIC = New System.Windows.Forms.TextBox()
        Me.lblIdRIC = New System.Windows.Forms.Label()
        Me.lblSvr = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.psPthSel = New Dalrenix.UC_PthSel()
        Me.sb = New System.Windows.Forms.StatusStrip()
        Me.lblSt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lstLog = New System.Windows.Forms.ListBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.TmrExe = New Dalrenix.UC_TmrExe()
        Me.cmdDet = New System.Windows.Forms.Button()
        Me.cmdIni = New System.Windows.Forms.Button()
        Me.lblMin = New System.Windows.Forms.Label()
        Me.upMin = New System.Windows.Forms.NumericUpDown()
        Me.cmdEnv = New System.Windows.Forms.Button()
        Me.ntfPro = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ctxNtf = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuCtxRst = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCtxSal = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuMain = New System.Windows.Forms.MenuStrip()
        Me.mnuArch = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAbt = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuBscCfg = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSal = New System.Windows.Forms.ToolStripMenuItem()
        Me.AccionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuIni = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDet = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuEnv = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCopLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuElimLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.ttPro = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdCopLog = New System.Windows.Forms.Button()
        Me.cmdElimLog = New System.Windows.Forms.Button()
        Me.TmrCfg = New System.Windows.Forms.Timer(Me.components)
        Me.lblNom = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.sb.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.upMin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ctxNtf.SuspendLayout()
        Me.MnuMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.lblNom)
        Me.GroupBox1.Controls.Add(Me.txtSvr)
        Me.GroupBox1.Controls.Add(Me.txtIdRIC)
        Me.GroupBox1.Controls.Add(Me.lblIdRIC)
        Me.GroupBox1.Controls.Add(Me.lblSvr)
        Me.GroupBox1.Location = New System.Drawing.Point(2, 25)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(335, 72)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Servidor"
        '
        'txtSvr
        '
        Me.txtSvr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSvr.Location = New System.Drawing.Point(70, 45)
        Me.txtSvr.Name = "txtSvr"
        Me.txtSvr.Size = New System.Drawing.Size(238, 21)
        Me.txtSvr.TabIndex = 3
        '
        'txtIdRIC
        '
        Me.txtIdRIC.Location = New System.Drawing.Point(70, 20)
        Me.txtIdRIC.MaxLength = 4
        Me.txtIdRIC.Name = "txtIdRIC"
        Me.txtIdRIC.Size = New System.Drawing.Size(39, 21)
        Me.txtIdRIC.TabIndex = 1
        '
        'lblIdRIC
        '
        Me.lblIdRIC.AutoSize = True
        Me.lblIdRIC.Location = New System.Drawing.Point(42, 23)
        Me.lblIdRIC.Name = "lblIdRIC"
        Me.lblIdRIC.Size = New System.Drawing.Size(22, 13)
        Me.lblIdRIC.TabIndex = 0
        Me.lblIdRIC.Text = "ID:"
        '
        'lblSvr
        '
        Me.lblSvr.AutoSize = True
        Me.lblSvr.Location = New System.Drawing.Point(16, 48)
        Me.lblSvr.Name = "lblSvr"
        Me.lblSvr.Size = New System.Drawing.Size(51, 13)
        Me.lblSvr.TabIndex = 2
        Me.lblSvr.Text = "Servidor:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.psPthSel)
        Me.GroupBox2.Location = New System.Drawing.Point(2, 103)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(335, 53)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Carpeta base"
        '
        'psPthSel
        '
        Me.psPthSel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.psPthSel.Location = New System.Drawing.Point(10, 19)
        Me.psPthSel.Name = "psPthSel"
        Me.psPthSel.SelPth = Nothing
        Me.psPthSel.Size = New System.Drawing.Size(319, 23)
        Me.psPthSel.TabIndex = 0
        '
        'sb
        '
        Me.sb.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblSt})
        Me.sb.Location = New System.Drawing.Point(0, 410)
        Me.sb.Name = "sb"
        Me.sb.Size = New System.Drawing.Size(343, 22)
        Me.sb.TabIndex = 6
        Me.sb.Text = "StatusStrip1"
        '
        'lblSt
        '
        Me.lblSt.Name = "lblSt"
        Me.lblSt.Size = New System.Drawing.Size(328, 17)
        Me.lblSt.Spring = True
        Me.lblSt.Text = "Listo"
        '
        'lstLog
        '
        Me.lstLog.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstLog.FormattingEnabled = True
        Me.lstLog.Location = New System.Drawing.Point(2, 259)
        Me.lstLog.Name = "lstLog"
        Me.lstLog.Size = New System.Drawing.Size(335, 121)
        Me.lstLog.TabIndex = 3
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.TmrExe)
        Me.GroupBox3.Controls.Add(Me.cmdDet)
        Me.GroupBox3.Controls.Add(Me.cmdIni)
        Me.GroupBox3.Controls.Add(Me.lblMin)
        Me.GroupBox3.Controls.Add(Me.upMin)
        Me.GroupBox3.Controls.Add(Me.cmdEnv)
        Me.GroupBox3.Location = New System.Drawing.Point(2, 162)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(335, 91)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Envio"
        '
        'TmrExe
        '
        Me.TmrExe.EsEnMin = False
        Me.TmrExe.Location = New System.Drawing.Point(10, 52)
        Me.TmrExe.Name = "TmrExe"
        Me.TmrExe.Size = New System.Drawing.Size(75, 23)
        Me.TmrExe.TabIndex = 2
        '
        'cmdDet
        '
        Me.cmdDet.Image = My.Resources.Resources._Stop
        Me.cmdDet.Location = New System.Drawing.Point(160, 52)
        Me.cmdDet.Name = "cmdDet"
        Me.cmdDet.Size = New System.Drawing.Size(35, 25)
        Me.cmdDet.TabIndex = 4
        Me.cmdDet.UseVisualStyleBackColor = True
        '
        'cmdIni
        '
        Me.cmdIni.Image = My.Resources.Resources.Play
        Me.cmdIni.Location = New System.Drawing.Point(120, 52)
        Me.cmdIni.Name = "cmdIni"
        Me.cmdIni.Size = New System.Drawing.Size(34, 25)
        Me.cmdIni.TabIndex = 3
        Me.cmdIni.UseVisualStyleBackColor = True
        '
        'lblMin
        '
        Me.lblMin.AutoSize = True
        Me.lblMin.Location = New System.Drawing.Point(13, 24)
        Me.lblMin.Name = "lblMin"
        Me.lblMin.Size = New System.Drawing.Size(124, 13)
        Me.lblMin.TabIndex = 0
        Me.lblMin.Text = "Próxima ejecución (Min):"
        '
        'upMin
        '
        Me.upMin.Location = New System.Drawing.Point(152, 20)
        Me.upMin.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me.upMin.Name = "upMin"
        Me.upMin.Size = New System.Drawing.Size(43, 21)
        Me.upMin.TabIndex = 1
        Me.upMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdEnv
        '
        Me.cmdEnv.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEnv.Location = New System.Drawing.Point(244, 20)
        Me.cmdEnv.Name = "cmdEnv"
        Me.cmdEnv.Size = New System.Drawing.Size(85, 59)
        Me.cmdEnv.TabIndex = 5
        Me.cmdEnv.Text = "Enviar archivos"
        Me.cmdEnv.UseVisualStyleBackColor = True
        '
        'ntfPro
        '
        Me.ntfPro.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ntfPro.ContextMenuStrip = Me.ctxNtf
        Me.ntfPro.Icon = CType(resources.GetObject("ntfPro.Icon"), System.Drawing.Icon)
        Me.ntfPro.Text = "NotifyIcon1"
        Me.ntfPro.Visible = True
        '
        'ctxNtf
        '
        Me.ctxNtf.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCtxRst, Me.ToolStripSeparator1, Me.mnuCtxSal})
        Me.ctxNtf.Name = "ctxNtf"
        Me.ctxNtf.Size = New System.Drawing.Size(134, 54)
        '
        'mnuCtxRst
        '
        Me.mnuCtxRst.Name = "mnuCtxRst"
        Me.mnuCtxRst.Size = New System.Drawing.Size(133, 22)
        Me.mnuCtxRst.Text = "&Restaurar"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(130, 6)
        '
        'mnuCtxSal
        '
        Me.mnuCtxSal.Name = "mnuCtxSal"
        Me.mnuCtxSal.Size = New System.Drawing.Size(133, 22)
        Me.mnuCtxSal.Text = "&Salir"
        '
        'MnuMain
        '
        Me.MnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuArch, Me.AccionesToolStripMenuItem})
        Me.MnuMain.Location = New System.Drawing.Point(0, 0)
        Me.MnuMain.Name = "MnuMain"
        Me.MnuMain.Size = New System.Drawing.Size(343, 24)
        Me.MnuMain.TabIndex = 8
        Me.MnuMain.Text = "MenuStrip1"
        '
        'mnuArch
        '
        Me.mnuArch.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAbt, Me.ToolStripSeparator2, Me.mnuBscCfg, Me.ToolStripSeparator3, Me.mnuSal})
        Me.mnuArch.Name = "mnuArch"
        Me.mnuArch.Size = New System.Drawing.Size(55, 20)
        Me.mnuArch.Text = "&Archivo"
        '
        'mnuAbt
        '
        Me.mnuAbt.Name = "mnuAbt"
        Me.mnuAbt.Size = New System.Drawing.Size(196, 22)
        Me.mnuAbt.Text = "&Acecar de..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(193, 6)
        '
        'mnuBscCfg
        '
        Me.mnuBscCfg.Name = "mnuBscCfg"
        Me.mnuBscCfg.Size = New System.Drawing.Size(196, 22)
        Me.mnuBscCfg.Text = "&Buscar configuración..."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(193, 6)
        '
        'mnuSal
        '
        Me.mnuSal.Name = "mnuSal"
        Me.mnuSal.Size = New System.Drawing.Size(196, 22)
        Me.mnuSal.Text = "&Salir"
        '
        'AccionesToolStripMenuItem
        '
        Me.AccionesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuIni, Me.mnuDet, Me.ToolStripSeparator4, Me.mnuEnv, Me.ToolStripSeparator5, Me.mnuCopLog, Me.mnuElimLog})
        Me.AccionesToolStripMenuItem.Name = "AccionesToolStripMenuItem"
        Me.AccionesToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.AccionesToolStripMenuItem.Text = "A&cciones"
        '
        'mnuIni
        '
        Me.mnuIni.Image = My.Resources.Resources.Play
        Me.mnuIni.Name = "mnuIni"
        Me.mnuIni.Size = New System.Drawing.Size(158, 22)
        Me.mnuIni.Text = "&Iniciar"
        '
        'mnuDet
        '
        Me.mnuDet.Image = My.Resources.Resources._Stop
        Me.mnuDet.Name = "mnuDet"
        Me.mnuDet.Size = New System.Drawing.Size(158, 22)
        Me.mnuDet.Text = "&Detener"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(155, 6)
        '
        'mnuEnv
        '
        Me.mnuEnv.Name = "mnuEnv"
        Me.mnuEnv.Size = New System.Drawing.Size(158, 22)
        Me.mnuEnv.Text = "&Enviar archivos"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(155, 6)
        '
        'mnuCopLog
        '
        Me.mnuCopLog.Name = "mnuCopLog"
        Me.mnuCopLog.Size = New System.Drawing.Size(158, 22)
        Me.mnuCopLog.Text = "&Copiar Log"
        '
        'mnuElimLog
        '
        Me.mnuElimLog.Name = "mnuElimLog"
        Me.mnuElimLog.Size = New System.Drawing.Size(158, 22)
        Me.mnuElimLog.Text = "Eli&minar Log"
        '
        'cmdCopLog
        '
        Me.cmdCopLog.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCopLog.Image = My.Resources.Resources.Copy
        Me.cmdCopLog.Location = New System.Drawing.Point(274, 386)
        Me.cmdCopLog.Name = "cmdCopLog"
        Me.cmdCopLog.Size = New System.Drawing.Size(28, 23)
        Me.cmdCopLog.TabIndex = 4
        Me.cmdCopLog.UseVisualStyleBackColor = True
        '
        'cmdElimLog
        '
        Me.cmdElimLog.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdElimLog.Image = My.Resources.Resources.Elim
        Me.cmdElimLog.Location = New System.Drawing.Point(308, 386)
        Me.cmdElimLog.Name = "cmdElimLog"
        Me.cmdElimLog.Size = New System.Drawing.Size(29, 23)
        Me.cmdElimLog.TabIndex = 5
        Me.cmdElimLog.UseVisualStyleBackColor = True
        '
        'TmrCfg
        '
        Me.TmrCfg.Interval = 1000
        '
        'lblNom
        '
        Me.lblNom.AutoSize = True
        Me.lblNom.Location = New System.Drawing.Point(117, 23)
        Me.lblNom.Name = "lblNom"
        Me.lblNom.Size = New System.Drawing.Size(19, 13)
        Me.lblNom.TabIndex = 4
        Me.lblNom.Text = "..."
        '
        'GE_RICClt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(343, 432)
        Me.Controls.Add(Me.cmdElimLog)
        Me.Controls.Add(Me.cmdCopLog)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.lstLog)
        Me.Controls.Add(Me.sb)
        Me.Controls.Add(Me.MnuMain)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MnuMain
        Me.MinimumSize = New System.Drawing.Size(350, 437)
        Me.Name = "GE_RICClt"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Servicio de Transporte RIC"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.sb.ResumeLayout(False)
        Me.sb.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.upMin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ctxNtf.ResumeLayout(False)
        Me.MnuMain.ResumeLayout(False)
        Me.MnuMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtSvr As System.Windows.Forms.TextBox
    Friend WithEvents lblSvr As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents sb As System.Windows.Forms.StatusStrip
    Friend WithEvents lblSt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lstLog As System.Windows.Forms.ListBox
    Friend WithEvents lblIdRIC As System.Windows.Forms.Label
    Friend WithEvents txtIdRIC As System.Windows.Forms.TextBox
    Friend WithEvents psPthSel As Dalrenix.UC_PthSel
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents TmrExe As Dalrenix.UC_TmrExe
    Friend WithEvents cmdDet As System.Windows.Forms.Button
    Friend WithEvents cmdIni As System.Windows.Forms.Button
    Friend WithEvents lblMin As System.Windows.Forms.Label
    Friend WithEvents upMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmdEnv As System.Windows.Forms.Button
    Friend WithEvents ntfPro As System.Windows.Forms.NotifyIcon
    Friend WithEvents MnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuArch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxNtf As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuCtxRst As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCtxSal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ttPro As System.Windows.Forms.ToolTip
    Friend WithEvents cmdCopLog As System.Windows.Forms.Button
    Friend WithEvents cmdElimLog As System.Windows.Forms.Button
    Friend WithEvents mnuAbt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuBscCfg As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TmrCfg As System.Windows.Forms.Timer
    Friend WithEvents AccionesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuIni As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEnv As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuCopLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuElimLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblNom As System.Windows.Forms.Label

End Class
