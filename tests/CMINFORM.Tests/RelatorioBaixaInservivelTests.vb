Imports Torravo.CM
Imports Xunit

''' <summary>Relatórios > Baixa de Inservível (mnuRBaixaInservivel): a warehouse's write-offs of unusable material in the period, with quantities and values.</summary>
Public Class RelatorioBaixaInservivelTests

    <Fact>
    Public Sub ImprimeAsBaixasDoPeriodo()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locCaneta = locDados.Material("CANETA AZUL DE TESTE")
                            Dim locInicial = New Date(Today.Year, Today.Month, 1).ToString("dd/MM/yyyy")
                            Dim locFinal = Today.ToString("dd/MM/yyyy")
                            ' The quantities add up to 3 + 2 = 5, and the values to 3 × 1,50 + 2 ×
                            ' 2,50 = 4,50 + 5,00 = 9,50, the figures in both the warehouse line
                            ' and the total.
                            LancaBaixas(locDados, locAlmoxarifado, locPapel, locCaneta)
                            ' 3 pens at 1,50 and 2 sheets at 2,50 written off.
                            locEsperado = {locAlmoxarifado & " - ALMOXARIFADO DE TESTE | 5,00 | 9,50",
                                           "Valor Total das Baixas | 9,50"}
                            locLinhas = Sessao.Imprime(Of frmRelBaixaInservivel)(locMdi.mnuRBaixaInservivel, locMensagens,
                                Sub(locForm)
                                    ' The period runs from the first of the month to today, so
                                    ' today's write-off falls inside it; the class field is left
                                    ' without a value, so nothing is filtered by class.
                                    Sessao.Preenche(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmoxarifado), locForm.mskdtInicial, locInicial,
                                                    locForm.mskdtFinal, locFinal, locForm.mskcdClasseReduzido)
                                End Sub)
                        End Sub)

        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

    <Fact>
    Public Sub ClassificacaoSinteticaFiltraPeloPrefixo()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locCaneta = locDados.Material("CANETA AZUL DE TESTE")
                            ' A synthetic class (S) and its analytic class, which only the pen belongs to.
                            Dim locGrupo = locDados.Novo("Classificacao", "cdClasseReduzido")
                            ' The analytic class takes the next code, locGrupo + 1, which is
                            ' passed to Lembra as well as inserted below.
                            locDados.Lembra("cdClasseReduzido", locGrupo + 1)
                            ' One INSERT makes both rows: the analytic class's code is the group's
                            ' code with '01' appended (|| concatenates), so the group's code is
                            ' its prefix; nature S with level 1 is the group, and A with level 2
                            ' the class under it.
                            Cadastros.Executa("INSERT INTO Classificacao (cdClasseReduzido, cdClassificacao, dsClassificacao, inNatureza, nrNivel) VALUES (@p0, @p1, 'GRUPO DE TESTE', 'S', 1), (@p0 + 1, @p1 || '01', 'CANETAS DE TESTE', 'A', 2)", locGrupo, Cadastros.Codigo(locGrupo))
                            ' Only the pen moves into the analytic class; the paper keeps its own
                            ' class and so falls outside the group.
                            Cadastros.Executa("UPDATE Produto SET cdClasseReduzido = @p1 WHERE cdMaterial = @p0", locCaneta, locGrupo + 1)
                            Dim locInicial = New Date(Today.Year, Today.Month, 1).ToString("dd/MM/yyyy")
                            Dim locFinal = Today.ToString("dd/MM/yyyy")
                            ' Only the pen counts under the group: quantity 3, value 3 × 1,50 =
                            ' 4,50, which is also the total.
                            LancaBaixas(locDados, locAlmoxarifado, locPapel, locCaneta)
                            ' Only the 3 pens at 1,50, of the group's class, are written off under the group.
                            locEsperado = {locAlmoxarifado & " - ALMOXARIFADO DE TESTE | 3,00 | 4,50",
                                           "Valor Total das Baixas | 4,50"}
                            locLinhas = Sessao.Imprime(Of frmRelBaixaInservivel)(locMdi.mnuRBaixaInservivel, locMensagens,
                                Sub(locForm)
                                    ' The group's code is typed into the class field, and focus
                                    ' then moves on to the material field.
                                    Sessao.Preenche(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmoxarifado), locForm.mskdtInicial, locInicial,
                                                    locForm.mskdtFinal, locFinal, locForm.mskcdClasseReduzido, CStr(locGrupo), locForm.mskCdMaterial)
                                End Sub)
                        End Sub)

        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

    ''' <summary>Write-off 1 of today in the warehouse: 3 pens at 1,50 and 2 sheets at 2,50.</summary>
    Private Shared Sub LancaBaixas(locDados As Cadastros, locAlmoxarifado As Integer, locPapel As Integer, locCaneta As Integer)
        ' The reason for the write-off is made as a Motivo row and stored in the header.
        Dim locMotivo = locDados.Tabela("Motivo", "cdMotivo", "dsMotivo", "MATERIAL DANIFICADO DE TESTE")
        ' The header is number "1/" of the year, dated today; the two movements below refer to it
        ' through nrBaixaInservivel.
        Cadastros.Executa("INSERT INTO BaixaInservivel (cdAlmoxarifado, nrBaixaInservivel, dtMovimento, cdMotivo) VALUES (@p0, @p1, @p2, @p3)", locAlmoxarifado, "1/" & Today.Year, Today, locMotivo)
        ' The name–value pairs after the price fill the movement's document number, its link to
        ' the header above and its justification.
        locDados.Movimento(locAlmoxarifado, locCaneta, 15, Today, 3, 1.5D, "nrDocumento", "1/" & Today.Year, "nrBaixaInservivel", "1/" & Today.Year, "dsJustificativaBaixa", "QUEBRADA")
        locDados.Movimento(locAlmoxarifado, locPapel, 15, Today, 2, 2.5D, "nrDocumento", "1/" & Today.Year, "nrBaixaInservivel", "1/" & Today.Year, "dsJustificativaBaixa", "MOLHADO")
    End Sub

End Class
