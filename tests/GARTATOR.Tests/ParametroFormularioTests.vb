Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Parâmetros\Formulários (Requisição, Pedido de Compra, Acerto do Inventário, Devolução da Nota,
''' Devolução de Entrega, Nota de Recebimento, Recibo de Entrega, Transferência): each entry opens
''' frmParametroFormulario for its document; a layout's name, size and copies typed in, and the
''' document's number dragged from the fields the product ships for it onto the layout, are saved
''' under that document's letter and read back.
''' </summary>
Public Class ParametroFormularioTests

    ''' <summary>Each entry, its document's letter and title, and the label and column of its number among the document's fields.</summary>
    Private Shared ReadOnly glfEntradas As String()() = {
        New String() {"mnuRequisicaoF", "R", "Requisição ", "Requisição", "nrRequisicao"}, New String() {"mnuPedidoF", "P", "Pedido de Compra", "Pedido", "nrPedido"},
        New String() {"mnuAcertoF", "A", "Acerto do Inventário", "Acerto", "nrDocumento"}, New String() {"mnuDevolucaoF", "N", "Devolução da Nota", "Devolução", "nrDocumento"},
        New String() {"mnuEntregaF", "D", "Devolução de Requisição", "Devolução", "nrDocumento"}, New String() {"mnuParNotaRecebimento", "O", "Nota de Recebimento", "Nota Fiscal", "nrNota"},
        New String() {"mnuParametroE", "E", "Recibo de Entrega", "Recibo", "nrRecibo"}, New String() {"mnuTransferenciaF", "T", "Transferência de Almoxarifado", "Transferência", "nrDocumento"}}

    Friend Shared Sub Apaga()
        Telas.Executa("DELETE FROM PosicaoRelatorioVariavel p WHERE EXISTS (SELECT 1 FROM ParametroRelatorioVariavel r WHERE r.tpRelatorio = p.tpRelatorio AND r.cdRelatorio = p.cdRelatorio AND r.nmRelatorio LIKE 'Teste Formulario%')")
        Telas.Executa("DELETE FROM ParametroRelatorioVariavel WHERE nmRelatorio LIKE 'Teste Formulario%'")
    End Sub

    <Fact>
    Public Sub EachEntrySavesALayoutOfItsDocument()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Apaga()
                             Try
                                 Using locMensagens As New Mensagens()
                                     For Each locEntrada In glfEntradas
                                         Dim locTela = Telas.Abre(locEntrada(0))
                                         Assert.Equal(locEntrada(2), locTela.Text)
                                         Dim locProximo As Integer = CInt(Telas.Valor("SELECT COALESCE(MAX(cdRelatorio), 0) + 1 FROM ParametroRelatorioVariavel WHERE tpRelatorio = @p0", locEntrada(1)))
                                         Telas.Preenche(locTela, "mskcdRelatorio", CStr(locProximo),
                                                        "txtnmRelatorio", "Teste Formulario " & locEntrada(1), "msknrLinha", "40", "msknrColuna", "80",
                                                        "msknrOcorrencia", "2")
                                         Coloca(locTela, locEntrada(3), 240, 225)
                                         Telas.Clica(locTela, "Grava")
                                         locTela.Close()
                                         Assert.Equal({"Teste Formulario " & locEntrada(1) & "|40|80|2"}, Telas.Linhas("SELECT nmRelatorio, nrLinhaGuia, nrColunaGuia, nrOcorrenciaGuia FROM ParametroRelatorioVariavel WHERE tpRelatorio = @p0 AND cdRelatorio = @p1", locEntrada(1), locProximo))
                                         Assert.Equal({locEntrada(4) & "|225|240|" & locEntrada(3)}, Telas.Linhas("SELECT c.dsIdentificacaoCampo, p.nrlinha, p.nrColuna, p.dsLabelCabecalho FROM PosicaoRelatorioVariavel p" &
                                                      " JOIN CampoRelatorioVariavel c ON c.tpRelatorio = p.tpRelatorio AND c.nrCampoBoletim = p.nrCampoBoletim WHERE p.tpRelatorio = @p0 AND p.cdRelatorio = @p1", locEntrada(1), locProximo))
                                     Next
                                     Assert.Empty(locMensagens.Textos)
                                 End Using
                             Finally
                                 Apaga()
                             End Try
                         End Sub)
    End Sub

    ''' <summary>
    ''' Opens the layout's tab, picks the field of that label in the list of the document's fields
    ''' it opens (frmParametroRelCadastroCampo) and drops it on the layout at the point given.
    ''' </summary>
    Private Shared Sub Coloca(parTela As Form, parRotulo As String, parX As Integer, parY As Integer)
        DirectCast(Telas.Campo(parTela, "picPrincipal"), TabControl).SelectedIndex = 1
        Programa.ProcessaEventos()
        Dim locGrade = Telas.Grade(Application.OpenForms.Cast(Of Form)().Single(Function(f) f.GetType().Name = "frmParametroRelCadastroCampo"), "trgCampoBoletim")
        Dim locLinha = Telas.Celulas(locGrade).FindIndex(Function(c) c.Split("|"c)(1) = parRotulo)
        Assert.True(locLinha >= 0, parRotulo & " is not among the fields.")
        locGrade.CurrentCell = locGrade.Rows(locLinha).Cells(0)
        Telas.Solta(Telas.Campo(parTela, "picGuia"), locGrade.Parent, parX, parY)
    End Sub

