' Records a stock transfer between two warehouses: for each material with a positive quantity it
' lowers the origin Saldo row, raises or creates the destination row at a weighted average cost,
' and inserts an origin and a destination Movimento row under consecutive lançamento numbers. Lot
' balances and physical-location balances move alongside, taken from parallel arrays matched to
' the material by cdMaterial. A second pass recalculates backdated movements when glbDtAnterior is
' set. When the accounting engine is active for the year and the warehouses belong to different
' UGs, entries queued in the loop are written at the end. Most failed steps call supRollback and
' return False.
Option Strict Off
Option Explicit On

Imports VBLibrary
Imports SULibrary
Imports [AS].Comum
Imports CM.Comum

Partial Public Module modCMMOVTO

    ' VARIÁVEIS DO MÓDULO DE MOV TO PARA TRANSFERÊNCIA DE MATERIAL
    Public Function funGravaTransferencia(ByVal parcdAlmoxarifadoOrigem As Short, ByVal parcdAlmoxarifadoDestino As Short, ByVal pardtMovimento As String, ByVal parDtEmissao As String, ByRef parNrDocumento As String, ByRef parMaterial() As typMaterialRequisicao, ByRef parMaterialVencimento() As glbTabMaterial, ByRef parMaterialLocalFisicoSaida() As typMaterialLocalFisico, ByRef parMaterialLocalFisicoEntrada() As typMaterialLocalFisico, ByRef parTranMaterialLocalFisico() As typTranMaterialLocalFisico, ByVal parinAlteracao As Boolean, ByVal parCdUG As Integer, ByRef parNrLancamento As Double, ByVal parTipoTransferencia As String, ByVal parcdAlmoxarifadoOrigemTransferenciaFutura As Short, ByRef parMensagem As String, Optional ByVal parNrSolicitacao As String = "", Optional ByVal parEngrenagemCM As clsEngrenagemCM = Nothing, Optional parID_TRANSFERENCIA_ALMOXARIFADO As Integer = 0) As Boolean

        '''Parâmetros da variável parNrLancamento:
        '''   -Para inclusão de uma data retroativa, este campo deverá estar como parâmetro de entrada e saida contendo o número do lancamento a partir do qual deverá haver atualização da data do movimento.
        '''   -Para inclusão normal, este parâmetro estará apenas como parâmetro de saída.

        '''Este objeto de dados rmMovtoVencimento será utilizado para o controle do vencimento do material.
        Dim rmMovtoVencimento As VBLibrary.DAORecordset

        ' Index into parMaterial; both passes run from 1 to UBound6, so element 0 of every array
        ' handled here is never read.
        Dim inOrdem As Integer
        Dim inOrdemLote As Integer
        ' Running lançamento counter seeded from parNrLancamento. It is bumped once before the
        ' origin Movimento insert and once before the destination insert, plus once more when a
        ' destination balance has to be implanted first. Example: seed 100, two materials whose
        ' destination balances already exist, gives 101/102 and 103/104, and 104 goes back to the
        ' caller.
        Dim nrLanExistente As Double
        ' Late-bound Object values (Option Strict Off) filled from funConverteDecimal. This one is
        ' the unit cost of the movement, read at the origin, or at the future-transfer warehouse
        ' when receiving a future transfer.
        Dim vlCustoMedioMovimento As Object
        ' Set equal to vlCustoMedioMovimento and never changed afterwards, so the destination side
        ' is valued at the same unit cost the origin gave up.
        Dim vlCustoItemMovimento As Object
        ' Destination average cost: starts as the stored value, falls back to the movement cost
        ' when that is zero, and is replaced by the weighted average when a destination balance
        ' row exists.
        Dim vlCustoMedioSaldo As Object
        ' Scratch balance reused by the lot blocks and the physical-location blocks; each block
        ' reassigns it before use.
        Dim vlSaldoQuantidade As Decimal
        ' Destination quantity after the transfer, written to Saldo and to the destination
        ' Movimento row.
        Dim sldQuantidadeNova As Decimal
        Dim vlNovoSaldoQuantidade As Decimal
        Dim vlNovoCustoTotal As Decimal
        ' Origin average cost as read from Saldo; it values the remaining origin stock, while the
        ' Movimento rows use vlCustoMedioMovimento.
        Dim varvlLancamentoSaldoCustoMedio As Object
        ' Origin quantity on hand; it stays 0 when the origin has no Saldo row, so the
        ' negative-balance check below rejects the transfer.
        Dim decSldQuantidadeOrigem As Decimal
        ' Recordset reused first for the origin read and then for the destination read; it is
        ' closed after each so the next supCreateRecordset call can refill it.
        Dim rmSaldoCustoMedio As VBLibrary.DAORecordset

        ' MesAnoSaldo value for seeded SaldoLocalFisicoMensal rows, built from the month before
        ' the movement date.
        Dim strDtFechamentoEstoque As String = ""

        '''Este objeto de dados rmSaldoLocalFisico será utilizado para o controle do local fisico do material.
        ' Var do local fisico
        Dim rmSaldoLocalFisico As VBLibrary.DAORecordset
        Dim rmSaldoLocalFisicoMensal As VBLibrary.DAORecordset
        ' Inner index for merging duplicate lot/location entries; as a Short it follows the outer
        ' index from the next entry onward.
        Dim inCont1 As Short
        ' Total quantity of one lot at one location after duplicates are folded in; it is handed
        ' to funGravaMovimentoLoteLocal.
        Dim decTrans As Decimal
        '''Este objeto de dados rmMovimentoLoteLocal será utilizado para o controle de
        '''transferência interna do local físico.
        Dim rmMovimentoLoteLocal As typMovimentoLoteLocal

        ' Destination stock value after the transfer: new quantity times the destination average
        ' cost, rounded to two decimals.
        Dim sldSaldoDestino As Decimal
        Dim objEngrenagemCM As clsEngrenagemCM
        ' True when funNBCaspAtivo reports the movement year active; it gates the descriptive
        ' texts, InicializaLancamentos, vlCustoMedioContabilizado and every accounting call below.
        Dim inTCICMAtivo As Boolean
        ' Texts passed with each queued accounting entry: strNatOp for the origin side,
        ' strNatOpDestino for the destination side. strHistorico stays empty and is what
        ' GravaLancamentos receives.
        Dim strNatOp As String = ""
        Dim strNatOpDestino As String = ""
        Dim strHistorico As String = ""
        ' Receives the message from funValidaValorFinanceiroMaterial_MovimentoSaida, which is
        ' copied to parMensagem only when that check fails.
        Dim strMsg As String = ""
        Dim inAlmoxarifadoOrigemUG As Integer
        Dim inAlmoxarifadoDestinoUG As Integer
        ' Accounting entries and vlCustoMedioContabilizado are produced only when this is True
        ' together with inTCICMAtivo.
        Dim inTransferenciaEntreUGs As Boolean
        ' One instance serves every lot update: each Inicializa reloads it for an almoxarifado,
        ' material and lot, then sldQuantidade is changed and Grava writes it. The code treats ID
        ' 0 as no stored lot balance.
        Dim clsMaterialVencimentoAS As New [AS].Comum.clsMaterialVencimento

        '''Inicializa a variável blnFunGravaTransferencia
        funGravaTransferencia = False
        ' Cleared so the caller sees only messages from this call; several failure paths return
        ' False with it still empty.
        parMensagem = ""

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

        ' Runtime errors not caught by the explicit checks jump to TrataErro, which shows the
        ' translated error and leaves the function returning False.
        On Error GoTo TrataErro

        ''' Salva o último lançamento utilizado no almoxarifado
        ' ou aproveita o que vem contido no Parâmetro
        ' de entrada
        nrLanExistente = parNrLancamento

        ' A caller-supplied engine is reused, so entries queue on an instance the caller also
        ' holds; otherwise a new one is created here.
        If parEngrenagemCM Is Nothing Then
            objEngrenagemCM = New clsEngrenagemCM
        Else
            objEngrenagemCM = parEngrenagemCM
        End If

        ' Year() converts the movement date text, so pardtMovimento must be a date the runtime can
        ' parse.
        inTCICMAtivo = objEngrenagemCM.funNBCaspAtivo(Year(pardtMovimento))
        inAlmoxarifadoOrigemUG = modCMUG.funProcuraUGAlmoxarifado(parcdAlmoxarifadoOrigem)
        inAlmoxarifadoDestinoUG = modCMUG.funProcuraUGAlmoxarifado(parcdAlmoxarifadoDestino)
        ' Two warehouses in the same UG give False here, and the transfer is then recorded in
        ' stock only, with no accounting entries.
        inTransferenciaEntreUGs = (inAlmoxarifadoOrigemUG <> inAlmoxarifadoDestinoUG)

        ' Cria as justificativas das operações a serem gravadas nos lançamentos
        ' contábeis
        If parNrDocumento = "" Then

            ' Obtém o próximo número de transferência do almoxarifado
            parNrDocumento = funProximaTransferencia2(parcdAlmoxarifadoOrigem, VB6Methods.Format6(pardtMovimento, "dd/mm/yyyy"))
            ' The number is generated only when the caller passed none; a supplied parNrDocumento
            ' is kept and returned unchanged. When glbinTransferenciaGeral is 0 the year is
            ' appended, so a sequence "15" becomes "15/" followed by the four-digit movement year.
            If glbinTransferenciaGeral = 0 Then
                parNrDocumento = parNrDocumento & "/" & VB6Methods.Format6(pardtMovimento, "yyyy")
            End If
        End If
        ' The texts are built only when accounting is active; with a solicitação number each
        ' carries an extra line naming it between the title and the document number.
        If inTCICMAtivo Then
            If parNrSolicitacao = "" Then
                strNatOp = "Transferência de Almoxarifado (Saída) - CM" & vbNewLine & _
                    "Número do Documento: " & parNrDocumento
                strNatOpDestino = "Transferência de Almoxarifado (Entrada) - CM" & vbNewLine & _
                    "Número do Documento: " & parNrDocumento
            Else
                strNatOp = "Transferência de Almoxarifado (Saída) - CM" & vbNewLine & _
                    "Número da Solicitação de Transferência: " & parNrSolicitacao & _
                    vbNewLine & "Número do Documento: " & parNrDocumento
                strNatOpDestino = "Transferência de Almoxarifado (Entrada) - CM" & vbNewLine & _
                    "Número da Solicitação de Transferência: " & parNrSolicitacao & _
                    vbNewLine & "Número do Documento: " & parNrDocumento
            End If
        End If

        'EVENTOS DE CONTABILIDADE
        If inTCICMAtivo Then
            ' Starts a fresh batch so that InsereLancamento calls in the loop accumulate and are
            ' written together by GravaLancamentos after both passes.
            objEngrenagemCM.InicializaLancamentos()
        End If

        'PARALELO 40494
        For inOrdem = 1 To VB6ArrayMethods.UBound6(parMaterial, 1)
            ' Verifica se a quantidade do material é maior que zero
            If parMaterial(inOrdem).qtdeMaterial > 0 Then

                ' Chama a rotina que regrava a quantidade do movimento
                ' contida para o mês em saldo.
                If Not funRegravaDtMovimento(parcdAlmoxarifadoOrigem, parMaterial(inOrdem).cdMaterial, CDate(pardtMovimento), "FunGravaTransferencia") Then
                    ' Ocorrência de erro de regravação dos valores do saldo
                    ' do mês.
                    ' Rollback
                    On Error Resume Next
                    ' Errors are ignored from here so a failure inside supRollback cannot jump
                    ' into TrataErro; the function then returns False.
                    supRollback()
                    Exit Function

                End If
                ' Both warehouses are reprocessed for the movement month before any balance is
                ' read, so the reads below see month figures already adjusted for this date.
                If Not funRegravaDtMovimento(parcdAlmoxarifadoDestino, parMaterial(inOrdem).cdMaterial, CDate(pardtMovimento), "funGravaTransferencia") Then
                    ' Ocorrência de erro de regravação dos valores do saldo
                    ' do mês.
                    ' Rollback
                    On Error Resume Next
                    supRollback()
                    Exit Function

                End If

                ' Only this exact text selects the future-transfer warehouse as the cost source;
                ' any other parTipoTransferencia values the movement at the origin. Either way the
                ' cost is the one in force on pardtMovimento.
                If parTipoTransferencia = "Recebimento da Transferência Futura" Then
                    vlCustoMedioMovimento = funConverteDecimal(funProcuravlCustoMedioSaldoData(parcdAlmoxarifadoOrigemTransferenciaFutura, parMaterial(inOrdem).cdMaterial, pardtMovimento, 0))
                Else
                    'Paralelo 41685 - O ajuste do saldo anterior será feito posteriormente
                    vlCustoMedioMovimento = funConverteDecimal(funProcuravlCustoMedioSaldoData(parcdAlmoxarifadoOrigem, parMaterial(inOrdem).cdMaterial, pardtMovimento, 0))
                End If
                vlCustoItemMovimento = vlCustoMedioMovimento
                ' Current destination average cost, used as the starting point for the destination
                ' side of the movement.
                vlCustoMedioSaldo = funConverteDecimal(funProcuravlCustoMedioSaldo(parcdAlmoxarifadoDestino, parMaterial(inOrdem).cdMaterial))

                ' A destination with no recorded cost takes the incoming cost, so the destination
                ' row and a weighted average skipped below never carry a zero cost.
                If CDec(vlCustoMedioSaldo) = 0 Then
                    vlCustoMedioSaldo = vlCustoMedioMovimento
                End If

                ' Obter a partir da database informada como parâmetro de entrada
                ' o saldo de custo médio para ser gerada a contabilidade.
                varvlLancamentoSaldoCustoMedio = 0
                ' Reset on every material so figures from the previous material cannot leak into
                ' this one when the origin has no Saldo row.
                decSldQuantidadeOrigem = 0
                ' Reads the origin balance directly instead of through the date-based lookup
                ' above, because the remaining origin quantity and its value must start from the
                ' stored current row.
                glbSQL = "SELECT vlCustoMedio, sldQuantidade FROM Saldo " & _
                    "WHERE cdAlmoxarifado = " & parcdAlmoxarifadoOrigem & " " & _
                    "AND cdMaterial = " & CInt(parMaterial(inOrdem).cdMaterial)
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, rmSaldoCustoMedio) Then
                    ' Ocorrência de erro no posicionamento do recordset.
                    ' Rollback
                    supRollback()
                    Exit Function

                End If

                ' With no origin row both values stay 0, giving a new quantity of minus the
                ' transferred amount and a rejection below.
                If Not rmSaldoCustoMedio.EOF Then
                    varvlLancamentoSaldoCustoMedio = funConverteDecimal(rmSaldoCustoMedio("vlCustoMedio").Value)
                    decSldQuantidadeOrigem = CDec(rmSaldoCustoMedio("sldQuantidade").Value)
                End If

                ' Retira a quantidade do saldo do material do almoxarifado de origem.
                'Retira, tb, o valor proporcional.
                ' Variável para guardar o saldo novo
                vlNovoSaldoQuantidade = 0
                ' Cleared with the quantity so that neither of the two carries a value from the
                ' previous material.
                vlNovoCustoTotal = 0

                ' vlNovoSaldoQuantidade holds the origin's remaining quantity: current
                ' balance minus the transferred quantity, rounded to the quantity mask.
                ' vlNovoCustoTotal is that quantity times the current average cost. Example: 10 on
                ' hand at 2.50, transfer 4, gives 6 and 15.00.
                vlNovoSaldoQuantidade = VB6Methods.Format6(decSldQuantidadeOrigem - CDec(parMaterial(inOrdem).qtdeMaterial), glbMascaraQtdeMaterial.Mascara)
                vlNovoCustoTotal = VB6Methods.Format6(vlNovoSaldoQuantidade * varvlLancamentoSaldoCustoMedio, glbMascaraQtdeMaterial.Mascara)

                ' Verifica se o saldo fica negativo, caso haja
                ' permissão para isso no parâmetro
                If vlNovoSaldoQuantidade < 0 Then
                    ' rollback
                    supRollback()
                    ' Rollback runs before the message is assembled; glbSQL is reused as a plain
                    ' text buffer here and is copied to parMensagem, with vbCr separating the two
                    ' sentences.
                    glbSQL = "Não há saldo disponível para a gravação desta operação para o material " & parMaterial(inOrdem).cdMaterial & "." & vbCr
                    ' Filtro de Saldo
                    glbSQL = glbSQL & "Operação cancelada."

                    parMensagem = glbSQL

                    Exit Function
                End If

                ' Only quantity, value and last-movement date change at the origin; vlCustoMedio
                ' is left as stored, since taking stock out at average cost keeps the average.
                ' Numbers go through supConverteNumeroFormatoAmericano so the decimal separator
                ' suits SQL, and dates are sent as #mm/dd/yyyy# literals.
                glbSQL = "UPDATE Saldo SET "
                glbSQL = glbSQL & "sldQuantidade = " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(vlNovoSaldoQuantidade, glbMascaraQtdeMaterial.Mascara))
                glbSQL = glbSQL & ", sldValor = " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(vlNovoCustoTotal, "0.00"))
                glbSQL = glbSQL & ", dtUltimoMovimento = #" & VB6Methods.Format6(pardtMovimento, "mm/dd/yyyy") & "#"
                glbSQL = glbSQL & " WHERE "
                glbSQL = glbSQL & " cdAlmoxarifado = " & parcdAlmoxarifadoOrigem
                glbSQL = glbSQL & " AND cdMaterial = " & CInt(parMaterial(inOrdem).cdMaterial)
                ' DBEngDirect_UPDATE runs the statement without returning rows, so no recordset
                ' argument is passed.
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.DBEngDirect_UPDATE, glbPlataforma) Then
                    ' Ocorrência de erro na gravação dos saldos.
                    ' Rollback
                    supRollback()
                    Exit Function
                End If

                ' Closed before the same variable is reopened on the destination balance.
                rmSaldoCustoMedio.Close()

                ' Adiciona a quantidade ao material
                ' - almoxarifadoDestino
                ' - cdMaterial
                ' - qtde
                '
                ' Aproveita que está neste loop e adicionará ao
                ' saldo do almoxarifado destino
                ' - vlCustoMedioDestino
                ' - sldQuantidade
                glbSQL = "SELECT vlCustoMedio, sldQuantidade FROM Saldo " & _
                    "WHERE cdAlmoxarifado = " & parcdAlmoxarifadoDestino & " " & _
                    "AND cdMaterial = " & CInt(parMaterial(inOrdem).cdMaterial)
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, rmSaldoCustoMedio) Then
                    ' Ocorrência de erro no posicionamento do recordset.
                    ' Rollback
                    supRollback()
                    Exit Function

                End If

                ' No destination balance yet: the new figures come from the transferred amount
                ' alone. Example: 4 units at 2.50 gives sldQuantidadeNova 4 and sldSaldoDestino
                ' 10.00.
                If rmSaldoCustoMedio.EOF Then

                    sldSaldoDestino = VB6Methods.Format6(CDec(parMaterial(inOrdem).qtdeMaterial) * vlCustoItemMovimento, "0.00")
                    sldQuantidadeNova = VB6Methods.Format6(CDec(parMaterial(inOrdem).qtdeMaterial), glbMascaraQtdeMaterial.Mascara)
                    ' funImplantaMovtoSaldoZero receives this lançamento for the zero balance it
                    ' creates, so one extra number is used and every later row of this call shifts
                    ' up by one.
                    nrLanExistente = nrLanExistente + 1

                    ' Não existindo o saldo deste material neste almoxarifado
                    ' cria um saldo de estoque zerado para o material.
                    ' Verificação se gera erro caso o saldo esteja zerado.
                    If Not funImplantaMovtoSaldoZero(parcdAlmoxarifadoDestino, Val(parMaterial(inOrdem).cdMaterial), VB6Methods.CDate6(pardtMovimento), parMaterial(inOrdem).inControleVencimento, nrLanExistente) Then
                        supRollback()
                        Exit Function
                    End If

                    ' Fills the freshly implanted row with the transferred quantity, its value and
                    ' the movement cost as the starting average cost.
                    glbSQL = "UPDATE Saldo SET "
                    glbSQL = glbSQL & "sldQuantidade = " & _
                        supConverteNumeroFormatoAmericano(VB6Methods.Format6(sldQuantidadeNova, glbMascaraQtdeMaterial.Mascara))
                    glbSQL = glbSQL & ", sldValor = " & _
                        supConverteNumeroFormatoAmericano(VB6Methods.Format6(sldSaldoDestino, "0.00"))
                    glbSQL = glbSQL & ", vlCustoMedio = " & _
                        supConverteNumeroFormatoAmericano(vlCustoMedioMovimento)
                    glbSQL = glbSQL & ", dtUltimoMovimento = #" & VB6Methods.Format6(pardtMovimento, "mm/dd/yyyy") & "#"
                    glbSQL = glbSQL & " WHERE "
                    glbSQL = glbSQL & " cdAlmoxarifado = " & parcdAlmoxarifadoDestino
                    glbSQL = glbSQL & " AND cdMaterial = " & CInt(parMaterial(inOrdem).cdMaterial)
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.DBEngDirect_UPDATE, glbPlataforma) Then
                        ' Ocorrência de erro na gravação dos saldos.
                        ' Rollback
                        supRollback()
                        Exit Function
                    End If
                Else
                    ' EXISTE O SALDO.
                    ' Regras:
                    ' Para o material existente:
                    '  - havendo saldo:
                    '    - custo antigo:
                    '      - pegar o saldo antigo, multiplicar pelo custo medio de movimento
                    '      - pegar a quantidade do movimento, multiplicar pelo custo medio de movimento
                    '      - somar e dividir pelo novo saldo
                    '      - mudar campos sldQuantidade e sldValor de movimento de estoque
                    '   - não havendo saldo:
                    '      - mudar campos sldQuantidade e sldValor de movimento de estoque

                    ' Havendo saldo, pega o saldo ANTIGO e multiplica pelo custo medio de movimento

                    If rmSaldoCustoMedio("sldQuantidade").Value * rmSaldoCustoMedio("vlCustoMedio").Value + CDec(parMaterial(inOrdem).qtdeMaterial) * vlCustoItemMovimento <> 0 Then
                        ' The weighted average is applied only when the combined value is non-zero
                        ' and the stored quantity is not negative; otherwise the cost chosen
                        ' before the reads stays. Example: 6 held at 3.00 (18.00) plus 4 arriving
                        ' at 2.50 (10.00) gives 28.00 / 10 = 2.80.
                        If rmSaldoCustoMedio("sldQuantidade").Value >= 0 Then
                            vlCustoMedioSaldo = (rmSaldoCustoMedio("sldQuantidade").Value * rmSaldoCustoMedio("vlCustoMedio").Value + CDec(parMaterial(inOrdem).qtdeMaterial) * vlCustoItemMovimento) / (rmSaldoCustoMedio("sldQuantidade").Value + CDec(parMaterial(inOrdem).qtdeMaterial))
                        End If
                    End If

                    ' New destination quantity: stored quantity plus the transferred amount,
                    ' rounded to the quantity mask; 6 + 4 gives 10.
                    sldQuantidadeNova = VB6Methods.Format6(rmSaldoCustoMedio("sldQuantidade").Value + CDec(parMaterial(inOrdem).qtdeMaterial), glbMascaraQtdeMaterial.Mascara)

                    ' Value is recomputed from the new quantity and the average cost rather than
                    ' added, so 10 × 2.80 gives 28.00.
                    sldSaldoDestino = VB6Methods.Format6((sldQuantidadeNova * vlCustoMedioSaldo), "0.00")

                    ' Unlike the origin update, the destination update also rewrites vlCustoMedio
                    ' with the new average.
                    glbSQL = "UPDATE Saldo SET "
                    glbSQL = glbSQL & "sldQuantidade = " & _
                        supConverteNumeroFormatoAmericano(VB6Methods.Format6(sldQuantidadeNova, glbMascaraQtdeMaterial.Mascara))
                    glbSQL = glbSQL & ", sldValor = " & _
                        supConverteNumeroFormatoAmericano(VB6Methods.Format6(sldSaldoDestino, "0.00"))
                    glbSQL = glbSQL & ", vlCustoMedio = " & _
                        supConverteNumeroFormatoAmericano(vlCustoMedioSaldo)
                    glbSQL = glbSQL & ", dtUltimoMovimento = #" & VB6Methods.Format6(pardtMovimento, "mm/dd/yyyy") & "#"
                    glbSQL = glbSQL & " WHERE "
                    glbSQL = glbSQL & " cdAlmoxarifado = " & parcdAlmoxarifadoDestino
                    glbSQL = glbSQL & " AND cdMaterial = " & CInt(parMaterial(inOrdem).cdMaterial)
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.DBEngDirect_UPDATE, glbPlataforma) Then
                        ' Ocorrência de erro na gravação dos saldos.
                        ' Rollback
                        supRollback()
                        Exit Function
                    End If

                End If
                ' Closed here so both branches release the destination read before the Movimento
                ' inserts.
                rmSaldoCustoMedio.Close()

                ' Gerando as Informações do Movimento
                ' Para o almoxarifado de saída (origem)
                nrLanExistente = nrLanExistente + 1

                ' Column and value lists are positional: any column added or moved must be changed
                ' in both lists at the same place, and the optional ID_TRANSFERENCIA_ALMOXARIFADO
                ' column is appended to both only when its value is above 0.
                glbSQL = "INSERT INTO Movimento ("
                glbSQL = glbSQL & "cdAlmoxarifado, "
                glbSQL = glbSQL & "cdOperacao, "
                glbSQL = glbSQL & "nrDocumento, "
                glbSQL = glbSQL & "cdFornecedor, "
                glbSQL = glbSQL & "cdMaterial, "
                glbSQL = glbSQL & "nrLancamento, "
                glbSQL = glbSQL & "dtMovimento, "
                glbSQL = glbSQL & "vlCustoMedio, "
                glbSQL = glbSQL & "vlCustoItem, "
                glbSQL = glbSQL & "cdMotivo, "
                glbSQL = glbSQL & "qtdeRequisitada, "
                glbSQL = glbSQL & "qtdeFornecida, "
                glbSQL = glbSQL & "qtdeDevolvida, "
                glbSQL = glbSQL & "qtdeTransferida, "
                glbSQL = glbSQL & "qtdeComprada, "
                glbSQL = glbSQL & "vlFornecido, "
                glbSQL = glbSQL & "sldQuantidade, "
                glbSQL = glbSQL & "sldValor, "
                glbSQL = glbSQL & "vlPrecoUnitario, "
                glbSQL = glbSQL & "nrNota, "
                glbSQL = glbSQL & "nrSerie, "
                glbSQL = glbSQL & "nrRequisicao, "
                glbSQL = glbSQL & "nrRecibo, "
                glbSQL = glbSQL & "dtEmissao, "
                glbSQL = glbSQL & "cdOrgaoReduzido, "
                glbSQL = glbSQL & "cdAlmoxarifadoOrigem, "
                glbSQL = glbSQL & "cdAlmoxarifadoDestino, "
                glbSQL = glbSQL & "inIncideDesconto, "
                glbSQL = glbSQL & "inAplicacaoImediata, "
                glbSQL = glbSQL & "qtdeEntrada, "
                glbSQL = glbSQL & "qtdeSaida, "
                glbSQL = glbSQL & "inIncideIPI, "
                glbSQL = glbSQL & "perIPI, "
                glbSQL = glbSQL & "cdtqCombustivel,"
                glbSQL = glbSQL & "vlCustoMedioContabilizado"
                If parID_TRANSFERENCIA_ALMOXARIFADO > 0 Then
                    glbSQL = glbSQL & ",ID_TRANSFERENCIA_ALMOXARIFADO"
                End If
                glbSQL = glbSQL & ")"

                glbSQL = glbSQL & "VALUES ("
                glbSQL = glbSQL & parcdAlmoxarifadoOrigem
                ' Operation code 5 marks the origin-side row; the same code goes to the origin lot
                ' rows and the origin accounting entry, while 6 is used for every destination
                ' counterpart.
                glbSQL = glbSQL & ", " & 5
                ' supDuplicaAspas doubles embedded double quotes so the document number stays one
                ' string literal.
                glbSQL = glbSQL & ", """ & supDuplicaAspas(parNrDocumento) & """"
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & CInt(parMaterial(inOrdem).cdMaterial)
                glbSQL = glbSQL & ", " & nrLanExistente
                glbSQL = glbSQL & ", #" & VB6Methods.Format6(pardtMovimento, "mm/dd/yyyy") & "#"

                ' Both average cost and item cost on the origin row are the movement cost, not the
                ' stored origin average.
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(vlCustoMedioMovimento)
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(vlCustoMedioMovimento)
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                ' The transferred quantity fills qtdeTransferida here and qtdeSaida further down;
                ' vlFornecido is quantity times movement cost, so 4 at 2.50 gives 10.00.
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(CDec(parMaterial(inOrdem).qtdeMaterial), glbMascaraQtdeMaterial.Mascara))
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(CDec(parMaterial(inOrdem).qtdeMaterial) * vlCustoMedioMovimento, "0.00"))
                ' Balances recorded on the row are the origin figures after the transfer, matching
                ' the Saldo update above.
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(vlNovoSaldoQuantidade, glbMascaraQtdeMaterial.Mascara))
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(vlNovoCustoTotal, "0.00"))
                glbSQL = glbSQL & ", " & 0
                ' nrNota, nrSerie, nrRequisicao and nrRecibo are filled with a single space each.
                glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"
                glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"
                glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"
                glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"
                glbSQL = glbSQL & ", #" & VB6Methods.Format6(parDtEmissao, "mm/dd/yyyy") & "#"
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & parcdAlmoxarifadoOrigem
                glbSQL = glbSQL & ", " & parcdAlmoxarifadoDestino
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(CDec(parMaterial(inOrdem).qtdeMaterial), glbMascaraQtdeMaterial.Mascara))
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                ' vlCustoMedioContabilizado receives the movement cost only for an accounted
                ' transfer between different UGs, and 0 otherwise.
                glbSQL = glbSQL & ", " & If(inTCICMAtivo And inTransferenciaEntreUGs, supConverteNumeroFormatoAmericano(vlCustoMedioMovimento), 0)
                If parID_TRANSFERENCIA_ALMOXARIFADO > 0 Then
                    glbSQL = glbSQL & ", " & parID_TRANSFERENCIA_ALMOXARIFADO
                End If
                glbSQL = glbSQL & ")"

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.DBEngDirect_INSERT, glbPlataforma) Then
                    ' Ocorrência de erro na gravação no Movimento.
                    ' Rollback
                    supRollback()
                    Exit Function
                End If

                ''ACERTO DE FILIAL PARALELO 19606
                If inTCICMAtivo And inTransferenciaEntreUGs Then
                    ' Queues the origin accounting entry with code 5, the material's
                    ' classification, value movement cost × quantity, the origin UG, the outgoing
                    ' text and the origin lançamento. parMaterial is then passed with the material
                    ' and lançamento to subPreencheNumeroLancamentoMaterial; the second pass later
                    ' hands parMaterial(inOrdem).nrLancamento to InsereLancamentosAcerto.
                    objEngrenagemCM.InsereLancamento( _
                                                    5, _
                                                    parcdAlmoxarifadoOrigem, _
                                                    funProcuraClassificacaoMaterial(parMaterial(inOrdem).cdMaterial), _
                                                    vlCustoMedioMovimento * parMaterial(inOrdem).qtdeMaterial, _
                                                    CDate(pardtMovimento), _
                                                    inAlmoxarifadoOrigemUG, _
                                                    strNatOp, _
                                                    0, _
                                                    CInt(nrLanExistente))

                    '' Procedimento inserido em 2013/02/21 - Ação 18016
                    modCMLIB.subPreencheNumeroLancamentoMaterial(parMaterial, parMaterial(inOrdem).cdMaterial, _
                                                             nrLanExistente)

                End If
                'PARAMETRO 225 - LANCAMENTO LOG - INCLUSAO E ALTERACAO DE MOVIMENTO

                If Not supLogAtualizacao(mdiPrincipal.mnuTransfere, If(parinAlteracao, "ALT ", "INC ") & _
                    "MOVIMENTO TRANSFERÊNCIA" & "-cdAlmoxarifado:" & parcdAlmoxarifadoOrigem & _
                    ";cdMaterial:" & CInt(parMaterial(inOrdem).cdMaterial) & _
                    ";QtdeOperacao:" & VB6Methods.Format6(CDec(parMaterial(inOrdem).qtdeMaterial), glbMascaraQtdeMaterial.Mascara) & _
                    ";dtMovimento:" & pardtMovimento & _
                    ";nrLancamento:" & nrLanExistente & _
                    ";nrDocumento:" & parNrDocumento & _
                    ";nrVersao:" & clsVersaoSistema.CompletaFormatada) Then
                    ' A failed audit-log write is treated like a failed database write. The entry
                    ' starts with ALT when parinAlteracao is set and INC otherwise, and carries
                    ' the almoxarifado, material, quantity, date, lançamento, document and system
                    ' version.
                    supRollback()
                    Exit Function
                End If

                ''Tratamento utilizando o locfisico de controle de lote (Nova Tabela)
                ''Somente na alteração de movimento, zeramos (nessa Base nova) o saldo para o movimento e
                ''Realizamos o acerto individual do estoque por lote
                If parinAlteracao = True Then
                    ' On an alteration, lot rows already recorded for this material, origin and
                    ' lançamento are undone before being rewritten. They are found only when the
                    ' current numbering reproduces the lançamento of the earlier transfer.
                    glbSQL = "SELECT * FROM MovimentoVencimento" & _
                        " WHERE cdMaterial = " & CInt(parMaterial(inOrdem).cdMaterial) & _
                        " AND cdAlmoxarifado = " & parcdAlmoxarifadoOrigem & _
                        " AND nrLancamento = " & nrLanExistente
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, _
                        TipoRecordset.Snapshot, glbPlataforma, rmMovtoVencimento) Then
                        ' Ocorrência de erro no posicionamento do recordset.
                        ' Rollback
                        supRollback()
                        Exit Function
                    End If
                    While Not rmMovtoVencimento.EOF
                        ' Obtem os dados do Material Vencimento
                        If Not clsMaterialVencimentoAS.Inicializa(CShort(rmMovtoVencimento("cdAlmoxarifado").Value), rmMovtoVencimento("cdMaterial").Value, rmMovtoVencimento("nrLote").Value) Then
                            supRollback()
                            Exit Function
                        End If

                        ' Faz as movimentações de entrada para o material estocado

                        ' Material Vencimento
                        ' Analisa o saldo vencimento
                        If clsMaterialVencimentoAS.ID > 0 Then

                            ' On the origin, each earlier row's qtdeMovimentada is added back to the
                            ' lot balance. On the destination, the same field is subtracted (see
                            ' below). Lots whose Inicializa yields ID 0 are left untouched.
                            clsMaterialVencimentoAS.sldQuantidade = clsMaterialVencimentoAS.sldQuantidade + rmMovtoVencimento("qtdeMovimentada").Value

                            ' Grava o saldo deste item vencimento.
                            If Not clsMaterialVencimentoAS.Grava() Then
                                ' Rollback
                                supRollback()
                                Exit Function
                            End If
                        End If
                        ' Advances to the next stored lot row; the loop ends at EOF, so a
                        ' lançamento with no lot rows skips the restore entirely.
                        rmMovtoVencimento.MoveNext()
                    End While
                    ' The restore must finish before the DELETE below, because the deleted rows
                    ' hold the quantities being given back; deleting first would lose them.
                    rmMovtoVencimento.Close()

                    ' O processo a seguir apaga o que já possa existir para o movimento visando
                    ' refazer todo o processo.
                    glbSQL = "DELETE FROM MovimentoVencimento" & _
                        " WHERE cdMaterial = " & CInt(parMaterial(inOrdem).cdMaterial) & _
                        " AND cdAlmoxarifado = " & parcdAlmoxarifadoOrigem & _
                        " AND nrLancamento = " & nrLanExistente
                    ' Cria o recordset com a declaração SQL.
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.DBEngDirect_DELETE, glbPlataforma) Then

                        ' Rollback
                        supRollback()
                        Exit Function
                    End If
                End If

                ' Conta o número de vezes que irá passar pelo loop
                ' de tratamento do número de lotes
                If VB6ArrayMethods.UBound6(parMaterialVencimento, 1) > 0 Then

                    ' Every lot entry is scanned for every material, so the array may mix lots of
                    ' several materials; entries with cdMaterial 0 or a non-positive quantity are
                    ' skipped.
                    For inOrdemLote = 1 To VB6ArrayMethods.UBound6(parMaterialVencimento, 1)

                        If Not CInt(parMaterialVencimento(inOrdemLote).cdMaterial) = 0 Then

                            ' Verifica se o código do material é o mesmo do lote
                            If parMaterialVencimento(inOrdemLote).cdMaterial = CInt(parMaterial(inOrdem).cdMaterial) And parMaterial(inOrdem).qtdeMaterial > 0 And parMaterialVencimento(inOrdemLote).qtdeMaterial > 0 Then

                                ' Deduz a quantidade transferida do almoxarifado de origem
                                ' Verifica se existe saldo disponível
                                ' Faz o acerto do saldo vencimento
                                'PARALELO 40494
                                If Not clsMaterialVencimentoAS.Inicializa(parcdAlmoxarifadoOrigem, parMaterialVencimento(inOrdemLote).cdMaterial, parMaterialVencimento(inOrdemLote).lote) Then
                                    ' PTO/EXP 397
                                    supRollback()
                                    Exit Function
                                End If

                                ' At the origin the lot must already exist: ID 0 rolls back and
                                ' returns with a read-error message. Example: lot balance 5,
                                ' moving 3, leaves 2; moving 6 gives -1 and cancels with a message
                                ' naming the material and lot.
                                If clsMaterialVencimentoAS.ID > 0 Then
                                    vlSaldoQuantidade = VB6Methods.Format6(clsMaterialVencimentoAS.sldQuantidade - CDec(parMaterialVencimento(inOrdemLote).qtdeMaterial), glbMascaraQtdeMaterial.Mascara)

                                    If vlSaldoQuantidade < 0 Then
                                        ' rollback
                                        supRollback()
                                        glbSQL = "Não há saldo disponível para a gravação desta operação para o material " & parMaterialVencimento(inOrdemLote).cdMaterial
                                        glbSQL = glbSQL & " Lote " & parMaterialVencimento(inOrdemLote).lote & "." & vbCr
                                        ' Filtro de Saldo
                                        glbSQL = glbSQL & "Operação cancelada."

                                        parMensagem = glbSQL

                                        Exit Function
                                    End If

                                    ' Stores the reduced balance on the object so Grava writes it.
                                    clsMaterialVencimentoAS.sldQuantidade = vlSaldoQuantidade

                                    ' Grava o saldo deste item vencimento.
                                    If Not clsMaterialVencimentoAS.Grava() Then
                                        ' Rollback
                                        supRollback()
                                        Exit Function
                                    End If
                                Else
                                    supRollback()
                                    parMensagem = "Erro de Leitura na Tabela Material Vencimento."
                                    Exit Function
                                End If

                                ' Incluir a destinação para o Material Vencimento
                                glbSQL = "INSERT INTO MovimentoVencimento ("
                                ' Records the origin lot movement: cdAlmoxarifado comes from the
                                ' lot entry itself, sldQuantidade is the lot balance after the
                                ' deduction and qtdeMovimentada is the amount moved.
                                glbSQL = glbSQL & "cdAlmoxarifado, "
                                glbSQL = glbSQL & "cdMaterial, "
                                glbSQL = glbSQL & "nrLote, "
                                glbSQL = glbSQL & "dtValidade, "
                                glbSQL = glbSQL & "sldQuantidade, "
                                glbSQL = glbSQL & "nrLancamento, "
                                glbSQL = glbSQL & "dtMovimento, "
                                glbSQL = glbSQL & "qtdeMovimentada, "
                                glbSQL = glbSQL & "cdOperacao) "
                                glbSQL = glbSQL & "VALUES ("
                                glbSQL = glbSQL & parMaterialVencimento(inOrdemLote).cdAlmoxarifado
                                glbSQL = glbSQL & ", " & parMaterialVencimento(inOrdemLote).cdMaterial
                                glbSQL = glbSQL & ", """ & supDuplicaAspas(parMaterialVencimento(inOrdemLote).lote) & """"
                                'Paralelo 17032 - Início
                                'Passando as aspas por causa da mudança do Informix para o SQL
                                glbSQL = glbSQL & ", " & funRetornaDataValidadeLote(parMaterialVencimento(inOrdemLote).cdMaterial, _
                                            parMaterialVencimento(inOrdemLote).lote, _
                                            VB6Methods.CDate6(parMaterialVencimento(inOrdemLote).dtValidade), _
                                            False)
                                'Paralelo 17032 - Fim
                                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(vlSaldoQuantidade, glbMascaraQtdeMaterial.Mascara))
                                ' Tying the row to the origin lançamento is what lets the
                                ' alteration branch find and delete it later.
                                glbSQL = glbSQL & ", " & nrLanExistente
                                glbSQL = glbSQL & ", #" & VB6Methods.Format6(pardtMovimento, "mm/dd/yyyy") & "#"
                                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(CDec(parMaterialVencimento(inOrdemLote).qtdeMaterial), glbMascaraQtdeMaterial.Mascara))
                                glbSQL = glbSQL & ", " & 5 & ")"
                                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.DBEngDirect_INSERT, glbPlataforma) Then
                                    ' Ocorrência de erro na gravação de um registro.
                                    ' Rollback
                                    supRollback()
                                    Exit Function
                                End If

                                ' PARALELO 15500 - Criação da Table MovimentoVencimento para acertar a qtde transferida
                                If funProcurainLocalFisico(parMaterialVencimento(inOrdemLote).cdMaterial) = False Then
                                    ' GRAVAR NOVAMENTE NO MOVIMENTO O MATERIAL E O LOTE
                                    If Not (funGravaMovimentoLote(parMaterialVencimento(inOrdemLote).cdAlmoxarifado, _
                                            parMaterialVencimento(inOrdemLote).cdMaterial, _
                                            nrLanExistente, _
                                            parMaterialVencimento(inOrdemLote).lote, _
                                            parMaterialVencimento(inOrdemLote).dtValidade, _
                                            parMaterialVencimento(inOrdemLote).qtdeMaterial, _
                                            False)) Then
                                        ' Reached when funGravaMovimentoLote fails. That call runs
                                        ' only for materials for which funProcurainLocalFisico
                                        ' returns False, and its last argument is False here and
                                        ' True in the destination block.
                                        Exit Function
                                    End If
                                End If

                            End If

                        End If

                    Next

                End If
                ' Para cada aumento de quantidade no material
                ' neste almoxarifado, uma retirada do seu saldo do almoxarifado
                ' de origem

                ' Existem três tratamentos para o local físico do material:
                ' - Contole do local do material por lote e local;
                ' - Controle do local do material por quantidade;
                ' - Sem controle de local físico

                ' Materiais com controle de local físico
                ' Controle de transferência interna
                ' Controle do local do material por lote e local;
                If VB6ArrayMethods.UBound6(parMaterialLocalFisicoSaida, 1) > 0 Then

                    ' Origin location balances: every exit entry for this material lowers its
                    ' SaldoLocalFisico row, regardless of lot; entries with cdMaterial 0 are
                    ' skipped.
                    For inOrdemLote = 1 To VB6ArrayMethods.UBound6(parMaterialLocalFisicoSaida, 1)
                        If Not CInt(parMaterialLocalFisicoSaida(inOrdemLote).cdMaterial) = 0 Then

                            ' Verifica se o código do material é o mesmo do lote
                            If parMaterialLocalFisicoSaida(inOrdemLote).cdMaterial = CInt(parMaterial(inOrdem).cdMaterial) And parMaterial(inOrdem).qtdeMaterial > 0 Then
                                ' Deduz a quantidade transferida do almoxarifado de origem
                                ' Verifica se existe saldo disponível
                                glbSQL = "SELECT sldQuantidade FROM SaldoLocalFisico "
                                ' The location code goes through Val, so text that is not numeric
                                ' becomes 0 and matches location 0.
                                glbSQL = glbSQL & " WHERE cdMaterial = " & parMaterialLocalFisicoSaida(inOrdemLote).cdMaterial
                                glbSQL = glbSQL & " AND cdAlmoxarifado = " & parcdAlmoxarifadoOrigem
                                glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & Val(parMaterialLocalFisicoSaida(inOrdemLote).cdLocalFisicoReduzido)
                                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, rmSaldoLocalFisico) Then
                                    ' Ocorrência de erro no posicionamento do recordset.
                                    ' Rollback
                                    supRollback()
                                    Exit Function
                                End If

                                ' The origin location must already have a balance row; a missing
                                ' row cancels the transfer with a message.
                                If rmSaldoLocalFisico.EOF Then
                                    ' rollback
                                    supRollback()
                                    parMensagem = "Erro de Leitura na Tabela Saldo Local Fisico."
                                    Exit Function
                                End If

                                ' Example: 10 at the location minus 3 moved leaves 7; moving 12
                                ' gives -2 and cancels the transfer with a message.
                                vlSaldoQuantidade = VB6Methods.Format6(rmSaldoLocalFisico("sldQuantidade").Value - CDec(parMaterialLocalFisicoSaida(inOrdemLote).qtdeMaterial), glbMascaraQtdeMaterial.Mascara)

                                If vlSaldoQuantidade < 0 Then
                                    ' rollback
                                    supRollback()
                                    glbSQL = "Não há saldo disponível para a gravação desta operação para o material " & parMaterialLocalFisicoSaida(inOrdemLote).cdMaterial & "."
                                    ' Filtro de Saldo
                                    glbSQL = glbSQL & "Operação cancelada."

                                    parMensagem = glbSQL

                                    Exit Function
                                End If

                                ' Local Fisico de Movimento de Estoque
                                glbSQL = "UPDATE SaldoLocalFisico SET "
                                ' The location value is recomputed from the remaining quantity at
                                ' the movement cost, so 7 × 2.50 gives 17.50.
                                glbSQL = glbSQL & "sldQuantidade = " & _
                                    supConverteNumeroFormatoAmericano(VB6Methods.Format6(vlSaldoQuantidade, glbMascaraQtdeMaterial.Mascara))
                                glbSQL = glbSQL & ", sldValor = " & _
                                    supConverteNumeroFormatoAmericano(VB6Methods.Format6(vlSaldoQuantidade * vlCustoMedioMovimento, "0.00"))
                                glbSQL = glbSQL & " WHERE cdMaterial = " & parMaterialLocalFisicoSaida(inOrdemLote).cdMaterial
                                glbSQL = glbSQL & " AND cdAlmoxarifado = " & parcdAlmoxarifadoOrigem
                                glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & Val(parMaterialLocalFisicoSaida(inOrdemLote).cdLocalFisicoReduzido)
                                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.DBEngDirect_UPDATE, glbPlataforma) Then
                                    ' Ocorrência de erro na gravação dos saldos.
                                    ' Rollback
                                    supRollback()
                                    Exit Function
                                End If

                                ' Closed after the update so the next matching entry can reopen
                                ' it.
                                rmSaldoLocalFisico.Close()

                                ' Each exit entry gets its own MovimentoLocalFisico row with
                                ' qtdeEntrada 0, the amount as qtdeSaida, the remaining location
                                ' balance and the origin lançamento.
                                glbSQL = "INSERT INTO MovimentoLocalFisico ("
                                glbSQL = glbSQL & "cdAlmoxarifado, "
                                glbSQL = glbSQL & "cdMaterial, "
                                glbSQL = glbSQL & "cdLocalFisicoReduzido, "
                                glbSQL = glbSQL & "qtdeEntrada, "
                                glbSQL = glbSQL & "qtdeSaida, "
                                glbSQL = glbSQL & "sldQuantidade, "
                                glbSQL = glbSQL & "vlCusto, "
                                glbSQL = glbSQL & "nrLancamento, "
                                glbSQL = glbSQL & "dtMovimento) "
                                glbSQL = glbSQL & "VALUES ("
                                glbSQL = glbSQL & parcdAlmoxarifadoOrigem
                                glbSQL = glbSQL & ", " & parMaterialLocalFisicoSaida(inOrdemLote).cdMaterial
                                glbSQL = glbSQL & ", " & CInt(parMaterialLocalFisicoSaida(inOrdemLote).cdLocalFisicoReduzido)
                                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(0, glbMascaraQtdeMaterial.Mascara))
                                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(CDec(parMaterialLocalFisicoSaida(inOrdemLote).qtdeMaterial), glbMascaraQtdeMaterial.Mascara))
                                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(vlSaldoQuantidade, glbMascaraQtdeMaterial.Mascara))
                                ' Cost is kept to four decimals here, while values elsewhere are
                                ' rounded to two.
                                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(vlCustoMedioMovimento, "0.0000"))
                                glbSQL = glbSQL & ", " & nrLanExistente
                                glbSQL = glbSQL & ", #" & VB6Methods.Format6(pardtMovimento, "mm/dd/yyyy") & "#"
                                glbSQL = glbSQL & ")"
                                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.DBEngDirect_INSERT, glbPlataforma) Then
                                    ' Ocorrência de erro na gravação no Movimento.
                                    ' Rollback
                                    supRollback()
                                    Exit Function
                                End If

                            End If

                        End If

                    Next

                End If

                ' Origin lot-and-location moves: only entries with a material, an origin location
                ' and a lot are used.
                If VB6ArrayMethods.UBound6(parTranMaterialLocalFisico, 1) > 0 Then

                    For inOrdemLote = 1 To VB6ArrayMethods.UBound6(parTranMaterialLocalFisico, 1)

                        If CInt(parTranMaterialLocalFisico(inOrdemLote).cdMaterial) <> 0 Then
                            If CInt(parTranMaterialLocalFisico(inOrdemLote).cdLocalFisicoOrigem) <> 0 Then
                                ' Verifica se o código do material é o mesmo do lote
                                If CInt(parTranMaterialLocalFisico(inOrdemLote).cdMaterial) = CInt(parMaterial(inOrdem).cdMaterial) Then
                                    If parTranMaterialLocalFisico(inOrdemLote).lote <> "" Then
                                        ' Later entries with the same material, origin location
                                        ' and lot are added into this one and have
                                        ' cdLocalFisicoOrigem set to "0", so the outer loop skips
                                        ' them and each lot/location is written once. Example: two
                                        ' entries of 2 and 5 for lot A at location 3 give one call
                                        ' with 7. The caller's array keeps those zeroed fields.
                                        decTrans = parTranMaterialLocalFisico(inOrdemLote).qtdeMaterial

                                        For inCont1 = (inOrdemLote + 1) To VB6ArrayMethods.UBound6(parTranMaterialLocalFisico, 1)
                                            If CInt(parTranMaterialLocalFisico(inCont1).cdMaterial) <> 0 Then
                                                If parTranMaterialLocalFisico(inCont1).cdMaterial = parTranMaterialLocalFisico(inOrdemLote).cdMaterial And parTranMaterialLocalFisico(inCont1).cdLocalFisicoOrigem = parTranMaterialLocalFisico(inOrdemLote).cdLocalFisicoOrigem And parTranMaterialLocalFisico(inCont1).lote = parTranMaterialLocalFisico(inOrdemLote).lote Then
                                                    decTrans = decTrans + CDec(parTranMaterialLocalFisico(inCont1).qtdeMaterial)
                                                    parTranMaterialLocalFisico(inCont1).cdLocalFisicoOrigem = "0"
                                                End If
                                            End If

                                        Next

                                        ' The global is resized to a single slot, index 1, on
                                        ' every call, so nothing from an earlier lot reaches
                                        ' funGravaMovimentoLoteLocal.
                                        ReDim glbLoteLocal(1)

                                        ' The almoxarifado comes from the entry's own
                                        ' cdAlmoxarifadoOrigem, while the destination side uses
                                        ' parcdAlmoxarifadoDestino; inAlteracao is 0 even during
                                        ' an alteration.
                                        rmMovimentoLoteLocal.cdAlmoxarifado = Val(parTranMaterialLocalFisico(inOrdemLote).cdAlmoxarifadoOrigem)
                                        rmMovimentoLoteLocal.inAlteracao = 0
                                        rmMovimentoLoteLocal.cdMaterial = parMaterial(inOrdem).cdMaterial
                                        rmMovimentoLoteLocal.nrLancamento = nrLanExistente
                                        rmMovimentoLoteLocal.dtMovimento = pardtMovimento
                                        glbLoteLocal(1).cdMaterial = Val(parTranMaterialLocalFisico(inOrdemLote).cdMaterial)
                                        glbLoteLocal(1).cdLocalFisico = Val(parTranMaterialLocalFisico(inOrdemLote).cdLocalFisicoOrigem)
                                        glbLoteLocal(1).lote = parTranMaterialLocalFisico(inOrdemLote).lote
                                        glbLoteLocal(1).dtValidade = parTranMaterialLocalFisico(inOrdemLote).dtValidade
                                        ' The origin passes the merged quantity negated and the
                                        ' destination passes it positive, so the sign carries the
                                        ' direction into funGravaMovimentoLoteLocal.
                                        glbLoteLocal(1).qtdeMaterial = decTrans * (-1)
                                        ' Verifica se foi gravado o movimento do almoxarifado
                                        If Not funGravaMovimentoLoteLocal(rmMovimentoLoteLocal, glbLoteLocal) Then
                                            ' Ocorrência de erro na gravação de um registro.
                                            ' Rollback
                                            supRollback()
                                            Exit Function
                                        End If

                                    End If

                                End If

                            End If

                        End If
                    Next

                End If

                ' Para cada aumento de quantidade no material
                ' neste almoxarifado, uma retirada do seu saldo do almoxarifado
                ' de origem

                nrLanExistente = nrLanExistente + 1
                ' Prepara a movimentação do material conforme os dados
                ' do material.

                glbSQL = "INSERT INTO Movimento ("
                ' The destination row uses the next lançamento, so the two rows for one material
                ' are consecutive, such as 101 for the origin and 102 for the destination.
                glbSQL = glbSQL & "cdAlmoxarifado, "
                glbSQL = glbSQL & "cdOperacao, "
                glbSQL = glbSQL & "nrDocumento, "
                glbSQL = glbSQL & "cdFornecedor, "
                glbSQL = glbSQL & "cdMaterial, "
                glbSQL = glbSQL & "nrLancamento, "
                glbSQL = glbSQL & "dtMovimento, "
                glbSQL = glbSQL & "vlCustoMedio, "
                glbSQL = glbSQL & "vlCustoItem, "
                glbSQL = glbSQL & "cdMotivo, "
                glbSQL = glbSQL & "qtdeRequisitada, "
                glbSQL = glbSQL & "qtdeFornecida, "
                glbSQL = glbSQL & "qtdeDevolvida, "
                glbSQL = glbSQL & "qtdeTransferida, "
                glbSQL = glbSQL & "qtdeComprada, "
                glbSQL = glbSQL & "vlFornecido, "
                glbSQL = glbSQL & "sldQuantidade, "
                glbSQL = glbSQL & "sldValor, "
                glbSQL = glbSQL & "vlPrecoUnitario, "
                glbSQL = glbSQL & "nrNota, "
                glbSQL = glbSQL & "nrSerie, "
                glbSQL = glbSQL & "nrRequisicao, "
                glbSQL = glbSQL & "nrRecibo, "
                glbSQL = glbSQL & "dtEmissao, "
                glbSQL = glbSQL & "cdOrgaoReduzido, "
                glbSQL = glbSQL & "cdAlmoxarifadoOrigem, "
                glbSQL = glbSQL & "cdAlmoxarifadoDestino, "
                glbSQL = glbSQL & "inIncideDesconto, "
                glbSQL = glbSQL & "inAplicacaoImediata, "
                glbSQL = glbSQL & "qtdeEntrada, "
                glbSQL = glbSQL & "qtdeSaida, "
                glbSQL = glbSQL & "inIncideIPI, "
                glbSQL = glbSQL & "perIPI, "
                glbSQL = glbSQL & "cdtqCombustivel, "
                glbSQL = glbSQL & "vlCustoMedioContabilizado"
                If parID_TRANSFERENCIA_ALMOXARIFADO > 0 Then
                    glbSQL = glbSQL & ",ID_TRANSFERENCIA_ALMOXARIFADO"
                End If
                glbSQL = glbSQL & ")"

                glbSQL = glbSQL & "VALUES ("
                glbSQL = glbSQL & parcdAlmoxarifadoDestino
                ' Code 6 marks the destination-side row.
                glbSQL = glbSQL & ", " & 6
                glbSQL = glbSQL & ", """ & supDuplicaAspas(parNrDocumento) & """"
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & CInt(parMaterial(inOrdem).cdMaterial)
                glbSQL = glbSQL & ", " & nrLanExistente
                glbSQL = glbSQL & ", #" & VB6Methods.Format6(pardtMovimento, "mm/dd/yyyy") & "#"
                ' vlCustoMedio holds the new destination average and vlCustoItem the movement
                ' cost, so with the earlier example the row shows 2.80 and 2.50.
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(vlCustoMedioSaldo)

                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(vlCustoItemMovimento)

                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                ' The amount fills qtdeTransferida and, further down, qtdeEntrada; vlFornecido is
                ' quantity times movement cost, the same value as on the origin row.
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(CDec(parMaterial(inOrdem).qtdeMaterial), glbMascaraQtdeMaterial.Mascara))
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(CDec(parMaterial(inOrdem).qtdeMaterial) * vlCustoItemMovimento, "0.00"))
                ' Balances recorded are the destination figures written to Saldo above.
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(sldQuantidadeNova, glbMascaraQtdeMaterial.Mascara))
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(sldSaldoDestino, "0.00"))
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"
                glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"
                glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"
                glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"
                glbSQL = glbSQL & ", #" & VB6Methods.Format6(parDtEmissao, "mm/dd/yyyy") & "#"
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & parcdAlmoxarifadoOrigem
                glbSQL = glbSQL & ", " & parcdAlmoxarifadoDestino
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(CDec(parMaterial(inOrdem).qtdeMaterial), glbMascaraQtdeMaterial.Mascara))
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                ' Same rule as the origin row: the movement cost only for an accounted transfer
                ' between different UGs.
                glbSQL = glbSQL & ", " & If(inTCICMAtivo And inTransferenciaEntreUGs, supConverteNumeroFormatoAmericano(vlCustoMedioMovimento), 0)
                If parID_TRANSFERENCIA_ALMOXARIFADO > 0 Then
                    glbSQL = glbSQL & ", " & parID_TRANSFERENCIA_ALMOXARIFADO
                End If
                glbSQL = glbSQL & ")"

                ' Verifica se gera erro na inserção dos registros
                ' para transferência de material de almoxarifado.
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.DBEngDirect_INSERT, glbPlataforma) Then
                    ' Ocorrência de erro na gravação no Movimento.
                    ' Rollback
                    supRollback()
                    Exit Function
                End If

                'Acerto de filial
                '''ACERTO DE FILIAL PARALELO 19606
                If inTCICMAtivo And inTransferenciaEntreUGs Then
                    ' Queues the destination entry with code 6, the destination UG and the
                    ' incoming text. Its value, item cost × quantity, equals the origin entry's
                    ' value because both costs are the same.
                    objEngrenagemCM.InsereLancamento( _
                                                    6, _
                                                    parcdAlmoxarifadoDestino, _
                                                    funProcuraClassificacaoMaterial(parMaterial(inOrdem).cdMaterial), _
                                                    vlCustoItemMovimento * parMaterial(inOrdem).qtdeMaterial, _
                                                    CDate(pardtMovimento), _
                                                    inAlmoxarifadoDestinoUG, _
                                                    strNatOpDestino, _
                                                    0, _
                                                    CInt(nrLanExistente))

                    '' Procedimento inserido em 2013/02/21 - Ação 18016
                    modCMLIB.subPreencheNumeroLancamentoMaterial(parMaterial, parMaterial(inOrdem).cdMaterial, nrLanExistente)

                End If

                ' Logs the destination side with the destination almoxarifado and lançamento; a
                ' failure rolls back as on the origin side.
                If Not supLogAtualizacao(mdiPrincipal.mnuTransfere, If(parinAlteracao, "ALT ", "INC ") & _
                    "MOVIMENTO TRANSFERÊNCIA" & "-cdAlmoxarifado:" & parcdAlmoxarifadoDestino & _
                    ";cdMaterial:" & CInt(parMaterial(inOrdem).cdMaterial) & _
                    ";QtdeOperacao:" & VB6Methods.Format6(CDec(parMaterial(inOrdem).qtdeMaterial), glbMascaraQtdeMaterial.Mascara) & _
                    ";dtMovimento:" & pardtMovimento & _
                    ";nrLancamento:" & nrLanExistente & _
                    ";nrDocumento:" & parNrDocumento & _
                    ";nrVersao:" & clsVersaoSistema.CompletaFormatada) Then
                    supRollback()
                    Exit Function
                End If

                ''Tratamento utilizando o locfisico de controle de lote (Nova Tabela)
                ''Somente na alteração de movimento, zeramos (nessa Base nova) o saldo para o movimento e
                ''Realizamos o acerto individual do estoque por lote
                If parinAlteracao = True Then
                    ' Destination counterpart of the alteration cleanup, keyed by the destination
                    ' almoxarifado and the destination lançamento.
                    glbSQL = "SELECT * FROM MovimentoVencimento" & _
                        " WHERE cdMaterial = " & CInt(parMaterial(inOrdem).cdMaterial) & _
                        " AND cdAlmoxarifado = " & parcdAlmoxarifadoDestino & _
                        " AND nrLancamento = " & nrLanExistente
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, _
                        TipoRecordset.Snapshot, glbPlataforma, rmMovtoVencimento) Then
                        ' Ocorrência de erro no posicionamento do recordset.
                        ' Rollback
                        supRollback()
                        Exit Function
                    End If
                    While Not rmMovtoVencimento.EOF

                        ' Obtem os dados do Material Vencimento
                        If Not clsMaterialVencimentoAS.Inicializa(CShort(rmMovtoVencimento("cdAlmoxarifado").Value), rmMovtoVencimento("cdMaterial").Value, rmMovtoVencimento("nrLote").Value) Then
                            supRollback()
                            Exit Function
                        End If

                        ' Material Vencimento
                        ' Analisa o saldo vencimento
                        If clsMaterialVencimentoAS.ID > 0 Then

                            ' On the destination, the earlier rows' qtdeMovimentada is taken back
                            ' out of the lot balance before they are deleted.
                            clsMaterialVencimentoAS.sldQuantidade = clsMaterialVencimentoAS.sldQuantidade - rmMovtoVencimento("qtdeMovimentada").Value

                            ' Grava o saldo deste item vencimento.
                            If Not clsMaterialVencimentoAS.Grava() Then
                                ' Rollback
                                supRollback()
                                Exit Function
                            End If
                        End If
                        rmMovtoVencimento.MoveNext()
                    End While
                    ' As on the origin, the stored quantities are undone before their rows are
                    ' deleted.
                    rmMovtoVencimento.Close()

                    ' O processo a seguir apaga o que já possa existir para o movimento visando
                    ' refazer todo o processo.
                    glbSQL = "DELETE FROM MovimentoVencimento" & _
                        " WHERE cdMaterial = " & CInt(parMaterial(inOrdem).cdMaterial) & _
                        " AND cdAlmoxarifado = " & parcdAlmoxarifadoDestino & _
                        " AND nrLancamento = " & nrLanExistente
                    ' Cria o recordset com a declaração SQL.
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.DBEngDirect_DELETE, glbPlataforma) Then
                        ' Rollback
                        supRollback()
                        Exit Function
                    End If
                End If

                ' Conta o número de vezes que irá passar pelo loop
                ' de tratamento do número de lotes
                If VB6ArrayMethods.UBound6(parMaterialVencimento, 1) > 0 Then

                    ' Destination lots: each matching entry with a positive quantity adds that
                    ' quantity to the destination lot balance.
                    For inOrdemLote = 1 To VB6ArrayMethods.UBound6(parMaterialVencimento, 1)

                        If Not CInt(parMaterialVencimento(inOrdemLote).cdMaterial) = 0 Then

                            ' Verifica se o código do material é o mesmo do lote
                            If parMaterialVencimento(inOrdemLote).cdMaterial = CInt(parMaterial(inOrdem).cdMaterial) And parMaterial(inOrdem).qtdeMaterial > 0 And parMaterialVencimento(inOrdemLote).qtdeMaterial > 0 Then

                                ' Obter os dados de Saldo do Item Vencimento
                                ' Material Vencimento
                                ' Analisa o saldo vencimento

                                ' Acrescenta a quantidade transferida ao almoxarifado de destino
                                ' Faz o acerto do saldo vencimento
                                If Not clsMaterialVencimentoAS.Inicializa(parcdAlmoxarifadoDestino, parMaterialVencimento(inOrdemLote).cdMaterial, parMaterialVencimento(inOrdemLote).lote) Then
                                    ' Rollback
                                    'Paralelo 14765
                                    supRollback()
                                    Exit Function
                                End If
                                ' A lot unknown at the destination starts from the moved amount;
                                ' an existing one is increased, so 2 plus 3 moved gives 5. Grava
                                ' is called in both cases.
                                If Not clsMaterialVencimentoAS.ID > 0 Then
                                    vlSaldoQuantidade = parMaterialVencimento(inOrdemLote).qtdeMaterial
                                Else
                                    vlSaldoQuantidade = clsMaterialVencimentoAS.sldQuantidade + CDec(parMaterialVencimento(inOrdemLote).qtdeMaterial)
                                End If

                                ' The expiry date is taken from the incoming entry and written
                                ' over the stored one.
                                clsMaterialVencimentoAS.dtValidade = parMaterialVencimento(inOrdemLote).dtValidade

                                clsMaterialVencimentoAS.sldQuantidade = vlSaldoQuantidade

                                ' Grava o saldo deste item vencimento.
                                If Not clsMaterialVencimentoAS.Grava() Then
                                    '  Rollback
                                    'Paralelo 14765
                                    supRollback()
                                    Exit Function
                                End If

                                ' Incluir a destinação para o Material Vencimento
                                glbSQL = "INSERT INTO MovimentoVencimento ("
                                ' The destination lot row uses parcdAlmoxarifadoDestino and code
                                ' 6, and sldQuantidade is the lot balance after the addition.
                                glbSQL = glbSQL & "cdAlmoxarifado, "
                                glbSQL = glbSQL & "cdMaterial, "
                                glbSQL = glbSQL & "nrLote, "
                                glbSQL = glbSQL & "dtValidade, "
                                glbSQL = glbSQL & "sldQuantidade, "
                                glbSQL = glbSQL & "nrLancamento, "
                                glbSQL = glbSQL & "dtMovimento, "
                                glbSQL = glbSQL & "qtdeMovimentada, "
                                glbSQL = glbSQL & "cdOperacao) "
                                glbSQL = glbSQL & "VALUES ("
                                glbSQL = glbSQL & parcdAlmoxarifadoDestino
                                glbSQL = glbSQL & ", " & parMaterialVencimento(inOrdemLote).cdMaterial
                                glbSQL = glbSQL & ", """ & supDuplicaAspas(parMaterialVencimento(inOrdemLote).lote) & """"
                                'Paralelo 17032 - Início
                                'Passando as aspas por causa da mudança do Informix para o SQL
                                glbSQL = glbSQL & ", " & funRetornaDataValidadeLote(parMaterialVencimento(inOrdemLote).cdMaterial, _
                                        parMaterialVencimento(inOrdemLote).lote, _
                                        VB6Methods.CDate6(parMaterialVencimento(inOrdemLote).dtValidade), _
                                        False)
                                'Paralelo 17032 - Fim
                                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(vlSaldoQuantidade, glbMascaraQtdeMaterial.Mascara))
                                ' Links the row to the destination lançamento so a later
                                ' alteration can find it.
                                glbSQL = glbSQL & ", " & nrLanExistente
                                glbSQL = glbSQL & ", #" & VB6Methods.Format6(pardtMovimento, "mm/dd/yyyy") & "#"
                                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(CDec(parMaterialVencimento(inOrdemLote).qtdeMaterial), glbMascaraQtdeMaterial.Mascara))
                                glbSQL = glbSQL & ", " & 6 & ")"
                                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.DBEngDirect_INSERT, glbPlataforma) Then
                                    ' Rollback
                                    supRollback()
                                    Exit Function
                                End If

                                ' PARALELO 15500 - Criação da Table MovimentoVencimento para acertar a qtde transferida
                                'GRAVAR NOVAMENTE NO MOVIMENTO O MATERIAL E O LOTE
                                If funProcurainLocalFisico(parMaterialVencimento(inOrdemLote).cdMaterial) = False Then
                                    If Not (funGravaMovimentoLote(parcdAlmoxarifadoDestino, _
                                                        parMaterialVencimento(inOrdemLote).cdMaterial, _
                                                        nrLanExistente, _
                                                        parMaterialVencimento(inOrdemLote).lote, _
                                                        parMaterialVencimento(inOrdemLote).dtValidade, _
                                                        parMaterialVencimento(inOrdemLote).qtdeMaterial, _
                                                        True)) Then
                                        ' Exit when funGravaMovimentoLote fails for a material
                                        ' without physical-location control; this destination call
                                        ' passes True as its last argument.
                                        Exit Function
                                    End If
                                End If

                            End If

                        End If

                    Next

                End If

                ' PARAMGCES_DOC - Inclusão de Tratameno de Transferência de Doc com Local (V 1.17)
                ' Materiais com controle de local físico
                ' Controle do local do material por quanitdade
                '
                ' Na entrada deste material em outro almoxarifado ele irá considerar apenas quantidade
                ' mancano o controle do código do Local pois é um almoxarifado sem o controle de Locais
                ' Controle do local do material por lote e local;
                If VB6ArrayMethods.UBound6(parMaterialLocalFisicoEntrada, 1) > 0 Then
                    ' Destination location balances by quantity: each entry for this material
                    ' raises or creates its SaldoLocalFisico row at the destination. Entries with
                    ' cdMaterial 0 are skipped.
                    For inOrdemLote = 1 To VB6ArrayMethods.UBound6(parMaterialLocalFisicoEntrada, 1)
                        If Not CInt(parMaterialLocalFisicoEntrada(inOrdemLote).cdMaterial) = 0 Then

                            ' Verifica se o código do material é o mesmo do lote
                            If parMaterialLocalFisicoEntrada(inOrdemLote).cdMaterial = CInt(parMaterial(inOrdem).cdMaterial) Then

                                glbSQL = "SELECT sldQuantidade FROM SaldoLocalFisico "
                                glbSQL = glbSQL & " WHERE cdMaterial = " & parMaterialLocalFisicoEntrada(inOrdemLote).cdMaterial
                                glbSQL = glbSQL & " AND cdAlmoxarifado = " & parcdAlmoxarifadoDestino
                                glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & CInt(parMaterialLocalFisicoEntrada(inOrdemLote).cdLocalFisicoReduzido)
                                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, rmSaldoLocalFisico) Then

                                    ' Rollback
                                    supRollback()
                                    Exit Function
                                End If

                                ' A missing row is inserted with the entry's quantity; an existing
                                ' one gets the quantity added. Example: 3 held plus 4 gives 7,
                                ' valued 7 × 2.50 = 17.50 at the movement cost.
                                If rmSaldoLocalFisico.EOF Then
                                    vlSaldoQuantidade = VB6Methods.Format6(CDec(parMaterialLocalFisicoEntrada(inOrdemLote).qtdeMaterial), glbMascaraQtdeMaterial.Mascara)

                                    ' Local Fisico de Movimento de Estoque
                                    glbSQL = "INSERT INTO SaldoLocalFisico ("
                                    glbSQL = glbSQL & "cdMaterial, "
                                    glbSQL = glbSQL & "cdAlmoxarifado, "
                                    glbSQL = glbSQL & "cdLocalFisicoReduzido, "
                                    glbSQL = glbSQL & "sldQuantidade, "
                                    glbSQL = glbSQL & "sldValor) "
                                    glbSQL = glbSQL & "VALUES ("
                                    glbSQL = glbSQL & parMaterialLocalFisicoEntrada(inOrdemLote).cdMaterial
                                    glbSQL = glbSQL & ", " & parcdAlmoxarifadoDestino
                                    glbSQL = glbSQL & ", " & CInt(parMaterialLocalFisicoEntrada(inOrdemLote).cdLocalFisicoReduzido)
                                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(CDec(parMaterialLocalFisicoEntrada(inOrdemLote).qtdeMaterial), glbMascaraQtdeMaterial.Mascara))
                                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(CDec(parMaterialLocalFisicoEntrada(inOrdemLote).qtdeMaterial) * vlCustoItemMovimento, "0.00"))
                                    glbSQL = glbSQL & ")"

                                Else
                                    ' Local Fisico de Movimento de Estoque
                                    vlSaldoQuantidade = VB6Methods.Format6(rmSaldoLocalFisico("sldQuantidade").Value + CDec(parMaterialLocalFisicoEntrada(inOrdemLote).qtdeMaterial), glbMascaraQtdeMaterial.Mascara)
                                    glbSQL = "UPDATE SaldoLocalFisico SET "
                                    glbSQL = glbSQL & "sldQuantidade = " & _
                                        supConverteNumeroFormatoAmericano(VB6Methods.Format6(vlSaldoQuantidade, glbMascaraQtdeMaterial.Mascara))
                                    glbSQL = glbSQL & ", sldValor = " & _
                                        supConverteNumeroFormatoAmericano(VB6Methods.Format6(vlSaldoQuantidade * vlCustoItemMovimento, "0.00"))
                                    glbSQL = glbSQL & " WHERE cdMaterial = " & parMaterialLocalFisicoEntrada(inOrdemLote).cdMaterial
                                    glbSQL = glbSQL & " AND cdAlmoxarifado = " & parcdAlmoxarifadoDestino
                                    glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & CInt(parMaterialLocalFisicoEntrada(inOrdemLote).cdLocalFisicoReduzido)
                                End If

                                ' Runs whichever statement, INSERT or UPDATE, was built above.
                                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.DBEngDirect_UPDATE, glbPlataforma) Then
                                    ' Ocorrência de erro na gravação dos saldos.
                                    ' Rollback
                                    supRollback()
                                    Exit Function
                                End If

                                ' Closed before the variable is reused for the
                                ' MovimentoLocalFisico lookup.
                                rmSaldoLocalFisico.Close()

                                ' Looks for a row already written for this location under this
                                ' lançamento, so several entries for one location fold into a
                                ' single movement row.
                                glbSQL = "SELECT qtdeEntrada FROM MovimentoLocalFisico"
                                glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & parcdAlmoxarifadoDestino
                                glbSQL = glbSQL & " AND cdMaterial = " & parMaterialLocalFisicoEntrada(inOrdemLote).cdMaterial
                                glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & CInt(parMaterialLocalFisicoEntrada(inOrdemLote).cdLocalFisicoReduzido)
                                glbSQL = glbSQL & " AND nrLancamento = " & nrLanExistente

                                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, rmSaldoLocalFisico) Then

                                    ' Rollback
                                    supRollback()
                                    Exit Function
                                End If

                                If rmSaldoLocalFisico.EOF Then
                                    glbSQL = "INSERT INTO MovimentoLocalFisico ("
                                    glbSQL = glbSQL & "cdAlmoxarifado, "
                                    glbSQL = glbSQL & "cdMaterial, "
                                    glbSQL = glbSQL & "cdLocalFisicoReduzido, "
                                    glbSQL = glbSQL & "qtdeEntrada, "
                                    glbSQL = glbSQL & "qtdeSaida, "
                                    glbSQL = glbSQL & "sldQuantidade, "
                                    glbSQL = glbSQL & "vlCusto, "
                                    glbSQL = glbSQL & "dtMovimento, "
                                    glbSQL = glbSQL & "nrLancamento) "
                                    glbSQL = glbSQL & "VALUES ("
                                    glbSQL = glbSQL & parcdAlmoxarifadoDestino
                                    glbSQL = glbSQL & ", " & parMaterialLocalFisicoEntrada(inOrdemLote).cdMaterial
                                    glbSQL = glbSQL & ", " & CInt(parMaterialLocalFisicoEntrada(inOrdemLote).cdLocalFisicoReduzido)
                                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(CDec(parMaterialLocalFisicoEntrada(inOrdemLote).qtdeMaterial), glbMascaraQtdeMaterial.Mascara))
                                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(0, glbMascaraQtdeMaterial.Mascara))
                                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(vlSaldoQuantidade, glbMascaraQtdeMaterial.Mascara))
                                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(vlCustoItemMovimento, "0.0000"))
                                    glbSQL = glbSQL & ", #" & VB6Methods.Format6(pardtMovimento, "mm/dd/yyyy") & "#"
                                    glbSQL = glbSQL & ", " & nrLanExistente
                                    glbSQL = glbSQL & ")"
                                Else
                                    glbSQL = "UPDATE MovimentoLocalFisico SET"
                                    ' qtdeEntrada accumulates, so entries of 2 and 3 for one
                                    ' location end as 5, while sldQuantidade takes the balance
                                    ' from the latest update.
                                    glbSQL = glbSQL & "  qtdeEntrada = " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(rmSaldoLocalFisico("qtdeEntrada").Value + CDec(parMaterialLocalFisicoEntrada(inOrdemLote).qtdeMaterial), glbMascaraQtdeMaterial.Mascara))
                                    glbSQL = glbSQL & ", qtdeSaida = " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(0, glbMascaraQtdeMaterial.Mascara))
                                    glbSQL = glbSQL & ", sldQuantidade = " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(vlSaldoQuantidade, glbMascaraQtdeMaterial.Mascara))
                                    glbSQL = glbSQL & ", vlCusto = " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(vlCustoItemMovimento, "0.0000"))
                                    glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & parcdAlmoxarifadoDestino
                                    glbSQL = glbSQL & " AND cdMaterial = " & parMaterialLocalFisicoEntrada(inOrdemLote).cdMaterial
                                    glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & CInt(parMaterialLocalFisicoEntrada(inOrdemLote).cdLocalFisicoReduzido)
                                    glbSQL = glbSQL & " AND nrLancamento = " & nrLanExistente
                                End If
                                ' Executes the insert or update built for MovimentoLocalFisico.
                                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.DBEngDirect_INSERT, glbPlataforma) Then
                                    ' Rollback
                                    supRollback()
                                    Exit Function
                                End If

                                ' Released before the monthly-balance lookup reuses the
                                ' connection.
                                rmSaldoLocalFisico.Close()

                                ' Incluindo Lançamento em SaldoLocalFisicoMensal
                                ' para garantir caso altere o movimento que tenha local fisico
                                ' Verifica se já existe o lançamento na tabela de Estoque
                                glbSQL = "SELECT cdMaterial FROM SaldoLocalFisicoMensal WHERE cdAlmoxarifado = " & parcdAlmoxarifadoDestino
                                ' A monthly row is seeded only when none exists for this
                                ' almoxarifado, material and location in any month.
                                glbSQL = glbSQL & " AND cdMaterial = " & parMaterialLocalFisicoEntrada(inOrdemLote).cdMaterial
                                glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & CInt(parMaterialLocalFisicoEntrada(inOrdemLote).cdLocalFisicoReduzido)
                                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, rmSaldoLocalFisicoMensal) Then
                                    ' Rollback
                                    supRollback()
                                    Exit Function
                                End If

                                If rmSaldoLocalFisicoMensal.EOF Then
                                    ' Ainda não existe o Lançamento deste Material/Local Fisico
                                    ' neste Almoxarifado. Grava um novo lançamento com saldos zerados
                                    ' para os campos de quantidade e valor..
                                    strDtFechamentoEstoque = Mid(CStr(VB6VariantMethods.DateAdd6("m", -1, pardtMovimento)), 4, 2)
                                    strDtFechamentoEstoque = strDtFechamentoEstoque & Mid(CStr(VB6VariantMethods.DateAdd6("m", -1, pardtMovimento)), 7, 4)

                                    glbSQL = "INSERT INTO SaldoLocalFisicoMensal ("
                                    glbSQL = glbSQL & "cdAlmoxarifado, "
                                    glbSQL = glbSQL & "cdMaterial, "
                                    glbSQL = glbSQL & "cdLocalFisicoReduzido, "
                                    glbSQL = glbSQL & "MesAnoSaldo, "
                                    glbSQL = glbSQL & "sldQuantidade, "
                                    glbSQL = glbSQL & "sldValor) "
                                    glbSQL = glbSQL & "VALUES ("
                                    glbSQL = glbSQL & parcdAlmoxarifadoDestino
                                    glbSQL = glbSQL & ", " & parMaterialLocalFisicoEntrada(inOrdemLote).cdMaterial
                                    glbSQL = glbSQL & ", " & CInt(parMaterialLocalFisicoEntrada(inOrdemLote).cdLocalFisicoReduzido)
                                    ' MesAnoSaldo is sent without quotes, so the database receives
                                    ' it as a number.
                                    glbSQL = glbSQL & ", " & strDtFechamentoEstoque
                                    ' The seeded row starts with zero quantity and zero value.
                                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(0, glbMascaraQtdeMaterial.Mascara))
                                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(0, "0.00"))
                                    glbSQL = glbSQL & ")"
                                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.DBEngDirect_INSERT, glbPlataforma) Then
                                        ' Rollback
                                        supRollback()
                                        Exit Function
                                    End If
                                End If

                                ' Closed in both cases, whether or not a row was inserted.
                                rmSaldoLocalFisicoMensal.Close()

                            End If

                        End If

                    Next

                End If

                'Local Físico com controle de Lote
                If VB6ArrayMethods.UBound6(parTranMaterialLocalFisico, 1) > 0 Then

                    ' Destination lot-and-location moves: same merge as the origin side, keyed by
                    ' cdLocalFisicoDestino. The origin merge zeroed only cdLocalFisicoOrigem, so
                    ' entries skipped there are still counted here.
                    For inOrdemLote = 1 To VB6ArrayMethods.UBound6(parTranMaterialLocalFisico, 1)

                        If CInt(parTranMaterialLocalFisico(inOrdemLote).cdMaterial) <> 0 Then
                            If CInt(parTranMaterialLocalFisico(inOrdemLote).cdLocalFisicoDestino) <> 0 Then
                                ' Verifica se o código do material é o mesmo do lote
                                If CInt(parTranMaterialLocalFisico(inOrdemLote).cdMaterial) = CInt(parMaterial(inOrdem).cdMaterial) Then
                                    If parTranMaterialLocalFisico(inOrdemLote).lote <> "" Then
                                        decTrans = parTranMaterialLocalFisico(inOrdemLote).qtdeMaterial

                                        For inCont1 = (inOrdemLote + 1) To VB6ArrayMethods.UBound6(parTranMaterialLocalFisico, 1)
                                            If CInt(parTranMaterialLocalFisico(inCont1).cdMaterial) <> 0 Then
                                                If parTranMaterialLocalFisico(inCont1).cdMaterial = parTranMaterialLocalFisico(inOrdemLote).cdMaterial And parTranMaterialLocalFisico(inCont1).cdLocalFisicoDestino = parTranMaterialLocalFisico(inOrdemLote).cdLocalFisicoDestino And parTranMaterialLocalFisico(inCont1).lote = parTranMaterialLocalFisico(inOrdemLote).lote Then
                                                    decTrans = decTrans + CDec(parTranMaterialLocalFisico(inCont1).qtdeMaterial)
                                                    parTranMaterialLocalFisico(inCont1).cdLocalFisicoDestino = "0"
                                                End If
                                            End If

                                        Next

                                        ReDim glbLoteLocal(1)

                                        ' Unlike the origin side, the almoxarifado is the
                                        ' destination parameter, not a field of the entry.
                                        rmMovimentoLoteLocal.cdAlmoxarifado = Val(parcdAlmoxarifadoDestino)
                                        rmMovimentoLoteLocal.inAlteracao = 0
                                        rmMovimentoLoteLocal.cdMaterial = parMaterial(inOrdem).cdMaterial
                                        rmMovimentoLoteLocal.nrLancamento = nrLanExistente
                                        rmMovimentoLoteLocal.dtMovimento = pardtMovimento
                                        glbLoteLocal(1).cdMaterial = Val(parTranMaterialLocalFisico(inOrdemLote).cdMaterial)
                                        glbLoteLocal(1).cdLocalFisico = Val(parTranMaterialLocalFisico(inOrdemLote).cdLocalFisicoDestino)
                                        glbLoteLocal(1).lote = parTranMaterialLocalFisico(inOrdemLote).lote
                                        glbLoteLocal(1).dtValidade = parTranMaterialLocalFisico(inOrdemLote).dtValidade
                                        ' Positive quantity for the incoming side.
                                        glbLoteLocal(1).qtdeMaterial = decTrans
                                        ' Verifica se foi gravado o movimento do almoxarifado
                                        If Not funGravaMovimentoLoteLocal(rmMovimentoLoteLocal, glbLoteLocal) Then
                                            ' Ocorrência de erro na gravação de um registro.
                                            ' Rollback
                                            supRollback()
                                            Exit Function
                                        End If

                                    End If

                                End If

                            End If

                        End If
                    Next
                End If

            End If

        Next

        ' Progresso
        Dim proTrans As clsProgresso
        ' The progress window appears only after every stock write, and its maximum is the number
        ' of materials.
        proTrans = subCriaJanelaProgresso()

        proTrans.ValorMaximo = CShort(VB6ArrayMethods.UBound6(parMaterial, 1))
        proTrans.MostraJanela()

        ' Verifica se é permitido fazer o acerto de data de movto
        ' para o movimento
        'PARALELO 40494
        For inOrdem = 1 To VB6ArrayMethods.UBound6(parMaterial, 1)
            ' Verifica se a quantidade do material é maior que zero
            If parMaterial(inOrdem).qtdeMaterial > 0 Then
                ' Runs after all materials are written, so recalculation sees both new Movimento
                ' rows. The origin is recalculated, its stock value checked and then the
                ' destination recalculated; these exits only hide the progress window.
                If glbDtAnterior Then
                    ' Verifica se deve alterar data de movimento retroativa
                    ' Atualização apenas se a data de movimento for
                    ' inferior a data do último processamento
                    If Not funRecalculaMovimento(parcdAlmoxarifadoOrigem, parMaterial(inOrdem).cdMaterial, VB6Methods.CDate6(pardtMovimento), parMensagem, inTCICMAtivo, "Transferência Saida") Then
                        ' Ocorrência de erro no processamento
                        ' Não pode sair no meio do processamento do BD
                        proTrans.EscondeJanela()
                        Exit Function
                    End If
                    'Paralelo 13885 - 28/07/2006
                    If Not funValidaValorFinanceiroMaterial_MovimentoSaida(parcdAlmoxarifadoOrigem, parMaterial(inOrdem).cdMaterial, VB6Methods.CDate6(pardtMovimento), parMaterial(inOrdem).qtdeMaterial, strMsg) Then
                        ' The validation message replaces anything already in parMensagem.
                        parMensagem = strMsg
                        proTrans.EscondeJanela()
                        Exit Function
                    End If
                    ' Verifica se deve alterar data de movimento retroativa
                    ' Atualização apenas se a data de movimento for
                    ' inferior a data do último processamento

                    If Not funRecalculaMovimento(parcdAlmoxarifadoDestino, parMaterial(inOrdem).cdMaterial, VB6Methods.CDate6(pardtMovimento), parMensagem, inTCICMAtivo, "Transferência Entrada") Then
                        ' Ocorrência de erro no processamento
                        ' Não pode sair no meio do processamento do BD
                        proTrans.EscondeJanela()
                        Exit Function
                    End If
                End If
                ''ACERTO DE FILIAL PARALELO 19606
                If inTCICMAtivo And inTransferenciaEntreUGs Then
                    ' Adjustment entries are queued for every material with a positive quantity in
                    ' an accounted transfer between UGs, whether or not the date is backdated.
                    objEngrenagemCM.InsereLancamentosAcerto(parMaterial(inOrdem).cdMaterial, parMaterial(inOrdem).nrLancamento)
                End If
            End If
            ' Progress advances for every material, including those skipped for a zero quantity.
            proTrans.Valor = CShort(inOrdem)
        Next
        proTrans.EscondeJanela()

        ''ACERTO DE FILIAL PARALELO 19606
        If inTCICMAtivo And inTransferenciaEntreUGs Then

            ' All queued entries are written in one call. On failure the engine is disconnected
            ' and its MsgRetorno becomes parMensagem. When the warehouses share a UG nothing was
            ' queued and this block, with its Desconectar, is skipped.
            If Not objEngrenagemCM.GravaLancamentos(strHistorico, False, "", #12/30/1899#) Then
                objEngrenagemCM.Desconectar()
                parMensagem = objEngrenagemCM.MsgRetorno
                Exit Function
            End If

            objEngrenagemCM.Desconectar()

        End If


        ' Returns the last lançamento used, which is the destination row of the last material
        ' moved, or the seed value when no material had a positive quantity.
        parNrLancamento = nrLanExistente
        funGravaTransferencia = True
        Exit Function

TrataErro:
        ' Shows the translated error in a critical message box; the return value is still the
        ' False set at the start and parNrLancamento is not updated.
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Function
        Resume

    End Function


End Module
