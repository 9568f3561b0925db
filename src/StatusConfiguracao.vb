''' <summary>
''' Configuration problems: license data and validation (1–3), and directory setup (4–5).
''' </summary>
Public Enum StatusConfiguracao
    DadosLicencaIncorretos = 1
    LicencaNaoValidada = 2
    FalhaVerificacaoLicenca = 3
    SemDiretorioLeituraConfigurado = 4
    SemPermissaoDiretorioDestino = 5
End Enum
