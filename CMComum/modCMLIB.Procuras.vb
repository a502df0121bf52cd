' Part of CMComum, the product's shared code: CM.Comum.modCMLIB (continued) — the look-ups of the
' consultations and reports: classifications, units, the last purchase of a material from a
' supplier, requisitions and notes, addresses of the suppliers, the operations of the movement.
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary

Namespace Global.CM.Comum

    Partial Public Module modCMLIB

        Friend Function funNumero(ByVal parValor As Object) As Integer
            If parValor Is Nothing OrElse TypeOf parValor Is DBNull Then Return 0
            Return CInt(Val(CStr(parValor)))
        End Function

        Friend Function funDecimalValor(ByVal parValor As Object) As Decimal
            If parValor Is Nothing OrElse TypeOf parValor Is DBNull Then Return 0
            Return CDec(parValor)
        End Function

#Region "Classificações, unidades e locais"

        ''' <summary>"classificação editada - descrição" da classificação de material de consumo (código reduzido).</summary>
        Public Function funProcuraClassificacao_CM(ByVal parcdClasseReduzido As Object) As String
            Return funClassificacao("Classificacao", [AS].Comum.modXLIB.glbMascClasse, parcdClasseReduzido)
        End Function

        ''' <summary>"classificação editada - descrição" da classificação de bens (código reduzido).</summary>
        Public Function funProcuraClassificacaoBens(ByVal parcdClasseReduzido As Object) As String
            Return funClassificacao("Classificacao_Bens", glbMascClasseBens, parcdClasseReduzido)
        End Function

        ''' <summary>"classificação editada - descrição" da classificação de obras e serviços (código reduzido).</summary>
        Public Function funProcuraClassificacaoObras(ByVal parcdClasseReduzido As Object) As String
            Return funClassificacao("Classificacao_Obras", glbMascClasseObras, parcdClasseReduzido)
        End Function

        ''' <summary>Descrição da classificação de bens (código reduzido).</summary>
        Public Function funProcuraClasseRedBens(ByVal parcdClasseReduzido As Object) As String
            Return funValorConsulta("SELECT dsClassificacao FROM Classificacao_Bens WHERE cdClasseReduzido = @p0", funNumero(parcdClasseReduzido))
        End Function

        ''' <summary>Descrição da classificação de obras (código reduzido).</summary>
        Public Function funProcuraClasseRedObras(ByVal parcdClasseReduzido As Object) As String
            Return funValorConsulta("SELECT dsClassificacao FROM Classificacao_Obras WHERE cdClasseReduzido = @p0", funNumero(parcdClasseReduzido))
        End Function

        ''' <summary>Código da classificação de material de consumo (sem máscara) pelo código reduzido.</summary>
        Public Function funProcuraCdClassificacao(ByVal parcdClasseReduzido As Object) As String
            Return funValorConsulta("SELECT cdClassificacao FROM Classificacao WHERE cdClasseReduzido = @p0", funNumero(parcdClasseReduzido))
        End Function

        Private Function funClassificacao(ByVal parTabela As String, ByVal parMascara As String, ByVal parcdClasseReduzido As Object) As String
            Dim vlClasse As DAORecordset = Nothing
            If Not supCreateRecordsetParametros("SELECT cdClassificacao, dsClassificacao FROM " & parTabela & " WHERE cdClasseReduzido = @p0", vlClasse, funNumero(parcdClasseReduzido)) Then Return ""
            Dim vlTexto As String = ""
            If Not vlClasse.EOF Then vlTexto = supEditaMascara(funTexto(vlClasse(0).Value), parMascara) & " - " & funTexto(vlClasse(1).Value)
            vlClasse.Close()
            Return vlTexto
        End Function

        ''' <summary>Descrição da unidade de medida do material.</summary>
        Public Function funProcuraDsUnidadeMaterial(ByVal parcdMaterial As Object) As String
            Return funValorConsulta("SELECT U.dsUnidadeMedida FROM Produto P JOIN UnidadeMedida U ON U.cdUnidadeMedida = P.cdUnidadeMedida WHERE P.cdMaterial = @p0", funNumero(parcdMaterial))
        End Function

        ''' <summary>" (sigla da unidade)" do material, para ir depois da descrição.</summary>
        Public Function funProcuraUnidadeMedida(ByVal parcdMaterial As Object) As String
            Dim vlSigla As String = funValorConsulta("SELECT U.sgUnidadeMedida FROM Produto P JOIN UnidadeMedida U ON U.cdUnidadeMedida = P.cdUnidadeMedida WHERE P.cdMaterial = @p0", funNumero(parcdMaterial))
            Return If(vlSigla = "", "", " (" & vlSigla & ")")
        End Function

        ''' <summary>O local físico reduzido onde o material tem saldo (o de maior saldo; 0 quando não tem).</summary>
        Public Function funProcuraLocalFisicoMaterial(ByVal parcdMaterial As Object) As Integer
            Return funNumero(funValor("SELECT cdLocalFisicoReduzido FROM SaldoLocalFisico WHERE cdMaterial = @p0 ORDER BY sldQuantidade DESC LIMIT 1", funNumero(parcdMaterial)))
        End Function

        ''' <summary>Descrição do local físico pelo código (sem máscara).</summary>
        Public Function funProcuranmLocalFisico(ByVal parcdLocalFisico As Object) As String
            Return funValorConsulta("SELECT dsLocalFisico FROM LocalFisico WHERE cdLocalFisico = @p0 LIMIT 1", CStr(If(parcdLocalFisico, "")))
        End Function

        ''' <summary>O código da estrutura (cdLocalizacao) do órgão reduzido no ano.</summary>
        Public Function funProcuracdLocalizacao(ByVal parcdLocalReduzido As Object, ByVal parAno As Object) As String
            Return funValorConsulta("SELECT cdLocalizacao FROM Localizacao WHERE cdLocalReduzido = @p0 AND dtAno IN (@p1, 0) ORDER BY dtAno DESC LIMIT 1", funNumero(parcdLocalReduzido), funNumero(parAno))
        End Function

#End Region

#Region "Compras de um material"

        ''' <summary>A última entrada por nota (operação 7) do material vinda do fornecedor: o valor da coluna pedida.</summary>
        Private Function funUltimaCompra(ByVal parcdFornecedor As Object, ByVal parcdMaterial As Object, ByVal parColuna As String) As Object
            Return funValor("SELECT " & parColuna & " FROM Movimento WHERE cdFornecedor = @p0 AND cdMaterial = @p1 AND cdOperacao = 7" &
                            " ORDER BY dtMovimento DESC, nrLancamento DESC LIMIT 1", funNumero(parcdFornecedor), funNumero(parcdMaterial))
        End Function

        ''' <summary>Data da última compra do material ao fornecedor (Nothing quando não houve).</summary>
        Public Function funProcuraUltimaCompra(ByVal parcdFornecedor As Object, ByVal parcdMaterial As Object) As Object
            Dim vlData As Object = funUltimaCompra(parcdFornecedor, parcdMaterial, "dtMovimento")
            Return If(vlData Is Nothing, "", Format(CDate(vlData), "dd/MM/yyyy"))
        End Function

        ''' <summary>Quantidade da última compra do material ao fornecedor.</summary>
        Public Function funProcuraQtdeUltimaCompra(ByVal parcdFornecedor As Object, ByVal parcdMaterial As Object) As Decimal
            Return funDecimalValor(funUltimaCompra(parcdFornecedor, parcdMaterial, "qtdeEntrada"))
        End Function

        ''' <summary>Valor total da última compra do material ao fornecedor (a quantidade pelo preço unitário, vlCustoItem).</summary>
        Public Function funProcuraValorUltimaCompra(ByVal parcdFornecedor As Object, ByVal parcdMaterial As Object) As Decimal
            Return funDecimalValor(funUltimaCompra(parcdFornecedor, parcdMaterial, "qtdeEntrada * vlCustoItem"))
        End Function

        ''' <summary>Custo unitário da última compra do material ao fornecedor (vlCustoItem, como o Histórico de Preços o lê).</summary>
        Public Function funProcuraCustoUltimaCompra(ByVal parcdFornecedor As Object, ByVal parcdMaterial As Object) As Decimal
            Return funDecimalValor(funUltimaCompra(parcdFornecedor, parcdMaterial, "vlCustoItem"))
        End Function

        ''' <summary>Número da nota da última compra do material ao fornecedor.</summary>
        Public Function funProcuraNotaUltimaCompra(ByVal parcdFornecedor As Object, ByVal parcdMaterial As Object) As String
            Return funTexto(funUltimaCompra(parcdFornecedor, parcdMaterial, "nrNota"))
        End Function

        ''' <summary>Nome fantasia do fornecedor.</summary>
        Public Function funProcuranmFantasia(ByVal parcdFornecedor As Object) As String
            Return funValorConsulta("SELECT nmFantasia FROM Fornecedor WHERE cdFornecedor = @p0", funNumero(parcdFornecedor))
        End Function

