' Checks a goods-entry note's items against their linked empenhos before saving, and keeps a cache
' of material objects and the layout of the order grid. funValidaSaldoLiquidarEmpenhos pairs each
' entry of the form-level locMaterial array with the matching lines of locEmpenhoMaterial. It
' prices each item with its share of discount, IPI, freight and expenses, compares that with the
' balance from glfConsultaEmpenhos, and asks the user to confirm partial or missing liquidation.
' funValidaNaturezaDespesaEmpenho walks the same pairs and asks an integration service whether
' each empenho's expense nature allows immediate consumption; both validators only act when
' glfIntegradoCP is set. BuscaListaMateriais or AtualizaListaMateriais must fill glfMateriais
' before BuscaMaterialLista reads it.
Imports System.Data.Odbc
Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports CM.Comum
Imports [AS].Comum
Imports TorravoFinanceiro
Imports SULibrary
Imports SUControls
Imports VBLibrary

Partial Public Class clrNota
    Inherits SUControlador

    ' VARIAVEIS DE TRABALHO

    Private Function funValidaSaldoLiquidarEmpenhos() As Boolean
        ' lngSaldo sums the cost of every item/empenho pair that exists and is valid on the
        ' movement date, while lngCalculoNota sums only the part that will actually be liquidated;
        ' the two are compared at the end.
        Dim lngSaldo As Decimal
        Dim lngCalculoNota As Decimal
        Dim indEmpenho As Integer
        Dim lngSaldoEmpenho As Decimal
        Dim lngSaldoNaoLiquidado As Decimal

        ' Starts as True, so a setup without integration, or an exception caught below, lets the
        ' caller go on; only a No answer returns False.
        funValidaSaldoLiquidarEmpenhos = True

        Try
            If glfIntegradoCP = True Then
                lngSaldo = 0
                lngCalculoNota = 0

                ' locMaterial is read from index 1 up to its upper bound, so slot 0 is never used.
                For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)

                    If locMaterial(locIndice).nrEmpenho <> "" Then
                        ' The per-item working fields are reset so that a charge skipped below
                        ' does not carry the previous item's value.
                        locCustoMedio = 0.0
                        locvlDesconto = 0.0
                        locvlIPI = 0.0
                        locvlFrete = 0.0
                        locvlDespesa = 0.0
                        locCustoItem = 0.0

                        ' Each charge is prorated by unit price over its base, e.g. price 50,
                        ' discount base 200, discount 20 gives 50 / 200 * 20 = 5.
                        If txtvlDesconto.Text > 0 Then
                            locvlDesconto = CDbl([AS].Comum.modXLIB.TryParseDecimal(locMaterial(locIndice).vlPrecoUnitario, Decimal.Zero)) / txtvlBaseDesconto.Text * txtvlDesconto.Text
                        End If
                        If txtvlIPI.Text > 0 Then
                            locvlIPI = CDbl([AS].Comum.modXLIB.TryParseDecimal(locMaterial(locIndice).vlPrecoUnitario, Decimal.Zero)) / txtvlBaseIPI.Text * txtvlIPI.Text
                        End If
                        ' Freight and other expenses are prorated over the total product value
                        ' rather than a charge-specific base.
                        If txtvlFrete.Text > 0 Then
                            locvlFrete = CDbl([AS].Comum.modXLIB.TryParseDecimal(locMaterial(locIndice).vlPrecoUnitario, Decimal.Zero)) / txtvlTotalProduto.Text * txtvlFrete.Text
                        End If
                        If txtvlDespesa.Text > 0 Then
                            locvlDespesa = CDbl([AS].Comum.modXLIB.TryParseDecimal(locMaterial(locIndice).vlPrecoUnitario, Decimal.Zero)) / txtvlTotalProduto.Text * txtvlDespesa.Text
                        End If
                        ' The discount applies only to items flagged "S" and IPI only to items
                        ' with a nonzero IPI rate; freight and expenses always stay.
                        If locMaterial(locIndice).inDesconto.Value <> "S" Then
                            locvlDesconto = 0
                        End If
                        If [AS].Comum.modXLIB.TryParseDecimal(locMaterial(locIndice).perIPI, Decimal.Zero) = 0 Then
                            locvlIPI = 0
                        End If
                        ' Calcula o custo do item (preco unitário - desconto(s) + ipi + frete + outras despesas)
                        locCustoItem = CDbl([AS].Comum.modXLIB.TryParseDecimal(CDbl([AS].Comum.modXLIB.TryParseDecimal(locMaterial(locIndice).vlPrecoUnitario, Decimal.Zero)) - locvlDesconto + locvlIPI + locvlFrete + locvlDespesa))

                        ' A material can have several empenho lines, and each matching one is
                        ' checked and priced on its own.
                        For indEmpenho = 0 To locEmpenhoMaterial.Count - 1
                            If locEmpenhoMaterial(indEmpenho).nrEmpenho <> "" And locEmpenhoMaterial(indEmpenho).cdMaterial = locMaterial(locIndice).cdMaterial Then
                                ' The year argument is the four characters after the slash in the
                                ' empenho number; the empenho must exist for this UG and supplier,
                                ' and then be valid on the movement date, before its balance is
                                ' read.
                                If glfConsultaEmpenhos.ExisteEmpenhoIntegrado(CShort(VB.Mid(locEmpenhoMaterial(indEmpenho).nrEmpenho, InStr(locEmpenhoMaterial(indEmpenho).nrEmpenho, "/", 0) + 1, 4)), glfCDUG, Val(mskcdFornecedor.Text), locEmpenhoMaterial(indEmpenho).nrEmpenho) = True Then
                                    If glfConsultaEmpenhos.ValidaEmissaoEmpenhoIntegrado(CShort(VB.Mid(locEmpenhoMaterial(indEmpenho).nrEmpenho, InStr(locEmpenhoMaterial(indEmpenho).nrEmpenho, "/", 0) + 1, 4)), glfCDUG, Val(mskcdFornecedor.Text), _
                                        locEmpenhoMaterial(indEmpenho).nrEmpenho, VB6Methods.CDate6(mskdtMovimento.Text)) = True Then

                                        lngSaldoEmpenho = glfConsultaEmpenhos.BuscaSaldoEmpenho(VB.Mid(locEmpenhoMaterial(indEmpenho).nrEmpenho, InStr(locEmpenhoMaterial(indEmpenho).nrEmpenho, "/") + 1, 4), glfCDUG, Val(mskcdFornecedor.Text), locEmpenhoMaterial(indEmpenho).nrEmpenho)
                                        ' The pair's cost is item cost times the empenho quantity,
                                        ' added whether or not the balance covers it.
                                        lngSaldo = [AS].Comum.modXLIB.TryParseDecimal(CDbl(lngSaldo) + (locCustoItem * locEmpenhoMaterial(indEmpenho).qtdeEmpenho))
                                        ' This branch takes the smaller of balance and cost:
                                        ' balance 100 against cost 48.5 × 3 = 145.5 leaves -45.5,
                                        ' so 100 is liquidated, while balance 200 leaves 54.5, so
                                        ' 145.5 is liquidated.
                                        lngSaldoNaoLiquidado = [AS].Comum.modXLIB.TryParseDecimal(lngSaldoEmpenho - [AS].Comum.modXLIB.TryParseDecimal((locCustoItem * locEmpenhoMaterial(indEmpenho).qtdeEmpenho)))
                                        If [AS].Comum.modXLIB.TryParseDecimal(lngSaldoNaoLiquidado) <= 0 Then
                                            lngSaldoNaoLiquidado = lngSaldoEmpenho
                                        Else
                                            lngSaldoNaoLiquidado = [AS].Comum.modXLIB.TryParseDecimal((locCustoItem * locEmpenhoMaterial(indEmpenho).qtdeEmpenho))
                                        End If

                                        ' A zero or negative result means the empenho has no
                                        ' balance left, so the user must accept an entry without
                                        ' budget support or cancel.
                                        If lngSaldoNaoLiquidado > 0 Then
                                            lngCalculoNota = [AS].Comum.modXLIB.TryParseDecimal(lngCalculoNota + lngSaldoNaoLiquidado)
                                        Else
                                            If supFMsgBox("Não existe saldo para liquidação do Empenho (" & locEmpenhoMaterial(indEmpenho).nrEmpenho & "). Ao confirmar a operação será gerado um reflexo contábil que identifica um registro de entrada sem suporte orçamentário do material (" & locMaterial(locIndice).cdMaterial & ")." & vbCrLf & "Confirma a operação?", vbYesNo + vbQuestion, 0) = DialogResult.No Then
                                                funValidaSaldoLiquidarEmpenhos = False
                                                Exit Function
                                            Else
                                                ' Clearing the item's empenho number makes the check
                                                ' after the inner loop remove its empenho lines; the
                                                ' remaining lines for this material are still
                                                ' visited in this pass.
                                                locMaterial(locIndice).nrEmpenho = ""
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If

                    ' Items with no empenho, from the start or cleared above, have their empenho
                    ' lines removed via subEmpDeletaMaterial.
                    If locMaterial(locIndice).nrEmpenho = "" Then
                        subEmpDeletaMaterial(locMaterial(locIndice).cdMaterial, locEmpenhoMaterial)
                    End If

                Next

                ' The totals are only compared when at least one pair was priced.
                If lngSaldo > 0 Then
                    ' A positive liquidation total that differs from the priced total means the
                    ' empenhos will be liquidated only in part.
                    If [AS].Comum.modXLIB.TryParseDecimal(lngCalculoNota) > 0 And [AS].Comum.modXLIB.TryParseDecimal(lngCalculoNota) <> [AS].Comum.modXLIB.TryParseDecimal(lngSaldo) Then
                        If supFMsgBox("O valor total do(s) Empenho(s) está diferente do valor total dos itens da nota. Ao concluir essa ação serão geradas liquidações parciais dos Empenhos informados." & vbCrLf & "Confirma a operação?", vbYesNo + vbQuestion, 0) = DialogResult.No Then
                            funValidaSaldoLiquidarEmpenhos = False
                            Exit Function
                        End If
                    End If
                    ' A zero liquidation total means every matched empenho lacked balance, so
                    ' nothing will be liquidated.
                    If [AS].Comum.modXLIB.TryParseDecimal(lngCalculoNota) = 0 Then
                        If supFMsgBox("Ao concluir essa ação não serão geradas liquidações dos Empenhos informados." & vbCrLf & "Confirma a operação?", vbYesNo + vbQuestion, 0) = DialogResult.No Then
                            funValidaSaldoLiquidarEmpenhos = False
                            Exit Function
                        End If
                    End If
                End If

            End If
        Catch ex As Exception
            ' The error message is built from Err; the result stays True as set at the start.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Function

    ''' <summary>
    ''' Reads the first operation-7 movement row for this warehouse, document, series, supplier and
    ''' material. It returns True when that row has a positive accounting entry number, and sets
    ''' parContabilizadaPorEmpenho when a MOVIMENTOLIQUIDACAOEMP row shares its nrLancamento; with
    ''' no row it returns False and leaves the flag unchanged.
    ''' </summary>
    Private Function funVerificaNotaContabilizada(parcdAlmoxarifado As Short, parFornecedor As Integer, parNrDocumento As String,
                                                  parSerie As String, parcdMaterial As Integer, ByRef parContabilizadaPorEmpenho As Boolean) As Boolean
        Dim rs As DAORecordset
        Dim strSQL As String

        strSQL = "SELECT nrLancamento, nrLancamentoContabil  "
        funVerificaNotaContabilizada = False
        Try
            strSQL = strSQL & " FROM MOVIMENTO "
            strSQL = strSQL & " WHERE cdAlmoxarifado = " & parcdAlmoxarifado
            ' Text values are wrapped in double quotes, with embedded quotes doubled.
            strSQL = strSQL & "   AND nrDocumento  = """ & Replace(parNrDocumento, """", """""") & """"
            ' An empty series is matched as a single space.
            strSQL = strSQL & "   AND nrSerie = """ & If(parSerie = "", " ", Replace(parSerie, """", """""")) & """"
            strSQL = strSQL & "   AND cdFornecedor = " & parFornecedor
            strSQL = strSQL & "   AND cdMaterial = " & parcdMaterial

            strSQL = strSQL & "   AND cdOperacao = " & 7

            ' If the recordset cannot be opened, the function exits returning False and the flag
            ' is left as the caller passed it.
            If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.tpRSForwardOnly, glbPlataforma, rs) Then Exit Function
            If rs.EOF = False Then
                ' A null accounting number counts as 0, which yields False.
                funVerificaNotaContabilizada = If(IsNull(rs("nrLancamentoContabil")) = True, 0, rs("nrLancamentoContabil").Value) > 0
                strSQL = "SELECT nrLancamento "
                strSQL = strSQL & " FROM MOVIMENTOLIQUIDACAOEMP "
                ' A null nrLancamento is looked up as 0.
                strSQL = strSQL & " WHERE nrLancamento = " & If(IsNull(rs("nrLancamento")) = True, 0, rs("nrLancamento").Value)
                rs.Close()
                If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.tpRSForwardOnly, glbPlataforma, rs) Then Exit Function
                ' The flag is True when the liquidation table has at least one row for the entry.
                parContabilizadaPorEmpenho = rs.EOF = False
            End If
            rs.Close()
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    ''' <summary>
    ''' Returns True without any call when integration is off or immediate application is unchecked.
    ''' Otherwise it needs every item/empenho pair to come back with a nonzero
    ''' idRetornoConsumoImediato. Any failed call, zero answer or missing field shows a message,
    ''' disconnects and returns False.
    ''' </summary>
    Private Function funValidaNaturezaDespesaEmpenho() As Boolean
        Dim lngAux As Integer
        Dim lngLinhas As Integer
        Dim strCaminho As String = ""
        Dim clsIntegracao As clsIntegrador
        Dim blnConectado As Boolean = False
        Dim rReq As clsContainer = New clsContainer
        Dim rRet As clsContainer = New clsContainer

        funValidaNaturezaDespesaEmpenho = False

        Try
            If glfIntegradoCP = True Then
                If chkAplicacaoImediata.Value = 1 Then
                    clsIntegracao = New clsIntegrador
                    clsIntegracao.Registra(Of FinanceiroServico)()
                    ' The service is reached remotely whenever the program is not running as a
                    ' desktop application.
                    Dim lngRemoto As Boolean = Not supAmbienteDesktop()

                    ' The database path is chosen by the movement year; an empty path stops the
                    ' check before any connection.
                    strCaminho = glfEngrenagemCM.funRetornaCaminhoCPCODBCPorAno(Year(CDate(mskdtMovimento.Text)))

                    If strCaminho = "" Then
                        supSMsgBox("Integração com o CP. " & "Não foi possível localizar o banco de dados do CP.", vbExclamation)
                        clsIntegracao = Nothing
                        Exit Function
                    End If

                    If clsIntegracao.Conecta("Financeiro", strCaminho, lngRemoto) = False Then
                        supSMsgBox("Integração com o CP. " & "Não foi possível conectar ao serviço de integração." & vbCrLf &
                                  clsIntegracao.DescricaoErro, vbExclamation)
                        clsIntegracao = Nothing
                        Exit Function
                    End If

                    ' Set only after a successful Conecta, so the Catch block disconnects only a
                    ' live connection.
                    blnConectado = True

                    ' The request fields are declared once; each pair then clears the container
                    ' and inserts one fresh row.
                    rReq.AddField("Comando", enuContainerDataType.String)
                    rReq.AddField("cdUnidadeGestora", enuContainerDataType.Integer)
                    rReq.AddField("dtAnoEmissao", enuContainerDataType.Integer)
                    rReq.AddField("nrEmpenho", enuContainerDataType.String)
                    rReq.AddField("dtMovimento", enuContainerDataType.DateTime)
                    rReq.AddField("idEstorno", enuContainerDataType.Integer)

                    For lngLinhas = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)
                        For lngAux = 0 To locEmpenhoMaterial.Count - 1
                            If locEmpenhoMaterial(lngAux).nrEmpenho <> "" And locEmpenhoMaterial(lngAux).cdMaterial = locMaterial(lngLinhas).cdMaterial Then
                                rReq.DeleteAll()
                                rReq.Insert()

                                rReq.FieldByName("Comando").AsString = "VerificaDespesaConsumoImediato"
                                rReq.FieldByName("cdUnidadeGestora").AsInteger = glfCDUG
                                ' The year is taken from the last four characters of the empenho
                                ' number.
                                rReq.FieldByName("dtAnoEmissao").AsInteger = CInt(Right(locEmpenhoMaterial(lngAux).nrEmpenho, 4))
                                ' The part before the slash is zero-padded to six characters: with
                                ' "123/" the slash is at position 4, so 6 - 3 = 3 zeros give
                                ' "000123".
                                rReq.FieldByName("nrEmpenho").AsString = VB6Methods.String6(6 - (InStr(1, locEmpenhoMaterial(lngAux).nrEmpenho, "/") - 1), "0") &
                                                                         Mid(locEmpenhoMaterial(lngAux).nrEmpenho, 1,
                                                                             InStr(1, locEmpenhoMaterial(lngAux).nrEmpenho, "/") - 1)
                                ' The date sent is always the last day of the movement's year,
                                ' written as a day/month/year string.
                                rReq.FieldByName("dtMovimento").AsString = "31/12/" & CStr(Year(CDate(mskdtMovimento.Text)))
                                rReq.FieldByName("idEstorno").AsInteger = 0

                                ' On a failed call, the reply's Retorno lines are joined into the
                                ' message.
                                If clsIntegracao.Executa2(rReq.FieldByName("Comando").AsString, rReq, rRet) = False Then
                                    supSMsgBox("Integração com o CP - Consulta da Despesa de Consumo Imediato." & vbCrLf & rRet.FieldByName("Retorno").Join(vbCrLf), vbExclamation)
                                    clsIntegracao.Desconecta()
                                    clsIntegracao = Nothing
                                    rReq = Nothing
                                    rRet = Nothing
                                    Exit Function
                                Else
                                    If rRet.FieldExists("idRetornoConsumoImediato") = True Then
                                        If rRet.FieldByName("idRetornoConsumoImediato").AsInteger <> 0 Then
                                            ' A nonzero answer moves on to the next empenho line.
                                            Continue For

                                        Else
                                            supSMsgBox("O Empenho " & locEmpenhoMaterial(lngAux).nrEmpenho &
                                                       String.Format(" vinculado a nota fiscal foi emitido através de uma despesa cuja natureza não permite o consumo imediato. Caso " &
                                                                     "seja necessário realizar a entrada da nota fiscal com aplicação imediata, deverá ser incluída a natureza da despesa no grupo de """ &
                                                                     "Despesa para Consumo Imediato"" no {0} PL.", "GARMETIX"), vbExclamation)

                                            clsIntegracao.Desconecta()
                                            clsIntegracao = Nothing
                                            rReq = Nothing
                                            rRet = Nothing

                                            funValidaNaturezaDespesaEmpenho = False
                                            Exit Function
                                        End If
                                    Else

                                        ' A reply without idRetornoConsumoImediato is treated as a
                                        ' failure.
                                        supSMsgBox("Integração com o CP - Consulta da Despesa de Consumo Imediato." & vbCrLf & rRet.FieldByName("Retorno").Join(vbCrLf), vbExclamation)

                                        clsIntegracao.Desconecta()
                                        clsIntegracao = Nothing
                                        rReq = Nothing
                                        rRet = Nothing
                                        funValidaNaturezaDespesaEmpenho = False
                                        Exit Function
                                    End If
                                End If
                            End If
                        Next lngAux
                    Next lngLinhas

                    ' Reached only after every pair passed, so the connection is closed and True
                    ' returned.
                    clsIntegracao.Desconecta()
                    clsIntegracao = Nothing
                    rReq = Nothing
                    rRet = Nothing
                    funValidaNaturezaDespesaEmpenho = True

                    Exit Function
                Else
                    funValidaNaturezaDespesaEmpenho = True
                End If
            Else
                funValidaNaturezaDespesaEmpenho = True
            End If
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            ' The result stays False here.
            If blnConectado AndAlso clsIntegracao IsNot Nothing Then
                clsIntegracao.Desconecta()
                clsIntegracao = Nothing
            End If
        End Try
    End Function

    Sub cmdCadFornecedor_Click()
        Try
            ' Starts CADASTRO.EXE from the application folder, adding a backslash only when the
            ' folder path lacks one, with a window title and an argument naming
            ' CadastroFornecedor.
            supChamaModulo(supCaminhoAplicacao() & If(Right(supCaminhoAplicacao, 1) = "\", "", "\") & "CADASTRO.EXE", "CM - Cadastros - " & glbGenericas.NomeCliente, "@" & glbGenericas.CodigoIdentificadorSistema & "@CadastroFornecedor")
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds glfMateriais from array positions 1 onward, reusing the existing list object and
    ''' adding one clsMaterial per entry, repeated codes included.
    ''' </summary>
    Private Sub BuscaListaMateriais(ByVal parArrayMaterial() As typMaterialRequisicao)
        If glfMateriais Is Nothing Then
            glfMateriais = New List(Of clsMaterial)
        Else
            glfMateriais.Clear()
        End If
        For lngIndice = 1 To VB6ArrayMethods.UBound6(parArrayMaterial, 1)
            Dim objMaterial As clsMaterial = New clsMaterial()
            objMaterial.Inicializa(parArrayMaterial(lngIndice).cdMaterial, enuTpMaterial.Todos)
            glfMateriais.Add(objMaterial)
        Next
    End Sub

    ''' <summary>
    ''' Adds only materials whose code is not yet cached; glfMateriais must already exist, as
    ''' BuscaListaMateriais creates it.
    ''' </summary>
    Private Sub AtualizaListaMateriais(ByVal parArrayMaterial() As typMaterialRequisicao)
        For lngIndice = 1 To VB6ArrayMethods.UBound6(parArrayMaterial, 1)
            ' verifica se material já exista na lista
            Dim objMatchMaterial As clsMaterial = glfMateriais.Where(Function(m) m.cdMaterial = parArrayMaterial(lngIndice).cdMaterial).Select(Function(m) m).FirstOrDefault()
            If objMatchMaterial Is Nothing Then
                Dim objMaterial As clsMaterial = New clsMaterial()
                objMaterial.Inicializa(parArrayMaterial(lngIndice).cdMaterial, enuTpMaterial.Todos)
                glfMateriais.Add(objMaterial)
            End If
        Next
    End Sub

    Private Function BuscaMaterialLista(parCdMaterial As Integer) As clsMaterial
        ' First throws when no cached material has this code, unlike the FirstOrDefault lookup
        ' above.
        Return glfMateriais.Where(Function(m) m.cdMaterial = parCdMaterial).Select(Function(m) m).First()
    End Function

    ''' <summary>
    ''' Runs only when the note carries an authorization year.
    ''' </summary>
    Public Sub RetornoConsultaAutorizacao()
        If glfNotaAnoAutorizacao > 0 Then
            glfAnoAutorizacao = glfNotaAnoAutorizacao
            glfnrAutorizacao = glfNotaNrAutorizacao

            ' The year field's enter and leave handlers are run by hand so they process the copied
            ' values as if the user had typed them, and focus then returns to the number field.
            mskAnoAutorizacao_Enter()
            mskAnoAutorizacao_Leave()
            supVoltaCampo(mskNrAutorizacao)
        End If

    End Sub

    ''' <summary>
    ''' Column 1 is shown only in this purchase-order layout and hidden in the
    ''' contractual-instrument one; both layouts set the same widths for columns 5 to 7.
    ''' </summary>
    Private Sub ConfiguraGridPedidoCompra()
        trgPedido.Column(1).Visible = True
        trgPedido.Column(2).Header = "Data"
        trgPedido.Column(2).Alignment = SUGridAlignment.Left
        trgPedido.Column(3).Header = "Requisição"
        trgPedido.Column(5).Header = "Qtde.Pedida"
        trgPedido.Column(7).Header = "Pendente"
        trgPedido.Column(4).Width = 49
        trgPedido.Column(5).Width = 15
        trgPedido.Column(6).Width = 15
        trgPedido.Column(7).Width = 15
    End Sub

    ''' <summary>
    ''' Columns 2 and 3 are right-aligned here to hold numbers, and the wider column 4 takes the
    ''' space left by hiding column 1.
    ''' </summary>
    Private Sub ConfiguraGridInstrumentoContratual()
        trgPedido.Column(1).Visible = False
        trgPedido.Column(2).Header = "Ano"
        trgPedido.Column(2).Alignment = SUGridAlignment.Right
        trgPedido.Column(3).Header = "Autorização"
        trgPedido.Column(3).Alignment = SUGridAlignment.Right
        trgPedido.Column(5).Header = "Qtde.Autorizada"
        trgPedido.Column(4).Width = 63
        trgPedido.Column(5).Width = 15
        trgPedido.Column(6).Width = 15
        trgPedido.Column(7).Width = 15
    End Sub

End Class
