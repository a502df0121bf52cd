Imports Torravo.CM
Imports Xunit

''' <summary>
''' Relatórios > Etiquetas (frmRelatorioMaterialEtiqueta), by the system's label (Parâmetros de
''' Etiqueta): a Cadastro (mnuEtqCad) the materials moved in a warehouse, as many copies as typed;
''' a partir da Nota Fiscal (mnuEtqNF) the items of a purchase note, one copy per unit bought. The
''' list is consulted into the grid, then printed, each label a line for each of its fields (the
''' fields shipped in CampoEtiqueta, and a typed text).
''' </summary>
Public Class RelatorioEtiquetaTests

    <Fact>
    Public Sub ImprimeEtiquetasDoCadastroEDaNotaFiscal()
        Dim locGradeCadastro As List(Of String) = Nothing
        Dim locCadastro As List(Of String) = Nothing
        Dim locGradeNota As List(Of String) = Nothing
        Dim locNota As List(Of String) = Nothing
        Dim locMensagens As String() = Nothing
        ' This is declared outside the callback because the assertions after ComDados need the
        ' material's code.
        Dim locPapel As Integer
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locFornecedor = locDados.Fornecedor("FORNECEDOR DE TESTE")
                            locDados.Nota(locAlmox, locFornecedor, "501", Today, locPapel, 2, 2.5D)

                            ' The message count is taken before the first screen opens, so
                            ' MensagensDesde returns only the messages raised by the two screens.
                            Dim locInicio = Sessao.Mensagens.Count
                            ' This defines a Cadastro-origin label (False) with three field names
                            ' and a quoted literal; the literal prints as USO INTERNO on every
                            ' copy.
                            locDados.Etiqueta(False, "cdMaterial", "daMaterial", "dsAlmoxarifado", "'USO INTERNO'")
                            Dim locForm = Sessao.Abre(Of frmRelatorioMaterialEtiqueta)(locMdi.mnuEtqCad)
                            ' Cadastro mode takes its warehouse in mskcdAlmoxarifado2 and the copy
                            ' count in mskQtdEtiqueta. The value 3 shows in the grid's third
                            ' column and yields three labels.
                            Sessao.Preenche(locForm, locForm.mskcdAlmoxarifado2, CStr(locAlmox), locForm.mskQtdEtiqueta, "3", locForm.mskcdClasseReduzido)
                            Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                            ' Columns 1 to 3 of each grid row, joined by |, as the assertions
                            ' show: code, description and copies.
                            locGradeCadastro = Sessao.Linhas(locForm.trgMaterial, 1, 2, 3)
                            Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                            locCadastro = Sessao.Relatorio()
                            locForm.Close()

                            ' This switches to a note-origin label (True), whose fields include
                            ' the supplier, the note number and the item cost.
                            locDados.Etiqueta(True, "cdMaterial", "dsMaterial", "nmFornecedor", "nrNota", "vlCustoItem")
                            locForm = Sessao.Abre(Of frmRelatorioMaterialEtiqueta)(locMdi.mnuEtqNF)
                            ' Note mode takes the warehouse in mskcdAlmoxarifado, then the
                            ' supplier, note 501 and series 1, and leaves for mskUnidadeGestora.
                            Sessao.Preenche(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmox), locForm.mskcdFornecedor, CStr(locFornecedor),
                                            locForm.mskNrNota, "501", locForm.mskNrSerie, "1", locForm.mskUnidadeGestora)
                            Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                            locGradeNota = Sessao.Linhas(locForm.trgMaterial, 1, 2, 3)
                            Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                            locNota = Sessao.Relatorio()
                            locMensagens = Sessao.MensagensDesde(locInicio)
                            locForm.Close()
                        End Sub)

        Assert.Empty(locMensagens)
        Assert.Equal({locPapel & "|PAPEL A4 DE TESTE|3"}, locGradeCadastro)
        ' Three copies, each printing the warehouse field once, give exactly three such lines.
        Assert.Equal(3, locCadastro.Where(Function(l) l = "ALMOXARIFADO DE TESTE").Count())
        ' Starting at the first line equal to the material code, the next four lines are one
        ' label's fields, in the order given to Etiqueta.
        Assert.Equal({CStr(locPapel), "PAPEL A4 DE TESTE", "ALMOXARIFADO DE TESTE", "USO INTERNO"}, locCadastro.SkipWhile(Function(l) l <> CStr(locPapel)).Take(4).ToArray())
        Assert.Equal({locPapel & "|PAPEL A4 DE TESTE|2"}, locGradeNota)
        ' The note bought 2 units, so two labels print, each with the supplier once.
        Assert.Equal(2, locNota.Where(Function(l) l = "FORNECEDOR DE TESTE").Count())
        ' vlCustoItem prints as 2,50, from the 2.5 unit cost of the note's item.
        Assert.Equal({CStr(locPapel), "PAPEL A4 DE TESTE", "FORNECEDOR DE TESTE", "501", "2,50"}, locNota.SkipWhile(Function(l) l <> CStr(locPapel)).Take(5).ToArray())
    End Sub

    ''' <summary>
    ''' The label from notas fiscais opened a Cadastro: the screen's warning and the screen turned to
    ''' notas fiscais; a note without items; a warehouse without movements.
    ''' </summary>
    <Fact>
    Public Sub AvisaEtiquetaDeOutraOrigemERecusaNotaEAlmoxarifadoSemMateriais()
        Dim locTitulo As String = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locFornecedor = locDados.Fornecedor("FORNECEDOR DE TESTE")

                            Dim locInicio = Sessao.Mensagens.Count
                            ' A note-origin label opened from the Cadastro menu brings the warning
                            ' and turns the screen to notas fiscais.
                            locDados.Etiqueta(True, "cdMaterial")
                            Dim locForm = Sessao.Abre(Of frmRelatorioMaterialEtiqueta)(locMdi.mnuEtqCad)
                            ' The title is read right after opening, before any typing, to catch
                            ' the title the screen switched to.
                            locTitulo = locForm.Text
                            ' Note 999 was never created, which gives the note-not-found message.
                            Sessao.Preenche(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmox), locForm.mskcdFornecedor, CStr(locFornecedor),
                                            locForm.mskNrNota, "999", locForm.mskNrSerie, "1", locForm.mskUnidadeGestora)
                            Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                            locForm.Close()

                            ' With a Cadastro-origin label again, this consults a warehouse that
                            ' has no movements.
                            locDados.Etiqueta(False, "cdMaterial")
                            locForm = Sessao.Abre(Of frmRelatorioMaterialEtiqueta)(locMdi.mnuEtqCad)
                            Sessao.Preenche(locForm, locForm.mskcdAlmoxarifado2, CStr(locAlmox), locForm.mskQtdEtiqueta, "1", locForm.mskcdClasseReduzido)
                            Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                            locMensagens = Sessao.MensagensDesde(locInicio)
                            locForm.Close()
                        End Sub)

        Assert.Equal("Etiquetas para Materiais a partir de Notas Fiscais", locTitulo)
        ' The opening warning comes first, then one refusal for each consultation, in that order.
        Assert.Equal({"Atenção! A etiqueta Padrão, definida nos Parâmetros Gerais, tem como origem os dados a partir de Notas Fiscais.",
                      "Produto da Nota não encontrado!",
                      "Dentro dos parâmetros não existem materiais com movimento!"}, locMensagens)
    End Sub

End Class
