Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Parâmetros\Formulários (Requisição, Pedido de Compra, Acerto do Inventário, Devolução da Nota,
''' Devolução de Entrega, Nota de Recebimento, Recibo de Entrega, Transferência): each entry opens
''' frmParametroFormulario for its document; a layout's name, size and copies typed in are saved under that
''' document's letter and read back.
''' </summary>
Public Class ParametroFormularioTests

    Private Shared ReadOnly glfEntradas As String()() = {
        New String() {"mnuRequisicaoF", "R", "Requisição "}, New String() {"mnuPedidoF", "P", "Pedido de Compra"},
        New String() {"mnuAcertoF", "A", "Acerto do Inventário"}, New String() {"mnuDevolucaoF", "N", "Devolução da Nota"},
        New String() {"mnuEntregaF", "D", "Devolução de Requisição"}, New String() {"mnuParNotaRecebimento", "O", "Nota de Recebimento"},
        New String() {"mnuParametroE", "E", "Recibo de Entrega"}, New String() {"mnuTransferenciaF", "T", "Transferência de Almoxarifado"}}

    Friend Shared Sub Apaga()
        Telas.Executa("DELETE FROM PosicaoRelatorioVariavel WHERE cdRelatorio IN (SELECT cdRelatorio FROM ParametroRelatorioVariavel WHERE nmRelatorio LIKE 'Teste Formulario%')")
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
                                         Telas.Clica(locTela, "Grava")
                                         locTela.Close()
                                         Assert.Equal({"Teste Formulario " & locEntrada(1) & "|40|80|2"}, Telas.Linhas("SELECT nmRelatorio, nrLinhaGuia, nrColunaGuia, nrOcorrenciaGuia FROM ParametroRelatorioVariavel WHERE tpRelatorio = @p0 AND cdRelatorio = @p1", locEntrada(1), locProximo))
                                     Next
                                     Assert.Empty(locMensagens.Textos)
                                 End Using
                             Finally
                                 Apaga()
                             End Try
                         End Sub)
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
