Imports Torravo.CM
Imports Xunit

''' <summary>Produto por Fornecedor: a backwards supplier range, a backwards period and a supplier without purchases are refused with the screen's messages.</summary>
Public Class RelatorioMaterialFornecedorRegrasTests

    <Fact>
    Public Sub IntervaloEPeriodoAoContrarioESemCompras()
        Dim locMensagens As New List(Of String)
        Dim locRelatorio As List(Of String) = Nothing
        Sessao.Tela(Sub()
                        Dim locMdi = Sessao.Inicia()
                        Using locDados As New Cadastros()
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locAnterior = New Date(Today.Year, Today.Month, 1).AddMonths(-1).ToString("dd/MM/yyyy")
                            Dim locFinal = Today.ToString("dd/MM/yyyy")
                            Dim locInicio = Sessao.Mensagens.Count
                            Dim locForm = Sessao.Abre(Of frmRelatorioMaterialFornecedor)(locMdi.mnuRMaterialF)
                            Dim locFornecedor = locDados.Fornecedor("PAPELARIA DE TESTE")
                            Sessao.Digita(locForm, locForm.mskcdFornecedorInicial, CStr(locFornecedor + 1), locForm.mskcdFornecedorFinal)
                            Sessao.Digita(locForm, locForm.mskcdFornecedorFinal, CStr(locFornecedor), locForm.mskdtInicial)
                            Sessao.Digita(locForm, locForm.mskcdFornecedorInicial, CStr(locFornecedor), locForm.mskcdFornecedorFinal)
                            Sessao.Digita(locForm, locForm.mskcdFornecedorFinal, CStr(locFornecedor), locForm.mskdtInicial)
                            Sessao.Digita(locForm, locForm.mskdtInicial, locFinal, locForm.mskDtFinal)
                            Sessao.Digita(locForm, locForm.mskDtFinal, locAnterior, locForm.sbbButtonBar)
                            Sessao.Digita(locForm, locForm.mskdtInicial, locAnterior, locForm.mskDtFinal)
                            Sessao.Digita(locForm, locForm.mskDtFinal, locFinal, locForm.sbbButtonBar)
                            Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                            locRelatorio = Sessao.Relatorio()
                            locMensagens.AddRange(Sessao.MensagensDesde(locInicio))
                            locForm.Close()
                        End Using
                    End Sub)

        Assert.Equal({"O fornecedor final deve ser maior que o fornecedor inicial!",
                      "O fornecedor final deve ser maior que o fornecedor inicial!",
                      "O período final deve ser maior que o inicial!",
                      "O período final deve ser maior que o inicial!",
                      "Não existem dados para imprimir !"}, locMensagens.ToArray())
        Assert.Empty(locRelatorio)
    End Sub

End Class
