Imports Torravo.CM
Imports Xunit

''' <summary>Consultas > Bens (mnuCBens, frmConsultaBens): a product of that type with its description, class, unit and block.</summary>
Public Class ConsultaBensTests

    <Fact>
    Public Sub MostraOProdutoComClasseEUnidade()
        Dim locTela As New List(Of String)
        Dim locEsperada As String = ""
        Dim locMensagens() As String = Nothing
        Sessao.Tela(Sub()
                        Dim locMdi = Sessao.Inicia()
                        Using locDados As New Cadastros()
                            Dim locProduto = locDados.Material("MESA DE ESCRITORIO DE TESTE", 2)
                            Cadastros.Executa("UPDATE Produto SET dsMaterial = @p1, inBloqueio = -1 WHERE cdMaterial = @p0", locProduto, "MESA DE ESCRITORIO DE TESTE COMPLETA")
                            locEsperada = "MESA DE ESCRITORIO DE TESTE COMPLETA|MESA DE ESCRITORIO DE TESTE|CLASSE DE TESTE " & locDados.ClasseDoTipo(2) & "|UNIDADE DE TESTE|True"

                            Sessao.NaTela(Of frmConsultaBens)(locMdi.mnuCBens, locMensagens,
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
