''' <summary>
''' Three-valued yes/no filter option; Tudo is 0, the default value for an unset field.
''' </summary>
Public Enum OptionalBinaryFilter
    Tudo = 0
    Sim = 1
    Nao = 2
End Enum
