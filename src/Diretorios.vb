Imports System.Windows
Imports EnviadorXML.Util

Public Class Diretorios
    Private naoSalvo As Boolean

    Private Sub Diretorios_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Answering no cancels the close, whatever triggered it.
        If naoSalvo Then
            Dim Msg1 As String : Msg1 = "Há alterações ainda não salvas. Deseja descartar as alterações feitas?"
            If Not ServicoMessageBox.MensagemQuestion(Msg1) Then
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub btnAdicionar_Click(sender As Object, e As EventArgs) Handles btnAdicionar.Click
        AdicionarDiretorio()
    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        SalvarDiretorios()
    End Sub

    Private Sub Diretorios_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PopularDgv()
    End Sub

    Private Sub RemoverDiretorio()
        'Remove o diretório selecionado

        Dim IndexDiretorio As Integer = If(dgvDiretorios.SelectedRows.Count > 0, dgvDiretorios.SelectedRows(0).Index, -1)
        ' The result is -1 when nothing is selected. If several rows are selected, only the first
        ' selected row is removed.
        If IndexDiretorio >= 0 Then
            Dim msg1 As String : msg1 = "O diretório deixará de ser monitorado a partir da próxima verificação." & vbCrLf & "Tem certeza que deseja excluir?"
            If ServicoMessageBox.MensagemQuestion(msg1) Then
                ' Only the grid changes here. The saved list stays as it was until Salvar is
                ' pressed.
                dgvDiretorios.Rows.RemoveAt(IndexDiretorio)
                naoSalvo = True
            End If
        End If
    End Sub

    Private Sub AdicionarDiretorio()
        'Faz uma busca do diretório desejado e adiciona na dgv
        'Caso o diretório já esteja na lista, um dos diretórios está contido no outro ou o diretório já não existe mais, não é adicionado.

        If fbd1.ShowDialog = DialogResult.OK Then

            Dim NovoDiretorio As String = fbd1.SelectedPath

            Dim DiretorioAntigo As String
            Dim msg2 As String = Nothing

            ' The loop does not stop at the first conflict. A later conflicting row overwrites
            ' msg2, so only the last conflict found is reported.
            For i As Integer = 0 To dgvDiretorios.RowCount - 1

                DiretorioAntigo = dgvDiretorios.Rows(i).Cells(0).Value

                ' C:\dados\abc não está dentro de C:\dados\ab: ver FuncoesBasicas.EstaDentroDoDiretorio.
                If DiretorioAntigo.Equals(NovoDiretorio) Then
                    'Está repetido. Nao deve ser adicionado outro com o mesmo nome
                    msg2 = "O diretório " & NovoDiretorio & " já está configurado."
                ElseIf FuncoesBasicas.EstaDentroDoDiretorio(NovoDiretorio, DiretorioAntigo) Then
                    'Está contido em outro, portanto não pdoe ser adicionado pois o outro já está sendo escaneado
                    'Desconsidero os diretórios iguais, pois já tratei acima
                    msg2 = "O diretório " & NovoDiretorio & " está dentro do diretório " & DiretorioAntigo & ", que já foi adicionado. Não é permitido configurar subdiretórios, pois eles são lidos automaticamente."
                ElseIf FuncoesBasicas.EstaDentroDoDiretorio(DiretorioAntigo, NovoDiretorio) Then
                    'O novo diretório contém o outro que já está na lista de diretórios
                    'Não deve ser adicionado pois o diretório que já está na lista é lido automaticamente se contido dentro dele
                    msg2 = "O diretório " & NovoDiretorio & " contém o diretório " & DiretorioAntigo & ", que já foi adicionado. Caso queira configurar o novo diretório, exclua todos os diretórios que estão dentro dele!"
                End If
            Next

            If msg2 IsNot Nothing Then
                ServicoMessageBox.MensagemErro(msg2)
            Else
                dgvDiretorios.Rows.Add(fbd1.SelectedPath)
                naoSalvo = True
            End If
        End If
    End Sub

    Private Sub PopularDgv()
        'Adiciona todos os diretórios da coleção à grid

        dgvDiretorios.Rows.Clear()

        ' An empty or missing list only shows an error. The window still opens with an empty grid.
        If ServicoConfiguracao._DiretoriosLeitura Is Nothing OrElse
        ServicoConfiguracao._DiretoriosLeitura.Count = 0 Then
            Dim msg As String = "Não há diretório para leitura configurado. "
            ServicoMessageBox.MensagemErro(msg)
        Else
            For Each ct As String In ServicoConfiguracao._DiretoriosLeitura
                dgvDiretorios.Rows.Add(ct)
            Next
        End If
    End Sub

    Private Sub SalvarDiretorios()
        Try

            'Validação
            If dgvDiretorios.RowCount <= 0 Then
                Dim msg As String = "É necessário haver ao menos um diretório configurado para leitura."
                ServicoMessageBox.MensagemErro(msg)
            Else
                'Converte a grid para enumerable(of String) antes de acessar as config
                Dim listaDiretorios = From diretorio As DataGridViewRow In dgvDiretorios.Rows Select CStr(diretorio.Cells(0).Value)
                ServicoConfiguracao.SalvarDiretorios(listaDiretorios)

                ' This is reached only when saving returned without an exception. After a failure
                ' naoSalvo stays True, so closing still asks for confirmation.
                naoSalvo = False

                Dim Msg1 As String : Msg1 = "Lista de diretórios atualizada com sucesso. Feche a janela para sair!"
                ServicoMessageBox.MensagemSucesso(Msg1)
            End If

        Catch ex As Exception
            Log.GravarEx(ex, Nothing, "Não foi possível salvar a lista de diretórios. Motivo: " & ex.Message)

            Dim Msg2 As String : Msg2 = "Não foi possível salvar a lista de diretórios"
            ServicoMessageBox.MensagemFalha(Msg2, ex.Message, "Feche a abra esta janela novamente para ver quais alterações foram gravadas!" & vbCrLf & "Em seguida, faça os ajustes necessários!" & vbCrLf & "Se o problema continuar, contate o suporte!")
        End Try
    End Sub

    Private Sub btnRemover_Click(sender As Object, e As EventArgs) Handles btnRemover.Click
        RemoverDiretorio()
    End Sub
End Class
