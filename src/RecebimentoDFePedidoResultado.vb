''' <summary>
''' Result codes for a DF-e receipt request, each with a Portuguese description attribute. Codes 1–5
''' and 99 describe how the request itself was answered. Codes 91–93 describe failures in generating
''' the request, sending or receiving it, or reading the reply. Because the numbers are explicit,
''' declaration order differs from numeric order.
''' </summary>
Public Enum RecebimentoDFePedidoResultado
    <ComponentModel.Description("Pedido atendido.")> Atendido = 1
    <ComponentModel.Description("Pedido incompleto/inválido.")> IncompletoInvalido = 2
    <ComponentModel.Description("O CPF/CNPJ informado não é válido.")> CpfCnpjInvalido = 3
    <ComponentModel.Description("O CPF/CNPJ informado não é usuário do serviço.")> CpfCnpjNaoUsuario = 4
    <ComponentModel.Description("A chave de uso está incorreta.")> ChaveIncorreta = 5
    <ComponentModel.Description("Falha genérica do sistema.")> FalhaGenerica = 99

    <ComponentModel.Description("Falha ao gerar o pedido.")> FalhaGeracao = 91
    <ComponentModel.Description("Falha ao enviar/receber o pedido.")> FalhaEnvioRecebimento = 92
    <ComponentModel.Description("Falha ao ler os dados do retorno do pedido.")> FalhaLeituraRetorno = 93
End Enum
