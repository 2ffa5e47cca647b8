''' <summary>
''' Exposes one CodaComandi instance that all other code reaches through this module.
''' </summary>
Public Module Glob
    Public codaComandi As New CodaComandi
End Module
