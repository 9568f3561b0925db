''' <summary>
''' Outcome codes for processing one DF-e XML file, each with a Portuguese description attribute
''' that can be read through reflection for display. Values 1–5 cover the document's state: stored,
''' replaced, already existing, missing its originating document, or rejected by Sefaz. Values 6–9
''' cover unreadable or malformed files and generic failures. Values 10–14 cover permission,
''' storability, reading, test-environment and CPF/CNPJ ownership problems, and 15 covers a failed
''' web service connection. Explicit numbers let the codes be stored and compared by value.
''' </summary>
Public Enum ProcessamentoXML
    <ComponentModel.Description("DF-e armazenado")> Armazenado = 1
    <ComponentModel.Description("DF-e substituído")> Substituicao = 2
    <ComponentModel.Description("DF-e existente")> Existencia = 3
    <ComponentModel.Description("Falta o documento gerador")> FaltaDocumento = 4
    <ComponentModel.Description("DF-e com rejeição da Sefaz")> RejeicaoSefaz = 5

    <ComponentModel.Description("Arquivo desconhecido")> Desconhecido = 6
    <ComponentModel.Description("Arquivo de DF-e inválido")> Invalido = 7
    <ComponentModel.Description("Falha genérica do sistema")> FalhaSistema = 8
    <ComponentModel.Description("Estrutura XML incorreta")> FalhaEstruturaDocumento = 9

    <ComponentModel.Description("Sem permissão para armazenar")> NaoAutorizado = 10
    <ComponentModel.Description("Arquivo não armazenável")> NaoArmazenavel = 11
    <ComponentModel.Description("Falha na leitura")> FalhaTratamento = 12
    <ComponentModel.Description("DF-e gerado em homologação")> AmbienteHomologacao = 13
    <ComponentModel.Description("DF-e não pertence ao CPF/CNPJ")> RemetenteNaoConstaNoDFe = 14

    <ComponentModel.Description("Falha na conexão com o WS")> FalhaConexaoWs = 15
End Enum
