Imports Xunit

''' <summary>
''' Movimentações\Gerenciamento de NF-e (frmGerenciaNFE, clrGerenciaNFE): the electronic invoices
''' received from a supplier are listed by their situation; those with critiques are discarded with
''' a reason (situation Descartado, date, user and reason recorded), unless a nota uses them.
''' </summary>
Public Class GerenciamentoNFeTests

    ''' <summary>Writes an NF-e received and imported with critiques (situation 10), as the import leaves it; gives its PKID.</summary>
    Private Shared Function NFe(parFornecedor As Integer, parNumero As String) As Integer
        ' The row is written as the import would leave it: type 1, situation 10, value 10, and
        ' today's date for issue, receipt and import. The key is 3526 followed by the number
        ' padded to 40 digits, 44 characters in all; 501, for example, becomes 3526, then 37
        ' zeros, then 501.
        SULibrary.modSUSQL.supExecutaParametros("INSERT INTO NFE (NR_NFE, NR_NOTA_FISCAL, NR_SERIE_NOTA_FISCAL, NR_CPF_CNPJ_EMIT, NM_RAZAO_SOCIAL_EMIT, DT_EMISSAO, VL_TOTAL_PRODUTOS," &
                                                " FK_NFE_TIPO, FK_NFE_NFSE_SITUACAO, CD_FORNECEDOR, DT_RECEBIMENTO, DT_IMPORTACAO) VALUES (@p0, @p1, '1', '11222333000181', 'Fornecedor de teste', @p2, 10, 1, 10, @p3, @p2, @p2)",
                                                "3526" & parNumero.PadLeft(40, "0"c), parNumero, Today, parFornecedor)
        ' The key is read back as the highest PKID among this supplier's rows.
        Return CInt(Telas.Valor("SELECT MAX(PKID) FROM NFE WHERE CD_FORNECEDOR = @p0", parFornecedor))
    End Function

    ''' <summary>Opens the screen and lists the NF-e with critiques of every type.</summary>
    Private Shared Function Consulta() As Torravo.CM.frmGerenciaNFE
        Dim locTela = DirectCast(Telas.Abre("mnuGerNF"), Torravo.CM.frmGerenciaNFE)
        ' The screen opens on the situation with critiques, which is the one that lists situation
        ' 10 rows.
        Assert.Equal("Com críticas", locTela.cboSituacao.Text)
        ' Every NF-e type is chosen, and processing events lets the combo's handlers run before
        ' the query is clicked.
        locTela.cboTpNFE_NFSE.SelectedIndex = locTela.cboTpNFE_NFSE.FindStringExact("Todos")
        Programa.ProcessaEventos()
        Telas.Clica(locTela, "Consulta")
        Return locTela
    End Function

    ''' <summary>Discards the documents checked in the list, with the reason given.</summary>
    Private Shared Sub Descarta(parTela As Torravo.CM.frmGerenciaNFE, parMotivo As String)
        ' Descarta opens the reason panel; the reason is then picked by its exact text and
        ' confirmed with the panel's record button.
        Telas.Clica(parTela, "Descarta")
        parTela.cboMotivoDescarte.SelectedIndex = parTela.cboMotivoDescarte.FindStringExact(parMotivo)
        parTela.btnGravar.PerformClick()
        ' Events are processed so that the discard and its messages finish before the caller
        ' checks them.
        Programa.ProcessaEventos()
    End Sub

    ''' <summary>Writes an NFS-e received and imported with critiques (situation 10) with its verification code, as the import leaves it.</summary>
    Private Shared Sub NFSe(parFornecedor As Integer, parNumero As String, parVerificacao As String)
        ' The RPS number reuses the NFS-e number (@p0), and the alphanumeric verification code is
        ' stored exactly as given.
        SULibrary.modSUSQL.supExecutaParametros("INSERT INTO NFSE (NR_NFSE, CD_NFSE_VERIFICACAO, NR_CPF_CNPJ_PRESTADOR, DS_RAZAO_SOCIAL_PRESTADOR, DT_EMISSAO, VL_SERVICOS, NR_RPS, SERIE_RPS," &
                                                " FK_NFSE_TIPO, FK_NFE_NFSE_SITUACAO, CD_FORNECEDOR, DT_RECEBIMENTO, DT_IMPORTACAO) VALUES (@p0, @p1, '11222333000181', 'Prestador de teste', @p2, 10, @p0, '1', 1, 10, @p3, @p2, @p2)",
                                                parNumero, parVerificacao, Today, parFornecedor)
    End Sub

    <Fact>
    Public Sub DiscardsTwoNFeWithTheirReason()
        Programa.ComCadastros(Sub(locCadastros)
                                  Using locMensagens As New Mensagens()
                                      Dim locFornecedor As Integer = locCadastros.Fornecedor()
                                      Dim locMotivo As Integer = locCadastros.Motivo()
                                      Try
                                          ' Two NF-e from the same supplier, 501 and 502, both
                                          ' with critiques.
                                          NFe(locFornecedor, "501")
                                          NFe(locFornecedor, "502")
                                          Dim locTela = Consulta()
                                          ' Both are listed (the query has no ORDER BY: in either order), checked as the list starts.
                                          Assert.Equal({"-1|Compra||35260000000000000000000000000000000000000501|Fornecedor de teste|" & Today.ToString("dd/MM/yyyy") & "|501",
                                                        "-1|Compra||35260000000000000000000000000000000000000502|Fornecedor de teste|" & Today.ToString("dd/MM/yyyy") & "|502"},
                                                       Telas.Celulas(Telas.Grade(locTela, "trgDocumentos")).Select(Function(l) String.Join("|", l.Split("|"c).Take(7))).OrderBy(Function(l) l))
                                          ' Both rows are still checked from the listing, so a
                                          ' single discard covers both.
                                          Descarta(locTela, "Motivo de teste")
                                          ' The two documents produce a single success message.
                                          Assert.Equal({"Descarte concluído com sucesso."}, locMensagens.Textos)
                                          locTela.Close()
                                          ' Each row moves from situation 10 to 12 and records
                                          ' today's date, the logged-in user and the code of the
                                          ' reason created above.
                                          Assert.Equal({"501|12|" & Today.ToString("dd/MM/yyyy") & "|" & SULibrary.modSULIB.glbCdUsuario & "|" & locMotivo, "502|12|" & Today.ToString("dd/MM/yyyy") & "|" & SULibrary.modSULIB.glbCdUsuario & "|" & locMotivo},
                                                       Cadastros.Linhas("SELECT NR_NOTA_FISCAL, FK_NFE_NFSE_SITUACAO, DT_DESCARTE, CD_USUARIO_DESCARTE, CD_MOTIVO_DESCARTE FROM NFE WHERE CD_FORNECEDOR = @p0 ORDER BY NR_NOTA_FISCAL", locFornecedor))
                                      Finally
                                          ' The rows written directly into NFE are removed here
                                          ' whether the asserts pass or fail.
                                          SULibrary.modSUSQL.supExecutaParametros("DELETE FROM NFE WHERE CD_FORNECEDOR = @p0", locFornecedor)
                                      End Try
                                  End Using
                              End Sub)
    End Sub

    <Fact>
    Public Sub RefusesToDiscardAnNFeANotaUses()
        Programa.ComCadastros(Sub(locCadastros)
                                  Using locMensagens As New Mensagens()
                                      Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                      Dim locFornecedor As Integer = locCadastros.Fornecedor()
                                      ' Only the side effect is needed here: a reason must exist
                                      ' for Descarta to pick by its text.
                                      locCadastros.Motivo()
                                      Try
                                          Dim locPkid As Integer = NFe(locFornecedor, "503")
                                          ' A nota pointing at the NF-e through FK_NFE is what
                                          ' blocks the discard.
                                          SULibrary.modSUSQL.supExecutaParametros("INSERT INTO NotaFiscal (cdAlmoxarifado, cdFornecedor, nrNota, nrSerie, FK_NFE) VALUES (@p0, @p1, '503', '1', @p2)", locAlmox, locFornecedor, locPkid)
                                          Dim locTela = Consulta()
                                          Descarta(locTela, "Motivo de teste")
                                          locTela.Close()
                                          Assert.Equal({"O documento está vinculado a uma nota de compra e não pode ser descartado."}, locMensagens.Textos)
                                          ' The NF-e is untouched: it is still in situation 10 and
                                          ' has no discard date (the empty field after the bar).
                                          Assert.Equal({"10|"}, Cadastros.Linhas("SELECT FK_NFE_NFSE_SITUACAO, DT_DESCARTE FROM NFE WHERE PKID = @p0", locPkid))
                                      Finally
                                          SULibrary.modSUSQL.supExecutaParametros("DELETE FROM NFE WHERE CD_FORNECEDOR = @p0", locFornecedor)
                                      End Try
                                  End Using
                              End Sub)
    End Sub

    <Fact>
    Public Sub ListsAndPrintsTheNFSeOfAnAlphanumericVerificationCode()
        Programa.ComCadastros(Sub(locCadastros)
                                  Using locMensagens As New Mensagens()
                                      Dim locFornecedor As Integer = locCadastros.Fornecedor()
                                      Try
                                          ' The two NFS-e differ only in number and verification
                                          ' code, so the code filter alone must tell them apart.
                                          NFSe(locFornecedor, "601", "AB12CD")
                                          NFSe(locFornecedor, "602", "XY34ZW")
                                          Dim locTela = DirectCast(Telas.Abre("mnuGerNF"), Torravo.CM.frmGerenciaNFE)
                                          ' The first document-type option switches the screen to
                                          ' NFS-e before the type and code filters are set.
                                          locTela.optTpDocumento1.Checked = True
                                          Programa.ProcessaEventos()
                                          locTela.cboTpNFE_NFSE.SelectedIndex = locTela.cboTpNFE_NFSE.FindStringExact("Todos")
                                          Programa.ProcessaEventos()
                                          ' The code is typed into the protocol field, which
                                          ' filters the list by verification code.
                                          Telas.Digita(locTela, "mskNrProtocolo", "AB12CD")
                                          Telas.Clica(locTela, "Consulta")
                                          ' Column 3 (zero-based) of each listed line holds the
                                          ' document's number, and it is read before printing and
                                          ' closing.
                                          Dim locListadas = Telas.Celulas(Telas.Grade(locTela, "trgDocumentos")).Select(Function(l) l.Split("|"c)(3)).ToList()
                                          Telas.Clica(locTela, "Imprime")
                                          ' The lines of the printed report are collected for the
                                          ' checks below.
                                          Dim locLinhas = Impressos.Relatorio()
                                          locTela.Close()
                                          Assert.Empty(locMensagens.Textos)
                                          ' Only 601, whose code was typed, is listed; 602
                                          ' (XY34ZW) is left out.
                                          Assert.Equal({"601"}, locListadas)
                                          Assert.Contains("Código de Verificação...: AB12CD", locLinhas)
                                          ' The provider, date, code, RPS, series and value of the NFS-e of that code alone.
                                          Assert.Equal({"Prestador de teste " & Today.ToString("dd/MM/yyyy") & " AB12CD 601 1 10,00"}, locLinhas.Where(Function(l) l.StartsWith("Prestador de teste")))
                                      Finally
                                          SULibrary.modSUSQL.supExecutaParametros("DELETE FROM NFSE WHERE CD_FORNECEDOR = @p0", locFornecedor)
                                      End Try
                                  End Using
                              End Sub)
    End Sub

    <Fact>
    Public Sub OpensNoReasonWhenNoNFeIsChecked()
        Programa.ComCadastros(Sub(locCadastros)
                                  Using locMensagens As New Mensagens()
                                      Dim locFornecedor As Integer = locCadastros.Fornecedor()
                                      locCadastros.Motivo()
                                      Try
                                          Dim locPkid As Integer = NFe(locFornecedor, "506")
                                          Dim locTela = Consulta()
                                          ' Typing 0 into the check cell of the only listed row
                                          ' unchecks it, since the list starts with its rows
                                          ' checked (-1).
                                          Telas.DigitaCelula(Telas.Grade(locTela, "trgDocumentos"), 1, 1, "0")
                                          Telas.Clica(locTela, "Descarta")
                                          ' The reason panel's visibility is read before the
                                          ' screen closes.
                                          Dim locMotivoAberto As Boolean = locTela.pnlMovDescarte.Visible
                                          locTela.Close()
                                          Assert.False(locMotivoAberto)
                                          ' The refusal is the only message raised.
                                          Assert.Equal({"Nenhum item selecionado."}, locMensagens.Textos)
                                          ' The NF-e keeps situation 10 and still has no discard
                                          ' date.
                                          Assert.Equal({"10|"}, Cadastros.Linhas("SELECT FK_NFE_NFSE_SITUACAO, DT_DESCARTE FROM NFE WHERE PKID = @p0", locPkid))
                                      Finally
                                          SULibrary.modSUSQL.supExecutaParametros("DELETE FROM NFE WHERE CD_FORNECEDOR = @p0", locFornecedor)
                                      End Try
                                  End Using
                              End Sub)
    End Sub

End Class
