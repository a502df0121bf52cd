' Stands in for AS.Comum.clsTipoProcessoService and modEnuProcessoLC of the maker's shared
' library: the kinds of purchase process of the purchasing system (LC) and the phases of a
' process, and the description of a kind of process with its modality (public bidding law:
' convite, tomada de preços, concorrência, leilão, concurso, pregão). The values are those of
' CM.Comum's enuTipoProcesso/enuFaseProcesso, which unqualified names in the programs reach.
Namespace Global.AS.Comum

    Public Module modEnuProcessoLC

        ''' <summary>Kind of purchase process.</summary>
        Public Enum enuTipoProcesso
            Nenhum = 0
            enuNenhum = 0
            tpLicitatorio = 1
            tpDispensaporLimite = 2
            tpDispensaporNecessidade = 3
            tpInexigibilidade = 4
        End Enum

        ''' <summary>Phases of a purchase process (FaseProcesso.cdFaseProcesso).</summary>
        Public Enum enuFaseProcesso
            fsLeiInstrumentoConvocatorio = 1
            fsMinutaEditalContrato = 2
            fsParecerJuridico = 3
            fsParecerJuridicoEditalContrato = 4
            fsPublicacaoEdital = 5
            fsPublicacaoImprensaOficial = 6
            fsDivulgacaoDocumento = 7
            fsMapaResumoHabilitacao = 8
            fsRelatorioHabilitacaoInter = 9
            fsRelatorioAnaliseRecursos = 10
            fsRelatorioResultadoJulgamento = 11
            fsRelatorioDoResultado = 12
            fsPublicacaoClassificacao = 13
            fsRatificacaoAutoridade = 14
            fsDispensaSICONV = 15
        End Enum

    End Module

    ''' <summary>Which kinds of process RetornaListaTiposProcesso lists.</summary>
    Public Enum enuTipoListagemTipoProcesso
        Todos = 0
    End Enum

    ''' <summary>A kind of process with its modality, as listed for a choice (Id = kind * 100 + modality).</summary>
    Public Class clsTipoProcessoObject
        Public Property Id As Integer
        Public Property CodigoTipoProcesso As Short
        Public Property CodigoTipoModalidade As Short
        Public Property Descricao As String = ""
    End Class

    Public NotInheritable Class clsTipoProcessoService

        Private Sub New()
        End Sub

        ''' <summary>The description of a kind of process; a bidding process names its modality too.</summary>
        Public Shared Function RetornaDescricaoTipoProcesso(ByVal parTipoProcesso As Short, ByVal parModalidade As Short) As String
            Select Case CType(parTipoProcesso, modEnuProcessoLC.enuTipoProcesso)
                Case modEnuProcessoLC.enuTipoProcesso.tpLicitatorio
                    Dim locModalidade As String = DescricaoModalidade(parModalidade)
                    Return If(locModalidade = "", "Licitatório", "Licitatório - " & locModalidade)
                Case modEnuProcessoLC.enuTipoProcesso.tpDispensaporLimite
                    Return "Dispensa por Limite"
                Case modEnuProcessoLC.enuTipoProcesso.tpDispensaporNecessidade
                    Return "Dispensa por Necessidade"
                Case modEnuProcessoLC.enuTipoProcesso.tpInexigibilidade
                    Return "Inexigibilidade"
                Case Else
                    Return ""
            End Select
        End Function

        ''' <summary>The kinds of process (all of them; a bidding process once per modality), each with its description.</summary>
        Public Shared Function RetornaListaTiposProcesso(ByVal parListagem As enuTipoListagemTipoProcesso) As List(Of clsTipoProcessoObject)
            Dim locLista As New List(Of clsTipoProcessoObject)
            For locModalidade As Short = 1 To 8
                locLista.Add(Item(modEnuProcessoLC.enuTipoProcesso.tpLicitatorio, locModalidade))
            Next
            For Each locTipo As modEnuProcessoLC.enuTipoProcesso In {modEnuProcessoLC.enuTipoProcesso.tpDispensaporLimite, modEnuProcessoLC.enuTipoProcesso.tpDispensaporNecessidade,
                                                                    modEnuProcessoLC.enuTipoProcesso.tpInexigibilidade}
                locLista.Add(Item(locTipo, 0))
            Next
            Return locLista
        End Function

        ''' <summary>The item of RetornaListaTiposProcesso whose Id is parId (kind 0 when there is none).</summary>
        Public Shared Function GetItemByID(ByVal parId As Object) As clsTipoProcessoObject
            Dim locId As Integer = CInt(Val(CStr(If(parId, 0))))
            Return If(RetornaListaTiposProcesso(enuTipoListagemTipoProcesso.Todos).Find(Function(i) i.Id = locId), New clsTipoProcessoObject())
        End Function

        Private Shared Function Item(parTipo As modEnuProcessoLC.enuTipoProcesso, parModalidade As Short) As clsTipoProcessoObject
            Return New clsTipoProcessoObject With {.Id = CInt(parTipo) * 100 + parModalidade, .CodigoTipoProcesso = CShort(parTipo),
                                                   .CodigoTipoModalidade = parModalidade, .Descricao = RetornaDescricaoTipoProcesso(CShort(parTipo), parModalidade)}
        End Function

        Private Shared Function DescricaoModalidade(parModalidade As Short) As String
            Select Case parModalidade
                Case 1 : Return "Convite"
                Case 2 : Return "Tomada de Preços"
                Case 3 : Return "Concorrência"
                Case 4 : Return "Leilão"
                Case 5 : Return "Concurso"
                Case 6 : Return "Pregão Presencial"
                Case 7 : Return "Pregão Eletrônico"
                Case 8 : Return "Pregão - Registro de Preços"
                Case Else : Return ""
            End Select
        End Function

    End Class

End Namespace
