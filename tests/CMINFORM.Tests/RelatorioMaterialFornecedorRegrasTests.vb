Imports Torravo.CM
Imports Xunit

''' <summary>Produto por Fornecedor: a backwards supplier range, a backwards period and a supplier without purchases are refused with the screen's messages.</summary>
Public Class RelatorioMaterialFornecedorRegrasTests

    <Fact>
    Public Sub IntervaloEPeriodoAoContrarioESemCompras()
        Dim locMensagens As String() = Nothing
        Dim locRelatorio As List(Of String) = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            ' Both dates are formatted with slashes; locAnterior is the first day
                            ' of the previous month and locFinal is today.
                            Dim locAnterior = New Date(Today.Year, Today.Month, 1).AddMonths(-1).ToString("dd/MM/yyyy")
                            Dim locFinal = Today.ToString("dd/MM/yyyy")
                            locRelatorio = Sessao.Imprime(Of frmRelatorioMaterialFornecedor)(locMdi.mnuRMaterialF, locMensagens,
                                Sub(locForm)
                                    ' Created inside the form callback, after the form is open,
                                    ' and given no notes, so any valid filter on this supplier
                                    ' finds nothing.
                                    Dim locFornecedor = locDados.Fornecedor("PAPELARIA DE TESTE")
                                    ' The initial code is one above the final one, which makes a
                                    ' backwards range.
                                    Sessao.Preenche(locForm, locForm.mskcdFornecedorInicial, CStr(locFornecedor + 1),
                                                    locForm.mskcdFornecedorFinal, CStr(locFornecedor), locForm.mskdtInicial)
                                    ' The range is now valid, but today goes into the initial date
                                    ' and the earlier day into the final one, which makes a
                                    ' backwards period.
                                    Sessao.Preenche(locForm, locForm.mskcdFornecedorInicial, CStr(locFornecedor),
                                                    locForm.mskcdFornecedorFinal, CStr(locFornecedor), locForm.mskdtInicial, locFinal,
                                                    locForm.mskDtFinal, locAnterior, locForm.sbbButtonBar)
                                    ' With the dates back in order the filter is valid, but the
                                    ' supplier bought nothing, hence the last message.
                                    Sessao.Preenche(locForm, locForm.mskdtInicial, locAnterior, locForm.mskDtFinal, locFinal, locForm.sbbButtonBar)
                                End Sub)
                        End Sub)

        ' The backwards-range refusal and the backwards-period refusal are each expected twice,
        ' followed by the no-data message.
        Assert.Equal({"O fornecedor final deve ser maior que o fornecedor inicial!",
                      "O fornecedor final deve ser maior que o fornecedor inicial!",
                      "O período final deve ser maior que o inicial!",
                      "O período final deve ser maior que o inicial!",
                      "Não existem dados para imprimir !"}, locMensagens.ToArray())
        Assert.Empty(locRelatorio)
    End Sub

End Class
