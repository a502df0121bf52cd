Imports System.Windows.Forms
Imports Torravo.CM
Imports Xunit

''' <summary>
''' Relatórios > Prestação de contas > TCE-RO (mnuTCERO, Anexo TC-13): the materials in stock at the
''' end of the month, each with its quantity, value and unit price summed over the warehouses, and
''' the signatures, which the screen keeps in the general parameters for the next time. The entry
''' is enabled only for an entity of Rondônia, which the tests' entity is not: the tests make it
''' one (Sessao.Entidade) and click the entry.
''' </summary>
Public Class RelatorioTCEROTests

    ''' <summary>An entity of Rondônia with the parameters the report needs, and the signatures' parameters emptied (Dispose gives them back).</summary>
    Private Shared Sub Parametros(parDados As Cadastros, parMunicipio As String)
        Sessao.Entidade(parDados, "RO", Sessao.Inicia().mnuTCERO)
        parDados.Parametro("Municipio", parMunicipio)
        parDados.Parametro("Endereco", "RUA DE TESTE, 1")
        For Each locChave In {"TCEROTITULAR", "TCEROCARGO", "TCEROCONTADOR", "TCERONRCRC"}
            parDados.Parametro(locChave, "")
        Next
    End Sub

    <Fact>
    Public Sub ImprimeOsMateriaisComQuantidadeValorEPrecoUnitario()
        Dim locLinhas As List(Of String) = Nothing
        Dim locMensagens As String() = Nothing
        Dim locPapel As Integer
        Sessao.ComDados(Sub(locMdi, locDados)
                            Parametros(locDados, "MUNICIPIO DE TESTE")
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locMesPassado = New Date(Today.Year, Today.Month, 1).AddMonths(-1)
                            locDados.Nota(locAlmox, locDados.Fornecedor("FORNECEDOR DE TESTE"), "501", locMesPassado, locPapel, 10, 2.5D)
                            locDados.Requisicao(locAlmox, locDados.Requisitante("ORGAO DE TESTE"), "601", Today, locPapel, 3, 2.5D)

                            locLinhas = Sessao.Imprime(Of frmRelatorioTCEROCM)(locMdi.mnuTCERO, locMensagens,
                                Sub(locForm)
                                    Sessao.Preenche(locForm, locForm.mskUnidadeGestora, CStr(locDados.UnidadeGestora),
                                                    locForm.mskcdAlmoxarifado, CStr(locAlmox), locForm.mskDtFinal, Today.ToString("ddMMyyyy"),
                                                    locForm.mskTitularUn, "FULANO DE TAL", locForm.mskCargoTitular)
                                End Sub)
                        End Sub)

        Dim locEsperado = {"Titular: FULANO DE TAL", "Municipio: MUNICIPIO DE TESTE",
                           "dtInicial: " & Today.ToString("yyyy-MM") & "-01 00:00", "dtFinal: " & Today.ToString("yyyy-MM-dd") & " 00:00"}
        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
        Assert.Contains(locLinhas, Function(l) l.StartsWith(locPapel & " ") AndAlso l.EndsWith(" 7,00 17,50 PAPEL A4 DE TESTE UNIDADE DE TESTE PAPEL A4 DE TESTE UT 2,50"))
        Assert.Contains("TOTAL 7,00 17,50 2,50", locLinhas)
    End Sub

    ''' <summary>
    ''' The screen's refusals (no final date; an entity without its municipality) and the signature
    ''' kept from the last print, read back when the screen opens again.
    ''' </summary>
    <Fact>
    Public Sub RecusaSemDataESemMunicipioEGuardaAAssinatura()
        Dim locMensagens As String() = Nothing
        Dim locTitular As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Parametros(locDados, "MUNICIPIO DE TESTE")
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")

                            Dim locInicio = Sessao.Mensagens.Count
                            Dim locForm = Sessao.Abre(Of frmRelatorioTCEROCM)(locMdi.mnuTCERO)
                            Sessao.Preenche(locForm, locForm.mskUnidadeGestora, CStr(locDados.UnidadeGestora),
                                            locForm.mskcdAlmoxarifado, CStr(locAlmox), locForm.mskDtFinal)
                            Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                            Sessao.Preenche(locForm, locForm.mskDtFinal, Today.ToString("ddMMyyyy"), locForm.mskTitularUn, "BELTRANO DE TAL", locForm.mskCargoTitular)
                            Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                            Sessao.Relatorio()
                            locForm.Close()

                            locForm = Sessao.Abre(Of frmRelatorioTCEROCM)(locMdi.mnuTCERO)
                            locTitular = locForm.mskTitularUn.Text
                            locDados.Parametro("Municipio", "")
                            Sessao.Digita(locForm, locForm.mskUnidadeGestora, CStr(locDados.UnidadeGestora), locForm.mskcdAlmoxarifado)
                            Sessao.Digita(locForm, locForm.mskDtFinal, Today.ToString("ddMMyyyy"), locForm.mskTitularUn)
                            Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                            locMensagens = Sessao.MensagensDesde(locInicio)
                            locForm.Close()
                        End Sub)

        Assert.Equal("BELTRANO DE TAL", locTitular)
        Assert.Equal({"O campo ""Data:"" deve ser preenchido.", "Nome do Município não informado nos Parâmetros Gerais do GOVBR CM."}, locMensagens)
    End Sub

End Class
