Imports Torravo.CM
Imports Xunit

''' <summary>Consultas > Curva ABC (mnuCurvaABC, frmCurvaABC): the consumption of a class's materials in a period, largest first, with shares and running totals.</summary>
Public Class CurvaABCTests

    <Fact>
    Public Sub ImprimeOConsumoDosMateriaisDaClasseComOsAcumulados()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperadas As New List(Of String)
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO CENTRAL DE TESTE")
                            Dim locRequisitante = locDados.Requisitante("SECRETARIA DE TESTE")
                            Dim locCaneta = locDados.Material("CANETA AZUL DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locDia = New Date(Today.Year, Today.Month, 1)
                            ' Both lines go into requisition "1/" of the year: 2 pens at 5 give
                            ' 10, and 10 sheets at 5 give 50, for a class total of 60.
                            locDados.Requisicao(locAlmox, locRequisitante, "1/" & Today.Year, locDia, locCaneta, 2, 5)
                            locDados.Requisicao(locAlmox, locRequisitante, "1/" & Today.Year, locDia, locPapel, 10, 5)
                            ' The paper comes first even though the pen was requested first,
                            ' because the largest consumption leads: 50 / 60 = 83,33%, running 50
                            ' and 83,33; then the pen's 10 / 60 = 16,67%, running 60 and 100,00.
                            locEsperadas.Add(locPapel.ToString("000000") & " PAPEL A4 DE TESTE 50,00 50,00 83,33 50,00 83,33")
                            locEsperadas.Add(locCaneta.ToString("000000") & " CANETA AZUL DE TESTE 100,00 10,00 16,67 60,00 100,00")

                            locLinhas = Sessao.Imprime(Of frmCurvaABC)(locMdi.mnuCurvaABC, locMensagens,
                                Sub(locForm)
                                    locForm.optMaterial.Checked = True
                                    Sessao.Digita(locForm, locForm.mskcdClasseReduzido, CStr(locDados.Classe), locForm.mskdtInicial)
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        ' Like "######*" keeps only the lines that begin with six digits, that is, the material
        ' lines with their "000000" code, and drops the headings and totals.
        Assert.Equal(locEsperadas, locLinhas.Where(Function(l) l Like "######*").ToList())
    End Sub

End Class
