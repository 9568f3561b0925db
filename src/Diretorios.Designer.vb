<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Diretorios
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
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle5 = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgvDiretorios = New System.Windows.Forms.DataGridView()
        Me.diretorio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.fbd1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.btnSalvar = New System.Windows.Forms.Button()
        Me.btnAdicionar = New System.Windows.Forms.Button()
        Me.btnRemover = New System.Windows.Forms.Button()
        CType(Me.dgvDiretorios, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvDiretorios
        '
        Me.dgvDiretorios.AllowUserToAddRows = False
        Me.dgvDiretorios.AllowUserToDeleteRows = False
        Me.dgvDiretorios.AllowUserToResizeColumns = False
        Me.dgvDiretorios.AllowUserToResizeRows = False
        Me.dgvDiretorios.BackgroundColor = System.Drawing.SystemColors.InactiveCaption
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowFrame
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvDiretorios.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvDiretorios.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDiretorios.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.diretorio})
        Me.dgvDiretorios.GridColor = System.Drawing.SystemColors.WindowText
        Me.dgvDiretorios.Location = New System.Drawing.Point(10, 10)
        Me.dgvDiretorios.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.dgvDiretorios.Name = "dgvDiretorios"
        Me.dgvDiretorios.ReadOnly = True
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvDiretorios.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvDiretorios.RowHeadersVisible = False
        Me.dgvDiretorios.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvDiretorios.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDiretorios.Size = New System.Drawing.Size(502, 247)
        Me.dgvDiretorios.TabIndex = 0
        '
        'diretorio
        '
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.diretorio.DefaultCellStyle = DataGridViewCellStyle5
        Me.diretorio.HeaderText = "Diretório"
        Me.diretorio.Name = "diretorio"
        Me.diretorio.ReadOnly = True
        Me.diretorio.Width = 500
        '
        'btnSalvar
        '
        Me.btnSalvar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSalvar.Location = New System.Drawing.Point(448, 267)
        Me.btnSalvar.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSalvar.Name = "btnSalvar"
        Me.btnSalvar.Size = New System.Drawing.Size(64, 34)
        Me.btnSalvar.TabIndex = 1
        Me.btnSalvar.Text = "Salvar"
        Me.btnSalvar.UseVisualStyleBackColor = True
        '
        'btnAdicionar
        '
        Me.btnAdicionar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnAdicionar.Location = New System.Drawing.Point(10, 267)
        Me.btnAdicionar.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnAdicionar.Name = "btnAdicionar"
        Me.btnAdicionar.Size = New System.Drawing.Size(82, 34)
        Me.btnAdicionar.TabIndex = 2
        Me.btnAdicionar.Text = "Adicionar"
        Me.btnAdicionar.UseVisualStyleBackColor = True
        '
        'btnRemover
        '
        Me.btnRemover.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnRemover.Location = New System.Drawing.Point(98, 267)
        Me.btnRemover.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnRemover.Name = "btnRemover"
        Me.btnRemover.Size = New System.Drawing.Size(82, 34)
        Me.btnRemover.TabIndex = 3
        Me.btnRemover.Text = "Remover"
        Me.btnRemover.UseVisualStyleBackColor = True
        '
        'Diretorios
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(522, 311)
        Me.Controls.Add(Me.btnRemover)
        Me.Controls.Add(Me.btnAdicionar)
        Me.Controls.Add(Me.btnSalvar)
        Me.Controls.Add(Me.dgvDiretorios)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.MaximizeBox = False
        Me.Name = "Diretorios"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Diretórios configurados para leitura"
        CType(Me.dgvDiretorios, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgvDiretorios As System.Windows.Forms.DataGridView
    Friend WithEvents fbd1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btnSalvar As System.Windows.Forms.Button
    Friend WithEvents btnAdicionar As System.Windows.Forms.Button
    Friend WithEvents diretorio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnRemover As System.Windows.Forms.Button
End Class