End Class

''' <summary>
''' The rules of the form layouts: a stored layout typed in is loaded; the document's default layout
''' (Parâmetros Gerais) is not deleted, another one is; more than 250 columns are brought back to 250.
''' </summary>
Public Class ParametroFormularioRegrasTests

    <Fact>
    Public Sub KeepsTheDefaultLayoutAndCapsTheColumns()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             ParametroFormularioTests.Apaga()
                             Dim locCodigo As Integer = CInt(Telas.Valor("SELECT COALESCE(MAX(cdRelatorio), 0) + 1 FROM ParametroRelatorioVariavel WHERE tpRelatorio = 'R'"))
                             Telas.Executa("INSERT INTO ParametroRelatorioVariavel (tpRelatorio, cdRelatorio, nmRelatorio, nrLinhaGuia, nrColunaGuia, nrOcorrenciaGuia, nrLinhaEntreGuia, nrColunaEntreGuia)" &
                                           " VALUES ('R', @p0, 'Teste Formulario padrao', 40, 80, 1, 0, 0), ('R', @p0 + 1, 'Teste Formulario outro', 40, 80, 1, 0, 0)", locCodigo)
                             Using Telas.Parametros("cdRequisicao", CStr(locCodigo))
                                 Try
                                     Using locMensagens As New Mensagens(DialogResult.Yes)
                                         Dim locTela = Telas.Abre("mnuRequisicaoF")
                                         Telas.Digita(locTela, "mskcdRelatorio", CStr(locCodigo), "txtnmRelatorio")
                                         Assert.Equal("Teste Formulario padrao", Telas.Campo(locTela, "txtnmRelatorio").Text)
                                         Telas.Clica(locTela, "Exclui")
                                         Telas.Digita(locTela, "msknrColuna", "300")
                                         Assert.Equal("250", Telas.Campo(locTela, "msknrColuna").Text)
                                         Telas.Clica(locTela, "Limpa")
                                         Telas.Digita(locTela, "mskcdRelatorio", CStr(locCodigo + 1), "txtnmRelatorio")
                                         Telas.Clica(locTela, "Exclui")
                                         Assert.Equal({"Este é o relatório padrão. Não pode ser excluído.", "O número máximo permitido de colunas é 250.", "Confirma a exclusão do registro?"}, locMensagens.Textos)
                                         locTela.Close()
                                     End Using
                                     Assert.Equal({"Teste Formulario padrao"}, Telas.Linhas("SELECT nmRelatorio FROM ParametroRelatorioVariavel WHERE nmRelatorio LIKE 'Teste Formulario%'"))
                                 Finally
                                     ParametroFormularioTests.Apaga()
                                 End Try
                             End Using
                         End Sub)
    End Sub

End Class
