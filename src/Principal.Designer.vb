<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Principal
    Inherits System.Windows.Forms.Form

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

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Ele pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Principal))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.nfi1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.DataGridViewImageColumn1 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.DataGridViewImageColumn2 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.DataGridViewImageColumn3 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.gbxPesquisa = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbbSatusPesquisa = New System.Windows.Forms.ComboBox()
        Me.dgvDocs = New System.Windows.Forms.DataGridView()
        Me.id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.arquivo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.caminhoOriginal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.novoCaminho = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.descricaoStatusEnvio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dataHora = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.mostrarDetalhes = New System.Windows.Forms.DataGridViewLinkColumn()
        Me.lblQuantidadeArquivos = New System.Windows.Forms.Label()
        Me.btnPesquisar = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtNomeArquivoPesquisa = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbbOrdenacao = New System.Windows.Forms.ComboBox()
        Me.dtpData1Pesquisa = New System.Windows.Forms.DateTimePicker()
        Me.dtpData2Pesquisa = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblStatusServico = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.DataGridViewImageColumn4 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.DataGridViewImageColumn5 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.btnIniciarServico = New System.Windows.Forms.Button()
        Me.btnPararServico = New System.Windows.Forms.Button()
        Me.btnConfiguracoes = New System.Windows.Forms.Button()
        Me.btnDiretorios = New System.Windows.Forms.Button()
        Me.btnEncerrar = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.gbxPesquisa.SuspendLayout()
        CType(Me.dgvDocs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'nfi1
        '
        Me.nfi1.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.nfi1.BalloonTipText = "Clique para exibir a janela do Enviador XML"
        Me.nfi1.Icon = CType(resources.GetObject("nfi1.Icon"), System.Drawing.Icon)
        Me.nfi1.Text = "Clique para exibir a janela do Enviador XML"
        Me.nfi1.Visible = True
        '
        'DataGridViewImageColumn1
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.NullValue = CType(resources.GetObject("DataGridViewCellStyle1.NullValue"), Object)
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewImageColumn1.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewImageColumn1.HeaderText = "Detalhes"
        Me.DataGridViewImageColumn1.Name = "DataGridViewImageColumn1"
        Me.DataGridViewImageColumn1.ReadOnly = True
        Me.DataGridViewImageColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewImageColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewImageColumn1.Width = 60
        '
        'DataGridViewImageColumn2
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.NullValue = CType(resources.GetObject("DataGridViewCellStyle2.NullValue"), Object)
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewImageColumn2.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewImageColumn2.HeaderText = "Detalhes"
        Me.DataGridViewImageColumn2.Name = "DataGridViewImageColumn2"
        Me.DataGridViewImageColumn2.ReadOnly = True
        Me.DataGridViewImageColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewImageColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewImageColumn2.Width = 60
        '
        'DataGridViewImageColumn3
        '
        Me.DataGridViewImageColumn3.HeaderText = "Reenviar"
        Me.DataGridViewImageColumn3.Name = "DataGridViewImageColumn3"
        Me.DataGridViewImageColumn3.ReadOnly = True
        Me.DataGridViewImageColumn3.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewImageColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewImageColumn3.Width = 85
        '
        'gbxPesquisa
        '
        Me.gbxPesquisa.Controls.Add(Me.Label1)
        Me.gbxPesquisa.Controls.Add(Me.Label3)
        Me.gbxPesquisa.Controls.Add(Me.cbbSatusPesquisa)
        Me.gbxPesquisa.Controls.Add(Me.dgvDocs)
        Me.gbxPesquisa.Controls.Add(Me.lblQuantidadeArquivos)
        Me.gbxPesquisa.Controls.Add(Me.btnPesquisar)
        Me.gbxPesquisa.Controls.Add(Me.Label5)
        Me.gbxPesquisa.Controls.Add(Me.txtNomeArquivoPesquisa)
        Me.gbxPesquisa.Controls.Add(Me.Label4)
        Me.gbxPesquisa.Controls.Add(Me.cbbOrdenacao)
        Me.gbxPesquisa.Controls.Add(Me.dtpData1Pesquisa)
        Me.gbxPesquisa.Controls.Add(Me.dtpData2Pesquisa)
        Me.gbxPesquisa.Controls.Add(Me.Label2)
        Me.gbxPesquisa.ForeColor = System.Drawing.SystemColors.WindowText
        Me.gbxPesquisa.Location = New System.Drawing.Point(10, 62)
        Me.gbxPesquisa.Margin = New System.Windows.Forms.Padding(0)
        Me.gbxPesquisa.Name = "gbxPesquisa"
        Me.gbxPesquisa.Padding = New System.Windows.Forms.Padding(0)
        Me.gbxPesquisa.Size = New System.Drawing.Size(1150, 262)
        Me.gbxPesquisa.TabIndex = 999
        Me.gbxPesquisa.TabStop = False
        Me.gbxPesquisa.Text = "Pesquisar arquivos enviados"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 112)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 13)
        Me.Label3.TabIndex = 999
        Me.Label3.Text = "Status:"
        '
        'cbbSatusPesquisa
        '
        Me.cbbSatusPesquisa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbSatusPesquisa.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.cbbSatusPesquisa.FormattingEnabled = True
        Me.cbbSatusPesquisa.IntegralHeight = False
        Me.cbbSatusPesquisa.Items.AddRange(New Object() {"Todos", "Armazenado", "Não armazenado"})
        Me.cbbSatusPesquisa.Location = New System.Drawing.Point(12, 128)
        Me.cbbSatusPesquisa.Margin = New System.Windows.Forms.Padding(0)
        Me.cbbSatusPesquisa.Name = "cbbSatusPesquisa"
        Me.cbbSatusPesquisa.Size = New System.Drawing.Size(257, 24)
        Me.cbbSatusPesquisa.TabIndex = 3
        '
        'dgvDocs
        '
        Me.dgvDocs.AllowUserToAddRows = False
        Me.dgvDocs.AllowUserToDeleteRows = False
        Me.dgvDocs.AllowUserToResizeColumns = False
        Me.dgvDocs.AllowUserToResizeRows = False
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvDocs.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvDocs.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.dgvDocs.BackgroundColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgvDocs.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowFrame
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgvDocs.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvDocs.ColumnHeadersHeight = 20
        Me.dgvDocs.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvDocs.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.id, Me.arquivo, Me.caminhoOriginal, Me.novoCaminho, Me.descricaoStatusEnvio, Me.dataHora, Me.mostrarDetalhes})
        Me.dgvDocs.GridColor = System.Drawing.SystemColors.GrayText
        Me.dgvDocs.Location = New System.Drawing.Point(281, 20)
        Me.dgvDocs.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.dgvDocs.MultiSelect = False
        Me.dgvDocs.Name = "dgvDocs"
        Me.dgvDocs.ReadOnly = True
        Me.dgvDocs.RowHeadersVisible = False
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvDocs.RowsDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvDocs.RowTemplate.ReadOnly = True
        Me.dgvDocs.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvDocs.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvDocs.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDocs.Size = New System.Drawing.Size(856, 227)
        Me.dgvDocs.TabIndex = 999
        '
        'id
        '
        Me.id.HeaderText = "ID"
        Me.id.Name = "id"
        Me.id.ReadOnly = True
        Me.id.Visible = False
        Me.id.Width = 5
        '
        'arquivo
        '
        Me.arquivo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle5.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.arquivo.DefaultCellStyle = DataGridViewCellStyle5
        Me.arquivo.HeaderText = "Arquivo"
        Me.arquivo.Name = "arquivo"
        Me.arquivo.ReadOnly = True
        Me.arquivo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.arquivo.Width = 480
        '
        'caminhoOriginal
        '
        Me.caminhoOriginal.HeaderText = "Caminho (original)"
        Me.caminhoOriginal.Name = "caminhoOriginal"
        Me.caminhoOriginal.ReadOnly = True
        Me.caminhoOriginal.Visible = False
        Me.caminhoOriginal.Width = 5
        '
        'novoCaminho
        '
        Me.novoCaminho.HeaderText = "Caminho (movido)"
        Me.novoCaminho.Name = "novoCaminho"
        Me.novoCaminho.ReadOnly = True
        Me.novoCaminho.Visible = False
        Me.novoCaminho.Width = 5
        '
        'descricaoStatusEnvio
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.descricaoStatusEnvio.DefaultCellStyle = DataGridViewCellStyle6
        Me.descricaoStatusEnvio.HeaderText = "Status do envio"
        Me.descricaoStatusEnvio.Name = "descricaoStatusEnvio"
        Me.descricaoStatusEnvio.ReadOnly = True
        Me.descricaoStatusEnvio.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.descricaoStatusEnvio.Width = 160
        '
        'dataHora
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dataHora.DefaultCellStyle = DataGridViewCellStyle7
        Me.dataHora.HeaderText = "Data/Hora"
        Me.dataHora.Name = "dataHora"
        Me.dataHora.ReadOnly = True
        Me.dataHora.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dataHora.Width = 120
        '
        'mostrarDetalhes
        '
        Me.mostrarDetalhes.ActiveLinkColor = System.Drawing.Color.Black
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.mostrarDetalhes.DefaultCellStyle = DataGridViewCellStyle8
        Me.mostrarDetalhes.HeaderText = ""
        Me.mostrarDetalhes.LinkColor = System.Drawing.Color.Black
        Me.mostrarDetalhes.Name = "mostrarDetalhes"
        Me.mostrarDetalhes.ReadOnly = True
        Me.mostrarDetalhes.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.mostrarDetalhes.Text = "Detalhes"
        Me.mostrarDetalhes.ToolTipText = "Clique aqui para mostrar detalhes do envio do arquivo"
        Me.mostrarDetalhes.UseColumnTextForLinkValue = True
        Me.mostrarDetalhes.VisitedLinkColor = System.Drawing.Color.Black
        '
        'lblQuantidadeArquivos
        '
        Me.lblQuantidadeArquivos.AutoSize = True
        Me.lblQuantidadeArquivos.Location = New System.Drawing.Point(10, 226)
        Me.lblQuantidadeArquivos.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblQuantidadeArquivos.Name = "lblQuantidadeArquivos"
        Me.lblQuantidadeArquivos.Size = New System.Drawing.Size(0, 13)
        Me.lblQuantidadeArquivos.TabIndex = 999
        '
        'btnPesquisar
        '
        Me.btnPesquisar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnPesquisar.Location = New System.Drawing.Point(180, 217)
        Me.btnPesquisar.Margin = New System.Windows.Forms.Padding(0)
        Me.btnPesquisar.Name = "btnPesquisar"
        Me.btnPesquisar.Size = New System.Drawing.Size(89, 30)
        Me.btnPesquisar.TabIndex = 999
        Me.btnPesquisar.Text = "Pesquisar"
        Me.btnPesquisar.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 157)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(74, 13)
        Me.Label5.TabIndex = 999
        Me.Label5.Text = "Ordenação:"
        '
        'txtNomeArquivoPesquisa
        '
        Me.txtNomeArquivoPesquisa.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNomeArquivoPesquisa.Location = New System.Drawing.Point(12, 83)
        Me.txtNomeArquivoPesquisa.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.txtNomeArquivoPesquisa.MaximumSize = New System.Drawing.Size(350, 25)
        Me.txtNomeArquivoPesquisa.MinimumSize = New System.Drawing.Size(175, 25)
        Me.txtNomeArquivoPesquisa.Name = "txtNomeArquivoPesquisa"
        Me.txtNomeArquivoPesquisa.Size = New System.Drawing.Size(256, 25)
        Me.txtNomeArquivoPesquisa.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 67)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 13)
        Me.Label4.TabIndex = 999
        Me.Label4.Text = "Nome do arquivo:"
        '
        'cbbOrdenacao
        '
        Me.cbbOrdenacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbOrdenacao.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.cbbOrdenacao.FormattingEnabled = True
        Me.cbbOrdenacao.IntegralHeight = False
        Me.cbbOrdenacao.Items.AddRange(New Object() {"Data/hora (mais recente primeiro)", "Data/hora (mais antigo primeiro)", "Nome do arquivo"})
        Me.cbbOrdenacao.Location = New System.Drawing.Point(12, 173)
        Me.cbbOrdenacao.Margin = New System.Windows.Forms.Padding(0)
        Me.cbbOrdenacao.Name = "cbbOrdenacao"
        Me.cbbOrdenacao.Size = New System.Drawing.Size(257, 24)
        Me.cbbOrdenacao.TabIndex = 4
        '
        'dtpData1Pesquisa
        '
        Me.dtpData1Pesquisa.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.dtpData1Pesquisa.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpData1Pesquisa.Location = New System.Drawing.Point(12, 36)
        Me.dtpData1Pesquisa.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.dtpData1Pesquisa.MaximumSize = New System.Drawing.Size(349, 25)
        Me.dtpData1Pesquisa.MinimumSize = New System.Drawing.Size(4, 25)
        Me.dtpData1Pesquisa.Name = "dtpData1Pesquisa"
        Me.dtpData1Pesquisa.Size = New System.Drawing.Size(125, 25)
        Me.dtpData1Pesquisa.TabIndex = 0
        '
        'dtpData2Pesquisa
        '
        Me.dtpData2Pesquisa.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.dtpData2Pesquisa.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpData2Pesquisa.Location = New System.Drawing.Point(143, 36)
        Me.dtpData2Pesquisa.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.dtpData2Pesquisa.MinimumSize = New System.Drawing.Size(4, 25)
        Me.dtpData2Pesquisa.Name = "dtpData2Pesquisa"
        Me.dtpData2Pesquisa.Size = New System.Drawing.Size(125, 25)
        Me.dtpData2Pesquisa.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 20)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 13)
        Me.Label2.TabIndex = 999
        Me.Label2.Text = "Data inicial:"
        '
        'lblStatusServico
        '
        Me.lblStatusServico.AutoSize = True
        Me.lblStatusServico.BackColor = System.Drawing.Color.Transparent
        Me.lblStatusServico.Location = New System.Drawing.Point(14, 333)
        Me.lblStatusServico.Name = "lblStatusServico"
        Me.lblStatusServico.Size = New System.Drawing.Size(0, 13)
        Me.lblStatusServico.TabIndex = 999
        Me.lblStatusServico.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(873, 333)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(286, 13)
        Me.Label6.TabIndex = 999
        Me.Label6.Text = "Versão 2.0 • TALMEVEL Sistemas ® • Novembro / 2017"
        '
        'DataGridViewImageColumn4
        '
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle10.NullValue = CType(resources.GetObject("DataGridViewCellStyle10.NullValue"), Object)
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewImageColumn4.DefaultCellStyle = DataGridViewCellStyle10
        Me.DataGridViewImageColumn4.HeaderText = "Abrir"
        Me.DataGridViewImageColumn4.Name = "DataGridViewImageColumn4"
        Me.DataGridViewImageColumn4.ReadOnly = True
        Me.DataGridViewImageColumn4.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewImageColumn4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewImageColumn4.Width = 40
        '
        'DataGridViewImageColumn5
        '
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.NullValue = CType(resources.GetObject("DataGridViewCellStyle11.NullValue"), Object)
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewImageColumn5.DefaultCellStyle = DataGridViewCellStyle11
        Me.DataGridViewImageColumn5.HeaderText = "Reenviar"
        Me.DataGridViewImageColumn5.Name = "DataGridViewImageColumn5"
        Me.DataGridViewImageColumn5.ReadOnly = True
        Me.DataGridViewImageColumn5.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewImageColumn5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewImageColumn5.Width = 70
        '
        'btnIniciarServico
        '
        Me.btnIniciarServico.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnIniciarServico.Location = New System.Drawing.Point(10, 10)
        Me.btnIniciarServico.Name = "btnIniciarServico"
        Me.btnIniciarServico.Size = New System.Drawing.Size(117, 41)
        Me.btnIniciarServico.TabIndex = 999
        Me.btnIniciarServico.Text = "Iniciar serviço de envio"
        Me.btnIniciarServico.UseVisualStyleBackColor = True
        '
        'btnPararServico
        '
        Me.btnPararServico.Enabled = False
        Me.btnPararServico.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnPararServico.Location = New System.Drawing.Point(136, 10)
        Me.btnPararServico.Name = "btnPararServico"
        Me.btnPararServico.Size = New System.Drawing.Size(117, 41)
        Me.btnPararServico.TabIndex = 999
        Me.btnPararServico.Text = "Parar serviço de envio"
        Me.btnPararServico.UseVisualStyleBackColor = True
        '
        'btnConfiguracoes
        '
        Me.btnConfiguracoes.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnConfiguracoes.Location = New System.Drawing.Point(915, 10)
        Me.btnConfiguracoes.Name = "btnConfiguracoes"
        Me.btnConfiguracoes.Size = New System.Drawing.Size(117, 41)
        Me.btnConfiguracoes.TabIndex = 999
        Me.btnConfiguracoes.Text = "Configurações"
        Me.btnConfiguracoes.UseVisualStyleBackColor = True
        '
        'btnDiretorios
        '
        Me.btnDiretorios.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnDiretorios.Location = New System.Drawing.Point(1043, 10)
        Me.btnDiretorios.Name = "btnDiretorios"
        Me.btnDiretorios.Size = New System.Drawing.Size(117, 41)
        Me.btnDiretorios.TabIndex = 999
        Me.btnDiretorios.Text = "Diretórios de leitura"
        Me.btnDiretorios.UseVisualStyleBackColor = True
        '
        'btnEncerrar
        '
        Me.btnEncerrar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnEncerrar.Location = New System.Drawing.Point(262, 10)
        Me.btnEncerrar.Name = "btnEncerrar"
        Me.btnEncerrar.Size = New System.Drawing.Size(117, 41)
        Me.btnEncerrar.TabIndex = 999
        Me.btnEncerrar.Text = "Encerrar o programa"
        Me.btnEncerrar.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(153, 20)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 13)
        Me.Label1.TabIndex = 1000
        Me.Label1.Text = "Data final:"
        '
        'Principal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1171, 357)
        Me.Controls.Add(Me.btnEncerrar)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.btnDiretorios)
        Me.Controls.Add(Me.lblStatusServico)
        Me.Controls.Add(Me.btnConfiguracoes)
        Me.Controls.Add(Me.gbxPesquisa)
        Me.Controls.Add(Me.btnPararServico)
        Me.Controls.Add(Me.btnIniciarServico)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.MaximizeBox = False
        Me.Name = "Principal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Enviador XML"
        Me.gbxPesquisa.ResumeLayout(False)
        Me.gbxPesquisa.PerformLayout()
        CType(Me.dgvDocs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridViewImageColumn1 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DataGridViewImageColumn2 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DataGridViewImageColumn3 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents nfi1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents DataGridViewImageColumn4 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DataGridViewImageColumn5 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents gbxPesquisa As System.Windows.Forms.GroupBox
    Friend WithEvents btnPesquisar As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtNomeArquivoPesquisa As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbbOrdenacao As System.Windows.Forms.ComboBox
    Friend WithEvents dtpData1Pesquisa As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpData2Pesquisa As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblQuantidadeArquivos As System.Windows.Forms.Label
    Friend WithEvents lblStatusServico As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents dgvDocs As System.Windows.Forms.DataGridView
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbbSatusPesquisa As System.Windows.Forms.ComboBox
    Friend WithEvents btnIniciarServico As System.Windows.Forms.Button
    Friend WithEvents btnPararServico As System.Windows.Forms.Button
    Friend WithEvents btnConfiguracoes As System.Windows.Forms.Button
    Friend WithEvents btnDiretorios As System.Windows.Forms.Button
    Friend WithEvents btnEncerrar As System.Windows.Forms.Button
    Friend WithEvents id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents arquivo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents caminhoOriginal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents novoCaminho As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents descricaoStatusEnvio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dataHora As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents mostrarDetalhes As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
