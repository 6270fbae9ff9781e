''' <summary>
''' Values shared by the windows: fSplash sets the build and the system name, fPrincipal reads them.
''' </summary>
Module mVariaveisG
    Public vgVersaoBuild As String = ""
    Public vgVersaoNome As String = ""
End Module
