' Well-known folder choices, each with a short lowercase key as Description; MyDocuments = 0 is
' the default.
Imports System.ComponentModel

Public Enum SpecialDirectories
    <Description("documents")> MyDocuments = 0
    <Description("temp")> Temp = 1
    <Description("desktop")> Desktop = 2
    <Description("appdata")> AppData = 3
    <Description("local")> LocalData = 4
    <Description("dropbox")> Dropbox = 5
End Enum
