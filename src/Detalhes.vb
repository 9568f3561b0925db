''' <summary>
''' Janela com os caminhos de um arquivo enviado
''' </summary>
Public Class Detalhes

    ''' <summary>
    ''' Exibe o caminho original do arquivo e o caminho para onde foi movido (vazio se não foi movido)
    ''' </summary>
    Public Sub MostrarDetalhes(ByVal arquivoOriginal As String, ByVal novoCaminho As String)
        txtArquivoOriginal.Text = arquivoOriginal
        txtNovoCaminho.Text = novoCaminho

        Me.ShowDialog()
    End Sub

End Class
