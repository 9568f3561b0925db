Imports System.Collections.Specialized
Imports System.IO
Imports EnviadorXML.Util

''' <summary>
''' Preferências do aplicativo e verificações para iniciar o serviço de envio
''' </summary>
Public Class ServicoConfiguracao

    ''' <summary>
    ''' CPF/CNPJ do utilizador, somente os dígitos (vazio se não configurado)
    ''' </summary>
    Public Shared _CpfCnpj As String = String.Empty

    ''' <summary>
    ''' Chave de uso do serviço
    ''' </summary>
    Public Shared _ChaveUso As String = String.Empty

    ''' <summary>
    ''' Intervalo entre as rodadas de envio, em minutos
    ''' </summary>
    Public Shared _TempoVerificacao As Integer = 10

    ''' <summary>
    ''' Intervalo entre as rodadas de envio, em milissegundos
    ''' </summary>
    Public Shared _TempoVerificacaoMs As Integer = 600000

    ''' <summary>
    ''' Diretório para onde os arquivos enviados são movidos
    ''' </summary>
    Public Shared _DiretorioArquivosEnviados As String = String.Empty

    ''' <summary>
    ''' Ocultar a janela principal ao iniciar
    ''' </summary>
    Public Shared _IniciarOculto As Boolean

    ''' <summary>
    ''' Deixar os arquivos enviados nos diretórios de leitura
    ''' </summary>
    Public Shared _NaoMoverArquivos As Boolean

    ''' <summary>
    ''' Diretórios monitorados
    ''' </summary>
    Public Shared _DiretoriosLeitura As New List(Of String)

    ''' <summary>
    ''' Resultado da última verificação de permissão de escrita no diretório de destino
    ''' </summary>
    Public Shared PermissaoDiretorioDestino As Boolean

    ''' <summary>
    ''' Carrega as preferências gravadas
    ''' </summary>
    Public Shared Sub CarregarConfiguracoes()
        With My.Settings
            _CpfCnpj = If(.CpfCnpj, String.Empty)
            _ChaveUso = If(.ChaveUso, String.Empty)
            _TempoVerificacao = .TempoVerificacao
            _TempoVerificacaoMs = .TempoVerificacao * 60000
            _DiretorioArquivosEnviados = If(.DiretorioArquivosEnviados, String.Empty)
            _IniciarOculto = .IniciarOculto
            _NaoMoverArquivos = .NaoMoverArquivos
            _DiretoriosLeitura = If(.DiretoriosLeitura Is Nothing, New List(Of String), .DiretoriosLeitura.Cast(Of String).ToList)
        End With
    End Sub

    ''' <summary>
    ''' Grava as preferências da janela de configurações
    ''' </summary>
    ''' <param name="cpfCnpj">CPF/CNPJ com ou sem a máscara</param>
    Public Shared Sub SalvarPreferencias(ByVal chave As String, ByVal cpfCnpj As String, ByVal intervalo As Integer, ByVal diretorioDestino As String, ByVal iniciarOculto As Boolean, ByVal naoMoverArquivos As Boolean)
        With My.Settings
            .ChaveUso = chave
            .CpfCnpj = Formatacao.RemoverFormatacaoCpfCnpj(cpfCnpj)
            .TempoVerificacao = intervalo
            .DiretorioArquivosEnviados = diretorioDestino
            .IniciarOculto = iniciarOculto
            .NaoMoverArquivos = naoMoverArquivos
            .Save()
        End With

        CarregarConfiguracoes()
    End Sub

    ''' <summary>
    ''' Grava a lista de diretórios de leitura
    ''' </summary>
    Public Shared Sub SalvarDiretorios(ByVal diretorios As IEnumerable(Of String))
        Dim colecao As New StringCollection
        colecao.AddRange(diretorios.ToArray)

        My.Settings.DiretoriosLeitura = colecao
        My.Settings.Save()

        CarregarConfiguracoes()
    End Sub

    ''' <summary>
    ''' Verifica se o aplicativo consegue criar e excluir um arquivo no diretório
    ''' </summary>
    Public Shared Sub VerificarPermissaoDiretorio(ByVal diretorio As String)
        PermissaoDiretorioDestino = False
        If Not Directory.Exists(diretorio) Then Exit Sub

        Try
            Dim arquivo As String = Path.Combine(diretorio, Guid.NewGuid.ToString & ".tmp")
            File.WriteAllText(arquivo, String.Empty)
            File.Delete(arquivo)
            PermissaoDiretorioDestino = True
        Catch ex As Exception
            Log.GravarEx(ex, Nothing, "Sem permissão no diretório " & diretorio)
        End Try
    End Sub

    ''' <summary>
    ''' Pendências que impedem o início do serviço de envio (lista vazia se não há nenhuma)
    ''' </summary>
    Public Shared Function VerificarConfiguracoesPrincipais() As List(Of StatusConfiguracao)
        Dim pendencias As New List(Of StatusConfiguracao)

        If String.IsNullOrEmpty(_CpfCnpj) OrElse String.IsNullOrEmpty(_ChaveUso) Then
            pendencias.Add(StatusConfiguracao.DadosLicencaIncorretos)
        Else
            Dim retorno As RecebimentoDFePedidoRetorno = New ServicoEnvio().EnviarPedidoLicenca(_CpfCnpj, _ChaveUso)

            Select Case retorno.resultado
                Case RecebimentoDFePedidoResultado.Atendido
                Case RecebimentoDFePedidoResultado.CpfCnpjInvalido, RecebimentoDFePedidoResultado.CpfCnpjNaoUsuario, RecebimentoDFePedidoResultado.ChaveIncorreta
                    pendencias.Add(StatusConfiguracao.LicencaNaoValidada)
                Case Else
                    pendencias.Add(StatusConfiguracao.FalhaVerificacaoLicenca)
            End Select
        End If

        If _DiretoriosLeitura.Count = 0 Then
            pendencias.Add(StatusConfiguracao.SemDiretorioLeituraConfigurado)
        End If

        If Not _NaoMoverArquivos Then
            VerificarPermissaoDiretorio(_DiretorioArquivosEnviados)
            If Not PermissaoDiretorioDestino Then
                pendencias.Add(StatusConfiguracao.SemPermissaoDiretorioDestino)
            End If
        End If

        Return pendencias
    End Function

End Class
