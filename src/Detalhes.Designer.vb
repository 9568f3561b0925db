<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Detalhes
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
        Me.lblArquivoOriginal = New System.Windows.Forms.Label()
        Me.txtArquivoOriginal = New System.Windows.Forms.TextBox()
        Me.lblNovoCaminho = New System.Windows.Forms.Label()
        Me.txtNovoCaminho = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'lblArquivoOriginal
        '
        Me.lblArquivoOriginal.AutoSize = True
        Me.lblArquivoOriginal.Location = New System.Drawing.Point(10, 10)
        Me.lblArquivoOriginal.Name = "lblArquivoOriginal"
        Me.lblArquivoOriginal.Size = New System.Drawing.Size(103, 13)
        Me.lblArquivoOriginal.TabIndex = 0
        Me.lblArquivoOriginal.Text = "Arquivo original:"
        '
        'txtArquivoOriginal
        '
        Me.txtArquivoOriginal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtArquivoOriginal.Location = New System.Drawing.Point(10, 28)
        Me.txtArquivoOriginal.Name = "txtArquivoOriginal"
        Me.txtArquivoOriginal.ReadOnly = True
        Me.txtArquivoOriginal.Size = New System.Drawing.Size(502, 21)
        Me.txtArquivoOriginal.TabIndex = 1
        '
        'lblNovoCaminho
        '
        Me.lblNovoCaminho.AutoSize = True
        Me.lblNovoCaminho.Location = New System.Drawing.Point(10, 60)
        Me.lblNovoCaminho.Name = "lblNovoCaminho"
        Me.lblNovoCaminho.Size = New System.Drawing.Size(133, 13)
        Me.lblNovoCaminho.TabIndex = 2
        Me.lblNovoCaminho.Text = "Arquivo movido para:"
        '
        'txtNovoCaminho
        '
        Me.txtNovoCaminho.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNovoCaminho.Location = New System.Drawing.Point(10, 78)
        Me.txtNovoCaminho.Name = "txtNovoCaminho"
        Me.txtNovoCaminho.ReadOnly = True
        Me.txtNovoCaminho.Size = New System.Drawing.Size(502, 21)
        Me.txtNovoCaminho.TabIndex = 3
        '
        'Detalhes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(522, 111)
        Me.Controls.Add(Me.txtNovoCaminho)
        Me.Controls.Add(Me.lblNovoCaminho)
        Me.Controls.Add(Me.txtArquivoOriginal)
        Me.Controls.Add(Me.lblArquivoOriginal)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.Name = "Detalhes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Detalhes do envio"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblArquivoOriginal As System.Windows.Forms.Label
    Friend WithEvents txtArquivoOriginal As System.Windows.Forms.TextBox
    Friend WithEvents lblNovoCaminho As System.Windows.Forms.Label
    Friend WithEvents txtNovoCaminho As System.Windows.Forms.TextBox
End Class
