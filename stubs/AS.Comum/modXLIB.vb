' Stands in for AS.Comum.modXLIB of the maker's shared library: the globals and routines shared
' by the maker's systems (entity and system data, parameters, masks, lookups, program end).
Imports VBLibrary

Namespace Global.AS.Comum

    Public Module modXLIB

        ''' <summary>The running system and its integrations.</summary>
        Public glbSistema As New clsSistema With {.Sistema = enuSistemas.Almoxarifado, .IdentificadorSistema = "GartaTor"}

        ''' <summary>The entity using the system (country and state).</summary>
        Public glbPrefeitura As New clsPrefeitura

        ''' <summary>Federal state code of the entity (parameter cdUF).</summary>
        Public glbcdUF As Integer

        ''' <summary>True when cost quotas are controlled per organ and year (parameter inControlaOrgaoAno).</summary>
        Public glbInControlaOrgaoAno As Boolean

        ''' <summary>Classification mask (parameter dsMascaraClassificacao).</summary>
        Public glbMascClasse As String = ""

        ''' <summary>Location mask (parameter dsMascaraLocalizacao).</summary>
        Public glbMascLocal As String = ""

        ''' <summary>Value handed to a lookup (funConsultaTabela) by its caller.</summary>
        Public glbParametro As String = ""

        ''' <summary>Extra condition handed to a lookup (funConsultaTabela) by its caller.</summary>
        Public glbCondicaoSQL As String = ""

        ''' <summary>Connection to the database of the asset system (AF), when integrated.</summary>
        Public glbDataBaseAF As DAODatabase
        Public glbPlataformaAF As Integer

    End Module

End Namespace
