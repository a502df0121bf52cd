Imports Torravo.CM
Imports Xunit

''' <summary>Consultas > Bens (frmConsultaBens): a consumption material is not a good; the screen says so and shows nothing.</summary>
Public Class ConsultaBensRegrasTests

    ''' <summary>
    ''' The product is created with type 1, a consumption material, so frmConsultaBens must refuse
    ''' it with its own message and show no description.
    ''' </summary>
    <Fact>
    Public Sub UmMaterialDeConsumoERecusadoComAMensagemDaTela()
        Dim locDescricao As String = Nothing
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE", 1)
                            Sessao.NaTela(Of frmConsultaBens)(locMdi.mnuCBens, locMensagens,
                                Sub(locForm)
                                    ' The code is typed into mskcdProduto with chkBloqueio as the
                                    ' field to move on to, so the screen's check on leaving the
                                    ' field runs.
                                    Sessao.Digita(locForm, locForm.mskcdProduto, CStr(locPapel), locForm.chkBloqueio)
                                    locDescricao = locForm.lbldsProduto.Caption
                                End Sub)
                        End Sub)

        Assert.Equal({"Produto não cadastrado ou não é Bem Patrimonial."}, locMensagens)
        ' An empty caption shows that nothing of the refused product reached the screen.
        Assert.Equal("", locDescricao)
    End Sub

End Class
