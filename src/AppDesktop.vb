''' <summary>
''' Identifies the desktop sender application; its one member serializes to XML as the text "2".
''' </summary>
Public Enum AppDesktop
    <Xml.Serialization.XmlEnum("2")> EnviadorXml = 2
End Enum
