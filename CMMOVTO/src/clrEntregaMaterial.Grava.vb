' Saves a delivery of materials against a requisition, as a new receipt or a change to an existing
' one, using the form fields and the class arrays locMaterial, locMaterialLocalFisico,
' locMaterialVencimento and locMaterialDeletado. Read-only checks on balances, allocations and
' total value come first. Then comes optional pre-validation of glfEngrenagemCM postings, and a
' separate short transaction that reserves launch numbers. The main transaction gets the receipt
' number, reloads a matching receipt, undoes removed materials and writes Recibo, then updates
' Saldo, Movimento, lot and physical-location rows for each material. Recalculation and postings
' follow before the commit, and an enabled Estorna button marks edit mode throughout.
Option Strict Off
Option Explicit On

Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SULibrary.modSUArquivo
Imports SULibrary.clsMsgErro
Imports SUControls.modSUCTRL
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports CM.Comum
Imports CM.Comum.modCMLIB
Imports [AS].Comum.modPROCURA
Imports [AS].Comum.modXLIB
Imports [AS].Comum.clsVersaoSistema
Imports CM.Comum.modRECALC
Imports CM.Comum.modCMUG
Imports CM.Comum.modCOTAS

Partial Public Class clrEntregaMaterial
    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' Save handler for the delivery screen. It returns nothing and reports every outcome through
    ''' message boxes. The early checks exit directly and leave the form as it was, so the user can
    ''' correct it. Every path after the main error handler is armed ends at L6, L7 or L8, which
    ''' reset the form through supLimpaForm.
    ''' </summary>
    Public Sub sbbButtonBar_Grava()
        ' Reopened for each material, first to test whether a Saldo row exists and then to read
        ' balance, average cost and pending counts. It is closed at the end of each pass of the
        ' main write loop.
        Dim snpSaldo As VBLibrary.DAORecordset
        ' Filled again for each material just before funGravaMovimentoLoteLocal is called. It
        ' carries the edit flag, material, almoxarifado, launch number and movement date.
        Dim MovimentoLoteLocal As typMovimentoLoteLocal
        Dim strParametro As String
        ' fDados and fSaldoMovimento are used only in the quota branch. That branch runs when
        ' glbCotasConsumo.UTILIZA_COTASCONSUMO is set and a material has a positive qtdeCancelada.
        Dim fDados As typParametrosCota
        Dim fSaldoMovimento As typControleCotas()
        ' Declared Decimal despite its prefix. It adds up quantity times average cost over all
        ' materials so the operation total can be checked against the upper limit before anything
        ' is written.
        Dim dblValorTotalEntrega As Decimal
        ' Holds either 0 or True converted to Int16 (-1) and is compared with False, so any
        ' nonzero value counts as set.
        Dim flgDigitado As Int16
        Dim dblTotalLocal As Decimal
        ' UG code of the almoxarifado. It is read once during account pre-validation and passed to
        ' every provisional posting.
        Dim cdUG As Short

        ' One instance serves every lot update in the method. Inicializa loads a lot by
        ' almoxarifado, material and lot number, ID above zero means a stored row was found, and
        ' Grava writes sldQuantidade back.
        Dim MaterialVencimento As New [AS].Comum.clsMaterialVencimento()

        ' Until the handler is switched to L7 no transaction is open and nothing has been written.
        ' L9 therefore only shows the translated error and leaves, without rollback or form reset.
        On Error GoTo L9
        If Not supPermiteGravacao(Me.Form, False, True) Then Exit Sub
        ' ValidaCampos and the checks that follow return early with the form intact, so the user
        ' can fix the input and press save again.
        If Not ValidaCampos() Then Exit Sub
        ' The typed receipt number is checked for the number/year format only for a new receipt
        ' outside integrated mode. In edit mode the Estorna button is enabled and this check is
        ' skipped.
        If Not glfIntegradoCP And Not sbbButtonBar.Buttons("Estorna").Enabled Then
            If Not funConsisteCampoNumeracaoAno(txtnrRecibo.Text, glbinReciboGeral) Then Exit Sub
        End If

        ' locMaterial is used from index 1. When UBound6 returns 0 these loops run zero times, and
        ' the empty list is caught by the explicit test further down.
        For locIndice = 1 To UBound6(locMaterial)
            If Not funVerificaMaterial(CInt(locMaterial(locIndice).cdMaterial)) Then Exit Sub
        Next 'locIndice
        'Verificação da data de movimento anterior
        If Not glbDtAnterior Then
            ' Without glbDtAnterior the movement date must pass funVerificaDtMovimento for the
            ' almoxarifado. With it this check is skipped, and the balance checks below use the
            ' balance as of that date instead.
            If Not funVerificaDtMovimento(CShort(mskcdAlmoxarifado.Text), CDate6(mskdtMovimento.Text)) Then
                Exit Sub
            End If
        End If

        'Verifica se há saldo suficiente para a saida requerida
        For locIndice = 1 To UBound6(locMaterial)
            ' With a retroactive date, the delivered quantity is compared with the balance as of
            ' the movement date; otherwise it is compared with the current balance. Asking for 12
            ' when the balance is 10 stops the save and names the material.
            If glbDtAnterior Then
                If CDec(locMaterial(locIndice).qtdeFornecida) > funProcuraQtdeSaldoData(CShort(mskcdAlmoxarifado.Text), CInt(locMaterial(locIndice).cdMaterial), CStr(CDate6(mskdtMovimento.FormattedText)), 0) Then
                    supSMsgBox("Não há saldo suficiente para a entrega do Material " & vbCr & locMaterial(locIndice).cdMaterial & " - " & locMaterial(locIndice).nmMaterial, vbExclamation)
                    Exit Sub
                End If
            Else
                If CDec(locMaterial(locIndice).qtdeFornecida) > funProcuraQtdeSaldo(CShort(mskcdAlmoxarifado.Text), CInt(locMaterial(locIndice).cdMaterial)) Then
                    supSMsgBox("Não há saldo suficiente para a entrega do Material " & vbCr & locMaterial(locIndice).cdMaterial & " - " & locMaterial(locIndice).nmMaterial, vbExclamation)
                    Exit Sub
                End If
            End If
        Next 'locIndice

        For locIndice = 1 To UBound6(locMaterial)
            ' The delivered quantity of each material must also pass funValidaQtdePendente for the
            ' requisition. The first failure stops the save.
            If Not funValidaQtdePendente(mskcdAlmoxarifado.Text, txtnrRequisicao.Text, locMaterial(locIndice).cdMaterial, locMaterial(locIndice).qtdeFornecida) Then Exit Sub
        Next locIndice

        ' An empty material list is rejected only here, after the loops above have run zero times.
        ' The cursor goes back to the material code field.
        If UBound6(locMaterial) = 0 Then
            supSMsgBox("Material da requisição não digitado.", vbExclamation)
            supVoltaCampo(mskcdMaterial)
            Exit Sub
        End If

        '*****************************************
        'Verificacao dos Materiais com Local Físico
        '*****************************************
        flgDigitado = 0
        ' For each material with a positive quantity under physical-location control, the
        ' quantities allocated to its locations are summed and must equal the delivered quantity.
        ' With 10 delivered, allocations of 4 and 6 pass, while 4 and 5 sum to 9 and stop the
        ' save.
        For locIndice = 1 To UBound6(locMaterial)
            If CDec(locMaterial(locIndice).qtdeFornecida) > 0 Then
                If funProcurainLocalFisico(CInt(locMaterial(locIndice).cdMaterial)) = True Then
                    dblTotalLocal = 0
                    For locContador = 1 To UBound6(locMaterialLocalFisico)
                        If CInt(locMaterial(locIndice).cdMaterial) = locMaterialLocalFisico(locContador).cdMaterial Then
                            dblTotalLocal = dblTotalLocal + locMaterialLocalFisico(locContador).qtdeMaterial
                            flgDigitado = True
                        End If
                    Next 'locContador
                    ' On either failure the offending material is copied back into the entry
                    ' fields, with name, unit and quantity shown, so the user lands on it.
                    If flgDigitado = False Then
                        supSMsgBox("Local Físico do Material não foi digitado.", vbExclamation)
                        mskcdMaterial.Text = locMaterial(locIndice).cdMaterial
                        lbldaMaterial.Caption = locMaterial(locIndice).nmMaterial
                        lblDsUnidade.Caption = locMaterial(locIndice).NmUnidade
                        txtqtdeFornecida.Text = locMaterial(locIndice).qtdeFornecida
                        supVoltaCampo(mskcdMaterial)
                        Exit Sub
                    ElseIf dblTotalLocal <> locMaterial(locIndice).qtdeFornecida Then
                        supSMsgBox("Quantidade informada nos locais físicos do Material é" & vbCr & "diferente do total do Material.", vbExclamation)
                        mskcdMaterial.Text = locMaterial(locIndice).cdMaterial
                        lbldaMaterial.Caption = locMaterial(locIndice).nmMaterial
                        lblDsUnidade.Caption = locMaterial(locIndice).NmUnidade
                        txtqtdeFornecida.Text = locMaterial(locIndice).qtdeFornecida
                        supVoltaCampo(mskcdMaterial)
                        Exit Sub
                    End If

                    'Verifica Disponibilidade do Local Físico
                    If glbDtAnterior Then
                        'Carrega Saldo de Local Físico em Data Retroativa
                        glbSQL = "SELECT cdLocalFisicoReduzido, dtMovimento, sldQuantidade"
                        ' For a retroactive date, location balances are read from
                        ' MovimentoLocalFisico rows on or before the movement date, newest first.
                        ' A FindFirst on a location therefore lands on its most recent balance as
                        ' of that date.
                        glbSQL = glbSQL & " FROM MovimentoLocalFisico"
                        glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                        glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
                        glbSQL = glbSQL & " AND dtMovimento <= #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy") & "#"
                        glbSQL = glbSQL & " ORDER BY dtMovimento DESC"
                        ' The snapshot goes into snpxRef, which is reused later for the return
                        ' check on an existing receipt. It is closed on both the failing and the
                        ' normal exit of this block.
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                              TipoRecordset.snapshot, glbPlataforma, snpxRef) Then Exit Sub
                        If Not snpxRef.EOF Then
                            For locContador = 1 To UBound6(locMaterialLocalFisico)
                                If CInt(locMaterial(locIndice).cdMaterial) = locMaterialLocalFisico(locContador).cdMaterial Then
                                    ' Only allocation rows of the current material are searched. A
                                    ' location with no movement up to the date gives NoMatch and
                                    ' is not compared.
                                    snpxRef.FindFirst("cdLocalFisicoReduzido = " & CInt(locMaterialLocalFisico(locContador).cdLocalFisicoReduzido))
                                    If Not snpxRef.NoMatch Then
                                        ' If the latest row of the location holds 3 and the
                                        ' allocation asks for 5, the save stops. glbSQL serves
                                        ' here as the buffer for the message text, not for SQL.
                                        If snpxRef("sldQuantidade").Value < CDec(locMaterialLocalFisico(locContador).qtdeMaterial) Then
                                            glbSQL = "Não é possível a gravação, pois o saldo do Material " & vbCr
                                            glbSQL = glbSQL & locMaterial(locIndice).cdMaterial
                                            glbSQL = glbSQL & " - " & locMaterial(locIndice).nmMaterial & vbCr
                                            glbSQL = glbSQL & "ficaria negativo em " & Format6(snpxRef("dtMovimento").Value, "dd/mm/yyyy") & vbCr & "no Local Físico "
                                            glbSQL = glbSQL & snpxRef("cdLocalFisicoReduzido").Value & vbCr
                                            glbSQL = glbSQL & "Utilize quantidades de outros Locais Físicos, se necessário."
                                            supSMsgBox(glbSQL, vbExclamation)
                                            snpxRef.Close()
                                            Exit Sub
                                        End If
                                    End If
                                End If
                            Next locContador
                        End If
                        ' Closed once per retroactive material, after every allocation of that
                        ' material has been compared.
                        snpxRef.Close()
                    End If
                End If
            End If
        Next locIndice

        dblValorTotalEntrega = 0
        For locIndice = 1 To UBound6(locMaterial)
            ' Both factors are formatted to four decimals and converted to Double before they are
            ' multiplied, and the product is added to the Decimal total. A quantity of 3 at an
            ' average cost of 12.5 adds 37.5.
            dblValorTotalEntrega = dblValorTotalEntrega + CDbl(Format6(CDec(locMaterial(locIndice).qtdeFornecida), "0.0000")) * CDbl(Format6(funProcuravlCustoMedioSaldo(CShort(mskcdAlmoxarifado.Text), CInt(Val(locMaterial(locIndice).cdMaterial))), "0.0000"))
        Next locIndice
        ' Totals of one billion or more are rejected, so the limit value itself is already
        ' refused.
        If dblValorTotalEntrega >= 1000000000 Then
            supSMsgBox("O valor total da operação não pode ser superior a 1.000.000.000,00.", vbExclamation)
            Exit Sub
        End If

        '*****************************************
        'Verificacao dos Materiais com Vencimento
        '*****************************************
        flgDigitado = 0
        dblTotalLocal = 0
        ' Same rule as the physical-location block, applied to materials under expiry control. The
        ' lot quantities in locMaterialVencimento for the material must add up to its delivered
        ' quantity, so 10 delivered split into lots of 7 and 3 passes.
        For locIndice = 1 To UBound6(locMaterial)
            If CDec(locMaterial(locIndice).qtdeFornecida) > 0 Then
                If funProcurainVencimento(CInt(locMaterial(locIndice).cdMaterial)) = True Then
                    dblTotalLocal = 0
                    For locContador = 1 To UBound6(locMaterialVencimento)
                        If CInt(locMaterial(locIndice).cdMaterial) = locMaterialVencimento(locContador).cdMaterial Then
                            dblTotalLocal = dblTotalLocal + locMaterialVencimento(locContador).qtdeMaterial
                            flgDigitado = True
                        End If
                    Next locContador
                    If flgDigitado = False Then
                        supSMsgBox("Vencimento do Material não foi digitado.", vbExclamation)
                        mskcdMaterial.Text = locMaterial(locIndice).cdMaterial
                        lbldaMaterial.Caption = locMaterial(locIndice).nmMaterial
                        lblDsUnidade.Caption = locMaterial(locIndice).NmUnidade
                        txtqtdeFornecida.Text = locMaterial(locIndice).qtdeFornecida
                        supVoltaCampo(mskcdMaterial)
                        Exit Sub
                    ElseIf dblTotalLocal <> locMaterial(locIndice).qtdeFornecida Then
                        supSMsgBox("Quantidade informada nos lotes do Material é" & vbCr & "diferente do total do Material.", vbExclamation)
                        mskcdMaterial.Text = locMaterial(locIndice).cdMaterial
                        lbldaMaterial.Caption = locMaterial(locIndice).nmMaterial
                        lblDsUnidade.Caption = locMaterial(locIndice).NmUnidade
                        txtqtdeFornecida.Text = locMaterial(locIndice).qtdeFornecida
                        supVoltaCampo(mskcdMaterial)
                        Exit Sub
                    End If
                End If
            End If
        Next locIndice

        ' These required-field checks run after the heavier validations and still before any
        ' write.
        If Not supCampoPreenchido(mskcdAlmoxarifado) Then Exit Sub
        If Not supCampoPreenchido(txtnrRequisicao) Then Exit Sub

        ' The computed quantity, average-cost and balance fields are locked before the write
        ' starts.
        picResto.Enabled = True

        txtqtdeEntregar.Enabled = False
        txtvlCustoMedio.Enabled = False
        txtsldQuantidade.Enabled = False

        ' Reset here and set to True only when the matching receipt already has cdOperacao 2
        ' movements. That value then decides which operation code is reloaded and whether Grava
        ' and Estorna are enabled again.
        locAplicacao = False

        'Fecha e desnecessariamente abre recordset para prevenir erro com chave duplicada.
        On Error Resume Next
        ' With Resume Next active, closing a recordset that was never opened raises no error.
        snpMovimento.Close()
        snpMaterialVencimento.Close()
        snpSaldoLocalFisico.Close()
        snpMovimentoVencimento.Close()
        snpMovimentoLocalFisico.Close()

        'trata para entrada de controle visual -> mouse em forma de ampulheta
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

        ' The authorization check runs after the recordsets are closed and still under Resume
        ' Next. A refusal leaves before any transaction starts.
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then Exit Sub

        ' From here on, runtime errors go to L7, where supVerificaErro decides between retrying
        ' the failed statement and rolling back.
        On Error GoTo L7

        ' In integrated mode the accounts are checked before anything is written. A provisional
        ' posting of 0.01 is queued for each material under its classification, then
        ' ValidaContasLancamentos runs against the year of the movement date. A rejection shows
        ' MsgRetorno and goes to L6 with no transaction open.
        If glfIntegradoCP Then
            glfEngrenagemCM.InicializaLancamentos()
            cdUG = funProcuraUGAlmoxarifado(CShort(mskcdAlmoxarifado.Text), glfMensagem)
            For locIndice = 1 To UBound6(locMaterial)
                glfEngrenagemCM.InsereLancamento(1, CShort(mskcdAlmoxarifado.Text), funProcuraClassificacaoMaterial(CInt(locMaterial(locIndice).cdMaterial)), 0.01D, CDate(mskdtMovimento.Text), cdUG, "", 0, -1, 0, enumTipoExecucao_DLL.todos, 0)

                ' valida existencia de movimentacao futura
                ' se existir cancela inserção dos contas do atual para serem contas futuras,
                ' apos entrar novamente no baseiro de funçaoo, as rotinas desta função vao gravar na pendencia para acerto posterior
                ' a conta definitiva (os movimentos devem estar na pendencia de acerto se possuir movimentos posteriores)
                If glbDtAnterior And funPossuiMovimentosFuturosMaterial(CShort(mskcdAlmoxarifado.Text), CInt(locMaterial(locIndice).cdMaterial), CDate(mskdtMovimento.Text)) Then
                    glfEngrenagemCM.InsereLancamento(16, CShort(mskcdAlmoxarifado.Text), funProcuraClassificacaoMaterial(CInt(locMaterial(locIndice).cdMaterial)), 0.01D, CDate(mskdtMovimento.Text), cdUG, "", 0, -1, 0, enumTipoExecucao_DLL.todos, 0)
                    glfEngrenagemCM.InsereLancamento(17, CShort(mskcdAlmoxarifado.Text), funProcuraClassificacaoMaterial(CInt(locMaterial(locIndice).cdMaterial)), 0.01D, CDate(mskdtMovimento.Text), cdUG, "", 0, -1, 0, enumTipoExecucao_DLL.todos, 0)
                End If
            Next locIndice
            ' The engine is connected only for the validation call, and it is disconnected on both
            ' the failure path and the success path.
            glfEngrenagemCM.Conectar(Year(CDate(mskdtMovimento.Text)))
            If Not glfEngrenagemCM.ValidaContasLancamentos() Then
                glfEngrenagemCM.Desconectar()
                supSMsgBox(glfEngrenagemCM.MsgRetorno, vbExclamation)
                GoTo L6
            End If
            glfEngrenagemCM.Desconectar()
        End If

        '*****Início da Transação*****
        Call supBeginTrans()

        ' Launch numbers for all materials are reserved in a transaction committed on its own,
        ' before the main one opens. Each new Movimento below takes locnrLancamento plus one, so
        ' with a starting value N the first insert uses N+1 and the second N+2.
        locnrLancamento = funAtualizanrLancamento(UBound6(locMaterial))

        Call supCommitTrans()

        ' Main transaction. Every failure from here on calls supRollback before going to L6 or L8.
        Call supBeginTrans()

        strParametro = ""
        ' For materials 10 and 20 the loop builds "10, 20, ", and the trim below leaves "10, 20".
        ' The list is never empty here because an empty locMaterial was rejected earlier.
        For locIndice = 1 To UBound6(locMaterial)
            strParametro = strParametro & locMaterial(locIndice).cdMaterial & ", "
        Next locIndice

        'Retira os dois últimos caracteres - vugula e espaco - colocados acima.
        strParametro = Left(strParametro, Len6(strParametro) - 2)

        ' A failure of funBloqueioWith goes to L8, which rolls back and resets the form without a
        ' message of its own.
        If Not funBloqueioWith(CShort(mskcdAlmoxarifado.Text), strParametro, False) Then GoTo L8

        'Valida saldo de materiais alterados e já existentes - gravação on-line
        For locIndice = 1 To UBound6(locMaterial)
            ' The balance of each material is validated again inside the transaction through
            ' funValidaSaldoMaterial_MovimentoSaida. A message is shown only when the function
            ' filled glfStrMensagem.
            If Not funValidaSaldoMaterial_MovimentoSaida(CInt(mskcdAlmoxarifado.Text), CInt(locMaterial(locIndice).cdMaterial), CDate(mskdtMovimento.Text), CDec(locMaterial(locIndice).qtdeFornecida), glfStrMensagem, -1, 0) Then
                Call supRollback()
                If glfStrMensagem <> "" Then
                    Call supSMsgBox(glfStrMensagem, vbExclamation)
                End If
                GoTo L6
            End If
        Next locIndice

        'Valida saldo de Vencimento - gravação on-line.
        If Not funValidaSaldoLoteMaterial_MovimentoSaida(locMaterialVencimento, CDate(mskdtMovimento.Text), glfStrMensagem) Then
            Call supRollback()
            If glfStrMensagem <> "" Then
                Call supSMsgBox(glfStrMensagem, vbExclamation)
            End If
            GoTo L6
        End If

        ' A result whose Val is zero, including empty text, is treated as failure to find the next
        ' receipt number.
        txtnrRecibo.Text = funProximoRecibo(CShort(mskcdAlmoxarifado.Text), Format6(mskdtMovimento.FormattedText, "dd/mm/yyyy"))
        If Val(txtnrRecibo.Text) = 0 Then
            Call supRollback()
            supSMsgBox("Erro na tentativa de localizar próximo recibo.", vbExclamation)
            txtnrRecibo.Clear()
            GoTo L6
        End If
        ' With per-almoxarifado numbering (glbinReciboGeral = 0), the year of the movement date is
        ' appended, so 15 becomes 15, a slash and the four-digit year. With general numbering the
        ' bare number is kept.
        If glbinReciboGeral = 0 Then
            'Recibo por almox/ano recebe o ano. Numeração geral recebe apenas numero
            txtnrRecibo.Text = txtnrRecibo.Text & "/" & Format6(mskdtMovimento.FormattedText, "yyyy")
        End If

        If Trim(txtnrRecibo.Text) <> "" Then
            ' If a Recibo with this number already exists for the almoxarifado, the block below
            ' treats the save as a change to it and reloads its data. When none exists the whole
            ' block is skipped.
            glbSQL = "SELECT nrRequisicao, dtMovimento, dtRecibo FROM Recibo WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & " AND nrRecibo = '" & Replace(txtnrRecibo.Text, "'", "''") & "'"
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                  TipoRecordset.snapshot, glbPlataforma, snpRecibo) Then
                Call supRollback()
                GoTo L6
            End If
            If Not snpRecibo.EOF Then
                ' A receipt tied to a different requisition is refused, and the requisition it
                ' belongs to is shown.
                If snpRecibo("nrRequisicao").Value <> txtnrRequisicao.Text Then
                    Call supRollback()
                    Call supSMsgBox("O Recibo de Entrega não é desta requisição. " & vbCr & "O Recibo refere-se à requisição " & snpRecibo("nrRequisicao").Value & ".", vbExclamation)
                    GoTo L6
                End If

                ' Movements under cdOperacao 2 for this requisition and receipt produce the
                ' immediate-application message and set locAplicacao, but they do not stop the
                ' save.
                glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND cdOperacao = 2 "
                glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(txtnrRequisicao.Text) & """"
                glbSQL = glbSQL & " AND nrRecibo = '" & Replace(txtnrRecibo.Text, "'", "''") & "'"
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                      TipoRecordset.snapshot, glbPlataforma, snpMovimento) Then
                    Call supRollback()
                    GoTo L6
                End If

                If Not snpMovimento.EOF Then
                    Call supSMsgBox("O Recibo de Entrega se destina a Aplicação Imediata." & vbCr & "A alteração ou exclusão não são permitidas.", vbExclamation)
                    locAplicacao = True
                End If

                'Verifica se existe devolução para este Recibo de Entrega
                glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                ' Any cdOperacao 3 movement for this requisition and receipt stops the save with
                ' the return message. This query matches on nrRequisicao, while the others match
                ' on nrDocumento.
                glbSQL = glbSQL & " AND cdOperacao = 3"
                glbSQL = glbSQL & " AND nrRequisicao = """ & supDuplicaAspas(txtnrRequisicao.Text) & """"
                glbSQL = glbSQL & " AND nrRecibo = '" & Replace(txtnrRecibo.Text, "'", "''") & "'"
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                      TipoRecordset.snapshot, glbPlataforma, snpxRef) Then
                    Call supRollback()
                    GoTo L6
                End If

                If Not snpxRef.EOF Then
                    Call supRollback()
                    Call supSMsgBox("Existe devolução para este Recibo de Entrega. Alteração não permitida.", vbExclamation)
                    snpxRef.Close()
                    GoTo L6
                End If

                snpxRef.Close()

                ' Grava stays enabled only for receipts without immediate application. Estorna is
                ' enabled only outside integrated mode, and that switches the rest of the method
                ' into edit mode.
                If locAplicacao = False Then
                    sbbButtonBar.Buttons("Grava").Enabled = True
                    If Not glfIntegradoCP Then
                        sbbButtonBar.Buttons("Estorna").Enabled = True
                    End If
                End If
                sbbButtonBar.Buttons("Imprime").Enabled = True

                ' The movement date of the stored receipt replaces the one on the form. Without
                ' the retroactive flag it must pass funVerificaDtMovimento again.
                mskdtMovimento.Text = snpRecibo("dtMovimento").Value
                supVoltaCampo(mskcdMaterial)

                If Not glbDtAnterior Then
                    If Not funVerificaDtMovimento(CShort(mskcdAlmoxarifado.Text), CDate6(snpRecibo("dtMovimento").Value)) Then
                        Call supRollback()
                        GoTo L6
                    End If
                End If

                ' The date field is locked, and the issue date is taken from the stored receipt.
                mskdtMovimento.Enabled = False
                mskdtEmissao.Text = snpRecibo("dtRecibo").Value

                ' Stored movements are reloaded under cdOperacao 2 when the receipt is an
                ' immediate application, and under cdOperacao 1 otherwise.
                glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                If locAplicacao Then
                    glbSQL = glbSQL & " AND cdOperacao = 2 "
                Else
                    glbSQL = glbSQL & " AND cdOperacao = 1 "
                End If
                glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(txtnrRequisicao.Text) & """"
                glbSQL = glbSQL & " AND nrRecibo = '" & Replace(txtnrRecibo.Text, "'", "''") & "'"

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                      TipoRecordset.snapshot, glbPlataforma, snpMovimento) Then
                    Call supRollback()
                    GoTo L6
                End If

                locIndice = 0
                Dim locIndiceVencimento As Int16, locIndiceLocalFisico As Int16
                locIndiceVencimento = 0
                locIndiceLocalFisico = 0
                If Not snpMovimento.EOF Then
                    ' Lot and location data for the launch of the first stored movement are loaded
                    ' into locLoteLocal. funGravaMovimentoLoteLocal later receives that data for
                    ' every material.
                    If Not funCarregaMovimentoLoteLocal(mskcdAlmoxarifado.Text, snpMovimento("nrLancamento").Value, locLoteLocal) Then
                        Call supRollback()
                        GoTo L6
                    End If
                End If
                While Not snpMovimento.EOF

                    ' Each stored movement with a positive delivered quantity is written into
                    ' locMaterial at the running index, and the array grows by one.
                    ' qtdeMaterialGravada keeps the stored quantity beside the editable one, and
                    ' the ordered quantity is looked up from the requisition.
                    If snpMovimento("qtdeFornecida").Value > 0 Then
                        locIndice = locIndice + 1
                        RedimPreserve6(locMaterial, 0, UBound6(locMaterial) + 1)
                        locMaterial(locIndice).cdMaterial = snpMovimento("cdMaterial").Value
                        locMaterial(locIndice).nmMaterial = funProcuraDsProduto(CInt(snpMovimento("cdMaterial").Value), 1)
                        locMaterial(locIndice).NmUnidade = funProcuraDsUnidadeMaterial(CInt(snpMovimento("cdMaterial").Value))
                        locMaterial(locIndice).qtdePedida = Str6(funProcuraQtdePedidaRequisicao(CShort(mskcdAlmoxarifado.Text), CInt(snpMovimento("cdMaterial").Value), txtnrRequisicao.Text))
                        locMaterial(locIndice).qtdeFornecida = snpMovimento("qtdeFornecida").Value
                        locMaterial(locIndice).qtdeMaterialGravada = snpMovimento("qtdeFornecida").Value
                        locMaterial(locIndice).inControleLocalFisico = funProcurainLocalFisico(CInt(snpMovimento("cdMaterial").Value))
                        locMaterial(locIndice).inControleVencimento = funProcurainVencimento(CInt(snpMovimento("cdMaterial").Value))
                    End If

                    ' Unless glbinRequisicaoPendente is set, the location rows of each stored
                    ' movement are copied into locMaterialLocalFisico. The current location
                    ' balance is formatted with the quantity mask, and qtdeMaterialAnterior keeps
                    ' the quantity originally taken.
                    If Not glbinRequisicaoPendente Then
                        glbSQL = "SELECT * FROM MovimentoLocalFisico WHERE cdALmoxarifado = " & mskcdAlmoxarifado.Text
                        glbSQL = glbSQL & " AND cdMaterial = " & snpMovimento("cdMaterial").Value
                        glbSQL = glbSQL & " AND nrLancamento = " & snpMovimento("nrLancamento").Value

                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                              TipoRecordset.snapshot, glbPlataforma, snpMovimentoLocalFisico) Then
                            Call supRollback()
                            GoTo L6
                        End If

                        While Not snpMovimentoLocalFisico.EOF
                            'cada vez que retirar do local fisico add ao controle
                            locIndiceLocalFisico = locIndiceLocalFisico + 1
                            ' The array grows by one per row, and locIndiceLocalFisico, starting
                            ' from zero, gives the slot that is written.
                            ReDim Preserve locMaterialLocalFisico(UBound6(locMaterialLocalFisico) + 1)
                            locMaterialLocalFisico(locIndiceLocalFisico).cdAlmoxarifado = mskcdAlmoxarifado.Text
                            locMaterialLocalFisico(locIndiceLocalFisico).cdMaterial = snpMovimentoLocalFisico("cdMaterial").Value
                            locMaterialLocalFisico(locIndiceLocalFisico).cdLocalFisicoReduzido = snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value
                            locMaterialLocalFisico(locIndiceLocalFisico).dsLocalFisico = funProcuraDsLocalFisico(snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value)
                            locMaterialLocalFisico(locIndiceLocalFisico).qtdeMaterial = snpMovimentoLocalFisico("qtdeSaida").Value
                            locMaterialLocalFisico(locIndiceLocalFisico).sldQuantidade = Format6(funProcuraQtdeSaldoLocalFisico(snpMovimentoLocalFisico("cdAlmoxarifado").Value, CInt(snpMovimentoLocalFisico("cdMaterial").Value), CInt(snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value)), glbMascaraQtdeMaterial.Mascara)
                            locMaterialLocalFisico(locIndiceLocalFisico).qtdeMaterialAnterior = snpMovimentoLocalFisico("qtdeSaida").Value

                            snpMovimentoLocalFisico.MoveNext()
                        End While

                        snpMovimentoLocalFisico.Close()
                    End If

                    'Carrega Vencimento Local para verificação de saldo em supProximoRegistro
                    glbSQL = "SELECT * FROM MovimentoVencimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                    ' Lot rows of the stored movement are copied into locMaterialVencimento in the
                    ' same way, keeping lot number, validity, moved quantity and the balance
                    ' recorded on the row.
                    glbSQL = glbSQL & " AND cdMaterial = " & snpMovimento("cdMaterial").Value
                    glbSQL = glbSQL & " AND nrLancamento = " & snpMovimento("nrLancamento").Value

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                          TipoRecordset.snapshot, glbPlataforma, snpMovimentoVencimento) Then
                        Call supRollback()
                        GoTo L6
                    End If

                    While Not snpMovimentoVencimento.EOF
                        locIndiceVencimento = locIndiceVencimento + 1
                        ReDim Preserve locMaterialVencimento(UBound6(locMaterialVencimento) + 1)
                        locMaterialVencimento(locIndiceVencimento).lote = snpMovimentoVencimento("nrLote").Value
                        locMaterialVencimento(locIndiceVencimento).dtValidade = snpMovimentoVencimento("dtValidade").Value
                        locMaterialVencimento(locIndiceVencimento).qtdeMaterial = snpMovimentoVencimento("qtdeMovimentada").Value
                        locMaterialVencimento(locIndiceVencimento).cdMaterial = snpMovimentoVencimento("cdMaterial").Value
                        locMaterialVencimento(locIndiceVencimento).cdAlmoxarifado = snpMovimentoVencimento("cdAlmoxarifado").Value
                        locMaterialVencimento(locIndiceVencimento).sldMaterial = snpMovimentoVencimento("sldQuantidade").Value

                        snpMovimentoVencimento.MoveNext()
                    End While

                    snpMovimentoVencimento.Close()
                    snpMovimento.MoveNext()
                End While

                ' The grid is resized and refreshed to the number of entries now in locMaterial.
                trgMaterial.Rows = UBound6(locMaterial)
                trgMaterial.Refresh(0)
                trgMaterial.RowIndex = UBound6(locMaterial)
            End If
        End If

        ' Receipt number and chkCarregaItens are locked whether or not a stored receipt was found.
        txtnrRecibo.Enabled = False
        chkCarregaItens.Enabled = False

        ' Verifica se período está bloqueado
        If Not funVerificaDtBloqueio(mskcdAlmoxarifado.Text, CStr(CDate6(mskdtMovimento.FormattedText)), True) Then
            locBloqueado = True
            sbbButtonBar.Buttons("Grava").Enabled = False
            sbbButtonBar.Buttons("Estorna").Enabled = False
            trgMaterial.Refresh(0)
        End If

        ' Grava and Estorna are not left enabled at the same time.
        If sbbButtonBar.Buttons("Estorna").Enabled Then
            sbbButtonBar.Buttons("Grava").Enabled = False
        End If

        '*********************************************
        'Materiais deletados de uma alteração de entrega
        '*********************************************
        If UBound6(locMaterialDeletado) > 0 Then
            For locIndice = 1 To UBound6(locMaterialDeletado)
                glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND cdOperacao = 1 "
                glbSQL = glbSQL & " AND nrDocumento = '" & Replace(txtnrRequisicao.Text, "'", "''") & "'"
                glbSQL = glbSQL & " AND nrRecibo = '" & Replace(txtnrRecibo.Text, "'", "''") & "'"
                glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterialDeletado(locIndice).cdMaterial)

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                      TipoRecordset.snapshot, glbPlataforma, snpMovimento) Then
                    Call supRollback()
                    GoTo L6
                End If

                ' A removed material with no stored cdOperacao 1 movement for this receipt is
                ' skipped.
                If Not snpMovimento.EOF Then
                    'Carrega Vencimento Local para verificação de saldo em supProximoRegistro
                    glbSQL = "SELECT * FROM MovimentoVencimento WHERE cdMaterial = " & CInt(locMaterialDeletado(locIndice).cdMaterial)
                    glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                    glbSQL = glbSQL & " AND nrLancamento = " & snpMovimento("nrLancamento").Value

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                          TipoRecordset.snapshot, glbPlataforma, snpMovimentoVencimento) Then
                        Call supRollback()
                        GoTo L6
                    End If

                    If Not snpMovimentoVencimento.EOF Then
                        While Not snpMovimentoVencimento.EOF

                            'Retorna o saldo do(s) Lote(s) de MovimentoVencimento
                            If Not MaterialVencimento.Inicializa(CShort(snpMovimentoVencimento("cdAlmoxarifado").Value), CInt(snpMovimentoVencimento("cdMaterial").Value), CStr(snpMovimentoVencimento("nrLote").Value)) Then
                                Call supRollback()
                                GoTo L6
                            End If
                            MaterialVencimento.dtValidade = CDate(snpMovimentoVencimento("dtValidade").Value)
                            ' An existing lot gets the moved quantity added back, so 18 plus 12
                            ' gives 30. When Inicializa found no row, the balance starts at the
                            ' moved quantity.
                            If MaterialVencimento.ID > 0 Then
                                MaterialVencimento.sldQuantidade = MaterialVencimento.sldQuantidade + snpMovimentoVencimento("qtdeMovimentada").Value
                            Else
                                MaterialVencimento.sldQuantidade = CDec(snpMovimentoVencimento("qtdeMovimentada").Value)
                            End If
                            If Not MaterialVencimento.Grava() Then
                                Call supRollback()
                                GoTo L6
                            End If

                            snpMovimentoVencimento.MoveNext()
                        End While
                    End If

                    snpMovimentoVencimento.Close()
                    glbSQL = "DELETE FROM MovimentoVencimento WHERE cdMaterial = " & CInt(locMaterialDeletado(locIndice).cdMaterial)
                    glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                    glbSQL = glbSQL & " AND nrLancamento = " & snpMovimento("nrLancamento").Value

                    ' supCreateRecordset is called with a dynaset type and no recordset argument
                    ' to run action statements such as this DELETE.
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                          TipoRecordset.dynaset, glbPlataforma) Then
                        Call supRollback()
                        GoTo L6
                    End If

                    'Carrega o saldo do Material Local Fisico.
                    glbSQL = "SELECT * FROM MovimentoLocalFisico WHERE cdMaterial = " & CInt(locMaterialDeletado(locIndice).cdMaterial)
                    glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                    glbSQL = glbSQL & " AND nrLancamento = " & snpMovimento("nrLancamento").Value

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                          TipoRecordset.snapshot, glbPlataforma, snpMovimentoLocalFisico) Then
                        Call supRollback()
                        GoTo L6
                    End If

                    If Not snpMovimentoLocalFisico.EOF Then
                        While Not snpMovimentoLocalFisico.EOF
                            'carrega saldo do material sem Local Físico.
                            glbSQL = "SELECT * FROM SaldoLocalFisico "
                            glbSQL = glbSQL & " WHERE cdMaterial = " & snpMovimentoLocalFisico("cdMaterial").Value
                            glbSQL = glbSQL & " AND cdAlmoxarifado = " & snpMovimentoLocalFisico("cdAlmoxarifado").Value
                            glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value

                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                                  TipoRecordset.snapshot, glbPlataforma, snpSaldoLocalFisico) Then
                                Call supRollback()
                                GoTo L6
                            End If

                            ' An existing location balance of 4, with 6 taken by the removed
                            ' delivery, becomes 10. It is valued at 10 times the vlCusto of the
                            ' movement row, to two decimals.
                            If Not snpSaldoLocalFisico.EOF Then
                                locsldQuantidade = 0
                                locSldValor = 0
                                'atualiza saldo de material com Local Físico.
                                locsldQuantidade = Format6(snpSaldoLocalFisico("sldQuantidade").Value + snpMovimentoLocalFisico("qtdeSaida").Value, glbMascaraQtdeMaterial.Mascara)
                                locSldValor = Format6(locsldQuantidade * snpMovimentoLocalFisico("vlCusto").Value, "0.00")

                                'atualiza o saldo do Material Local Fisico.
                                glbSQL = "UPDATE SaldoLocalFisico SET "
                                glbSQL = glbSQL & "sldQuantidade = " & supConverteNumeroFormatoAmericano(Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara))
                                glbSQL = glbSQL & ", sldValor = " & supConverteNumeroFormatoAmericano(Format6(locSldValor, "0.00"))
                                glbSQL = glbSQL & " WHERE cdMaterial = " & snpMovimentoLocalFisico("cdMaterial").Value
                                glbSQL = glbSQL & " AND cdAlmoxarifado = " & snpMovimentoLocalFisico("cdAlmoxarifado").Value
                                glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value
                            Else 'nao tem saldo no local
                                ' Without a SaldoLocalFisico row, one is created from the balance
                                ' recorded on the movement row, not from the quantity taken.
                                glbSQL = "INSERT INTO SaldoLocalFisico ("
                                glbSQL = glbSQL & "cdAlmoxarifado, "
                                glbSQL = glbSQL & "cdMaterial, "
                                glbSQL = glbSQL & "cdLocalFisicoReduzido, "
                                glbSQL = glbSQL & "sldQuantidade, "
                                glbSQL = glbSQL & "sldValor) "
                                glbSQL = glbSQL & "VALUES ("
                                glbSQL = glbSQL & snpMovimentoLocalFisico("cdAlmoxarifado").Value
                                glbSQL = glbSQL & ", " & snpMovimentoLocalFisico("cdMaterial").Value
                                glbSQL = glbSQL & ", " & snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value
                                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(snpMovimentoLocalFisico("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara))
                                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(snpMovimentoLocalFisico("sldQuantidade").Value * snpMovimentoLocalFisico("vlCusto").Value, "0.00"))
                                glbSQL = glbSQL & ")"
                            End If

                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                                  TipoRecordset.dynaset, glbPlataforma) Then
                                Call supRollback()
                                GoTo L6
                            End If

                            snpSaldoLocalFisico.Close()
                            snpMovimentoLocalFisico.MoveNext()
                        End While
                    End If

                    snpMovimentoLocalFisico.Close()
                    glbSQL = "DELETE FROM MovimentoLocalFisico WHERE cdMaterial = " & CInt(locMaterialDeletado(locIndice).cdMaterial)
                    glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                    glbSQL = glbSQL & " AND nrLancamento = " & snpMovimento("nrLancamento").Value

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                          TipoRecordset.dynaset, glbPlataforma) Then
                        Call supRollback()
                        GoTo L6
                    End If

                    ' The launch number was read before this Close. The DELETE below identifies
                    ' the row by requisition, receipt and material instead.
                    snpMovimento.Close()
                    glbSQL = "DELETE FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                    glbSQL = glbSQL & " AND cdOperacao = 1 "
                    glbSQL = glbSQL & " AND nrDocumento = '" & Replace(txtnrRequisicao.Text, "'", "''") & "'"
                    glbSQL = glbSQL & " AND nrRecibo = '" & Replace(txtnrRecibo.Text, "'", "''") & "'"
                    glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterialDeletado(locIndice).cdMaterial)
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                         TipoRecordset.dynaset, glbPlataforma) Then
                        Call supRollback()
                        GoTo L6
                    End If
                End If
            Next locIndice
        End If

        ' In edit mode outside integrated mode, the existing receipt is updated in place with
        ' location, requisition and dates; otherwise a new Recibo row is inserted. Both take
        ' cdLocalReduzido from SnpRequisicao, which must already be open.
        If Not glfIntegradoCP And sbbButtonBar.Buttons("Estorna").Enabled Then
            glbSQL = "UPDATE Recibo SET "
            glbSQL = glbSQL & "cdLocalReduzido = " & SnpRequisicao("cdLocalReduzido").Value
            glbSQL = glbSQL & ", nrRequisicao = """ & supDuplicaAspas(txtnrRequisicao.Text) & """"
            glbSQL = glbSQL & ", dtMovimento = #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy") & "#"
            glbSQL = glbSQL & ", dtRecibo = #" & Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy") & "#"
            glbSQL = glbSQL & " WHERE "
            glbSQL = glbSQL & "cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & " AND NrRecibo = '" & Replace(txtnrRecibo.Text, "'", "''") & "'"
        Else
            glbSQL = "INSERT INTO Recibo ("
            glbSQL = glbSQL & "cdAlmoxarifado, "
            glbSQL = glbSQL & "nrRecibo, "
            glbSQL = glbSQL & "cdLocalReduzido, "
            glbSQL = glbSQL & "nrRequisicao, "
            glbSQL = glbSQL & "dtMovimento, "
            glbSQL = glbSQL & "dtRecibo) "
            glbSQL = glbSQL & "VALUES ("
            glbSQL = glbSQL & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & ", """ & supDuplicaAspas(txtnrRecibo.Text) & """"
            glbSQL = glbSQL & ", " & SnpRequisicao("cdLocalReduzido").Value
            glbSQL = glbSQL & ", """ & supDuplicaAspas(txtnrRequisicao.Text) & """"
            glbSQL = glbSQL & ", #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy") & "#"
            glbSQL = glbSQL & ", #" & Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy") & "#"
            glbSQL = glbSQL & ")"
        End If

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                             TipoRecordset.dynaset, glbPlataforma) Then
            Call supRollback()
            GoTo L6
        End If

        ' The provisional postings queued for validation are cleared, so only the real postings
        ' built in the loop below are written.
        If glfIntegradoCP Then
            glfEngrenagemCM.InicializaLancamentos()
        End If

        ' Main write loop. Each pass handles one material completely, from Saldo through movement,
        ' lot, location and log rows, and closes snpSaldo and snpMovimento at the end.
        For locIndice = 1 To UBound6(locMaterial)
            ' A funRegravaDtMovimento failure rolls back and goes to L6 on the same line.
            If Not funRegravaDtMovimento(CShort(mskcdAlmoxarifado.Text), CInt(locMaterial(locIndice).cdMaterial), CDate(mskdtMovimento.Text), Me.Form.Name) Then Call supRollback() : GoTo L6

            If glbDtAnterior = True Then
                ' Refazer marks the material for recalculation after this loop; it is set only for
                ' retroactive dates.
                locMaterial(locIndice).Refazer = True
            End If

            glbSQL = "SELECT cdMaterial FROM Saldo WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                  TipoRecordset.snapshot, glbPlataforma, snpSaldo) Then
                Call supRollback()
                GoTo L6
            End If
            ' When the almoxarifado has no Saldo row for the material, funImplantaMovtoSaldoZero
            ' is called first. Its failure rolls back and leaves the method directly.
            If snpSaldo.EOF Then
                If Not funImplantaMovtoSaldoZero(mskcdAlmoxarifado.Text, CInt(Val(locMaterial(locIndice).cdMaterial)), CDate6(mskdtMovimento.FormattedText), False, 0) Then
                    Call supRollback()
                    Exit Sub
                End If
            End If
            snpSaldo.Close()
            'Verifica démanda

            glbSQL = "SELECT sldQuantidade, vlCustoMedio, qtdeRequisicaoPendente, qtdePedida FROM Saldo WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                  TipoRecordset.snapshot, glbPlataforma, snpSaldo) Then
                Call supRollback()
                GoTo L6
            End If
            'Caso o recibo seja de requisicao pendente sera apropriado no movimento desta
            'requisicao aguardando recebimento.
            glbSQL = "SELECT qtdeFornecida, qtdeRequisitada, nrLancamento FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & " AND cdOperacao = 1 "
            glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(txtnrRequisicao.Text) & """"
            glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
            glbSQL = glbSQL & " AND nrRecibo = '" & Replace(txtnrRecibo.Text, "'", "''") & "'"

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                  TipoRecordset.snapshot, glbPlataforma, snpMovimento) Then
                Call supRollback()
                GoTo L6
            End If
            'Script para o Reajuste do Saldo Pendente e Valor Financeiro Pendente
            locsldQuantidade = 0
            locSldValor = 0
            locQtdeRequisicaoPendente = snpSaldo("qtdeRequisicaoPendente").Value
            locqtdePedida = snpSaldo("qtdePedida").Value
            ' New movement: the balance drops by the delivered quantity. If ordered exceeds
            ' delivered, the pending count rises by one and the difference is added to qtdePedida.
            ' With balance 50, ordered 10 and delivered 8, the balance becomes 42, pending rises
            ' by one and qtdePedida by 2.
            If snpMovimento.EOF Then
                locsldQuantidade = Format6(snpSaldo("sldQuantidade").Value - CDec(locMaterial(locIndice).qtdeFornecida), glbMascaraQtdeMaterial.Mascara)
                locSldValor = Format6(locsldQuantidade * snpSaldo("vlCustoMedio").Value, "0.00")

                If CDec(Val(locMaterial(locIndice).qtdePedida)) > CDec(Val(locMaterial(locIndice).qtdeFornecida)) Then
                    locQtdeRequisicaoPendente = Format6(snpSaldo("qtdeRequisicaoPendente").Value + 1, glbMascaraQtdeMaterial.Mascara)
                    locqtdePedida = Format6(snpSaldo("qtdePedida").Value + (CDec(Val(locMaterial(locIndice).qtdePedida)) - CDec(locMaterial(locIndice).qtdeFornecida)), glbMascaraQtdeMaterial.Mascara)
                End If 'qtdepedida Val>qtdeEntregue
            Else
                ' Existing movement: the stored delivered quantity is put back before the new one
                ' is taken, so balance 42 with 8 stored and 5 now gives 45. The old pending share
                ' is removed when the stored requested quantity exceeded the stored delivery. The
                ' new share is added when ordered exceeds delivered.
                locsldQuantidade = Format6(snpSaldo("sldQuantidade").Value + snpMovimento("qtdeFornecida").Value - CDec(locMaterial(locIndice).qtdeFornecida), glbMascaraQtdeMaterial.Mascara)
                locSldValor = Format6(locsldQuantidade * snpSaldo("vlCustoMedio").Value, "0.00")

                If snpMovimento("qtdeRequisitada").Value > snpMovimento("qtdeFornecida").Value Then
                    locQtdeRequisicaoPendente = Format6(snpSaldo("qtdeRequisicaoPendente").Value - 1, glbMascaraQtdeMaterial.Mascara)
                    locqtdePedida = Format6(snpSaldo("qtdePedida").Value - (snpMovimento("qtdeRequisitada").Value - snpMovimento("qtdeFornecida").Value), glbMascaraQtdeMaterial.Mascara)
                End If 'qtdeRequisitada>qtdeEntregue
                If CDec(locMaterial(locIndice).qtdePedida) > CDec(locMaterial(locIndice).qtdeFornecida) Then
                    locQtdeRequisicaoPendente = Format6(locQtdeRequisicaoPendente + 1, glbMascaraQtdeMaterial.Mascara)
                    locqtdePedida = Format6(locqtdePedida + CDec(locMaterial(locIndice).qtdePedida) - CDec(locMaterial(locIndice).qtdeFornecida), glbMascaraQtdeMaterial.Mascara)
                End If
            End If
            'atualiza saldo do material
            If locsldQuantidade < 0 Then
                Call supRollback()
                Call supSMsgBox("Não é possível realizar a gravação, pois o saldo do material: " & locMaterial(locIndice).cdMaterial & " - " & locMaterial(locIndice).nmMaterial & ", acabará ficando negativo.", vbExclamation)
                GoTo L6
            End If
            ' All four Saldo figures and dtUltimoMovimento are written in one UPDATE. Numbers are
            ' masked first, then passed through supConverteNumeroFormatoAmericano.
            glbSQL = "UPDATE Saldo SET "
            glbSQL = glbSQL & "qtdeRequisicaoPendente = " & supConverteNumeroFormatoAmericano(Format6(locQtdeRequisicaoPendente, glbMascaraQtdeMaterial.Mascara))
            glbSQL = glbSQL & ", qtdePedida = " & supConverteNumeroFormatoAmericano(Format6(locqtdePedida, glbMascaraQtdeMaterial.Mascara))
            glbSQL = glbSQL & ", sldQuantidade = " & supConverteNumeroFormatoAmericano(Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara))
            glbSQL = glbSQL & ", sldValor = " & supConverteNumeroFormatoAmericano(Format6(locSldValor, "0.00"))
            glbSQL = glbSQL & ", dtUltimoMovimento = #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy") & "#"
            glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                  TipoRecordset.dynaset, glbPlataforma) Then
                Call supRollback()
                GoTo L6
            End If
            'Caso haja saída a menor
            If locMaterial(locIndice).qtdeCancelada > 0 Then
                'Lanca a qt cancelada como atendida
                'Instancia Movimento
                Dim mvtoIncompleto As New [AS].Comum.clsMovimento
                'Gravar anterior como Saída Incompleta
                mvtoIncompleto.cdAlmoxarifado = CInt(mskcdAlmoxarifado.Text)
                ' When qtdeCancelada is positive, a clsMovimento is filled with material,
                ' requisition and quantities, and AlteraQuantidadeRequisitadaMaterialPorRequisicao
                ' is called. On failure, rollback happens only if glbInTransacao reports an open
                ' transaction.
                mvtoIncompleto.cdMaterial = CInt(locMaterial(locIndice).cdMaterial)
                mvtoIncompleto.dsMaterial = locMaterial(locIndice).nmMaterial
                mvtoIncompleto.nrRequisicao = txtnrRequisicao.Text
                mvtoIncompleto.qtdeRequisitada = locMaterial(locIndice).qtdeRequisitada
                mvtoIncompleto.qtdeFornecida = CDec((locMaterial(locIndice).qtdeFornecida))
                If Not mvtoIncompleto.AlteraQuantidadeRequisitadaMaterialPorRequisicao(mdiPrincipal.mnuEntrega) Then
                    If glbInTransacao Then
                        Call supRollback()
                        GoTo L6
                    Else
                        GoTo L6
                    End If
                End If
                mvtoIncompleto = Nothing

                'recalculo de cota
                If glbCotasConsumo.UTILIZA_COTASCONSUMO Then
                    'guarda saldo
                    fDados.tpOperacao = "E" 'define como entrada de materiais para concessão de cota (relativo a materiais incompletos)
                    ' For quotas, year and month come from the requisition date, not the movement
                    ' date. The cancelled quantity is sent as pqtdePedida to funControleCotas.
                    fDados.pAno = CShort(Year(CDate(mskdtRequisicao.Text)))
                    fDados.pMes = CShort(Format6(Month(CDate(mskdtRequisicao.Text)), "00"))
                    fDados.pcdLocalReduzido = glfcdLocalReduzido
                    fDados.pcdMaterial = CInt(locMaterial(locIndice).cdMaterial)
                    fDados.pqtdePedida = locMaterial(locIndice).qtdeCancelada
                    If Not funControleCotas(fDados, fSaldoMovimento) Then
                        Call supRollback()
                        GoTo L6
                    End If
                End If
            End If

            If glfIntegradoCP Then
                ' The posting history text is built from requisition, receipt, issue date, the
                ' requesting location with its description for the movement year, and the project.
                glfHistorico = "Entrega de Materiais - CM " & vbCrLf & _
                                  "Número da Requisição: " & txtnrRequisicao.Text & vbCrLf & _
                                  "Número do Recibo: " & txtnrRecibo.Text & vbCrLf & _
                                  "Data da Emissão: " & Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy") & vbCrLf & _
                                  "Órgão Requisitante: " & SnpRequisicao("cdLocalReduzido").Value & " - " & funProcuraLocalizacao_CM(SnpRequisicao("cdLocalReduzido").Value, CShort(Year(CDate(mskdtMovimento.FormattedText))), "TODOS") & vbCrLf & _
                                  "Projeto: " & SnpRequisicao("cdProjeto").Value & " - " & funProcuraDsProjeto(SnpRequisicao("cdProjeto").Value)
            End If

            ' The average cost is read after Saldo was updated above. It is used for the movement
            ' values, the location balance value and the posting.
            locvlCustoMedio = funConverteDecimal(funProcuravlCustoMedioSaldo(CShort(mskcdAlmoxarifado.Text), CInt(locMaterial(locIndice).cdMaterial)))
            If snpMovimento.EOF Then
                'caso for requisição pendente sera apropriado saída no movimento desta
                'requisicao aguardando recebimento
                locnrLancamento += 1
                ' New movement: cdOperacao 1 and the reserved launch number advanced by one. The
                ' row stores the resulting Saldo balance, vlFornecido as average cost times
                ' quantity to two decimals, and vlCustoMedioContabilizado as zero unless in
                ' integrated mode.
                glbSQL = "INSERT INTO Movimento ("
                glbSQL = glbSQL & "cdAlmoxarifado, "
                glbSQL = glbSQL & "cdOperacao, "
                glbSQL = glbSQL & "nrDocumento, "
                glbSQL = glbSQL & "cdFornecedor, "
                glbSQL = glbSQL & "cdMaterial, "
                glbSQL = glbSQL & "dtMovimento, "
                glbSQL = glbSQL & "nrLancamento, "
                glbSQL = glbSQL & "vlCustoMedio, "
                glbSQL = glbSQL & "vlCustoItem, "
                glbSQL = glbSQL & "cdMotivo, "
                glbSQL = glbSQL & "qtdeRequisitada, "
                glbSQL = glbSQL & "qtdeFornecida, "
                glbSQL = glbSQL & "nrRecibo, "
                glbSQL = glbSQL & "qtdeDevolvida, "
                glbSQL = glbSQL & "qtdeTransferida, "
                glbSQL = glbSQL & "qtdeComprada, "
                glbSQL = glbSQL & "vlPrecoUnitario, "
                glbSQL = glbSQL & "nrNota, "
                glbSQL = glbSQL & "nrSerie, "
                glbSQL = glbSQL & "nrRequisicao, "
                glbSQL = glbSQL & "cdAlmoxarifadoOrigem, "
                glbSQL = glbSQL & "cdAlmoxarifadoDestino, "
                glbSQL = glbSQL & "inIncideDesconto, "
                glbSQL = glbSQL & "inAplicacaoImediata, "
                glbSQL = glbSQL & "cdOrgaoReduzido, "
                glbSQL = glbSQL & "sldQuantidade, "
                glbSQL = glbSQL & "sldValor, "
                glbSQL = glbSQL & "vlFornecido, "
                glbSQL = glbSQL & "dtEmissao, "
                glbSQL = glbSQL & "qtdeEntrada, "
                glbSQL = glbSQL & "qtdeSaida, "
                glbSQL = glbSQL & "inIncideIPI, "
                glbSQL = glbSQL & "perIPI, "
                glbSQL = glbSQL & "cdtqCombustivel,"
                glbSQL = glbSQL & "vlCustoMedioContabilizado)"
                glbSQL = glbSQL & "VALUES ("
                glbSQL = glbSQL & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & ", " & 1
                glbSQL = glbSQL & ", """ & supDuplicaAspas(txtnrRequisicao.Text) & """"
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & CInt(locMaterial(locIndice).cdMaterial)
                glbSQL = glbSQL & ", #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy") & "#"
                glbSQL = glbSQL & ", " & locnrLancamento
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(locvlCustoMedio)
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(locvlCustoMedio)
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDec(locMaterial(locIndice).qtdeFornecida), glbMascaraQtdeMaterial.Mascara))
                glbSQL = glbSQL & ", """ & supDuplicaAspas(txtnrRecibo.Text) & """"
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"
                glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"
                glbSQL = glbSQL & ", """ & supDuplicaAspas(txtnrRequisicao.Text) & """"
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & SnpRequisicao("cdLocalReduzido").Value
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara))
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(locSldValor, "0.00"))
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(locvlCustoMedio * CDec(locMaterial(locIndice).qtdeFornecida), "0.00"))
                glbSQL = glbSQL & ", #" & Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy") & "#"
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDec(locMaterial(locIndice).qtdeFornecida), glbMascaraQtdeMaterial.Mascara))
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                ' Average cost is stored as the accounted cost only in integrated mode.
                glbSQL = glbSQL & ", " & If(Not glfIntegradoCP, 0, supConverteNumeroFormatoAmericano(locvlCustoMedio))
                glbSQL = glbSQL & ")"
            Else
                'Altera o saldo do movimento de saída parcial
                locnrLancamento = snpMovimento("nrLancamento").Value
                ' The stored movement keeps its launch number, which becomes locnrLancamento for
                ' the posting, lot, location and log steps. qtdeRequisitada is set to zero and the
                ' quantity and value fields are rewritten.
                glbSQL = "UPDATE Movimento SET "
                glbSQL = glbSQL & "vlCustoMedio = " & supConverteNumeroFormatoAmericano(locvlCustoMedio)
                glbSQL = glbSQL & ", vlCustoItem = " & supConverteNumeroFormatoAmericano(locvlCustoMedio)
                glbSQL = glbSQL & ", cdMotivo = " & 0
                glbSQL = glbSQL & ", qtdeRequisitada = " & 0
                glbSQL = glbSQL & ", qtdeFornecida = " & supConverteNumeroFormatoAmericano(Format6(CDec(locMaterial(locIndice).qtdeFornecida), glbMascaraQtdeMaterial.Mascara))
                glbSQL = glbSQL & ", nrRecibo = """ & supDuplicaAspas(txtnrRecibo.Text) & """"
                glbSQL = glbSQL & ", cdOrgaoReduzido = " & SnpRequisicao("cdLocalReduzido").Value
                glbSQL = glbSQL & ", sldQuantidade = " & supConverteNumeroFormatoAmericano(Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara))
                glbSQL = glbSQL & ", sldValor = " & supConverteNumeroFormatoAmericano(Format6(locSldValor, "0.00"))
                glbSQL = glbSQL & ", vlFornecido = " & supConverteNumeroFormatoAmericano(Format6(locvlCustoMedio * CDec(locMaterial(locIndice).qtdeFornecida), "0.00"))
                glbSQL = glbSQL & ", dtEmissao = #" & Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy") & "#"
                glbSQL = glbSQL & ", qtdeEntrada = " & 0
                glbSQL = glbSQL & ", qtdeSaida = " & supConverteNumeroFormatoAmericano(Format6(CDec(locMaterial(locIndice).qtdeFornecida), glbMascaraQtdeMaterial.Mascara))
                glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND cdOperacao = 1 "
                glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(txtnrRequisicao.Text) & """"
                glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
                glbSQL = glbSQL & " AND nrRecibo = '" & Replace(txtnrRecibo.Text, "'", "''") & "'"
            End If

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                  TipoRecordset.dynaset, glbPlataforma) Then
                Call supRollback()
                GoTo L6
            End If

            If glfIntegradoCP Then
                ' The real posting value is average cost times delivered quantity to two decimals,
                ' so 3 units at 12.5 give 37.50. subPreencheNumeroLancamentoMaterial receives
                ' locMaterial, the material and the launch number. The nrLancamento field of
                ' locMaterial is what the adjustment step after the loop reads.
                glfEngrenagemCM.InsereLancamento(1, CShort(mskcdAlmoxarifado.Text), funProcuraClassificacaoMaterial(CInt(locMaterial(locIndice).cdMaterial)), CDec(Format6(locvlCustoMedio * CDec(locMaterial(locIndice).qtdeFornecida), "0.00")), CDate(mskdtMovimento.Text), funProcuraUGAlmoxarifado(CShort(mskcdAlmoxarifado.Text), glfMensagem), glfHistorico, 0, locnrLancamento, 0, enumTipoExecucao_DLL.gravacao, 0)
                subPreencheNumeroLancamentoMaterial(locMaterial, locMaterial(locIndice).cdMaterial, locnrLancamento)
            End If

            ' Grava a quantidade entregue por local físico
            If Not glfIntegradoCP Then
                ' CShort of the Estorna state gives -1 in edit mode and 0 otherwise. Integrated
                ' mode always passes 0.
                MovimentoLoteLocal.inAlteracao = CShort(sbbButtonBar.Buttons("Estorna").Enabled)
            Else
                MovimentoLoteLocal.inAlteracao = 0
            End If
            MovimentoLoteLocal.cdMaterial = CInt(locMaterial(locIndice).cdMaterial)
            MovimentoLoteLocal.cdAlmoxarifado = CInt(mskcdAlmoxarifado.Text)
            MovimentoLoteLocal.nrLancamento = locnrLancamento
            MovimentoLoteLocal.dtMovimento = mskdtMovimento.FormattedText
            ' funGravaMovimentoLoteLocal receives locLoteLocal, which holds data of the first
            ' stored movement only when an existing receipt was reloaded in this call.
            If Not funGravaMovimentoLoteLocal(MovimentoLoteLocal, locLoteLocal) Then
                Call supRollback()
                GoTo L6
            End If

            ' In edit mode, lots touched by the previous version of this launch get their moved
            ' quantities back, for lots whose row exists only. The old MovimentoVencimento rows
            ' are then deleted, so the insert loop below starts from restored balances.
            If Not glfIntegradoCP And sbbButtonBar.Buttons("Estorna").Enabled Then
                'Carrega Vencimento Local para verificação de saldo em supProximoRegistro
                glbSQL = "SELECT * FROM MovimentoVencimento WHERE cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
                glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND nrLancamento = " & locnrLancamento
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                      TipoRecordset.snapshot, glbPlataforma, snpMovimentoVencimento) Then
                    Call supRollback() : GoTo L6
                End If

                If Not snpMovimentoVencimento.EOF Then
                    While Not snpMovimentoVencimento.EOF
                        'Retorna o saldo do(s) Lote(s) de MovimentoVencimento
                        If Not MaterialVencimento.Inicializa(CShort(snpMovimentoVencimento("cdAlmoxarifado").Value), CInt(snpMovimentoVencimento("cdMaterial").Value), CStr(snpMovimentoVencimento("nrLote").Value)) Then
                            Call supRollback()
                            GoTo L6
                        End If
                        If MaterialVencimento.ID > 0 Then
                            MaterialVencimento.sldQuantidade = MaterialVencimento.sldQuantidade + snpMovimentoVencimento("qtdeMovimentada").Value
                            If Not MaterialVencimento.Grava() Then
                                Call supRollback()
                                GoTo L6
                            End If
                        End If
                        snpMovimentoVencimento.MoveNext()
                    End While
                End If
                snpMovimentoVencimento.Close()
                glbSQL = "DELETE FROM MovimentoVencimento WHERE cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
                glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND nrLancamento = " & locnrLancamento
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                      TipoRecordset.dynaset, glbPlataforma) Then
                    Call supRollback()
                    GoTo L6
                End If
            End If

            'Grava o numero do Lote, o número do Lote e o saldo de quantidade
            'em MovimentoVencimento.
            If UBound6(locMaterialVencimento) > 0 Then
                For locContador = 1 To UBound6(locMaterialVencimento)

                    ' Option Strict Off makes a nonzero material code act as True, so entries with
                    ' code 0 are skipped. Only entries of the current material are written.
                    If locMaterialVencimento(locContador).cdMaterial Then

                        If locMaterialVencimento(locContador).cdMaterial = CInt(locMaterial(locIndice).cdMaterial) Then
                            If Not MaterialVencimento.Inicializa(CInt(locMaterialVencimento(locContador).cdAlmoxarifado), CInt(locMaterialVencimento(locContador).cdMaterial), locMaterialVencimento(locContador).lote) Then
                                Call supRollback()
                                GoTo L6
                            End If
                            ' Unlike the reversal above, a lot without a stored row is an error
                            ' here and rolls the save back.
                            If MaterialVencimento.ID <= 0 Then
                                Call supRollback()
                                supSMsgBox("Erro de leitura tabela Material Vencimento.", vbExclamation)
                                GoTo L6
                            End If
                            locsldQuantidade = 0
                            ' The lot balance drops by the delivered lot quantity, so 30 minus 12
                            ' gives 18. That value is saved through Grava and stored on the new
                            ' MovimentoVencimento row.
                            locsldQuantidade = Format6(MaterialVencimento.sldQuantidade - CDec(locMaterialVencimento(locContador).qtdeMaterial), glbMascaraQtdeMaterial.Mascara)

                            MaterialVencimento.sldQuantidade = locsldQuantidade
                            If Not MaterialVencimento.Grava() Then
                                Call supRollback()
                                GoTo L6
                            End If

                            glbSQL = "INSERT INTO MovimentoVencimento ("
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
                            glbSQL = glbSQL & CInt(locMaterialVencimento(locContador).cdAlmoxarifado)
                            glbSQL = glbSQL & ", " & CInt(locMaterialVencimento(locContador).cdMaterial)
                            glbSQL = glbSQL & ", """ & supDuplicaAspas(locMaterialVencimento(locContador).lote) & """"
                            ' The result of funRetornaDataValidadeLote is concatenated without
                            ' delimiters, so the whole date literal comes from that function.
                            glbSQL = glbSQL & ", " & funRetornaDataValidadeLote(locMaterialVencimento(locContador).cdMaterial, locMaterialVencimento(locContador).lote, CDate6(locMaterialVencimento(locContador).dtValidade), False)
                            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara))
                            glbSQL = glbSQL & ", " & locnrLancamento
                            glbSQL = glbSQL & ", #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy") & "#"
                            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDec(locMaterialVencimento(locContador).qtdeMaterial), glbMascaraQtdeMaterial.Mascara))
                            ' The lot row is inserted under cdOperacao 1, the same code as the
                            ' delivery movement.
                            glbSQL = glbSQL & ", " & 1 & ")"
                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                                  TipoRecordset.dynaset, glbPlataforma) Then
                                Call supRollback()
                                GoTo L6
                            End If
                            ' Grava Lote de Material
                            If Not funProcurainLocalFisico(locMaterialVencimento(locContador).cdMaterial) Then
                                If Not funGravaMovimentoLote(locMaterialVencimento(locContador).cdAlmoxarifado, locMaterialVencimento(locContador).cdMaterial, locnrLancamento, locMaterialVencimento(locContador).lote, locMaterialVencimento(locContador).dtValidade, locMaterialVencimento(locContador).qtdeMaterial, False) Then
                                    Call supRollback()
                                    GoTo L6
                                End If
                            End If
                        End If  'locMaterialVencimento(locContador).cdMaterial
                    End If  'locMaterial(locIndice).cdMaterial
                Next locContador
            End If  'UBound(locMaterialVencimento) > 0

            ' In edit mode, location balances get back the quantities taken by the previous
            ' version of this launch, and its MovimentoLocalFisico rows are deleted. This follows
            ' the same steps used for removed materials earlier.
            If Not glfIntegradoCP And sbbButtonBar.Buttons("Estorna").Enabled Then
                'Carrega MovimentoLocalFisico para verificação de saldo em supProximoRegistro
                glbSQL = "SELECT * FROM MovimentoLocalFisico WHERE cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
                glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND nrLancamento = " & locnrLancamento
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                      TipoRecordset.snapshot, glbPlataforma, snpMovimentoLocalFisico) Then
                    Call supRollback() : GoTo L6
                End If
                ' Carrega MovimentoLocalFisico para verificação de saldo em supProximoRegistro
                If Not snpMovimentoLocalFisico.EOF Then
                    While Not snpMovimentoLocalFisico.EOF
                        'Retorna o saldo de MovimentoLocalFisico
                        glbSQL = "SELECT * FROM SaldoLocalFisico "
                        glbSQL = glbSQL & " WHERE cdMaterial = " & snpMovimentoLocalFisico("cdMaterial").Value
                        glbSQL = glbSQL & " AND cdAlmoxarifado = " & snpMovimentoLocalFisico("cdAlmoxarifado").Value
                        glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                              TipoRecordset.snapshot, glbPlataforma, snpSaldoLocalFisico) Then
                            Call supRollback() : GoTo L6
                        End If
                        If Not snpSaldoLocalFisico.EOF Then
                            locsldQuantidade = 0
                            ' An existing location balance of 4 with 6 taken before becomes 10,
                            ' valued at the vlCusto of the movement row.
                            locsldQuantidade = Format6(snpSaldoLocalFisico("sldQuantidade").Value + snpMovimentoLocalFisico("qtdeSaida").Value, glbMascaraQtdeMaterial.Mascara)

                            glbSQL = "UPDATE SaldoLocalFisico SET "
                            glbSQL = glbSQL & "sldQuantidade = " & supConverteNumeroFormatoAmericano(Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara))
                            glbSQL = glbSQL & ", sldValor = " & supConverteNumeroFormatoAmericano(Format6(locsldQuantidade * snpMovimentoLocalFisico("vlCusto").Value, "0.00"))
                            glbSQL = glbSQL & " WHERE cdMaterial = " & snpMovimentoLocalFisico("cdMaterial").Value
                            glbSQL = glbSQL & " AND cdAlmoxarifado = " & snpMovimentoLocalFisico("cdAlmoxarifado").Value
                            glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value
                        Else
                            glbSQL = "INSERT INTO SaldoLocalFisico ("
                            glbSQL = glbSQL & "cdAlmoxarifado, "
                            glbSQL = glbSQL & "cdMaterial, "
                            glbSQL = glbSQL & "cdLocalFisicoReduzido, "
                            glbSQL = glbSQL & "sldQuantidade, "
                            glbSQL = glbSQL & "sldValor) "
                            glbSQL = glbSQL & "VALUES ("
                            glbSQL = glbSQL & snpMovimentoLocalFisico("cdAlmoxarifado").Value
                            glbSQL = glbSQL & ", " & snpMovimentoLocalFisico("cdMaterial").Value
                            glbSQL = glbSQL & ", " & snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value
                            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(snpMovimentoLocalFisico("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara))
                            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(snpMovimentoLocalFisico("sldQuantidade").Value * snpMovimentoLocalFisico("vlCusto").Value))
                            glbSQL = glbSQL & ")"
                        End If
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                              TipoRecordset.dynaset, glbPlataforma) Then
                            Call supRollback() : GoTo L6
                        End If
                        snpSaldoLocalFisico.Close()
                        snpMovimentoLocalFisico.MoveNext()
                    End While
                End If
                snpMovimentoLocalFisico.Close()
                glbSQL = "DELETE FROM MovimentoLocalFisico WHERE cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
                glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND nrLancamento = " & locnrLancamento
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                     TipoRecordset.dynaset, glbPlataforma) Then
                    Call supRollback()
                    GoTo L6
                End If
            End If

            ' Grava Local Físico
            If UBound6(locMaterialLocalFisico) > 0 Then
                For locContador = 1 To UBound6(locMaterialLocalFisico)
                    ' Entries with zero material code or zero quantity are skipped through
                    ' implicit Boolean conversion. The rest, when they belong to this material,
                    ' reduce SaldoLocalFisico and get a MovimentoLocalFisico row.
                    If locMaterialLocalFisico(locContador).cdMaterial Then
                        If CDec(locMaterialLocalFisico(locContador).qtdeMaterial) Then
                            If locMaterialLocalFisico(locContador).cdMaterial = CInt(locMaterial(locIndice).cdMaterial) Then
                                'pega saldo de local sem local fisico.
                                glbSQL = "SELECT sldQuantidade FROM SaldoLocalFisico "
                                glbSQL = glbSQL & " WHERE cdMaterial = " & locMaterialLocalFisico(locContador).cdMaterial
                                glbSQL = glbSQL & " AND cdAlmoxarifado = " & locMaterialLocalFisico(locContador).cdAlmoxarifado
                                glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & CInt(locMaterialLocalFisico(locContador).cdLocalFisicoReduzido)

                                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                                      TipoRecordset.snapshot, glbPlataforma, snpSaldoLocalFisico) Then
                                    Call supRollback()
                                    GoTo L6
                                End If

                                ' The location must already have a balance row; if none exists, a
                                ' read error is shown and the save is rolled back.
                                If snpSaldoLocalFisico.EOF Then
                                    Call supRollback()
                                    supSMsgBox("Erro de Leitura tabela SaldoLocalFisico.", vbExclamation)
                                    GoTo L6
                                End If

                                'Atualiza restante em poder da unidade(disponivel para saida)
                                locsldQuantidade = Format6(snpSaldoLocalFisico("sldQuantidade").Value - CDec(locMaterialLocalFisico(locContador).qtdeMaterial), glbMascaraQtdeMaterial.Mascara)

                                'atualiza o saldo do Material Local Fisico.
                                glbSQL = "UPDATE SaldoLocalFisico SET "
                                ' A location balance of 10 with 4 taken becomes 6. Its value uses
                                ' the average cost read after the Saldo update, not the vlCusto of
                                ' the location.
                                glbSQL = glbSQL & "sldQuantidade = " & supConverteNumeroFormatoAmericano(Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara))
                                glbSQL = glbSQL & ", sldValor = " & supConverteNumeroFormatoAmericano(Format6(locsldQuantidade * locvlCustoMedio, "0.00"))
                                glbSQL = glbSQL & " WHERE cdMaterial = " & locMaterialLocalFisico(locContador).cdMaterial
                                glbSQL = glbSQL & " AND cdAlmoxarifado = " & locMaterialLocalFisico(locContador).cdAlmoxarifado
                                glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & CInt(locMaterialLocalFisico(locContador).cdLocalFisicoReduzido)

                                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                                      TipoRecordset.dynaset, glbPlataforma) Then
                                    Call supRollback()
                                    GoTo L6
                                End If

                                snpSaldoLocalFisico.Close()

                                'Grava a entrada do Material com Local Físico
                                glbSQL = "INSERT INTO MovimentoLocalFisico ("
                                ' The new row records the taken quantity as qtdeSaida, zero as
                                ' entry, the location balance after the take, and the average cost
                                ' to four decimals, all under the same launch number.
                                glbSQL = glbSQL & "cdAlmoxarifado, "
                                glbSQL = glbSQL & "cdMaterial, "
                                glbSQL = glbSQL & "cdLocalFisicoReduzido, "
                                glbSQL = glbSQL & "qtdeSaida, "
                                glbSQL = glbSQL & "qtdeEntrada, "
                                glbSQL = glbSQL & "sldQuantidade, "
                                glbSQL = glbSQL & "vlCusto, "
                                glbSQL = glbSQL & "dtMovimento, "
                                glbSQL = glbSQL & "nrLancamento) "
                                glbSQL = glbSQL & "VALUES ("
                                glbSQL = glbSQL & locMaterialLocalFisico(locContador).cdAlmoxarifado
                                glbSQL = glbSQL & ", " & locMaterialLocalFisico(locContador).cdMaterial
                                glbSQL = glbSQL & ", " & locMaterialLocalFisico(locContador).cdLocalFisicoReduzido
                                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDec(locMaterialLocalFisico(locContador).qtdeMaterial), glbMascaraQtdeMaterial.Mascara))
                                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(0, glbMascaraQtdeMaterial.Mascara))
                                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara))
                                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(locvlCustoMedio, "0.0000"))
                                glbSQL = glbSQL & ", #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy") & "#"
                                glbSQL = glbSQL & ", " & locnrLancamento
                                glbSQL = glbSQL & ")"

                                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                            TipoRecordset.dynaset, glbPlataforma) Then
                                    Call supRollback()
                                    GoTo L6
                                End If
                            End If
                        End If
                    End If
                Next locContador
            End If

            ' One log entry per material is written, marked INC for a new receipt and ALT in edit
            ' mode. A logging failure rolls the whole save back.
            If Not supLogAtualizacao(mdiPrincipal.mnuEntrega, If(Not sbbButtonBar.Buttons("Estorna").Enabled, "INC ", "ALT ") & "MOVIMENTO ENTREGA ;cdAlmoxarifado:" & _
                                                    mskcdAlmoxarifado.Text & ";cdMaterial:" & _
                                                    locMaterial(locIndice).cdMaterial & ";QtdeOperacao:" & _
                                                    locMaterial(locIndice).qtdeFornecida & ";dtMovimento:" & _
                                                    mskdtMovimento.FormattedText & ";nrLancamento:" & _
                                                    locnrLancamento & ";nrDocumento:" & _
                                                    txtnrRecibo.Text & ";nrVersao:" & _
                                                    CompletaFormatada & ";Integrado-CP:" & If(Not glfIntegradoCP, "NAO", "SIM")) Then
                Call supRollback()
                GoTo L6
            End If

            ' Both recordsets opened for this material are closed before the next pass reopens
            ' them.
            snpSaldo.Close()
            snpMovimento.Close()

        Next locIndice

        Dim prgProgresso As SULibrary.clsProgresso
        ' The progress window steps from 1 to the number of materials during recalculation.
        prgProgresso = subCriaJanelaProgresso()
        prgProgresso.ValorMinimo = 1
        prgProgresso.ValorMaximo = UBound6(locMaterial)
        prgProgresso.MostraJanela()

        For locIndice = 1 To UBound6(locMaterial)
            ' Only materials flagged Refazer, that is those saved with a retroactive date, are
            ' recalculated from the movement date and have their financial value revalidated. In
            ' integrated mode, adjustment postings are then queued using the nrLancamento of the
            ' material.
            If locMaterial(locIndice).Refazer = True Then
                If Not funRecalculaMovimento(CShort(mskcdAlmoxarifado.Text), CInt(locMaterial(locIndice).cdMaterial), CDate6(mskdtMovimento.FormattedText), glfStrMensagem, glfIntegradoCP, "Entrega de Material") Then
                    Call supRollback()
                    prgProgresso.EscondeJanela()
                    If glfStrMensagem <> "" Then
                        Call supSMsgBox(glfStrMensagem, vbExclamation)
                    End If
                    GoTo L6
                End If
                If Not funValidaValorFinanceiroMaterial_MovimentoSaida(CInt(mskcdAlmoxarifado.Text), CInt(locMaterial(locIndice).cdMaterial), CDate(mskdtMovimento.Text), CDec(locMaterial(locIndice).qtdeFornecida), glfStrMensagem) Then
                    Call supRollback()
                    prgProgresso.EscondeJanela()
                    If glfStrMensagem <> "" Then
                        Call supSMsgBox(glfStrMensagem, vbExclamation)
                    End If
                    GoTo L6
                End If

                If glfIntegradoCP Then
                    glfEngrenagemCM.InsereLancamentosAcerto(CInt(locMaterial(locIndice).cdMaterial), CLng(locMaterial(locIndice).nrLancamento))
                End If
            End If

            prgProgresso.Valor = locIndice
        Next locIndice
        prgProgresso.EscondeJanela()

        ' Removed materials are always recalculated from the movement date. The same progress
        ' window is reused with its maximum reset, and the loop has no progress-window hide on
        ' failure.
        If UBound6(locMaterialDeletado) > 0 Then
            prgProgresso.ValorMaximo = UBound6(locMaterialDeletado)
            prgProgresso.MostraJanela()
            'Materiais deletados de uma alteração de entrega
            For locIndice = 1 To UBound6(locMaterialDeletado)
                If Not funRecalculaMovimento(CShort(mskcdAlmoxarifado.Text), CInt(locMaterialDeletado(locIndice).cdMaterial), CDate6(mskdtMovimento.FormattedText), glfStrMensagem, glfIntegradoCP, "Entrega de Material") Then
                    Call supRollback()
                    If glfStrMensagem <> "" Then
                        Call supSMsgBox(glfStrMensagem, vbExclamation)
                    End If
                    GoTo L6
                End If
                If glfIntegradoCP Then
                    glfEngrenagemCM.InsereLancamentosAcerto(CInt(locMaterialDeletado(locIndice).cdMaterial), CLng(locMaterialDeletado(locIndice).nrLancamento))
                End If
                prgProgresso.Valor = locIndice
            Next locIndice
            prgProgresso.EscondeJanela()
        End If

        If glfIntegradoCP Then
            glfEngrenagemCM.Conectar(Year(CDate(mskdtMovimento.Text)))
            ' Postings are written while the main transaction is still open. If the engine refuses
            ' them, the database work is rolled back as well.
            If Not glfEngrenagemCM.GravaLancamentos(glfMensagem, False, "", #12/30/1899#) Then
                glfEngrenagemCM.Desconectar()
                Call supRollback()
                supSMsgBox(glfEngrenagemCM.MsgRetorno, vbExclamation)
                GoTo L6
            Else
                glfEngrenagemCM.Desconectar()
            End If
        End If

        ' The commit happens only after every write, recalculation and posting has succeeded.
        ' subEstoqueMaximoMinimo then runs with "S" and the material list, outside the
        ' transaction.
        Call supCommitTrans()
        Call subEstoqueMaximoMinimo(locMaterial, "S", 0, mskcdAlmoxarifado.Text)

        glbSQL = "Recibo de Entrega gravado sob número " & txtnrRecibo.Text & "."
        ' Grava is disabled so the same data cannot be saved twice before the form is reset.
        sbbButtonBar.Buttons("Grava").Enabled = False
        ' With Imprime or Pergunta set, the user is asked whether to print. A yes enables Imprime
        ' and calls sbbButtonBar_Imprime before the form is reset; otherwise only the confirmation
        ' is shown.
        If glbinImprimeRecibo = TipoImpressaoMovimento.Imprime Or glbinImprimeRecibo = TipoImpressaoMovimento.Pergunta Then
            DoEvents6()
            If supFMsgBox(glbSQL & vbCrLf & vbCrLf & "Deseja imprimir o Recibo de Entrega?", vbYesNo + vbQuestion, 0) = vbYes Then
                sbbButtonBar.Buttons("Imprime").Enabled = True
                sbbButtonBar_Imprime()
            End If
        Else
            DoEvents6()
            supSMsgBox(glbSQL, vbInformation)
        End If
' L6 is reached both after a successful save and after each handled failure, and it resets the
' form through supLimpaForm.
L6:
        DoEvents6()
        Call supLimpaForm(Me.Form)
        Exit Sub

L7:
        'rotina de erro do VB
        Select Case supVerificaErro(Err)
            ' Result 1 retries the failing statement through Resume, and result 2 rolls back and
            ' resets the form. Any other result leaves the Select and runs the L8 code below,
            ' which also rolls back.
            Case 1         'a rotina de tratamento de erro pode tentar corrigir e reenviar o comando que causou o erro
                Resume
            Case 2         'a rotina não conseguiu tratar o erro, deve ser abortada
                On Error Resume Next
                supRollback()
                DoEvents6()
                supLimpaForm(Me.Form)
                Exit Sub
        End Select
' L8 ignores errors raised by the rollback and reset, so the cleanup runs to the end.
L8:
        On Error Resume Next
        supRollback()
        DoEvents6()
        Call supLimpaForm(Me.Form)
        Exit Sub
' L9 handles only errors raised before the main handler is armed. Nothing has been written at that
' point, so it just shows the translated message.
L9:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
    End Sub


End Class
