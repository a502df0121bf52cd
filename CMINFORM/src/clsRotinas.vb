' Connects the application to SULibrary's support base class. Inicializa registers this instance,
' the app, forms and screen objects, the system identifier, the version and the command line in
' glbGenericas. The overrides forward field lookups and menu inclusion to CM.Comum modules,
' shutdown to supEncerraAplicacao, and the shared SQL text to modSULIB.glbSQL.
Imports SULibrary

Public Class clsRotinas
    Inherits SULibrary.clsSuporteVB6

    Public Function Inicializa(Optional ByVal parIdentificadorSistema As String = "", Optional ByVal parVersaoSistema As Integer = Nothing) As Boolean

        ' If supModoEspecial refuses, the method returns False before any global is set.
        If Not supModoEspecial("Ambiente.Inicializa", Nothing) Then
            Inicializa = False
            Exit Function
        End If

        ' Registers this instance only when no support object is set yet, so the first one to
        ' initialize stays registered.
        If glbGenericas.SuporteVB6 Is Nothing Then
            glbGenericas.SuporteVB6 = Me
        End If

        glbGenericas.ObjetoApp = App6
        glbGenericas.ObjetoForms = Forms6
        glbGenericas.ObjetoScreen = Screen6

        If parIdentificadorSistema <> "" Then
            glbGenericas.CodigoIdentificadorSistema = parIdentificadorSistema
        End If

        ' For an Integer, comparing with Nothing means comparing with 0, so a version of 0 is
        ' never stored.
        If parVersaoSistema <> Nothing Then
            glbGenericas.VersaoSistema = parVersaoSistema
        End If

        glbGenericas.VBCommand = Command()

        Inicializa = True

    End Function

    Public Overrides Function FDCamposInternos(ByVal parNrIndice As Short, ByVal parNrQuery As Short, ByVal parNmCampo As String, ByRef parRetornoCampo As Object) As Short

        FDCamposInternos = Global.CM.Comum.modCMFD.funFDCamposInternos(parNrIndice, parNrQuery, parNmCampo, parRetornoCampo)

    End Function

    Public Overrides Sub IncluiMenus(ByVal parOpcao As String)

        Global.CM.Comum.modCMLIB.subIncluiMenus(parOpcao)

    End Sub

    Public Overrides Sub VBEnd()
        supEncerraAplicacao()
    End Sub

    Public Overrides Property VariavelSQL() As String
        Get
            VariavelSQL = SULibrary.modSULIB.glbSQL
        End Get
        Set(value As String)
            SULibrary.modSULIB.glbSQL = value
        End Set
    End Property

End Class
