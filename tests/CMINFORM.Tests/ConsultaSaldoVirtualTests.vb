Imports Torravo.CM
Imports Xunit

''' <summary>Consultas > Saldo Virtual (mnuConsultaSaldoVirtual, frmConsultaSaldoVirtual): each material's balance summed over the user's warehouses.</summary>
Public Class ConsultaSaldoVirtualTests

    <Fact>
    Public Sub SomaOsSaldosDosAlmoxarifadosPorMaterial()
        Dim locLinhas As New List(Of String)
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locCentral, locSaude, locPapel, locCaneta As Integer
                            locDados.Saldos(locCentral, locSaude, locPapel, locCaneta, {10, 25}, {7, 14}, {4, 5})

                            Sessao.NaTela(Of frmConsultaSaldoVirtual)(locMdi.mnuConsultaSaldoVirtual, locMensagens,
                                Sub(locForm)
                                    Sessao.Digita(locForm, locForm.txtcdClassificacao, Cadastros.Codigo(locDados.Classe), locForm.mskcdProduto)
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    locLinhas.AddRange(Sessao.Linhas(locForm.trgSaldoProduto, 3, 4, 5, 6))
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        Assert.Equal({"Material|CANETA AZUL DE TESTE|UT|4,0000", "Material|PAPEL A4 DE TESTE|UT|17,0000"}, locLinhas)
    End Sub

End Class
