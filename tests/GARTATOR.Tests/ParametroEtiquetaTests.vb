Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Parâmetros\Etiqueta de Material: a label layout typed into frmParametroEtiqueta (code, name, size,
''' labels per line, copies, printer and print types, a shipped field placed on it) is saved in
''' ParametroEtiqueta and PosicaoCampoEtiqueta and loaded again;
''' the layout set as the default one in Parâmetros Gerais is not deleted, another one is.
''' </summary>
Public Class ParametroEtiquetaTests

    <Fact>
    Public Sub SavesALabelLayoutAndKeepsTheDefaultOne()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             ' The layout's code comes from Telas.Proximo, and code + 1 serves as
                             ' the second layout. Both are deleted in Finally.
                             Dim locCodigo As Integer = Telas.Proximo("ParametroEtiqueta", "cdRelatorio")
                             Try
                                 ' For the span of this block, cdEtiquetaMaterial holds the new
                                 ' code, which makes it the default layout that must not be
                                 ' deleted.
                                 Using Telas.Parametros("cdEtiquetaMaterial", CStr(locCodigo))
                                     Using locMensagens As New Mensagens(DialogResult.Yes)
                                         Dim locTela = Telas.Abre("mnuEtiquetaF")
                                         Telas.Preenche(locTela, "mskcdRelatorio", CStr(locCodigo), "txtnmRelatorio", "Teste Etiqueta gondola",
                                                        "msknrLinhaEtiqueta", "6", "msknrColunaEtiqueta", "40", "msknrOcorrEtiqueta", "3",
                                                        "mskNumeroVias", "2", "cboTipoImpressora", "Matricial", "cboTipoImpressao", "Um oitavo")
                                         ' A shipped field, from the list the label's tab shows beside it, dropped on the label's second line.
                                         DirectCast(Telas.Campo(locTela, "picPrincipal"), TabControl).SelectedIndex = 1
                                         ' Events are processed so that the field list opened by
                                         ' the tab is among the open windows before it is looked
                                         ' up.
                                         Programa.ProcessaEventos()
                                         Dim locGrade = Telas.Grade(Telas.Janelas().Single(Function(f) f.Name = "frmParametroRelCadastroCampo"), "trgCampoBoletim")
                                         ' The row whose cells contain "|Código do Material|" is
                                         ' made current, so it is the field dropped next.
                                         locGrade.CurrentCell = locGrade.Rows(Telas.Celulas(locGrade).FindIndex(Function(l) l.Contains("|Código do Material|"))).Cells(0)
                                         ' The field is dropped on picEtiqueta at x 130, y 240.
                                         ' The assertion below expects it stored with nrLinha 225
                                         ' and nrColumn 130.
                                         Telas.Solta(Telas.Campo(locTela, "picEtiqueta"), locGrade.Parent, 130, 240)
                                         Telas.Clica(locTela, "Grava")
                                         Assert.Empty(locMensagens.Textos)
                                         ' The combo texts are stored as codes: Matricial as
                                         ' cdTipoImpressora 2 and Um oitavo as cdTipoImpressao 8.
                                         ' The other columns hold the typed values.
                                         Assert.Equal({"Teste Etiqueta gondola|6|40|3|2|2|8"}, Telas.Linhas("SELECT nmRelatorio, nrLinhaEtiqueta, nrColunaEtiqueta, nrOcorrenciaEtiqueta, nrVias, cdTipoImpressora, cdTipoImpressao FROM ParametroEtiqueta WHERE cdRelatorio = @p0", locCodigo))
                                         ' The dropped field is stored as cdMaterial, with size 6,
                                         ' no description and mask #0.
                                         Assert.Equal({"cdMaterial|225|130|6|0|#0"}, Telas.Linhas("SELECT dsIdentificacaoCampo, nrLinha, nrColuna, p.vlTamanhoCampo, inImprimeDescricao, inMascaraCampo FROM PosicaoCampoEtiqueta p JOIN CampoEtiqueta USING (nrCampoBoletim) WHERE cdRelatorio = @p0", locCodigo))

                                         ' Loaded again; the default layout is not deleted, another one is.
                                         Telas.Executa("INSERT INTO ParametroEtiqueta (cdRelatorio, nmRelatorio) VALUES (@p0 + 1, 'Teste Etiqueta outra')", locCodigo)
                                         ' Typing the code and moving on to txtnmRelatorio loads
                                         ' the stored layout back into the screen.
                                         Telas.Digita(locTela, "mskcdRelatorio", CStr(locCodigo), "txtnmRelatorio")
                                         Assert.Equal("Teste Etiqueta gondola", Telas.Campo(locTela, "txtnmRelatorio").Text)
                                         Assert.Equal("Matricial", Telas.Campo(locTela, "cboTipoImpressora").Text)
                                         ' Deleting the default layout is refused with the first
                                         ' expected message, and no confirmation is asked.
                                         Telas.Clica(locTela, "Exclui")
                                         ' Limpa clears the screen before the second layout, code
                                         ' + 1, is loaded.
                                         Telas.Clica(locTela, "Limpa")
                                         Telas.Digita(locTela, "mskcdRelatorio", CStr(locCodigo + 1), "txtnmRelatorio")
                                         ' The other layout is confirmed with Yes and deleted,
                                         ' which gives the second message.
                                         Telas.Clica(locTela, "Exclui")
                                         Assert.Equal({"Etiqueta definida como padrão na customização do sistema, não poderá ser excluída!", "Confirma a exclusão do registro?"}, locMensagens.Textos)
                                         locTela.Close()
                                     End Using
                                 End Using
                                 ' Of the layouts named "Teste Etiqueta", only the default one is
                                 ' left.
                                 Assert.Equal({CStr(locCodigo)}, Telas.Linhas("SELECT cdRelatorio FROM ParametroEtiqueta WHERE nmRelatorio LIKE 'Teste Etiqueta%'"))
                             Finally
                                 ' Field positions are deleted before their layouts, for both
                                 ' codes, even when an assertion has failed.
                                 Telas.Executa("DELETE FROM PosicaoCampoEtiqueta WHERE cdRelatorio IN (@p0, @p0 + 1)", locCodigo)
                                 Telas.Executa("DELETE FROM ParametroEtiqueta WHERE cdRelatorio IN (@p0, @p0 + 1)", locCodigo)
                             End Try
                         End Sub)
    End Sub

End Class