#End Region

#Region "Notas, empenhos e requisições"

        ''' <summary>True quando há nota do fornecedor com o número no almoxarifado (0 = em qualquer um).</summary>
        Public Function funProcuraNrNota(ByVal parcdAlmoxarifado As Object, ByVal parcdFornecedor As Object, ByVal parnrNota As Object) As Boolean
            Return funValor("SELECT nrNota FROM NotaFiscal WHERE (@p0 = 0 OR cdAlmoxarifado = @p0) AND cdFornecedor = @p1 AND nrNota = @p2 LIMIT 1",
                            funNumero(parcdAlmoxarifado), funNumero(parcdFornecedor), Trim(CStr(If(parnrNota, "")))) IsNot Nothing
        End Function

        ''' <summary>True quando há nota do fornecedor com o número e a série no almoxarifado (0 = em qualquer um).</summary>
        Public Function funProcuraNrNotaSerie(ByVal parcdAlmoxarifado As Object, ByVal parcdFornecedor As Object, ByVal parnrNota As Object, ByVal parnrSerie As Object) As Boolean
            Return funValor("SELECT nrNota FROM NotaFiscal WHERE (@p0 = 0 OR cdAlmoxarifado = @p0) AND cdFornecedor = @p1 AND nrNota = @p2 AND nrSerie = @p3 LIMIT 1",
                            funNumero(parcdAlmoxarifado), funNumero(parcdFornecedor), Trim(CStr(If(parnrNota, ""))), Trim(CStr(If(parnrSerie, "")))) IsNot Nothing
        End Function

        ''' <summary>True quando há nota do fornecedor no almoxarifado com itens do empenho.</summary>
        Public Function funProcuranrEmpenho(ByVal parcdAlmoxarifado As Object, ByVal parcdFornecedor As Object, ByVal parnrEmpenho As Object) As Boolean
            Return funValor("SELECT nrNota FROM ItemNota WHERE (@p0 = 0 OR cdAlmoxarifado = @p0) AND cdFornecedor = @p1 AND nrEmpenho = @p2 LIMIT 1",
                            funNumero(parcdAlmoxarifado), funNumero(parcdFornecedor), Trim(CStr(If(parnrEmpenho, "")))) IsNot Nothing
        End Function

        ''' <summary>Quantidade comprada (entradas por nota) do número de nota.</summary>
        Public Function funProcuraqtdeComprada(ByVal parnrNota As String) As Decimal
            Return funDecimalValor(funValor("SELECT SUM(qtdeEntrada) FROM Movimento WHERE cdOperacao IN (7, 10) AND nrNota = @p0", Trim(If(parnrNota, ""))))
        End Function

        ''' <summary>Quantidade fornecida (entregue) na requisição.</summary>
        Public Function funProcuraqtdeFornecida(ByVal parnrRequisicao As String) As Decimal
            Return funDecimalValor(funValor("SELECT SUM(qtdeFornecida) FROM Movimento WHERE cdOperacao IN (1, 2) AND nrRequisicao = @p0", Trim(If(parnrRequisicao, ""))))
        End Function

        ''' <summary>True quando a requisição existe no almoxarifado ("" = em qualquer um).</summary>
        Public Function funProcuraRequisicao(ByVal parcdAlmoxarifado As Object, ByVal parnrRequisicao As Object) As Boolean
            Return funValor("SELECT nrRequisicao FROM Requisicao WHERE (@p0 = 0 OR cdAlmoxarifado = @p0) AND nrRequisicao = @p1 LIMIT 1",
                            funNumero(parcdAlmoxarifado), Trim(CStr(If(parnrRequisicao, "")))) IsNot Nothing
        End Function

        ''' <summary>O órgão requisitante (código reduzido) da requisição.</summary>
        Public Function funProcuraLocalRequisicao(ByVal parcdAlmoxarifado As Object, ByVal parnrRequisicao As Object) As Integer
            Return funNumero(funValor("SELECT cdLocalReduzido FROM Requisicao WHERE (@p0 = 0 OR cdAlmoxarifado = @p0) AND nrRequisicao = @p1 LIMIT 1",
                                      funNumero(parcdAlmoxarifado), Trim(CStr(If(parnrRequisicao, "")))))
        End Function

        ''' <summary>O projeto (código) da requisição.</summary>
        Public Function funProcuracdProjetoRequisicao(ByVal parcdAlmoxarifado As Object, ByVal parnrRequisicao As Object) As Integer
            Return funNumero(funValor("SELECT cdProjeto FROM Requisicao WHERE cdAlmoxarifado = @p0 AND nrRequisicao = @p1", funNumero(parcdAlmoxarifado), Trim(CStr(If(parnrRequisicao, "")))))
        End Function

        ''' <summary>"código - descrição" do projeto da requisição.</summary>
        Public Function funProcuraProjeto(ByVal parcdAlmoxarifado As Object, ByVal parnrRequisicao As Object) As String
            Dim vlProjeto As Integer = funProcuracdProjetoRequisicao(parcdAlmoxarifado, parnrRequisicao)
            If vlProjeto = 0 Then Return ""
            Return vlProjeto & " - " & funValorConsulta("SELECT dsProjeto FROM Projeto WHERE cdProjeto = @p0", vlProjeto)
        End Function

        ''' <summary>A data da requisição (dd/mm/aaaa).</summary>
        Public Function funProcuradtEmissao(ByVal parcdAlmoxarifado As Object, ByVal parnrRequisicao As Object) As String
            Return funTextoData(funValor("SELECT dtRequisicao FROM Requisicao WHERE cdAlmoxarifado = @p0 AND nrRequisicao = @p1", funNumero(parcdAlmoxarifado), Trim(CStr(If(parnrRequisicao, "")))))
        End Function

        ''' <summary>A aplicação da requisição: Consumo (C), Bens (B) ou Obras (O).</summary>
        Public Function funProcuraAplicacao(ByVal parcdAlmoxarifado As Object, ByVal parnrRequisicao As Object) As String
            Select Case UCase(funTexto(funValor("SELECT inAplicacao FROM Requisicao WHERE cdAlmoxarifado = @p0 AND nrRequisicao = @p1", funNumero(parcdAlmoxarifado), Trim(CStr(If(parnrRequisicao, ""))))))
                Case "B" : Return "Bens"
                Case "O" : Return "Obras"
                Case "C" : Return "Consumo"
                Case Else : Return ""
            End Select
        End Function

        ''' <summary>O número da modalidade do processo de compra (base de licitações); 0 sem a integração.</summary>
        Public Function funProcuranrModalidade(ByVal pardtAnoProcesso As Object, ByVal parnrProcesso As Object, ByVal parcdTipoProcesso As Object) As Integer
            If Not glbinIntegradoLC OrElse [AS].Comum.modXLIB.glbDataBaseODBCLC Is Nothing Then Return 0
            Dim vlProcesso As DAORecordset = Nothing
            ' A base de licitações é outra: os códigos, numéricos, vão no texto do comando.
            If Not supCreateRecordset("SELECT nrModalidade FROM ProcessoLicitatorio WHERE dtAnoProcesso = " & funNumero(pardtAnoProcesso) &
                                      " AND nrProcesso = " & funNumero(parnrProcesso) & " AND cdTipoProcesso = " & funNumero(parcdTipoProcesso),
                                      0, [AS].Comum.modXLIB.glbDataBaseLC, [AS].Comum.modXLIB.glbDataBaseODBCLC, 0, [AS].Comum.modXLIB.glbPlataformaLC, vlProcesso) Then Return 0
            Dim vlModalidade As Integer = If(vlProcesso.EOF, 0, funNumero(vlProcesso(0).Value))
            vlProcesso.Close()
            Return vlModalidade
        End Function

        ''' <summary>Saldo em quantidade do material no almoxarifado.</summary>
        Public Function funProcuraQtdeSaldo(ByVal parcdAlmoxarifado As Object, ByVal parcdMaterial As Object) As Decimal
            Return funDecimalValor(funValor("SELECT sldQuantidade FROM Saldo WHERE cdAlmoxarifado = @p0 AND cdMaterial = @p1", funNumero(parcdAlmoxarifado), funNumero(parcdMaterial)))
        End Function

        ''' <summary>
        ''' Quantos movimentos da classificação (código, e os de níveis abaixo dele) houve no almoxarifado
        ''' no período.
        ''' </summary>
        Public Function funProcuraFilhoMovto(ByVal parcdClassificacao As String, ByVal parcdAlmoxarifado As Object, ByVal pardtInicio As Object, ByVal pardtFim As Object) As Integer
            Return funNumero(funValor("SELECT COUNT(*) FROM Movimento M JOIN Produto P ON P.cdMaterial = M.cdMaterial JOIN Classificacao C ON C.cdClasseReduzido = P.cdClasseReduzido" &
                                      " WHERE C.cdClassificacao LIKE @p0 AND M.cdAlmoxarifado = @p1 AND M.dtMovimento >= @p2 AND M.dtMovimento <= @p3",
                                      Trim(If(parcdClassificacao, "")) & "%", funNumero(parcdAlmoxarifado), CDate(pardtInicio), CDate(pardtFim)))
        End Function

#End Region

#Region "Endereços dos fornecedores"

        ''' <summary>O CEP do segmento do logradouro (PosicaoLogradouro; sem segmento, o primeiro).</summary>
        Public Function funProcuracdCEP(ByVal parcdPais As Object, ByVal parcdUF As Object, ByVal parcdMunicipio As Object, ByVal parcdLogradouro As Object, Optional ByVal parnrSegmento As Object = Nothing) As String
            Return funValorConsulta("SELECT cdCEP FROM PosicaoLogradouro WHERE cdPais = @p0 AND cdUF = @p1 AND cdMunicipio = @p2 AND cdLogradouro = @p3" &
                                    " AND (@p4 < 0 OR COALESCE(nrSegmento, 0) = @p4) ORDER BY nrSegmento LIMIT 1",
                                    funNumero(parcdPais), funNumero(parcdUF), funNumero(parcdMunicipio), funNumero(parcdLogradouro), If(parnrSegmento Is Nothing OrElse TypeOf parnrSegmento Is DBNull, -1, funNumero(parnrSegmento)))
        End Function

        ''' <summary>O bairro do segmento do logradouro (PosicaoLogradouro).</summary>
        Public Function funProcuracdBairro(ByVal parcdPais As Object, ByVal parcdUF As Object, ByVal parcdMunicipio As Object, ByVal parcdLogradouro As Object, Optional ByVal parnrSegmento As Object = Nothing) As Integer
            Return funNumero(funValor("SELECT cdBairro FROM PosicaoLogradouro WHERE cdPais = @p0 AND cdUF = @p1 AND cdMunicipio = @p2 AND cdLogradouro = @p3" &
                                    " AND (@p4 < 0 OR COALESCE(nrSegmento, 0) = @p4) ORDER BY nrSegmento LIMIT 1",
                                      funNumero(parcdPais), funNumero(parcdUF), funNumero(parcdMunicipio), funNumero(parcdLogradouro), If(parnrSegmento Is Nothing OrElse TypeOf parnrSegmento Is DBNull, -1, funNumero(parnrSegmento))))
        End Function

        ''' <summary>O tipo (código) do segmento do logradouro (PosicaoLogradouro).</summary>
        Public Function funProcuracdTipoLogradouro(ByVal parcdPais As Object, ByVal parcdUF As Object, ByVal parcdMunicipio As Object, ByVal parcdLogradouro As Object, Optional ByVal parnrSegmento As Object = Nothing) As Integer
            Return funNumero(funValor("SELECT cdTipoLogradouro FROM PosicaoLogradouro WHERE cdPais = @p0 AND cdUF = @p1 AND cdMunicipio = @p2 AND cdLogradouro = @p3" &
                                    " AND (@p4 < 0 OR COALESCE(nrSegmento, 0) = @p4) ORDER BY nrSegmento LIMIT 1",
                                      funNumero(parcdPais), funNumero(parcdUF), funNumero(parcdMunicipio), funNumero(parcdLogradouro), If(parnrSegmento Is Nothing OrElse TypeOf parnrSegmento Is DBNull, -1, funNumero(parnrSegmento))))
        End Function

        ''' <summary>O nome do logradouro.</summary>
        Public Function funProcuraNmLogradouro(ByVal parcdPais As Object, ByVal parcdUF As Object, ByVal parcdMunicipio As Object, ByVal parcdLogradouro As Object) As String
            Return funValorConsulta("SELECT nmLogradouro FROM Logradouro WHERE cdPais = @p0 AND cdUF = @p1 AND cdMunicipio = @p2 AND cdLogradouro = @p3",
                                    funNumero(parcdPais), funNumero(parcdUF), funNumero(parcdMunicipio), funNumero(parcdLogradouro))
        End Function

        ''' <summary>A abreviatura do tipo de logradouro (Rua, Av. ...).</summary>
        Public Function funProcuraNaTipoLogradouro(ByVal parcdTipoLogradouro As Object) As String
            Return funValorConsulta("SELECT naTipoLogradouro FROM TipoLogradouro WHERE cdTipoLogradouro = @p0", funNumero(parcdTipoLogradouro))
        End Function

        ''' <summary>O nome do bairro.</summary>
        Public Function funProcuraNmBairro(ByVal parcdPais As Object, ByVal parcdUF As Object, ByVal parcdMunicipio As Object, ByVal parcdBairro As Object) As String
            Return funValorConsulta("SELECT nmBairro FROM Bairro WHERE cdPais = @p0 AND cdUF = @p1 AND cdMunicipio = @p2 AND cdBairro = @p3",
                                    funNumero(parcdPais), funNumero(parcdUF), funNumero(parcdMunicipio), funNumero(parcdBairro))
        End Function

#End Region

#Region "Operações do movimento"

        ''' <summary>A descrição da operação do movimento (cdOperacao).</summary>
        Public Function funRetornaDsOperacao(ByVal parcdOperacao As Object, Optional ByVal parDoacao As Boolean = False) As String
            Select Case funNumero(parcdOperacao)
                Case Enum_TipoOperacao.Implantacao : Return "Implantação de Saldo"
                Case Enum_TipoOperacao.Requisicao : Return "Entrega Material"
                Case Enum_TipoOperacao.RequisicaoImediato : Return "Aplicação Imediata"
                Case Enum_TipoOperacao.DevolucaoRequisicao : Return "Devolução de Requisição"
                Case Enum_TipoOperacao.DevolucaoNota : Return "Devolução de Nota"
                Case Enum_TipoOperacao.TransferenciaSaida : Return "Transferência (Saída)"
                Case Enum_TipoOperacao.TransferenciaEntrada : Return "Transferência (Entrada)"
                Case Enum_TipoOperacao.NotaFiscal : Return If(parDoacao, "Entrada por Doação", "Nota de Compra")
                Case Enum_TipoOperacao.InventarioEntrada : Return "Acerto de Inventário (Entrada)"
                Case Enum_TipoOperacao.InventarioSaida : Return "Acerto de Inventário (Saída)"
                Case 10 : Return "Entrada por Doação"
                Case 11 : Return "Acerto de Inventário"
                Case Else : Return "Operação " & funNumero(parcdOperacao)
            End Select
        End Function

        ''' <summary>
        ''' A descrição da operação como as consultas a mostram: a entrega de uma requisição ainda
        ''' pendente (quantidade requisitada, com requisição pendente) é a requisição.
        ''' </summary>
        Public Function funProcuradsOperacao(ByVal parcdOperacao As Object, ByVal parqtdeRequisitada As Object, ByVal parinDoacao As Object) As String
            If funNumero(parcdOperacao) = Enum_TipoOperacao.Requisicao AndAlso [AS].Comum.modXLIB.glbinRequisicaoPendente <> 0 AndAlso funDecimalValor(parqtdeRequisitada) <> 0 Then Return "Requisição"
            Return funRetornaDsOperacao(parcdOperacao, funNumero(parinDoacao) <> 0)
        End Function

        ''' <summary>E para as operações de entrada, S para as de saída.</summary>
        Public Function funProcuraEntradaSaida(ByVal parcdOperacao As Object) As String
            Select Case funNumero(parcdOperacao)
                Case 0, 3, 6, 7, 8, 10 : Return "E"
                Case 1, 2, 4, 5, 9 : Return "S"
                Case Else : Return ""
            End Select
        End Function

        ''' <summary>O requisitante, o fornecedor ou o almoxarifado da linha do movimento na grade, conforme a operação.</summary>
        Public Function funProcuraReqForAlm(ByVal parcdOperacao As Object, ByVal parGrade As Object) As String
            Dim vlCodigo As Object
            Select Case funNumero(parcdOperacao)
                Case 1, 2, 3
                    vlCodigo = funCampoGrade(parGrade, "cdOrgaoReduzido")
                    Return If(vlCodigo Is Nothing, "", funNumero(vlCodigo) & " - " & funProcuraDsLocal(vlCodigo, glbdtAnoCorrente))
                Case 4, 7, 10
                    vlCodigo = funCampoGrade(parGrade, "cdFornecedor")
                    Return If(vlCodigo Is Nothing, "", funNumero(vlCodigo) & " - " & funValorConsulta("SELECT nmFornecedor FROM Fornecedor WHERE cdFornecedor = @p0", funNumero(vlCodigo)))
                Case 5
                    vlCodigo = funCampoGrade(parGrade, "cdAlmoxarifadoDestino")
                    Return If(vlCodigo Is Nothing, "", funNumero(vlCodigo) & " - " & funValorConsulta("SELECT dsAlmoxarifado FROM Almoxarifado WHERE cdAlmoxarifado = @p0", funNumero(vlCodigo)))
                Case 6
                    vlCodigo = funCampoGrade(parGrade, "cdAlmoxarifadoOrigem")
                    Return If(vlCodigo Is Nothing, "", funNumero(vlCodigo) & " - " & funValorConsulta("SELECT dsAlmoxarifado FROM Almoxarifado WHERE cdAlmoxarifado = @p0", funNumero(vlCodigo)))
                Case Else
                    Return ""
            End Select
        End Function

        ''' <summary>A quantidade da linha do movimento na grade: a de entrada ou a de saída, conforme a operação.</summary>
        Public Function funProcuraqtdOperacao(ByVal parcdOperacao As Object, ByVal parGrade As Object) As String
            Dim vlQuantidade As Object = funCampoGrade(parGrade, If(funProcuraEntradaSaida(parcdOperacao) = "E", "qtdeEntrada", "qtdeSaida"))
            If vlQuantidade Is Nothing Then Return ""
            Return Format(CDec(vlQuantidade), "#,##0.00######")
        End Function

        ''' <summary>O valor de uma coluna da linha atual da consulta ligada à grade (Nothing quando não há).</summary>
        Private Function funCampoGrade(ByVal parGrade As Object, ByVal parCampo As String) As Object
            Try
                Dim vlRecordset As Object = CallByName(parGrade, "Recordset", CallType.Get)
                If vlRecordset Is Nothing Then Return Nothing
                Dim vlValor As Object = CallByName(CallByName(vlRecordset, "Item", CallType.Get, parCampo), "Value", CallType.Get)
                Return If(TypeOf vlValor Is DBNull, Nothing, vlValor)
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

#End Region

#Region "Textos e números"

        ''' <summary>O texto sem espaços repetidos (e sem os das pontas).</summary>
        Public Function funRemoveEspacoDuplo(ByVal parTexto As Object) As String
            Dim vlTexto As String = Trim(CStr(If(parTexto Is Nothing OrElse TypeOf parTexto Is DBNull, "", parTexto)))
            Do While vlTexto.Contains("  ")
                vlTexto = vlTexto.Replace("  ", " ")
            Loop
            Return vlTexto
        End Function

        ''' <summary>O valor como Decimal, com até 8 casas decimais (a precisão dos saldos).</summary>
        Public Function funConverteDecimal(ByVal parValor As Object) As Decimal
            If parValor Is Nothing OrElse TypeOf parValor Is DBNull OrElse Not IsNumeric(parValor) Then Return 0
            Return Math.Round(CDec(parValor), 8)
        End Function

        ''' <summary>True quando a tecla Shift está pressionada (o campo foi deixado com Shift+Tab).</summary>
        Public Function funPressionadoShiftTab() As Boolean
            Return (Control.ModifierKeys And Keys.Shift) = Keys.Shift
        End Function

#End Region

    End Module

End Namespace
