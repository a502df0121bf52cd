Imports SULibrary.modSULIB

' Stand-in for clsInicializarSistema of the maker's tax system, whose CONSULTA.EXE the menu
' Módulo Tributário (mdiPrincipal.mnuModuloTributario) starts from the folder the user gave
' (ARCETIL.INI); missing in the first commit. It starts that program as the modules are started
' (supChamaModulo), or does nothing when no folder was given.
Public Class clsInicializarSistema

    Public Shared Sub InicializarAR(ByVal parCaminho As String)
        If String.IsNullOrEmpty(Trim(parCaminho)) Then Exit Sub
        supChamaModulo(Trim(parCaminho) & If(Right(Trim(parCaminho), 1) = "\", "", "\") & "CONSULTA.EXE", "Módulo Tributário", "")
    End Sub

End Class
