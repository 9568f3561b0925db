<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Preferencias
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
        Me.gbxIntervalo = New System.Windows.Forms.GroupBox()
        Me.lblMinutos = New System.Windows.Forms.Label()
        Me.nudIntervalo = New System.Windows.Forms.NumericUpDown()
        Me.gbxDiretorioDestino = New System.Windows.Forms.GroupBox()
        Me.ckbNaoMoverArquivosEnviados = New System.Windows.Forms.CheckBox()
        Me.txtDiretorioDestino = New System.Windows.Forms.TextBox()
        Me.fdb1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.gbxOutras = New System.Windows.Forms.GroupBox()
        Me.ckbOcultarAoIniciar = New System.Windows.Forms.CheckBox()
        Me.btnSalvarConfiguracoes = New System.Windows.Forms.Button()
        Me.gbxUtilizador = New System.Windows.Forms.GroupBox()
        Me.txtCpfCnpj = New System.Windows.Forms.MaskedTextBox()
        Me.lblChaveUso = New System.Windows.Forms.Label()
        Me.txtChaveUso = New System.Windows.Forms.TextBox()
        Me.rdbCnpj = New System.Windows.Forms.RadioButton()
        Me.rdbCpf = New System.Windows.Forms.RadioButton()
        Me.gbxIntervalo.SuspendLayout()
        CType(Me.nudIntervalo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxDiretorioDestino.SuspendLayout()
        Me.gbxOutras.SuspendLayout()
        Me.gbxUtilizador.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbxIntervalo
        '
        Me.gbxIntervalo.Controls.Add(Me.lblMinutos)
        Me.gbxIntervalo.Controls.Add(Me.nudIntervalo)
        Me.gbxIntervalo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbxIntervalo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.gbxIntervalo.Location = New System.Drawing.Point(10, 75)
        Me.gbxIntervalo.Margin = New System.Windows.Forms.Padding(0)
        Me.gbxIntervalo.Name = "gbxIntervalo"
        Me.gbxIntervalo.Padding = New System.Windows.Forms.Padding(0)
        Me.gbxIntervalo.Size = New System.Drawing.Size(355, 50)
        Me.gbxIntervalo.TabIndex = 10
        Me.gbxIntervalo.TabStop = False
        Me.gbxIntervalo.Text = "Intervalo de verificação"
        '
        'lblMinutos
        '
        Me.lblMinutos.AutoSize = True
        Me.lblMinutos.Location = New System.Drawing.Point(70, 23)
        Me.lblMinutos.Name = "lblMinutos"
        Me.lblMinutos.Size = New System.Drawing.Size(52, 13)
        Me.lblMinutos.TabIndex = 0
        Me.lblMinutos.Text = "minutos"
        '
        'nudIntervalo
        '
        Me.nudIntervalo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.nudIntervalo.Location = New System.Drawing.Point(12, 19)
        Me.nudIntervalo.Margin = New System.Windows.Forms.Padding(0)
        Me.nudIntervalo.Maximum = New Decimal(New Integer() {120, 0, 0, 0})
        Me.nudIntervalo.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nudIntervalo.Name = "nudIntervalo"
        Me.nudIntervalo.Size = New System.Drawing.Size(55, 21)
        Me.nudIntervalo.TabIndex = 11
        Me.nudIntervalo.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'gbxDiretorioDestino
        '
        Me.gbxDiretorioDestino.Controls.Add(Me.ckbNaoMoverArquivosEnviados)
        Me.gbxDiretorioDestino.Controls.Add(Me.txtDiretorioDestino)
        Me.gbxDiretorioDestino.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbxDiretorioDestino.ForeColor = System.Drawing.SystemColors.WindowText
        Me.gbxDiretorioDestino.Location = New System.Drawing.Point(9, 125)
        Me.gbxDiretorioDestino.Margin = New System.Windows.Forms.Padding(0)
        Me.gbxDiretorioDestino.Name = "gbxDiretorioDestino"
        Me.gbxDiretorioDestino.Padding = New System.Windows.Forms.Padding(2)
        Me.gbxDiretorioDestino.Size = New System.Drawing.Size(355, 73)
        Me.gbxDiretorioDestino.TabIndex = 20
        Me.gbxDiretorioDestino.TabStop = False
        Me.gbxDiretorioDestino.Text = "Diretório de destino dos arquivos enviados"
        '
        'ckbNaoMoverArquivosEnviados
        '
        Me.ckbNaoMoverArquivosEnviados.AutoSize = True
        Me.ckbNaoMoverArquivosEnviados.Location = New System.Drawing.Point(12, 45)
        Me.ckbNaoMoverArquivosEnviados.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ckbNaoMoverArquivosEnviados.Name = "ckbNaoMoverArquivosEnviados"
        Me.ckbNaoMoverArquivosEnviados.Size = New System.Drawing.Size(214, 17)
        Me.ckbNaoMoverArquivosEnviados.TabIndex = 22
        Me.ckbNaoMoverArquivosEnviados.Text = "Não mover os arquivos enviados"
        Me.ckbNaoMoverArquivosEnviados.UseVisualStyleBackColor = True
        '
        'txtDiretorioDestino
        '
        Me.txtDiretorioDestino.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDiretorioDestino.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDiretorioDestino.Location = New System.Drawing.Point(12, 20)
        Me.txtDiretorioDestino.Margin = New System.Windows.Forms.Padding(0)
        Me.txtDiretorioDestino.MaximumSize = New System.Drawing.Size(331, 21)
        Me.txtDiretorioDestino.MinimumSize = New System.Drawing.Size(331, 21)
        Me.txtDiretorioDestino.Name = "txtDiretorioDestino"
        Me.txtDiretorioDestino.Size = New System.Drawing.Size(331, 21)
        Me.txtDiretorioDestino.TabIndex = 21
        Me.txtDiretorioDestino.WordWrap = False
        '
        'gbxOutras
        '
        Me.gbxOutras.Controls.Add(Me.ckbOcultarAoIniciar)
        Me.gbxOutras.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbxOutras.ForeColor = System.Drawing.SystemColors.WindowText
        Me.gbxOutras.Location = New System.Drawing.Point(10, 198)
        Me.gbxOutras.Margin = New System.Windows.Forms.Padding(0)
        Me.gbxOutras.Name = "gbxOutras"
        Me.gbxOutras.Padding = New System.Windows.Forms.Padding(0)
        Me.gbxOutras.Size = New System.Drawing.Size(355, 50)
        Me.gbxOutras.TabIndex = 30
        Me.gbxOutras.TabStop = False
        Me.gbxOutras.Text = "Outras opções"
        '
        'ckbOcultarAoIniciar
        '
        Me.ckbOcultarAoIniciar.AutoSize = True
        Me.ckbOcultarAoIniciar.Location = New System.Drawing.Point(11, 18)
        Me.ckbOcultarAoIniciar.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ckbOcultarAoIniciar.Name = "ckbOcultarAoIniciar"
        Me.ckbOcultarAoIniciar.Size = New System.Drawing.Size(293, 17)
        Me.ckbOcultarAoIniciar.TabIndex = 31
        Me.ckbOcultarAoIniciar.Text = "Ocultar a janela principal ao iniciar a aplicação"
        Me.ckbOcultarAoIniciar.UseVisualStyleBackColor = True
        '
        'btnSalvarConfiguracoes
        '
        Me.btnSalvarConfiguracoes.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSalvarConfiguracoes.Location = New System.Drawing.Point(271, 256)
        Me.btnSalvarConfiguracoes.Margin = New System.Windows.Forms.Padding(0)
        Me.btnSalvarConfiguracoes.Name = "btnSalvarConfiguracoes"
        Me.btnSalvarConfiguracoes.Size = New System.Drawing.Size(93, 31)
        Me.btnSalvarConfiguracoes.TabIndex = 3
        Me.btnSalvarConfiguracoes.TabStop = False
        Me.btnSalvarConfiguracoes.Text = "Salvar"
        Me.btnSalvarConfiguracoes.UseVisualStyleBackColor = True
        '
        'gbxUtilizador
        '
        Me.gbxUtilizador.Controls.Add(Me.rdbCpf)
        Me.gbxUtilizador.Controls.Add(Me.rdbCnpj)
        Me.gbxUtilizador.Controls.Add(Me.txtCpfCnpj)
        Me.gbxUtilizador.Controls.Add(Me.lblChaveUso)
        Me.gbxUtilizador.Controls.Add(Me.txtChaveUso)
        Me.gbxUtilizador.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbxUtilizador.ForeColor = System.Drawing.SystemColors.WindowText
        Me.gbxUtilizador.Location = New System.Drawing.Point(10, 10)
        Me.gbxUtilizador.Margin = New System.Windows.Forms.Padding(0)
        Me.gbxUtilizador.Name = "gbxUtilizador"
        Me.gbxUtilizador.Padding = New System.Windows.Forms.Padding(2)
        Me.gbxUtilizador.Size = New System.Drawing.Size(355, 65)
        Me.gbxUtilizador.TabIndex = 0
        Me.gbxUtilizador.TabStop = False
        Me.gbxUtilizador.Text = "Dados do utilizador"
        '
        'txtCpfCnpj
        '
        Me.txtCpfCnpj.Location = New System.Drawing.Point(10, 35)
        Me.txtCpfCnpj.Mask = "00,000,000/0000-00"
        Me.txtCpfCnpj.Name = "txtCpfCnpj"
        Me.txtCpfCnpj.Size = New System.Drawing.Size(146, 21)
        Me.txtCpfCnpj.TabIndex = 1
        '
        'lblChaveUso
        '
        Me.lblChaveUso.AutoSize = True
        Me.lblChaveUso.Location = New System.Drawing.Point(161, 20)
        Me.lblChaveUso.Name = "lblChaveUso"
        Me.lblChaveUso.Size = New System.Drawing.Size(91, 13)
        Me.lblChaveUso.TabIndex = 2
        Me.lblChaveUso.Text = "Chave de uso:"
        '
        'txtChaveUso
        '
        Me.txtChaveUso.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtChaveUso.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtChaveUso.Location = New System.Drawing.Point(164, 35)
        Me.txtChaveUso.Margin = New System.Windows.Forms.Padding(0)
        Me.txtChaveUso.MaximumSize = New System.Drawing.Size(331, 21)
        Me.txtChaveUso.Name = "txtChaveUso"
        Me.txtChaveUso.Size = New System.Drawing.Size(178, 21)
        Me.txtChaveUso.TabIndex = 3
        Me.txtChaveUso.WordWrap = False
        '
        'rdbCnpj
        '
        Me.rdbCnpj.AutoSize = True
        Me.rdbCnpj.Location = New System.Drawing.Point(10, 18)
        Me.rdbCnpj.Name = "rdbCnpj"
        Me.rdbCnpj.Size = New System.Drawing.Size(54, 17)
        Me.rdbCnpj.TabIndex = 4
        Me.rdbCnpj.TabStop = True
        Me.rdbCnpj.Text = "CNPJ"
        Me.rdbCnpj.UseVisualStyleBackColor = True
        '
        'rdbCpf
        '
        Me.rdbCpf.AutoSize = True
        Me.rdbCpf.Location = New System.Drawing.Point(68, 18)
        Me.rdbCpf.Name = "rdbCpf"
        Me.rdbCpf.Size = New System.Drawing.Size(47, 17)
        Me.rdbCpf.TabIndex = 5
        Me.rdbCpf.TabStop = True
        Me.rdbCpf.Text = "CPF"
        Me.rdbCpf.UseVisualStyleBackColor = True
        '
        'Preferencias
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(375, 297)
        Me.Controls.Add(Me.gbxUtilizador)
        Me.Controls.Add(Me.gbxOutras)
        Me.Controls.Add(Me.gbxDiretorioDestino)
        Me.Controls.Add(Me.btnSalvarConfiguracoes)
        Me.Controls.Add(Me.gbxIntervalo)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "Preferencias"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configurações"
        Me.gbxIntervalo.ResumeLayout(False)
        Me.gbxIntervalo.PerformLayout()
        CType(Me.nudIntervalo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxDiretorioDestino.ResumeLayout(False)
        Me.gbxDiretorioDestino.PerformLayout()
        Me.gbxOutras.ResumeLayout(False)
        Me.gbxOutras.PerformLayout()
        Me.gbxUtilizador.ResumeLayout(False)
        Me.gbxUtilizador.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbxIntervalo As System.Windows.Forms.GroupBox
    Friend WithEvents nudIntervalo As System.Windows.Forms.NumericUpDown
    Friend WithEvents gbxDiretorioDestino As System.Windows.Forms.GroupBox
    Friend WithEvents txtDiretorioDestino As System.Windows.Forms.TextBox
    Friend WithEvents fdb1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents gbxOutras As System.Windows.Forms.GroupBox
    Friend WithEvents btnSalvarConfiguracoes As System.Windows.Forms.Button
    Friend WithEvents lblMinutos As System.Windows.Forms.Label
    Friend WithEvents ckbNaoMoverArquivosEnviados As System.Windows.Forms.CheckBox
    Friend WithEvents gbxUtilizador As System.Windows.Forms.GroupBox
    Friend WithEvents lblChaveUso As System.Windows.Forms.Label
    Friend WithEvents txtChaveUso As System.Windows.Forms.TextBox
    Friend WithEvents txtCpfCnpj As System.Windows.Forms.MaskedTextBox
    Friend WithEvents ckbOcultarAoIniciar As System.Windows.Forms.CheckBox
    Friend WithEvents rdbCpf As System.Windows.Forms.RadioButton
    Friend WithEvents rdbCnpj As System.Windows.Forms.RadioButton
End Class
