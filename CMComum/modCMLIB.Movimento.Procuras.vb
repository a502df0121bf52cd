' Part of CMComum, the product's shared code: CM.Comum.modCMLIB (continued) — the look-ups of the
' movement screens: class, unit, maker and stock flag of a material, the organ of a requisition,
' the management unit of a purchase survey, the fuel tanks and materials of the fleet system (AF),
' the last purchase price, the minimum/maximum stock warning.
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary

Namespace Global.CM.Comum

    Partial Public Module modCMLIB

#Region "Material"

        ''' <summary>Classificação (código reduzido) do material; 0 quando não cadastrado.</summary>
        Public Function funProcuracdClasseReduzida(ByVal parcdMaterial As Object) As Integer
            Return funNumero(funValor("SELECT cdClasseReduzido FROM Produto WHERE cdMaterial = @p0", funNumero(parcdMaterial)))
        End Function

        ''' <summary>Unidade de medida (código) do material; 0 quando não cadastrado.</summary>
        Public Function funProcuracdUnidadeMedida(ByVal parcdMaterial As Object) As Integer
            Return funNumero(funValor("SELECT cdUnidadeMedida FROM Produto WHERE cdMaterial = @p0", funNumero(parcdMaterial)))
        End Function

        ''' <summary>O material é estocável (tem saldo no almoxarifado).</summary>
        Public Function funProcurainEstocavel(ByVal parcdMaterial As Object) As Boolean
            Return funNumero(funValor("SELECT COALESCE(inEstocavel, -1) FROM Produto WHERE cdMaterial = @p0", funNumero(parcdMaterial))) <> 0
        End Function

        ''' <summary>Nome do fabricante; "" quando não cadastrado.</summary>
        Public Function funProcuraNmFabricante(ByVal parcdFabricante As Object) As String
            If funNumero(parcdFabricante) = 0 Then Return ""
            Return funTexto(funValor("SELECT dsFabricante FROM Fabricante WHERE cdFabricante = @p0", funNumero(parcdFabricante)))
        End Function

        ''' <summary>
        ''' Preço unitário da última compra do material (a nota mais recente de qualquer fornecedor);
        ''' 0 quando nunca foi comprado.
        ''' </summary>
        Public Function funProcuravlUltimaCompraMaterial(ByVal parcdMaterial As Object) As Decimal
            Return funDecimalValor(funValor("SELECT vlCustoItem FROM Movimento" &
                                            " WHERE cdMaterial = @p0 AND cdOperacao = 7 AND COALESCE(qtdeEntrada, 0) > 0 ORDER BY dtMovimento DESC, nrLancamento DESC LIMIT 1",
                                            funNumero(parcdMaterial)))
        End Function

        ''' <summary>Trunca o valor nas casas decimais informadas (sem arredondar).</summary>
        Public Function funTruncaValor(ByVal parValor As Object, ByVal parCasas As Integer) As Decimal
            Dim vlFator As Decimal = CDec(Math.Pow(10, parCasas))
            Return Math.Truncate(funDecimalTexto(parValor) * vlFator) / vlFator
        End Function

        ''' <summary>
        ''' Avisa, depois da gravação, os materiais do documento que ficaram abaixo do estoque mínimo
        ''' (saída, "S") ou acima do máximo (entrada, "E") no almoxarifado (ParametroEstoque).
        ''' </summary>
        Public Sub subEstoqueMaximoMinimo(ByVal parMaterial() As typMaterialRequisicao, ByVal parTipo As String, ByVal parOpcao As Object, ByVal parcdAlmoxarifado As Object)
            If parMaterial Is Nothing Then Exit Sub
            Dim vlcdAlmoxarifado As Integer = funNumero(parcdAlmoxarifado)
            Dim vlAvisos As New List(Of String)
            Dim vlVistos As New HashSet(Of Integer)
            Try
                For vlIndice As Integer = 1 To UBound(parMaterial)
                    Dim vlcdMaterial As Integer = funNumero(parMaterial(vlIndice).cdMaterial)
                    If vlcdMaterial = 0 OrElse Not vlVistos.Add(vlcdMaterial) Then Continue For
                    Dim vlRecordset As DAORecordset = Nothing
                    If Not supCreateRecordsetParametros("SELECT qtdeEstoqueMinimo, qtdeEstoqueMaximo FROM ParametroEstoque WHERE cdAlmoxarifado = @p0 AND cdMaterial = @p1",
                                                        vlRecordset, vlcdAlmoxarifado, vlcdMaterial) Then Exit Sub
                    If Not vlRecordset.EOF Then
                        Dim vlMinimo As Decimal = funDecimalValor(vlRecordset("qtdeEstoqueMinimo").Value)
                        Dim vlMaximo As Decimal = funDecimalValor(vlRecordset("qtdeEstoqueMaximo").Value)
                        Dim vlSaldo As Decimal = funDecimalValor(funValor("SELECT sldQuantidade FROM Saldo WHERE cdAlmoxarifado = @p0 AND cdMaterial = @p1", vlcdAlmoxarifado, vlcdMaterial))
                        Dim vlNome As String = vlcdMaterial & " - " & funTexto(parMaterial(vlIndice).nmMaterial)
                        If UCase(parTipo) = "S" AndAlso vlMinimo > 0 AndAlso vlSaldo < vlMinimo Then
                            vlAvisos.Add(vlNome & ": saldo " & Format(vlSaldo, "#,##0.####") & " abaixo do mínimo " & Format(vlMinimo, "#,##0.####"))
                        ElseIf UCase(parTipo) = "E" AndAlso vlMaximo > 0 AndAlso vlSaldo > vlMaximo Then
                            vlAvisos.Add(vlNome & ": saldo " & Format(vlSaldo, "#,##0.####") & " acima do máximo " & Format(vlMaximo, "#,##0.####"))
                        End If
                    End If
                    vlRecordset.Close()
                Next
            Catch ex As Exception
                Exit Sub
            End Try
            If vlAvisos.Count > 0 Then
                supSMsgBox(If(UCase(parTipo) = "S", "Materiais abaixo do estoque mínimo:", "Materiais acima do estoque máximo:") & vbCrLf & vbCrLf &
                           String.Join(vbCrLf, vlAvisos), MsgBoxStyle.Information)
            End If
        End Sub

#End Region

#Region "Requisições, notas e pedidos"

        ''' <summary>"código - descrição" do órgão requisitante da requisição; "" quando não há.</summary>
        Public Function funProcuraDsOrgao(ByVal parnrRequisicao As Object, ByVal parcdAlmoxarifado As Object) As String
            Dim vlRecordset As DAORecordset = Nothing
            If Not supCreateRecordsetParametros("SELECT cdLocalReduzido, dtRequisicao FROM Requisicao WHERE cdAlmoxarifado = @p0 AND nrRequisicao = @p1",
                                                vlRecordset, funNumero(parcdAlmoxarifado), funTexto(parnrRequisicao)) Then Return ""
            If vlRecordset.EOF Then
                vlRecordset.Close()
                Return ""
            End If
            Dim vlcdLocal As Integer = funNumero(vlRecordset("cdLocalReduzido").Value)
            Dim vlData As Object = funData(vlRecordset("dtRequisicao").Value)
            vlRecordset.Close()
            Dim vlAno As Integer = If(vlData Is Nothing, Today.Year, CDate(vlData).Year)
            Return vlcdLocal & " - " & funProcuraDsLocal(vlcdLocal, If([AS].Comum.modXLIB.glbInControlaOrgaoAno, vlAno, 0))
        End Function

        ''' <summary>
        ''' Os dados do órgão requisitante da requisição: parcdLocalizacao recebe o código da
        ''' localização quando o órgão é sintético (os relatórios filtram os órgãos abaixo dele), ""
        ''' quando é analítico ou a requisição não existe.
        ''' </summary>
        Public Sub subProcuraDadosRequisicao(ByVal parcdAlmoxarifado As Object, ByVal parnrRequisicao As Object, ByRef parcdLocalizacao As String)
            parcdLocalizacao = ""
            Dim vlRecordset As DAORecordset = Nothing
            If Not supCreateRecordsetParametros("SELECT l.cdLocalizacao, l.inNatureza FROM Requisicao r INNER JOIN Localizacao l ON l.cdLocalReduzido = r.cdLocalReduzido" &
                                                " AND (l.dtAno = 0 OR l.dtAno = EXTRACT(YEAR FROM r.dtRequisicao))" &
                                                " WHERE r.cdAlmoxarifado = @p0 AND r.nrRequisicao = @p1 ORDER BY l.dtAno DESC LIMIT 1",
                                                vlRecordset, funNumero(parcdAlmoxarifado), funTexto(parnrRequisicao)) Then Exit Sub
            If Not vlRecordset.EOF AndAlso UCase(funTexto(vlRecordset("inNatureza").Value)) = "S" Then
                parcdLocalizacao = supTiraMascara(funTexto(vlRecordset("cdLocalizacao").Value), 0)
            End If
            vlRecordset.Close()
        End Sub

        ''' <summary>
        ''' O órgão requisitante como funProcuraLocalizacao_CM o dá (natureza, código, espaço e
        ''' descrição), no ano mais recente do período em que está cadastrado (sem o controle por ano, em
        ''' qualquer um); "" quando não está.
        ''' </summary>
        Public Function funProcuraLocalizacaoReqPendente(ByVal parcdLocalReduzido As Object, ByVal parAnoInicial As Object, ByVal parAnoFinal As Object) As String
            If Not [AS].Comum.modXLIB.glbInControlaOrgaoAno Then Return [AS].Comum.modXLIB.funProcuraLocalizacao_CM(parcdLocalReduzido, 0, "TODOS")
            For vlAno As Integer = funNumero(parAnoFinal) To funNumero(parAnoInicial) Step -1
                Dim vlOrgao As String = [AS].Comum.modXLIB.funProcuraLocalizacao_CM(parcdLocalReduzido, vlAno, "TODOS")
                If vlOrgao <> "" Then Return vlOrgao
            Next
            Return ""
        End Function

        ''' <summary>O pedido de compra que atende à requisição ("" quando nenhum).</summary>
        Public Function funProcuraPedidoRequisicao(ByVal parcdAlmoxarifado As Object, ByVal parnrRequisicao As Object) As String
            Return funTexto(funValor("SELECT MIN(nrPedido) FROM ItemPedido WHERE cdAlmoxarifado = @p0 AND nrRequisicao = @p1",
                                     funNumero(parcdAlmoxarifado), funTexto(parnrRequisicao)))
        End Function

        ''' <summary>
        ''' A requisição se destina ao sistema informado ("CM" o controle de materiais, "AF" a frota):
        ''' as requisições sem destino gravado são do CM.
        ''' </summary>
        Public Function funSistemaDestinoReciboEntrega(ByVal parSistema As String, ByVal parnrRequisicao As Object, ByVal parcdAlmoxarifado As Object) As Boolean
            Dim vlDestino As String = UCase(funTexto(funValor("SELECT dsSistemaDestino FROM Requisicao WHERE cdAlmoxarifado = @p0 AND nrRequisicao = @p1",
                                                              funNumero(parcdAlmoxarifado), funTexto(parnrRequisicao))))
            If vlDestino = "" Then vlDestino = "CM"
            Return vlDestino = UCase(Trim(parSistema))
        End Function

        ''' <summary>O usuário pode gravar na função do menu (a mensagem, quando pedida, sai da verificação).</summary>
        Public Function funVerificaPermissaoGravacao(ByVal parMenu As Object, Optional ByVal parMensagem As Boolean = True) As Boolean
            Return supVerificaAutorizacao(parMenu, "Grava")
        End Function

#End Region

#Region "Unidades gestoras e sistema de compras"

        ''' <summary>Descrição da unidade gestora vigente no ano; "" quando não há.</summary>
        Public Function funProcuraDsUGVigentes(ByVal parAno As Object, ByVal parcdUnidadeGestora As Object) As String
            Dim vlAno As Integer = funNumero(parAno)
            If vlAno = 0 Then vlAno = Today.Year
            Return funTexto(funValor("SELECT dsUnidadeGestora FROM UnidadeGestora WHERE cdUnidadeGestora = @p0 AND dtVigencia < @p1 ORDER BY dtVigencia DESC LIMIT 1",
                                     funNumero(parcdUnidadeGestora), New Date(vlAno + 1, 1, 1)))
        End Function

        ''' <summary>A unidade gestora do processo de pesquisa (pedido de compra) do ano; "" quando não há.</summary>
        Public Function funProcuraUGDoPedidoCompra(ByVal parAno As Object, ByVal parnrPesquisa As Object) As String
            Dim vlUG As Object = funValor("SELECT cdUnidadeGestora FROM UnidadeGestoraXProcessoPesquisa WHERE dtAnoPesquisa = @p0 AND nrPesquisa = @p1",
                                          funNumero(parAno), funNumero(parnrPesquisa))
            Return If(vlUG Is Nothing, "", CStr(vlUG))
        End Function

        ''' <summary>Identificador do tipo de execução (TIPO_EXECUCAO) do código informado no sistema de compras; 0 quando não há.</summary>
        Public Function RetornaID_TIPO_EXECUCAO(ByVal parBanco As Object, ByVal parCodigo As Object) As Integer
            Return funNumero(funValor("SELECT ID FROM TIPO_EXECUCAO WHERE CODIGO = @p0", funNumero(parCodigo)))
        End Function

#End Region

#Region "Frota (AF)"

        ''' <summary>O material está liberado para o sistema de frota (abastecimento).</summary>
        Public Function funProcuraMaterialAF(ByVal parcdMaterial As Object) As Boolean
            Return funNumero(funValor("SELECT COALESCE(inLiberaAF, 0) FROM Produto WHERE cdMaterial = @p0", funNumero(parcdMaterial))) <> 0
        End Function

        ''' <summary>O tipo de material da frota do material tem controle individual de consumo (por veículo): diferente de 0.</summary>
        Public Function funControleIndividual(ByVal parcdMaterial As Object, Optional ByVal parOpcao As Object = 0) As Integer
            Return funNumero(funValor("SELECT COALESCE(t.inControleIndividual, 0) FROM Produto p INNER JOIN TipoMaterial t ON t.cdTpMaterial = p.cdTpMaterialAF WHERE p.cdMaterial = @p0",
                                      funNumero(parcdMaterial)))
        End Function

        ''' <summary>
        ''' Descrição do tanque de combustível; parCapacidade, parSaldo e parMaterial recebem a
        ''' capacidade, o saldo restante e o combustível do tanque. "" quando não cadastrado.
        ''' </summary>
        Public Function funProcuraTanqueCombustivel(ByVal parcdTanque As Object, ByRef parCapacidade As Object, ByRef parSaldo As Object, ByRef parMaterial As Object) As String
            parCapacidade = 0 : parSaldo = 0 : parMaterial = 0
            Dim vlRecordset As DAORecordset = Nothing
            If Not supCreateRecordsetParametros("SELECT DsTqCombustivel, QtCapacidade, QtSaldoRestante, CdMaterial FROM TanqueCombustivel WHERE CdTqCombustivel = @p0",
                                                vlRecordset, funNumero(parcdTanque)) Then Return ""
            Dim vlDescricao As String = ""
            If Not vlRecordset.EOF Then
                vlDescricao = funTexto(vlRecordset("DsTqCombustivel").Value)
                parCapacidade = funDecimalValor(vlRecordset("QtCapacidade").Value)
                parSaldo = funDecimalValor(vlRecordset("QtSaldoRestante").Value)
                parMaterial = funNumero(vlRecordset("CdMaterial").Value)
            End If
            vlRecordset.Close()
            Return vlDescricao
        End Function

#End Region

    End Module

End Namespace
