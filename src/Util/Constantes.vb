Imports System.Windows.Forms

Namespace Util
''' <summary>
''' Constantes globais do app
''' </summary>
Public Class Constantes

    Public Const MensagemExecucaoUnidadeSistema As String = "O Enviador XML está sendo executado a partir da unidade do Sistema Operacional e o usuário atualmente autenticado não é administrador." & vbNewLine &
        "É possível que ocorram falhas na gravação de arquivos. Deseja continuar?"

    ''' <summary>
    ''' Constante que identifica falha na comunicação com o servidor. Um erro -1 irá acontecer se, e somente se, a aplicação cliente desconhecer o erro apresentado no servidor
    ''' </summary>
    Public Const FalhaEnvio As Integer = -1

    ''' <summary>
    ''' Código que identifica que o pedido foi feito por um aplicativo monitor de diretório
    ''' </summary>
    Public Const CodigoAplicativoMonitorDiretorio As Integer = 101

    Public Const CodigoServicoRecebimento As Integer = 100
    Public Const CodigoServicoDownload As Integer = 200

    '-----------------------------------
    'Constantes do TimerDownload
    '-----------------------------------
    'Constantes de WS
    Public Const dominioLocal As String = "localhost:9998"
    Public Const dominioArmazenamento As String = "ws.docservice.example"
    Public Const dominioValdeVex As String = "ws.fiscalportal.example"

    ''' <summary>
    ''' Título de mensagem do enviador de XML
    ''' </summary>
    Public Const TituloMensagemEnviador As String = "Mensagem do Enviador XML"

    ''' <summary>
    ''' Mensagem a ser exibida caso não seja possível gravar o log na pasta do sistema
    ''' </summary>
    Public Const MensagemFalhaEscrita As String = "Não foi possível escrever o log no diretório do sistema...Certifique-se de que o seu usuário tem permissão de escrita na pasta onde o Enviador XML está instalado!"

    ''' <summary>
    ''' Resultado de log sem falhas
    ''' </summary>
    Public Const resultadoLogOk As Integer = 1

    ''' <summary>
    ''' Resultado de falha de permissão de escrita do log
    ''' </summary>
    Public Const resultadoLogFalhaPermissao As Integer = 2

    ''' <summary>
    ''' Resultado de falha genérica de escrita do log
    ''' </summary>
    Public Const resultadoLogFalhaGenerica As Integer = 3

    ''' <summary>
    ''' Endereço de URL do WS_RecebimentoDFe
    ''' </summary>
    Public Const UrlWsRecebimentoDFe As String = "http://ws.docservice.example/RecebimentoDFe.asmx"

    ''' <summary>
    ''' Endereço de URL do WS_DownloadDFe
    ''' </summary>
    Public Const UrlWsDownload As String = "http://ws.docservice.example/DownloadDFe.asmx"

    ''' <summary>
    ''' Endereço da URL do WS_Licenca
    ''' </summary>
    Public Const UrlWsLicenca As String = "http://ws.docservice.example/LicencaWs.asmx"

    ''' <summary>
    ''' Telefone de suporte
    ''' </summary>
    Public Const telefoneSuporte As String = "(11) 5555-0100"

    ''' <summary>
    ''' Email de suporte
    ''' </summary>
    Public Const emailSuporte As String = "atendimento@docservice.example"

    ''' <summary>
    ''' URL para o download do instalador do .net Framework 4.0 Full
    ''' </summary>
    Public Const urlDownloadNETFramework As String = "http://docservice.example/suporte/dotNet4.exe"

End Class
End Namespace
