Imports Torravo.CM
Imports Xunit

''' <summary>Consultas > Obras (mnuCObras, frmConsultaObras): a product of that type with its description, class, unit and block.</summary>
Public Class ConsultaObrasTests

    <Fact>
    Public Sub MostraOProdutoComClasseEUnidade()
        Dim locTela As New List(Of String)
        Dim locEsperada As String = ""
        Dim locMensagens() As String = Nothing
        Sessao.Tela(Sub()
                        Dim locMdi = Sessao.Inicia()
                        Using locDados As New Cadastros()
                            Dim locProduto = locDados.Material("PINTURA DE PAREDE DE TESTE", 3)
                            Cadastros.Executa("UPDATE Produto SET dsMaterial = @p1, inBloqueio = -1 WHERE cdMaterial = @p0", locProduto, "PINTURA DE PAREDE DE TESTE COMPLETA")
                            locEsperada = "PINTURA DE PAREDE DE TESTE COMPLETA|PINTURA DE PAREDE DE TESTE|CLASSE DE TESTE " & locDados.ClasseDoTipo(3) & "|UNIDADE DE TESTE|True"

                            Sessao.NaTela(Of frmConsultaObras)(locMdi.mnuCObras, locMensagens,
                                Sub(locForm)
                                    Sessao.Digita(locForm, locForm.mskcdProduto, CStr(locProduto), locForm.chkBloqueio)
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    locTela.Add(String.Join("|", locForm.lbldsProduto.Caption, locForm.lbldaProduto.Caption, locForm.lbldsClassificacao.Caption, locForm.lbldsUnidadeMedida.Caption, locForm.chkBloqueio.Checked))
                                End Sub)
                        End Using
                    End Sub)

        Assert.Empty(locMensagens)
        Assert.Equal({locEsperada}, locTela)
    End Sub

End Class
