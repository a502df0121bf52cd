' Saves a stock transfer between two warehouses (almoxarifados) from the form's material grid and
' can then print it. The Grava routine checks the input in stages: blocked materials,
' physical-location and lot quantities, and a ceiling on total value. It then fixes the
' destination, reserves entry numbers in a short committed transaction, locks both warehouses and
' re-checks balances inside a second transaction. It writes the transfer header, movements and
' optional solicitation or future-transfer records, commits, and reads the movement back to
' confirm it was stored. The Imprime routine reprints the document shown on the form using the
' same two print modes.
Imports SULibrary
Imports VBLibrary
Imports CM.Comum
Imports [AS].Comum

Partial Public Class clrTransferencia
    Inherits SULibrary.SUControlador

    Public Sub sbbButtonBar_Grava()
        On Error GoTo sbbButtonBar_Grava_Erro

        Dim locRecordset As DAORecordset
        Dim locTransfInicial As Short
        Dim locCont As Double
        Dim locAlmDestino As Short

        Dim locMultiUsuario As String
        Dim locNumTrans As String = ""
        Dim locAlmSaida As Short
        Dim locNumTransferencia As String
        Dim locAnoTransferencia As Short
        Dim objTransferencia As clsTransferenciaAlmoxarifado

        objTransferencia = New clsTransferenciaAlmoxarifado

        ' Stops before any checks when the form may not save; no message is raised here by the
        ' caller.
        If Not supPermiteGravacao(Me.Form, False, True) Then Exit Sub

        If Not ValidaCampos() Then
            Exit Sub
        End If

        ' A fresh material object is created for each save and reused for every grid line through
        ' Inicializa, so no state from an earlier save carries over.
        glfMaterial = New [AS].Comum.clsMaterial

        ' The flag copied here is read again after the warehouse locks, where it decides whether
        ' the balance on the movement date is recomputed from Movimento.
        [AS].Comum.modXLIB.glbDtAnterior = locDtAnteriorAlmoxarifadoOrigem

        Dim locFlagLocalFisico As Boolean
        locFlagLocalFisico = False

        Dim locTotalMaterial As Decimal
        locTotalMaterial = 0

        ' The grids are 1-based, so each loop in this routine runs from 1 to UBound6.
        For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)
            glfMaterial.Inicializa(locMaterial(locIndice).cdMaterial, [AS].Comum.enuTpMaterial.Ambos)
            ' When the material is blocked, the message shown is whatever glbSQL holds after
            ' MaterialBloqueado returns; the mouse pointer is reset because the save stops here.
            If glfMaterial.MaterialBloqueado(glbSQL) Then
                supSMsgBox(glbSQL, vbExclamation)
                VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub
            End If

            ' Each quantity and average cost is formatted to four decimals before they are
            ' multiplied, and the product is added to the running total. For example, quantity 3
            ' at cost 12.5 adds 37.5.
            locTotalMaterial = (VB6Methods.Format6(CDec(locMaterial(locIndice).qtdeMaterial), "0.0000", 0, 0)) * (VB6Methods.Format6(CDec(locMaterial(locIndice).VlCustoMedio), "0.0000", 0, 0)) + locTotalMaterial

            ' Lines with zero or negative quantity skip the location and lot checks but still
            ' count toward the total value above.
            If CDec(locMaterial(locIndice).qtdeMaterial) > 0 Then

                If glfMaterial.inControleLocalFisico Then

                    Dim locQtdeLocal As Decimal
                    locQtdeLocal = 0

                    ' Adds up every physical-location row for this material code. For material 10
                    ' with quantity 5, rows of 3 and 2 pass; rows of 3 and 1 sum to 4 and block
                    ' the save.
                    For locIndiceLocal As Short = 1 To VB6ArrayMethods.UBound6(Me.locTranLocalFisico, 1)
                        If CInt(locMaterial(locIndice).cdMaterial) = CInt(Me.locTranLocalFisico(locIndiceLocal).cdMaterial) Then
                            locQtdeLocal = locQtdeLocal + CDec(Me.locTranLocalFisico(locIndiceLocal).qtdeMaterial)
                            locFlagLocalFisico = True
                        End If
                    Next

                    If Not locFlagLocalFisico Then
                        supSMsgBox("Local Físico do Material não foi digitado.", vbExclamation)
                        Exit Sub
                    End If

                    If locQtdeLocal <> CDec(locMaterial(locIndice).qtdeMaterial) Then
                        supSMsgBox("Quantidade informada no local físico do Material é " & Chr(13) & _
                               "diferente do total do Produto.", vbExclamation)
                        Exit Sub
                    End If

                End If

                ' The same flag is reused for the lot check below, so it is cleared before that
                ' loop starts.
                locFlagLocalFisico = False

                If glfMaterial.inControleVencimento Then

                    Dim locQtdeLote As Decimal
                    locQtdeLote = 0

                    ' Uses the same matching and summing rule as the location loop, applied to the
                    ' expiry-lot rows of this material.
                    For locIndiceLote As Short = 1 To VB6ArrayMethods.UBound6(Me.locMaterialVencimento, 1)
                        If CInt(locMaterial(locIndice).cdMaterial) = Me.locMaterialVencimento(locIndiceLote).cdMaterial Then
                            locQtdeLote = locQtdeLote + CDec(Me.locMaterialVencimento(locIndiceLote).qtdeMaterial)
                            locFlagLocalFisico = True
                        End If
                    Next

                    If Not locFlagLocalFisico Then
                        supSMsgBox("Vencimento do Material não foi digitado.", vbExclamation)
                        Exit Sub
                    End If

                    If locQtdeLote <> CDec(locMaterial(locIndice).qtdeMaterial) Then
                        supSMsgBox("Quantidade informada nos lotes do Material é" & Chr(13) & _
                               "diferente do total do Material.", vbExclamation)
                        Exit Sub
                    End If

                End If

            End If
        Next

        ' The limit applies to the sum over all lines, so many small lines can still reach it.
        If locTotalMaterial >= 1000000000 Then
            supSMsgBox("O valor total da operação não pode ser superior a 1.000.000.000,00.", vbExclamation)
            Exit Sub
        End If

        'Se for futura não tem almoxarifado Destino na tela
        If optFutura.Value Then
            ' A future transfer has no destination field on screen, so the destination is the
            ' warehouse marked with inTransferencia = -1. Only the first row returned is used.
            glbSQL = "SELECT cdAlmoxarifado FROM Almoxarifado WHERE inTransferencia = -1"
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, _
                    glbDataBaseODBC, TipoRecordset.enuLeitura2, _
                    glbPlataforma, locRecordset) Then
                Exit Sub
            End If
            If locRecordset.EOF Then
                supSMsgBox("Não existe almoxarifado para Transferência Futura.", vbExclamation)
                locRecordset.Close()
                Exit Sub
            End If
            locAlmDestino = locRecordset("cdAlmoxarifado").Value
            locRecordset.Close()
        Else
            ' Assigning the masked text to a Short relies on implicit conversion, so the field
            ' must hold a number.
            locAlmDestino = mskcdAlmoxarifadoDestino.Text
        End If

