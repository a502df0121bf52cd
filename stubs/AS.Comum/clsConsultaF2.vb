' Stands in for AS.Comum.clsConsultaF2 of the maker's shared library: a lookup (F2) set up field by
' field: its title, its query, the fields listed (AdicionaCampoLista: name, heading, width, the
' one searched by what is typed) and the field handed back; ExecutaConsulta opens SULibrary's
' lookup window, the choice coming back in glbItemSelect.
Imports SULibrary.modSULIB

Namespace Global.AS.Comum

    Public Class clsConsultaF2

        Public Enum enuTipoConsultaF2
            SQL = 0
        End Enum

        Private ReadOnly glfCampos As New List(Of String)
        Private ReadOnly glfTitulos As New List(Of String)
        Private ReadOnly glfTamanhos As New List(Of Integer)

        Public Property TituloConsulta As String = ""
        Public Property SQL As String = ""
        ''' <summary>The field(s) handed back, blank-separated.</summary>
        Public Property Retorno As String = ""

        ''' <summary>Lists field parCampo under parTitulo, parTamanho characters wide (0: as wide as its title); parPesquisa marks the field searched.</summary>
        Public Sub AdicionaCampoLista(ByVal parCampo As String, ByVal parTitulo As String, Optional ByVal parTamanho As Integer = 0,
                                      Optional ByVal parPesquisa As Boolean = False, Optional ByVal parOculto As Boolean = False)
            If parOculto Then Exit Sub
            glfCampos.Add(If(parPesquisa, "@", "") & parCampo)
            glfTitulos.Add(parTitulo)
            glfTamanhos.Add(If(parTamanho > 0, parTamanho, Math.Max(6, Len(parTitulo))))
        End Sub

        ''' <summary>Opens the lookup over SQL; the chosen row's Retorno field(s) come back in glbItemSelect.</summary>
        Public Sub ExecutaConsulta(Optional ByVal parTipo As enuTipoConsultaF2 = enuTipoConsultaF2.SQL)
            If glfCampos.Count > 0 AndAlso Not glfCampos.Any(Function(c) c.StartsWith("@")) Then glfCampos(0) = "@" & glfCampos(0)
            glbTituloConsulta = TituloConsulta
            glbCampo = String.Join(" ", glfCampos)
            glbNomeColunas = String.Join(" ", glfTitulos.Select(Function(t) "[" & t & "]"))
            glbTamanhoColunas = String.Join(" ", glfTamanhos.Select(Function(t) "[" & t & "]"))
            glbRetorno = Retorno
            glbSQL = SQL
            supConsultaTabela2(TituloConsulta, SQL, 0, Nothing)
        End Sub

    End Class

End Namespace
