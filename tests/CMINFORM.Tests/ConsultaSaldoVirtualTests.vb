Imports Torravo.CM
Imports Xunit

''' <summary>Consultas > Saldo Virtual (mnuConsultaSaldoVirtual, frmConsultaSaldoVirtual): each material's balance summed over the user's warehouses.</summary>
Public Class ConsultaSaldoVirtualTests

    ''' <summary>
    ''' Queries by the test class's classification. Each material is expected once, with its
    ''' quantity summed over the warehouses: paper 10 + 7 = 17, and pen 4.
    ''' </summary>
    <Fact>
    Public Sub SomaOsSaldosDosAlmoxarifadosPorMaterial()
        Dim locLinhas As New List(Of String)
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locCentral, locSaude, locPapel, locCaneta As Integer
                            locDados.Saldos(locCentral, locSaude, locPapel, locCaneta, {10, 25}, {7, 14}, {4, 5})

                            Sessao.NaTela(Of frmConsultaSaldoVirtual)(locMdi.mnuConsultaSaldoVirtual, locMensagens,
                                Sub(locForm)
                                    ' The classification is typed as Cadastros.Codigo renders the
                                    ' class code of locDados.Classe.
                                    Sessao.Digita(locForm, locForm.txtcdClassificacao, Cadastros.Codigo(locDados.Classe), locForm.mskcdProduto)
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    locLinhas.AddRange(Sessao.Linhas(locForm.trgSaldoProduto, 3, 4, 5, 6))
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        ' The first column is the kind, Material. The expected order puts the pen before the
        ' paper, and the quantity shows four decimals.
        Assert.Equal({"Material|CANETA AZUL DE TESTE|UT|4,0000", "Material|PAPEL A4 DE TESTE|UT|17,0000"}, locLinhas)
    End Sub

    ''' <summary>
    ''' A consumption classification typed before a second kind is ticked no longer filters: the
    ''' field is cleared with its disabling, and the fixed asset is listed beside the materials.
    ''' </summary>
    <Fact>
    Public Sub SegundoTipoDescartaAClassificacaoDigitada()
        ' Adds MESA DE TESTE with 2 units worth 300 in the central warehouse. It then types the
        ' classification and ticks the second kind before querying.
        Dim locLinhas As New List(Of String)
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locCentral, locSaude, locPapel, locCaneta As Integer
                            locDados.Saldos(locCentral, locSaude, locPapel, locCaneta, {10, 25}, {7, 14}, {4, 5})
                            ' The item is created through the two-argument Material call and is
                            ' expected to be listed under Bens.
                            locDados.Saldo(locCentral, locDados.Material("MESA DE TESTE", 2), 2, 300)

                            Sessao.NaTela(Of frmConsultaSaldoVirtual)(locMdi.mnuConsultaSaldoVirtual, locMensagens,
                                Sub(locForm)
                                    Sessao.Digita(locForm, locForm.txtcdClassificacao, Cadastros.Codigo(locDados.Classe), locForm.mskcdProduto)
                                    ' Setting Value to 1 ticks the box in code, after the
                                    ' classification was typed.
                                    locForm.chkTipoProduto1.Value = 1
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    locLinhas.AddRange(Sessao.Linhas(locForm.trgSaldoProduto, 3, 4, 5, 6))
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        ' The two materials appear as before, and after them the 2 units of MESA DE TESTE under
        ' Bens.
        Assert.Equal({"Material|CANETA AZUL DE TESTE|UT|4,0000", "Material|PAPEL A4 DE TESTE|UT|17,0000", "Bens|MESA DE TESTE|UT|2,0000"}, locLinhas)
    End Sub

End Class