' Errors raised before this point go to sbbButtonBar_Grava_Erro, which only shows the translated
' message. From here on, Trata_Erro handles them and can retry.
sbbButtonBar_Grava_Begin:

        On Error GoTo Trata_Erro

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then
            Exit Sub
        End If

        ' -1 marks a new transfer (no document number yet). The check after commit uses it to
        ' decide whether to announce the generated number.
        If txtnrDocumento.Text = "" Then locTransfInicial = -1

        ' A failure jumps to the end label, which resets the pointer and clears the form.
        If Not modCMMOVTO.funValidaContasLancamentoContabilTransferencia(glfEngrenagemCM, mskdtMovimento.Text, mskcdAlmoxarifado.Text, _
                                                            locAlmDestino, txtnrDocumento.Text, _
                                                            locMaterial, False, False) Then
            GoTo sbbButtonBar_Grava_Fim
        End If

        Dim locNumeroPendentes As Integer
        locNumeroPendentes = 0

        ' Counts how many entry numbers the save will need. Each line with positive quantity needs
        ' 2, plus 1 more when the destination has no Saldo row for it, or that row's code is null.
        ' Example: two lines where one has no destination balance gives 2 + 2 + 1 = 5.
        For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)
            If locMaterial(locIndice).qtdeMaterial > 0 Then

                glbSQL = "select cdMaterial from Saldo"
                glbSQL = glbSQL & " where cdAlmoxarifado = " & locAlmDestino
                glbSQL = glbSQL & "   and cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, _
                        glbDataBaseODBC, TipoRecordset.enuLeitura2, _
                        glbPlataforma, locRecordset) Then
                    Exit Sub
                End If

                If locRecordset.EOF Then
                    locNumeroPendentes = locNumeroPendentes + 1
                Else
                    If IsNull(locRecordset("cdMaterial")) Then
                        locNumeroPendentes = locNumeroPendentes + 1
                    End If
                End If
                locRecordset.Close()
                locNumeroPendentes = locNumeroPendentes + 2

            End If
        Next

        ' Início da Transação
        supBeginTrans()

        ' The counter update runs in its own transaction and is committed before the main
        ' transaction opens, so later rollbacks do not undo it. locCont is passed on to
        ' funGravaTransferencia.
        locCont = funAtualizanrLancamento(locNumeroPendentes)

        ' Confirmação da Transação
        supCommitTrans()

        supBeginTrans()

        ' Origin and destination are locked through per-warehouse names, CTRLMULTIUSUARIO followed
        ' by the code. The origin is always locked first.
        If Not supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO" & mskcdAlmoxarifado.Text, glbPlataforma) Then
            supRollback()
            Exit Sub
        End If
        If Not supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO" & locAlmDestino, glbPlataforma) Then
            supRollback()
            Exit Sub
        End If

        ' Builds a comma-separated list of material codes and then cuts the trailing ", ". For
        ' example, codes 10 and 25 give "10, 25".
        locMultiUsuario = ""
        For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)
            locMultiUsuario = locMultiUsuario & locMaterial(locIndice).cdMaterial & ", "
        Next
        locMultiUsuario = Left(locMultiUsuario, VB6Methods.Len6(locMultiUsuario) - 2)

        If Not Global.CM.Comum.modRECALC.funBloqueioWith(mskcdAlmoxarifado.Text, locMultiUsuario, False) Then supRollback() : GoTo sbbButtonBar_Grava_Fim

        For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)
            ' Each material's balance at the origin is checked for an outgoing movement on the
            ' movement date. locMensagem receives the reason, and it is shown only when not empty.
            If Not Global.CM.Comum.modCMLIB.funValidaSaldoMaterial_MovimentoSaida(CInt(mskcdAlmoxarifado.Text), locMaterial(locIndice).cdMaterial, mskdtMovimento.Text, locMaterial(locIndice).qtdeMaterial, locMensagem, -1, 0) Then
                supRollback()
                If locMensagem <> "" Then supSMsgBox(locMensagem, vbExclamation) : GoTo sbbButtonBar_Grava_Fim Else GoTo sbbButtonBar_Grava_Fim
            End If

        Next

        ' The lot grid is checked as a whole against lot balances on the same date.
        If Not Global.CM.Comum.modCMLIB.funValidaSaldoLoteMaterial_MovimentoSaida(locMaterialVencimento, mskdtMovimento.Text, locMensagem) Then
            supRollback()
            If locMensagem <> "" Then supSMsgBox(locMensagem, vbExclamation)
            GoTo sbbButtonBar_Grava_Fim
        End If

        If [AS].Comum.modXLIB.glbDtAnterior Then

            For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)
                ' The SQL computes entries minus exits up to and including the movement date,
                ' minus this transfer's quantity. The quantity is converted to a dot-decimal
                ' literal. For example, 50 in, 20 out and a transfer of 40 give -10, so the save
                ' is refused.
                glbSQL = "SELECT CDMATERIAL, cast(((SUM(QTDEENTRADA)- SUM(QTDESAIDA))- "
                glbSQL = glbSQL & Global.CM.Comum.modCMLIB.funConvNumAmericano(CDec(locMaterial(locIndice).qtdeMaterial))
                glbSQL = glbSQL & ") as float) AS SALDO "
                glbSQL = glbSQL & " FROM MOVIMENTO"
                glbSQL = glbSQL & " WHERE CDALMOXARIFADO = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
                ' The date is written as an Access-style #mm/dd/yyyy# literal, whatever the
                ' display format on screen.
                glbSQL = glbSQL & " AND dtMovimento < = #" & VB6Methods.Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                glbSQL = glbSQL & " GROUP BY CDMATERIAL"

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, _
                        glbDataBaseODBC, TipoRecordset.enuLeitura2, _
                        glbPlataforma, locRecordset) Then
                    supRollback()
                    GoTo sbbButtonBar_Grava_Fim
                End If

                ' No row means the material has no movement up to that date, and the check lets it
                ' through.
                If Not locRecordset.EOF Then
                    If locRecordset("Saldo").Value < 0 Then
                        locRecordset.Close()
                        supRollback()
                        supSMsgBox("Não é possível a gravação, pois o saldo do Material " & Chr(13) & _
                                locMaterial(locIndice).cdMaterial & " - " & locMaterial(locIndice).nmMaterial & Chr(13) & _
                                " ficaria negativo.", vbExclamation)
                        GoTo sbbButtonBar_Grava_Fim
                    End If
                End If
                locRecordset.Close()

            Next

        End If

        ' locNumTrans is still empty at this point, so a new number is always fetched for the
        ' origin and date. When glbinTransferenciaGeral is 0, a slash and the four-digit year of
        ' the movement date are appended.
        If locNumTrans = "" Then
            locNumTrans = funProximaTransferencia2(mskcdAlmoxarifado.Text, VB6Methods.Format6(mskdtMovimento.FormattedText, "dd/mm/yyyy", 0, 0))
            If glbinTransferenciaGeral = 0 Then
                locNumTrans = locNumTrans & "/" & _
                              VB6Methods.Format6(mskdtMovimento.FormattedText, "yyyy", 0, 0)
            End If
        End If

        ' The header record is saved first because its ID is passed to funGravaTransferencia,
        ' which links the movements to it.
        objTransferencia.Inicializa(0)
        objTransferencia.DS_OBSERVACAO_TRANSFERENCIA = txtObservacao.Text
        objTransferencia.CODIGO_ALMOXARIFADO_ORIGEM = mskcdAlmoxarifado.Text
        objTransferencia.CODIGO_ALMOXARIFADO_DESTINO = mskcdAlmoxarifadoDestino.Text
        objTransferencia.NUMERO_DOCUMENTO = locNumTrans


        If Not objTransferencia.Grava(sbbButtonBar.Menu) Then
            supRollback()
            GoTo sbbButtonBar_Grava_Fim
        End If

        ' Both writes belong to the open transaction, so a failure here also rolls back the header
        ' saved just above.
        If Not modCMMOVTO.funGravaTransferencia(mskcdAlmoxarifado.Text _
                                    , locAlmDestino _
                                    , mskdtMovimento.FormattedText _
                                    , mskdtEmissao.FormattedText _
                                    , locNumTrans _
                                    , locMaterial _
                                    , locMaterialVencimento _
                                    , locMaterialLocalFisicoSaida _
                                    , locMaterialLocalFisicoEntrada _
                                    , locTranLocalFisico _
                                    , False _
                                    , 9999 _
                                    , locCont _
                                    , "" _
                                    , 0 _
                                    , locMensagem _
                                    , mskSolicitacao.Text _
                                    , glfEngrenagemCM _
                                    , objTransferencia.ID) Then

            supRollback()
            If locMensagem <> "" Then
                supSMsgBox(locMensagem, vbExclamation)
            End If
            GoTo sbbButtonBar_Grava_Fim
        End If

        objTransferencia = Nothing

        If mskSolicitacao.Text <> "" Then

            'Verificando valor a ser transferido com o valor pendente na Solicitação
            For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)
                ' This check runs after the movements are written. A quantity above what the
                ' solicitation still has pending rolls back the entire save.
                If locMaterial(locIndice).qtdeMaterial > funCalcPendente(locMaterial(locIndice).cdMaterial) Then
                    supRollback()
                    supSMsgBox("O valor informado para transferência do material: " & locMaterial(locIndice).cdMaterial & " - " & locMaterial(locIndice).nmMaterial & ", é maior que o valor pendente na Solicitação " & mskSolicitacao.Text & ". Operação cancelada.", vbExclamation)
                    GoTo sbbButtonBar_Grava_Fim
                End If
            Next

            'ATUALIZAR TABELA SOLICITACAO

            glbSQL = "Insert Into SolicitacaoTransferencia (cdAlmoxarifadoSolicitante,cdAlmoxarifadoSolicitado,nrSolicitacao, nrTransfEnvio)"
            ' The destination is stored as the requesting warehouse and the origin as the
            ' requested one. Text values are wrapped in double quotes, and supDuplicaAspas doubles
            ' any embedded quotes.
            glbSQL = glbSQL & " Values( " & mskcdAlmoxarifadoDestino.Text
            glbSQL = glbSQL & " , " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & " , """ & supDuplicaAspas(mskSolicitacao.Text) & """"
            glbSQL = glbSQL & " , """ & supDuplicaAspas(locNumTrans) & """"
            glbSQL = glbSQL & ")"

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, _
                    glbDataBaseODBC, TipoRecordset.enuGravacao, _
                    glbPlataforma) Then supRollback() : GoTo sbbButtonBar_Grava_Fim

            ' A failed log write rolls back the solicitation row and everything before it.
            If Not supLogAtualizacao(MDIPrincipal.mnuTransfere, "INC MOVIMENTO SOLICITACAOTRANSFERENCIA" & _
                                     "-cdAlmoxarifadoSolicitante:" & mskcdAlmoxarifadoDestino.Text & _
                                     ";cdAlmoxarifadoSolicitado:" & mskcdAlmoxarifado.Text & _
                                     ";nrSolicitacao:" & mskSolicitacao.Text & _
                                     ";nrTransfEnvio:" & locNumTrans & _
                                     ";nrVersao:" & [AS].Comum.clsVersaoSistema.CompletaFormatada) Then

                supRollback()
                GoTo sbbButtonBar_Grava_Fim
            End If
        End If

        ' Shows the number on the form. After commit it is read back from here into
        ' locNumTransferencia.
        txtnrDocumento.Text = locNumTrans

        '*********************************************************************************************
        'TRANSFERENCIA FUTURA - 14/12/2005
        '*********************************************************************************************
        If optFutura.Value Then

            'transferenciafuturaenvio=
            '  cdAlmoxOrigem
            '  cdalmoxDestino
            '  nrTransenvio
            '  idPendente
            '  dtEmissao
            glbSQL = "INSERT INTO TransferenciaFuturaEnvio (cdAlmoxarifadoOrigem, "
            glbSQL = glbSQL & " cdAlmoxarifadoDestino,"
            glbSQL = glbSQL & " nrTransfEnvio, "
            glbSQL = glbSQL & " idPendente, "
            glbSQL = glbSQL & " dtEmissao)"
            ' Records the future transfer as pending (idPendente -1), so the receiving side can
            ' pick it up later.
            glbSQL = glbSQL & " VALUES( " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & " , " & mskcdAlmoxarifadoDestino.Text
            glbSQL = glbSQL & " , '" & locNumTrans & "'"
            glbSQL = glbSQL & " , -1"
            ' The issue date goes through fugAjustaCampoSQL to produce a date literal for the
            ' database in use.
            glbSQL = glbSQL & " , " & modXLIB.fugAjustaCampoSQL(VB6SpecialMethods.ByVal6(Of String)(Me.mskdtEmissao.Text), enuContainerDataType.ibcDataTime, False) & ")"

            If Not supCreateRecordset(glbSQL, 0, _
                glbDatabase, glbDataBaseODBC, TipoRecordset.enuGravacao, _
                glbPlataforma) Then
                supRollback()
                GoTo sbbButtonBar_Grava_Fim
            End If

            If Not supLogAtualizacao(MDIPrincipal.mnuTransfere, _
                "INC MOVIMENTO TRANSFERENCIAFUTURAENVIO" & _
                "-cdAlmoxarifadoOrigem:" & mskcdAlmoxarifado.Text & _
                ";cdAlmoxarifadoDestino:" & mskcdAlmoxarifadoDestino.Text & _
                ";nrTransfEnvio:" & locNumTrans & _
                ";dtEmissao:" & mskdtEmissao.Text & _
                ";nrVersao:" & [AS].Comum.clsVersaoSistema.CompletaFormatada) Then

                supRollback()
                GoTo sbbButtonBar_Grava_Fim
            End If

        End If

        ' Confirmação da Transação
        supCommitTrans()

        ' locTransfInicial holds -1 only for new transfers, and -1 equals True once converted, so
        ' the number is announced only then.
        If locTransfInicial = True Then
            supSMsgBox("Transferência gravada sob número " & txtnrDocumento.Text & ".", vbInformation)
        End If

        ' Origin, number and year are copied before supLimpaForm empties the controls, because
        ' printing and the check that follows both need them.
        locAlmSaida = mskcdAlmoxarifado.Text
        locNumTransferencia = txtnrDocumento.Text
        locAnoTransferencia = Year(Me.mskdtMovimento.FormattedText)

        supLimpaForm(Me.Form)

        ' Printing is offered only in the report or form modes. Each mode calls a different
        ' printer with the saved values.
        If glbinImprimeTransferencia = TipoImpressaoMovimento.enuFormulario Or glbinImprimeTransferencia = TipoImpressaoMovimento.enuRelatorio Then
            If supFMsgBox("Deseja imprimir a Transferência?", vbYesNo + vbQuestion, 0) = vbYes Then
                If glbinImprimeTransferencia = TipoImpressaoMovimento.enuRelatorio Then
                    modRELATVAR.subImprimeVariavel("T", glbcdTransferencia, locAlmSaida, locNumTransferencia, locNumTransferencia, " ", String.Empty, String.Empty, locAnoTransferencia, True, "")
                ElseIf glbinImprimeTransferencia = TipoImpressaoMovimento.enuFormulario Then
                    modCMFD.funFDImprimeTransferencia(locNumTransferencia, locAlmSaida, False)
                End If
            End If
        End If

        ' Reads back movements with this number between the two warehouses to confirm the save
        ' reached Movimento. When none is found, the user is told and the event is logged.
        glbSQL = "select nrDocumento"
        glbSQL = glbSQL & " from Movimento"
        glbSQL = glbSQL & " where cdAlmoxarifadoOrigem = " & locAlmSaida
        glbSQL = glbSQL & "   and cdAlmoxarifadoDestino = " & locAlmDestino
        glbSQL = glbSQL & "   and cdOperacao in(5, 6)"
        glbSQL = glbSQL & "   and nrDocumento = """ & supDuplicaAspas(locNumTransferencia) & """"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, _
                glbDataBaseODBC, TipoRecordset.enuLeitura2, _
                glbPlataforma, locRecordset) Then
            GoTo sbbButtonBar_Grava_Fim
        End If

        If locRecordset.EOF Then
            Call supSMsgBox("Ocorreu um erro ao gravar a Transferência de Nº " & locNumTransferencia & _
                                    " do Almoxarifado de Origem: " & locAlmSaida & _
                                 "." & vbLf & vbCr & "Entre em contato com o suporte técnico.", vbCritical)
            If Not supLogAtualizacao(sbbButtonBar.Menu, "Ocorreu um erro ao gravar a Transferência de Nº " & locNumTransferencia & _
                                    " do Almoxarifado de Origem: " & locAlmSaida & _
                                 ".") Then
                locRecordset.Close()
                GoTo sbbButtonBar_Grava_Fim
            End If
        End If

        locRecordset.Close()

' Both success and failure paths end here. The pointer is reset, pending UI events are processed
' and the form is cleared, so the entered data is discarded in either case.
sbbButtonBar_Grava_Fim:

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        VB6Methods.DoEvents6()

        Call supLimpaForm(Me.Form)

        Exit Sub

Trata_Erro:

        ' Result 1 retries the failing statement. Result 2 clears the form and leaves.
        Select Case supVerificaErro(Err)
            Case MSGError.Tratada
                Resume
            Case MSGError.Desabilitada
                VB6Methods.DoEvents6()
                Call supLimpaForm(Me.Form)
                Exit Sub
            ' Any other result leaves without clearing the form.
            Case Else
                Exit Sub
        End Select

' Only errors from the early validation stage land here, before any transaction has begun.
sbbButtonBar_Grava_Erro:

        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub


    ''' <summary>
    ''' Reprints the transfer shown on the form, using its origin, document number and movement
    ''' year. This matches what Grava does after a save, and any exception is shown as a translated
    ''' message.
    ''' </summary>
    Public Sub sbbButtonBar_Imprime()
        Try
            If glbinImprimeTransferencia = TipoImpressaoMovimento.enuRelatorio Then
                modRELATVAR.subImprimeVariavel("T", glbcdTransferencia, mskcdAlmoxarifado.Text, txtnrDocumento.Text, txtnrDocumento.Text, " ", String.Empty, String.Empty, Year(Me.mskdtMovimento.FormattedText), True, "")
            ElseIf glbinImprimeTransferencia = TipoImpressaoMovimento.enuFormulario Then
                modCMFD.funFDImprimeTransferencia(txtnrDocumento.Text, mskcdAlmoxarifado.Text, False)
            End If
        Catch exc As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub


End Class
