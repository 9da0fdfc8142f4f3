<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PList
  Inherits VBLibrary.VB6Form

  'Descartar substituições de formulário para limpar a lista de componentes.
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

  'Exigido pelo Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'OBSERVAÇÃO: O procedimento a seguir é exigido pelo Windows Form Designer
  'Pode ser modificado usando o Windows Form Designer.  
  'Não o modifique usando o editor de códigos.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PList))
    Me.frBusca = New VBLibrary.VB6Frame()
    Me.cmdSai = New VBLibrary.VB6CommandButton()
    Me.frBuscaCodigo = New VBLibrary.VB6Frame()
    Me.txArgumentoCodigo = New VBLibrary.VB6TextBox()
    Me.cmdBuscaCodigo = New VBLibrary.VB6CommandButton()
    Me.Label1 = New VBLibrary.VB6Label()
    Me.frBuscaNome = New VBLibrary.VB6Frame()
    Me.optArgum_001 = New VBLibrary.VB6OptionButton()
    Me.optArgum_000 = New VBLibrary.VB6OptionButton()
    Me.txArgumentoNome = New VBLibrary.VB6TextBox()
    Me.cmdBuscaNome = New VBLibrary.VB6CommandButton()
    Me.Label5 = New VBLibrary.VB6Label()
    Me.MenuStrip1 = New VBLibrary.VB6MainMenu()
    Me.mnuArquivo = New VBLibrary.VB6Menu()
    Me.mnuArqOpc_000 = New VBLibrary.VB6Menu()
    Me.mnuIncluir = New VBLibrary.VB6Menu()
    Me.mnuOrdem = New VBLibrary.VB6Menu()
    Me.mnuOrdOpc_000 = New VBLibrary.VB6Menu()
    Me.mnuOrdOpc_001 = New VBLibrary.VB6Menu()
    Me.mnuBusca = New VBLibrary.VB6Menu()
    Me.mnuProxBloco = New VBLibrary.VB6Menu()
    Me.mnuRestaura = New VBLibrary.VB6Menu()
    Me.mnuOpcoes = New VBLibrary.VB6Menu()
    Me.mnuOpcOpc_000 = New VBLibrary.VB6Menu()
    Me.mnuOpcOpc_001 = New VBLibrary.VB6Menu()
    Me.mnuOpcOpc_002 = New VBLibrary.VB6Menu()
    Me.mnuFiltros = New VBLibrary.VB6Menu()
    Me.Grid1 = New System.Windows.Forms.DataGridView()
    Me.frBusca.SuspendLayout()
    Me.frBuscaCodigo.SuspendLayout()
    Me.frBuscaNome.SuspendLayout()
    Me.MenuStrip1.SuspendLayout()
    CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'frBusca
    '
    Me.frBusca.BackColor = System.Drawing.SystemColors.Control
    Me.frBusca.Controls.Add(Me.cmdSai)
    Me.frBusca.Controls.Add(Me.frBuscaCodigo)
    Me.frBusca.Controls.Add(Me.frBuscaNome)
    Me.frBusca.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.frBusca.ForeColor = System.Drawing.SystemColors.ControlText
    Me.frBusca.Location = New System.Drawing.Point(7, 35)
    Me.frBusca.Name = "frBusca"
    Me.frBusca.Size = New System.Drawing.Size(309, 187)
    Me.frBusca.TabIndex = 1
    Me.frBusca.TabStop = False
    Me.frBusca.Visible = False
    '
    'cmdSai
    '
    Me.cmdSai.BackColor = System.Drawing.SystemColors.Control
    Me.cmdSai.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmdSai.ForeColor = System.Drawing.SystemColors.ControlText
    Me.cmdSai.Location = New System.Drawing.Point(248, 156)
    Me.cmdSai.Name = "cmdSai"
    Me.cmdSai.Size = New System.Drawing.Size(53, 22)
    Me.cmdSai.TabIndex = 12
    Me.cmdSai.Text = "Sai"
    Me.cmdSai.UseVisualStyleBackColor = False
    '
    'frBuscaCodigo
    '
    Me.frBuscaCodigo.BackColor = System.Drawing.SystemColors.Control
    Me.frBuscaCodigo.Controls.Add(Me.txArgumentoCodigo)
    Me.frBuscaCodigo.Controls.Add(Me.cmdBuscaCodigo)
    Me.frBuscaCodigo.Controls.Add(Me.Label1)
    Me.frBuscaCodigo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.frBuscaCodigo.ForeColor = System.Drawing.SystemColors.ControlText
    Me.frBuscaCodigo.Location = New System.Drawing.Point(8, 96)
    Me.frBuscaCodigo.Name = "frBuscaCodigo"
    Me.frBuscaCodigo.Size = New System.Drawing.Size(293, 53)
    Me.frBuscaCodigo.TabIndex = 8
    Me.frBuscaCodigo.TabStop = False
    Me.frBuscaCodigo.Text = "Busca por Código (Alfanumérico)"
    '
    'txArgumentoCodigo
    '
    Me.txArgumentoCodigo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txArgumentoCodigo.Location = New System.Drawing.Point(68, 24)
    Me.txArgumentoCodigo.MaxLength = 50
    Me.txArgumentoCodigo.Name = "txArgumentoCodigo"
    Me.txArgumentoCodigo.Size = New System.Drawing.Size(157, 20)
    Me.txArgumentoCodigo.TabIndex = 10
    '
    'cmdBuscaCodigo
    '
    Me.cmdBuscaCodigo.BackColor = System.Drawing.SystemColors.Control
    Me.cmdBuscaCodigo.Enabled = False
    Me.cmdBuscaCodigo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmdBuscaCodigo.ForeColor = System.Drawing.SystemColors.ControlText
    Me.cmdBuscaCodigo.Location = New System.Drawing.Point(232, 24)
    Me.cmdBuscaCodigo.Name = "cmdBuscaCodigo"
    Me.cmdBuscaCodigo.Size = New System.Drawing.Size(53, 22)
    Me.cmdBuscaCodigo.TabIndex = 9
    Me.cmdBuscaCodigo.Text = "Busca"
    Me.cmdBuscaCodigo.UseVisualStyleBackColor = False
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.BackColor = System.Drawing.SystemColors.Control
    Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label1.Location = New System.Drawing.Point(8, 28)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(58, 13)
    Me.Label1.TabIndex = 11
    Me.Label1.Text = "Argumento"
    '
    'frBuscaNome
    '
    Me.frBuscaNome.BackColor = System.Drawing.SystemColors.Control
    Me.frBuscaNome.Controls.Add(Me.optArgum_001)
    Me.frBuscaNome.Controls.Add(Me.optArgum_000)
    Me.frBuscaNome.Controls.Add(Me.txArgumentoNome)
    Me.frBuscaNome.Controls.Add(Me.cmdBuscaNome)
    Me.frBuscaNome.Controls.Add(Me.Label5)
    Me.frBuscaNome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.frBuscaNome.ForeColor = System.Drawing.SystemColors.ControlText
    Me.frBuscaNome.Location = New System.Drawing.Point(8, 8)
    Me.frBuscaNome.Name = "frBuscaNome"
    Me.frBuscaNome.Size = New System.Drawing.Size(293, 85)
    Me.frBuscaNome.TabIndex = 2
    Me.frBuscaNome.TabStop = False
    Me.frBuscaNome.Text = "Busca por Nome"
    '
    'optArgum_001
    '
    Me.optArgum_001.BackColor = System.Drawing.SystemColors.Control
    Me.optArgum_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.optArgum_001.ForeColor = System.Drawing.SystemColors.ControlText
    Me.optArgum_001.Location = New System.Drawing.Point(12, 36)
    Me.optArgum_001.Name = "optArgum_001"
    Me.optArgum_001.Size = New System.Drawing.Size(197, 17)
    Me.optArgum_001.TabIndex = 6
    Me.optArgum_001.TabStop = True
    Me.optArgum_001.Text = "Argumento em Qualquer Posição"
    Me.optArgum_001.UseVisualStyleBackColor = False
    '
    'optArgum_000
    '
    Me.optArgum_000.BackColor = System.Drawing.SystemColors.Control
    Me.optArgum_000.Checked = True
    Me.optArgum_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.optArgum_000.ForeColor = System.Drawing.SystemColors.ControlText
    Me.optArgum_000.Location = New System.Drawing.Point(12, 16)
    Me.optArgum_000.Name = "optArgum_000"
    Me.optArgum_000.Size = New System.Drawing.Size(163, 17)
    Me.optArgum_000.TabIndex = 5
    Me.optArgum_000.TabStop = True
    Me.optArgum_000.Text = "Iniciando pelo Argumento"
    Me.optArgum_000.UseVisualStyleBackColor = False
    '
    'txArgumentoNome
    '
    Me.txArgumentoNome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txArgumentoNome.Location = New System.Drawing.Point(68, 56)
    Me.txArgumentoNome.MaxLength = 50
    Me.txArgumentoNome.Name = "txArgumentoNome"
    Me.txArgumentoNome.Size = New System.Drawing.Size(157, 20)
    Me.txArgumentoNome.TabIndex = 4
    '
    'cmdBuscaNome
    '
    Me.cmdBuscaNome.BackColor = System.Drawing.SystemColors.Control
    Me.cmdBuscaNome.Enabled = False
    Me.cmdBuscaNome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmdBuscaNome.ForeColor = System.Drawing.SystemColors.ControlText
    Me.cmdBuscaNome.Location = New System.Drawing.Point(232, 56)
    Me.cmdBuscaNome.Name = "cmdBuscaNome"
    Me.cmdBuscaNome.Size = New System.Drawing.Size(53, 21)
    Me.cmdBuscaNome.TabIndex = 3
    Me.cmdBuscaNome.Text = "Busca"
    Me.cmdBuscaNome.UseVisualStyleBackColor = False
    '
    'Label5
    '
    Me.Label5.AutoSize = True
    Me.Label5.BackColor = System.Drawing.SystemColors.Control
    Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label5.Location = New System.Drawing.Point(8, 60)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(58, 13)
    Me.Label5.TabIndex = 7
    Me.Label5.Text = "Argumento"
    '
    'MenuStrip1
    '
    Me.MenuStrip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuArquivo, Me.mnuIncluir, Me.mnuOrdem, Me.mnuBusca, Me.mnuOpcoes, Me.mnuFiltros})
    Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
    Me.MenuStrip1.Name = "MenuStrip1"
    Me.MenuStrip1.Size = New System.Drawing.Size(324, 24)
    Me.MenuStrip1.TabIndex = 3
    '
    'mnuArquivo
    '
    Me.mnuArquivo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuArqOpc_000})
    Me.mnuArquivo.Name = "mnuArquivo"
    Me.mnuArquivo.Size = New System.Drawing.Size(55, 20)
    Me.mnuArquivo.Text = "&Arquivo"
    '
    'mnuArqOpc_000
    '
    Me.mnuArqOpc_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuArqOpc_000.Name = "mnuArqOpc_000"
    Me.mnuArqOpc_000.Size = New System.Drawing.Size(92, 22)
    Me.mnuArqOpc_000.Text = "Sai&r"
    '
    'mnuIncluir
    '
    Me.mnuIncluir.Name = "mnuIncluir"
    Me.mnuIncluir.Size = New System.Drawing.Size(47, 20)
    Me.mnuIncluir.Text = "&Incluir"
    '
    'mnuOrdem
    '
    Me.mnuOrdem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOrdOpc_000, Me.mnuOrdOpc_001})
    Me.mnuOrdem.Name = "mnuOrdem"
    Me.mnuOrdem.Size = New System.Drawing.Size(50, 20)
    Me.mnuOrdem.Text = "&Ordem"
    '
    'mnuOrdOpc_000
    '
    Me.mnuOrdOpc_000.Checked = True
    Me.mnuOrdOpc_000.CheckState = System.Windows.Forms.CheckState.Checked
    Me.mnuOrdOpc_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuOrdOpc_000.Name = "mnuOrdOpc_000"
    Me.mnuOrdOpc_000.Size = New System.Drawing.Size(121, 22)
    Me.mnuOrdOpc_000.Text = "&Código"
    '
    'mnuOrdOpc_001
    '
    Me.mnuOrdOpc_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuOrdOpc_001.Name = "mnuOrdOpc_001"
    Me.mnuOrdOpc_001.Size = New System.Drawing.Size(121, 22)
    Me.mnuOrdOpc_001.Text = "&Alfabética"
    '
    'mnuBusca
    '
    Me.mnuBusca.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuProxBloco, Me.mnuRestaura})
    Me.mnuBusca.Name = "mnuBusca"
    Me.mnuBusca.Size = New System.Drawing.Size(49, 20)
    Me.mnuBusca.Text = "&Busca"
    '
    'mnuProxBloco
    '
    Me.mnuProxBloco.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuProxBloco.Name = "mnuProxBloco"
    Me.mnuProxBloco.Size = New System.Drawing.Size(140, 22)
    Me.mnuProxBloco.Text = "&Próximo bloco"
    '
    'mnuRestaura
    '
    Me.mnuRestaura.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuRestaura.Name = "mnuRestaura"
    Me.mnuRestaura.Size = New System.Drawing.Size(140, 22)
    Me.mnuRestaura.Text = "&Restaura"
    '
    'mnuOpcoes
    '
    Me.mnuOpcoes.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpcOpc_000, Me.mnuOpcOpc_001, Me.mnuOpcOpc_002})
    Me.mnuOpcoes.Name = "mnuOpcoes"
    Me.mnuOpcoes.Size = New System.Drawing.Size(56, 20)
    Me.mnuOpcoes.Text = "O&pções"
    '
    'mnuOpcOpc_000
    '
    Me.mnuOpcOpc_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuOpcOpc_000.Name = "mnuOpcOpc_000"
    Me.mnuOpcOpc_000.Size = New System.Drawing.Size(134, 22)
    Me.mnuOpcOpc_000.Text = "Só &ativos"
    '
    'mnuOpcOpc_001
    '
    Me.mnuOpcOpc_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuOpcOpc_001.Name = "mnuOpcOpc_001"
    Me.mnuOpcOpc_001.Size = New System.Drawing.Size(134, 22)
    Me.mnuOpcOpc_001.Text = "Só &demitidos"
    '
    'mnuOpcOpc_002
    '
    Me.mnuOpcOpc_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuOpcOpc_002.Name = "mnuOpcOpc_002"
    Me.mnuOpcOpc_002.Size = New System.Drawing.Size(134, 22)
    Me.mnuOpcOpc_002.Text = "Am&bos"
    '
    'mnuFiltros
    '
    Me.mnuFiltros.Name = "mnuFiltros"
    Me.mnuFiltros.Size = New System.Drawing.Size(46, 20)
    Me.mnuFiltros.Text = "&Filtros"
    '
    'Grid1
    '
    Me.Grid1.AllowUserToAddRows = False
    Me.Grid1.AllowUserToDeleteRows = False
    Me.Grid1.AllowUserToResizeColumns = False
    Me.Grid1.AllowUserToResizeRows = False
    Me.Grid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
    Me.Grid1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
    Me.Grid1.Location = New System.Drawing.Point(7, 35)
    Me.Grid1.MultiSelect = False
    Me.Grid1.Name = "Grid1"
    Me.Grid1.RowHeadersVisible = False
    Me.Grid1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
    Me.Grid1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.Grid1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.Grid1.Size = New System.Drawing.Size(309, 205)
    Me.Grid1.TabIndex = 5
    '
    'PList
    '
    Me.AutoRedraw = True
    Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
    Me.ClientSize = New System.Drawing.Size(324, 249)
    Me.Controls.Add(Me.frBusca)
    Me.Controls.Add(Me.Grid1)
    Me.Controls.Add(Me.MenuStrip1)
    Me.Cursor = System.Windows.Forms.Cursors.Default
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Location = New System.Drawing.Point(7, 27)
    Me.MainMenuStrip = Me.MenuStrip1
    Me.MaxButton = False
    Me.MinButton = False
    Me.MinimizeBox = False
    Me.Name = "PList"
    Me.OLEDropMode = VBLibrary.VBRUN.OLEDropConstants.vbOLEDropAutomatic
    Me.Text = "Form1"
    Me.frBusca.ResumeLayout(False)
    Me.frBuscaCodigo.ResumeLayout(False)
    Me.frBuscaCodigo.PerformLayout()
    Me.frBuscaNome.ResumeLayout(False)
    Me.frBuscaNome.PerformLayout()
    Me.MenuStrip1.ResumeLayout(False)
    Me.MenuStrip1.PerformLayout()
    CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Public WithEvents frBusca As VBLibrary.VB6Frame
  Public WithEvents cmdSai As VBLibrary.VB6CommandButton
  Public WithEvents frBuscaCodigo As VBLibrary.VB6Frame
  Public WithEvents txArgumentoCodigo As VBLibrary.VB6TextBox
  Public WithEvents cmdBuscaCodigo As VBLibrary.VB6CommandButton
  Public WithEvents Label1 As VBLibrary.VB6Label
  Public WithEvents frBuscaNome As VBLibrary.VB6Frame
  Public WithEvents optArgum_001 As VBLibrary.VB6OptionButton
  Public WithEvents optArgum_000 As VBLibrary.VB6OptionButton
  Public WithEvents txArgumentoNome As VBLibrary.VB6TextBox
  Public WithEvents cmdBuscaNome As VBLibrary.VB6CommandButton
  Public WithEvents Label5 As VBLibrary.VB6Label
  Public WithEvents MenuStrip1 As VBLibrary.VB6MainMenu
  Public WithEvents mnuArquivo As VBLibrary.VB6Menu
  Public WithEvents mnuArqOpc_000 As VBLibrary.VB6Menu
  Public WithEvents mnuIncluir As VBLibrary.VB6Menu
  Public WithEvents mnuOrdem As VBLibrary.VB6Menu
  Public WithEvents mnuOrdOpc_000 As VBLibrary.VB6Menu
  Public WithEvents mnuOrdOpc_001 As VBLibrary.VB6Menu
  Public WithEvents mnuBusca As VBLibrary.VB6Menu
  Public WithEvents mnuProxBloco As VBLibrary.VB6Menu
  Public WithEvents mnuRestaura As VBLibrary.VB6Menu
  Public WithEvents mnuOpcoes As VBLibrary.VB6Menu
  Public WithEvents mnuOpcOpc_000 As VBLibrary.VB6Menu
  Public WithEvents mnuOpcOpc_001 As VBLibrary.VB6Menu
  Public WithEvents mnuOpcOpc_002 As VBLibrary.VB6Menu
  Public WithEvents mnuFiltros As VBLibrary.VB6Menu
  Friend WithEvents Grid1 As System.Windows.Forms.DataGridView
End Class
