Imports SULibrary
Imports SUControls
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6VariantMethods
Imports VBLibrary.VBRUN
Imports VisualBasic6_Support
Imports CM.Comum
Imports [AS].Comum

''' <summary>
''' Controller for the global storeroom transfer screen. The user picks an origin storeroom, a date,
''' a document, a destination and a class, and every material of that class with a balance is loaded
''' into class-level arrays. Grava consumes those arrays. When the document already exists, the
''' screen instead loads it read-only so it can be reversed or printed.
''' </summary>
Public Class clrTransferenciaGlobal
    Inherits SUControlador

    ''' <summary>
    ''' Screen controls raise events that reach the handlers named control_Event in this class.
    ''' </summary>
    Public WithEvents mskcdAlmoxarifado As ISUMask
    Public WithEvents mskdtMovimento As ISUMask
    Public WithEvents txtnrDocumento As ISUMask
    Public WithEvents mskdtEmissao As ISUMask
    Public WithEvents mskcdAlmoxarifadoDestino As ISUMask
    Public WithEvents trgMaterial As ISUGrid
    Public WithEvents mskcdClasseReduzido As ISUMask
    Public WithEvents sbbButtonBar As ISUButtonBar
    Public WithEvents barProgresso As ISULabel
    Public WithEvents picResto As ISUPictureBox

    ''' <summary>
    ''' 1-based list of materials, with slot 0 unused. It is filled by mskcdClasseReduzido_Leave for
    ''' a new transfer, or by txtnrDocumento_Leave from an existing document's operation 5 rows.
    ''' Grid row n shows entry n.
    ''' </summary>
    Dim locMaterial() As typMaterialRequisicao
    ''' <summary>
    ''' Lots and validities of each material in the origin storeroom. Entries are appended material
    ''' by material while the class is loaded.
    ''' </summary>
    Dim locMaterialVencimento() As glbTabMaterial
    ''' <summary>
    ''' Quantities per material, physical location and lot. The origin and destination location
    ''' codes are the same value. When an existing document is loaded, the array is rebuilt from its
    ''' operation 6 location movements, and only destination, material, location and quantity are
    ''' filled.
    ''' </summary>
    Dim locTranLocalFisico() As typTranMaterialLocalFisico
    ''' <summary>
    ''' Holds True until the first Paint, which clears the form once.
    ''' </summary>
    Dim locPrimeiraVez As Short
    ''' <summary>
    ''' Shared counter used by loops in several methods. mskcdClasseReduzido_Leave also relies on
    ''' its value after a For loop ends, so it must not be changed between that loop and the check
    ''' that follows.
    ''' </summary>
    Dim locIndice As Short
    ''' <summary>
    ''' Set when funVerificaDtBloqueio rejects the movement date. While it is set, loading a class
    ''' does not enable Grava.
    ''' </summary>
    Dim locBloqueado As Short
    ''' <summary>
    ''' Current SaldoLocalFisico rows of each loaded material in the origin storeroom, each holding
    ''' its whole balance.
    ''' </summary>
    Dim locMaterialLocalFisico() As typMaterialLocalFisico

    ''' <summary>
    ''' Message returned by validation, recording and recalculation calls, shown only when it is not
    ''' empty.
    ''' </summary>
    Dim glfMensagem As String = ""
    ''' <summary>
    ''' Whether the exercise is integrated with public accounting. It is set when the movement date
    ''' is left and again during a reversal, and it decides whether ledger entries are queued and
    ''' whether Unload releases the engine.
    ''' </summary>
    Dim glfIntegradoCP As Boolean
    Dim glfEngrenagemCM As clsEngrenagemCM = New clsEngrenagemCM
    ''' <summary>
    ''' Ledger history text, rebuilt for each entry queued during a reversal.
    ''' </summary>
    Dim locHistorico As String = ""

    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' The lookup puts the chosen code in the global glbItemSelect, and an empty value means
    ''' nothing was picked. Sending TAB moves focus away so the field's Leave validation runs.
    ''' </summary>
    Sub mskcdAlmoxarifado_ButtonClick()

        Try
            funConsultaTabela(16, "", False)
            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Sub mskcdAlmoxarifadoDestino_ButtonClick()

        Try
            funConsultaTabela(16, "", False)
            If glbItemSelect <> "" Then
                mskcdAlmoxarifadoDestino.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Unlike the two storeroom lookups, this one clears glbItemSelect after using it.
    ''' </summary>
    Sub mskcdClasseReduzido_ButtonClick()

        Try
            funConsultaTabela(6, "", False)
            If glbItemSelect <> "" Then
                mskcdClasseReduzido.Text = glbItemSelect
                glbItemSelect = Null6
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' The reversal runs only when funCarregaTelaDadosEstorno returns True. The reversal reads
    ''' glbDtEstorno and glbJustificativaEstorno.
    ''' </summary>
    Private Sub cmdEstorno_Click()

        Try
            If Not funCarregaTelaDadosEstorno(CDate6(mskdtMovimento.Text)) Then
                Exit Sub
            End If

            funEstornaTransferencia()
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Undoes a loaded transfer in one transaction. It first checks that the destination can give
    ''' back each quantity, then copies the operation 5 and 6 rows to MOVIMENTOESTORNO and queues
    ''' ledger entries when required. It then restores the origin's lots, locations and balance and
    ''' removes the exits, takes the same quantities out of the destination and removes the entries,
    ''' and finally recalculates both storerooms from the movement date.
    ''' </summary>
    Sub funEstornaTransferencia()

        Dim RecLancamento, RecMovimento, recMovimentoVencimento, recMovimentoLocal, recSaldoLocalFisico, RecSaldo, RecMovimentoCP As DAORecordset
        Dim inTpOperacao, inCdAlmoxarifado As Short

        ' Errors before the transaction begins only show a message.
        On Error GoTo PROC_ERR

        Dim inIndiceOperacao As Short
        Dim NmTabela As String = ""
        Dim NrLancamentoCP As Integer
        Dim strCampos As String = ""
        Dim NbcaspFusoDestino As Boolean
        Dim dblSldValor, dblSaldoMaterial As Decimal
        Dim objMaterialVencimento As clsMaterialVencimento = New clsMaterialVencimento
        Dim inInseriuRetificacao As Boolean = False

        ' True when the movement's year is earlier than the reversal's, for example a movement in
        ' year N reversed in year N+1. The flag goes to the account validation and selects the
        ' adjustment-style ledger entry.
        If Year(CDate(mskdtMovimento.Text)) < Year(CDate(glbDtEstorno)) Then
            inInseriuRetificacao = True
        End If

        ' For each material, the operation 6 entry of this document in the destination gives the
        ' launch number that the balance checks start from.
        For locIndice = 1 To UBound6(locMaterial, 1)
            glbSQL = "select nrLancamento"
            glbSQL = glbSQL & " from Movimento "
            glbSQL = glbSQL & " where cdAlmoxarifadoOrigem = " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & "   and cdAlmoxarifadoDestino = " & mskcdAlmoxarifadoDestino.Text
            glbSQL = glbSQL & "   and nrDocumento = " & Chr(34) & supDuplicaAspas(txtnrDocumento.Text) & Chr(34)
            glbSQL = glbSQL & "   and cdOperacao = 6"
            glbSQL = glbSQL & "   and cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
            If Not supCreateRecordset(glbSQL, TABELA_DINAMICA, glbDatabase, glbDataBaseODBC, TIPO_RECORDSET_CONSULTA, glbPlataforma, RecLancamento) Then
                Screen6.MousePointer = MousePointerConstants.vbDefault : Exit Sub
            End If

            ' The destination must still hold the material's whole transferred quantity from that
            ' launch on. Otherwise the reversal stops before any write.
            If Not funValidaSaldoMaterial_MovimentoEntrada(mskcdAlmoxarifadoDestino.Text, _
                locMaterial(locIndice).cdMaterial, _
                CDate6(mskdtMovimento.Text), _
                RecLancamento("nrLancamento").Value, _
                "o estorno da Transferência de Almoxarifado Global", _
                CDec(locMaterial(locIndice).qtdeMaterial)) Then
                Screen6.MousePointer = MousePointerConstants.vbDefault : RecLancamento.Close() : Exit Sub
            End If

            If Not funValidaSaldoLoteMaterial_MovimentoEntrada(mskcdAlmoxarifadoDestino.Text, _
                locMaterial(locIndice).cdMaterial, _
                CDate6(mskdtMovimento.Text), _
                RecLancamento("nrLancamento").Value, _
                "o estorno da Transferência de Almoxarifado Global", _
                "", _
                #12/30/1899#, _
                "") Then
                Screen6.MousePointer = MousePointerConstants.vbDefault : RecLancamento.Close() : Exit Sub
            End If

            RecLancamento.Close()

        Next

        ' The same check is made per destination physical location. Entries whose material code is
        ' 0 are skipped.
        For locIndice = 1 To UBound6(locTranLocalFisico, 1)

            If CInt(locTranLocalFisico(locIndice).cdMaterial) <> 0 Then

                glbSQL = "select nrLancamento"
                glbSQL = glbSQL & " from Movimento "
                glbSQL = glbSQL & " where cdAlmoxarifadoOrigem = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & "   and cdAlmoxarifadoDestino = " & mskcdAlmoxarifadoDestino.Text
                glbSQL = glbSQL & "   and nrDocumento = " & Chr(34) & supDuplicaAspas(txtnrDocumento.Text) & Chr(34)
                glbSQL = glbSQL & "   and cdOperacao = 6"
                glbSQL = glbSQL & "   and cdMaterial = " & CInt(locTranLocalFisico(locIndice).cdMaterial)
                If Not supCreateRecordset(glbSQL, TABELA_DINAMICA, glbDatabase, glbDataBaseODBC, TIPO_RECORDSET_CONSULTA, glbPlataforma, RecLancamento) Then
                    Screen6.MousePointer = MousePointerConstants.vbDefault : Exit Sub
                End If

                'Verifica saldo de Qtde
                If Not funConsisteSaldoLocalFisicoMaterial(mskcdAlmoxarifadoDestino.Text, _
                    locTranLocalFisico(locIndice).cdMaterial, _
                    locTranLocalFisico(locIndice).cdLocalFisicoDestino, _
                    CDate6(mskdtMovimento.Text), _
                    RecLancamento("nrLancamento").Value, _
                    "o estorno da Transferência de Almoxarifado Global", _
                    CDec(locTranLocalFisico(locIndice).qtdeMaterial)) Then
                    Screen6.MousePointer = MousePointerConstants.vbDefault : RecLancamento.Close() : Exit Sub
                End If

                RecLancamento.Close()

            End If
        Next

        'Flag p/ verificar se o exercicio da transação está integrado ao CP
        glfIntegradoCP = glfEngrenagemCM.funNBCaspAtivo(Year(CDate6(glbDtEstorno)))

        ' Ledger entries are queued immediately only when the two storerooms belong to different
        ' UGs.
        If funProcuraUGAlmoxarifado(mskcdAlmoxarifado.Text) = funProcuraUGAlmoxarifado(mskcdAlmoxarifadoDestino.Text) Then
            NbcaspFusoDestino = False
        Else
            NbcaspFusoDestino = True
        End If

        Screen6.MousePointer = MousePointerConstants.vbHourglass
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Estorna") Then
            Exit Sub
        End If

        ' From here on, TRATA_ERRO handles errors. Tratada resumes at the failing statement,
        ' Desabilitada clears the form and leaves, and any other result falls through into
        ' PROC_ERR's message.
        On Error GoTo TRATA_ERRO

        If Not funValidaContasLancamentoContabilTransferencia(glfEngrenagemCM, glbDtEstorno, _
            mskcdAlmoxarifado.Text, mskcdAlmoxarifadoDestino.Text, _
            txtnrDocumento.Text, locMaterial, True, inInseriuRetificacao) Then
            GoTo PROC_EXIT
        End If

        ' Every write from here up to supCommitTrans belongs to this one transaction.
        supBeginTrans()

        ' The locks are taken in the same origin-then-destination order as Grava.
        If Not supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO" & mskcdAlmoxarifado.Text, glbPlataforma) Then
            supRollback() : Exit Sub
        End If
        If Not supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO" & mskcdAlmoxarifadoDestino.Text, glbPlataforma) Then
            supRollback() : Exit Sub
        End If

        If glfIntegradoCP = True Then
            glfEngrenagemCM.InicializaLancamentos()
        End If

        'Estornando a SAIDA(5) e ENTRADA(6) desta transferencia
        For inIndiceOperacao = 1 To 2
            NmTabela = ""
            Select Case inIndiceOperacao
                Case 1
                    inTpOperacao = 5
                    inCdAlmoxarifado = mskcdAlmoxarifado.Text
                Case 2
                    inTpOperacao = 6
                    inCdAlmoxarifado = mskcdAlmoxarifadoDestino.Text
            End Select

            ' The same field list is used on both sides of the INSERT, so the column order
            ' matches.
            strCampos = funRetornaCamposTabela("MOVIMENTO")

            ' NmTabela holds the SELECT of this pass's Movimento rows. It is used as the source of
            ' the copy and is reopened at the CP step to walk the same rows.
            glbSQL = "INSERT INTO MOVIMENTOESTORNO (" & strCampos & ") ("
            NmTabela = NmTabela & " SELECT " & strCampos
            NmTabela = NmTabela & " FROM Movimento WHERE cdAlmoxarifado = " & inCdAlmoxarifado
            If inTpOperacao = 6 Then
                NmTabela = NmTabela & " and cdAlmoxarifadoOrigem = " & mskcdAlmoxarifado.Text
            End If
            NmTabela = NmTabela & " AND cdOperacao = " & inTpOperacao
            NmTabela = NmTabela & " AND nrDocumento = " & Chr(34) & supDuplicaAspas(txtnrDocumento.Text) & Chr(34)
            glbSQL = glbSQL & NmTabela & ")"
            If Not supCreateRecordset(glbSQL, TABELA_DINAMICA, glbDatabase, glbDataBaseODBC, TIPO_RECORDSET_EXECUTA, glbPlataforma) Then
                supRollback() : GoTo PROC_EXIT
            End If

            ' Stamps the copied rows with the reversal justification and date, using the same
            ' filter as the copy.
            glbSQL = "UPDATE MOVIMENTOESTORNO "
            glbSQL = glbSQL & " SET dsJustificativaEstorno = " & Chr(34) & supDuplicaAspas(glbJustificativaEstorno) & Chr(34)
            glbSQL = glbSQL & ", dtEstorno = " & supRetornaDataSQL(glbDtEstorno)
            glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & inCdAlmoxarifado
            If inTpOperacao = 6 Then
                glbSQL = glbSQL & " AND cdAlmoxarifadoOrigem = " & mskcdAlmoxarifado.Text
            End If
            glbSQL = glbSQL & " AND cdOperacao = " & inTpOperacao
            glbSQL = glbSQL & " AND nrDocumento = " & Chr(34) & supDuplicaAspas(txtnrDocumento.Text) & Chr(34)
            If Not supCreateRecordset(glbSQL, TABELA_DINAMICA, glbDatabase, glbDataBaseODBC, TIPO_RECORDSET_EXECUTA, glbPlataforma) Then
                supRollback() : GoTo PROC_EXIT
            End If

            ' Queues one ledger entry for each Movimento row of this pass.
            If glfIntegradoCP = True And NbcaspFusoDestino = True Then
                If Not supCreateRecordset(NmTabela, TABELA_DINAMICA, glbDatabase, glbDataBaseODBC, TIPO_RECORDSET_CONSULTA, glbPlataforma, RecMovimentoCP) Then
                    supRollback()
                    GoTo PROC_EXIT
                End If

                Do While RecMovimentoCP.EOF = False

                    ' Across a year boundary, an adjustment entry is valued at average cost, or at
                    ' item cost when the average is 0. For example, with average cost 0, item cost
                    ' 2.50 and quantity 4, the value is 10.00.
                    If inInseriuRetificacao = True Then

                        locHistorico = "Ajuste de Inventário referente a Transferência de Almoxarifado (" & _
                            If(inIndiceOperacao = 1, "Saida", "Entrada") & _
                            ") - CM (Estorno)" & vbCrLf & "Número do Documento: " & txtnrDocumento.Text

                        glfEngrenagemCM.InsereLancamento(inTpOperacao, _
                            inCdAlmoxarifado, _
                            funProcuraClassificacaoMaterial(RecMovimentoCP("cdMaterial").Value), _
                            Format6(If(RecMovimentoCP("vlCustoMedio").Value <> 0, _
                                RecMovimentoCP("vlCustoMedio").Value, RecMovimentoCP("vlCustoItem").Value) * CDec(RecMovimentoCP("qtdeTransferida").Value), "0.00", 0, 0), _
                            CDate(glbDtEstorno), _
                            funProcuraUGAlmoxarifado(inCdAlmoxarifado), _
                            locHistorico, "0", RecMovimentoCP("nrLancamento").Value, _
                            0, enumTipoExecucao_DLL.TipoExecucao_DLL_On_SQLServer_Off, 1)

                    Else

                        ' A null nrLancamentoContabil is passed as 0.
                        NrLancamentoCP = glfEngrenagemCM.funProcuraNrLancamentoCP(If(IsNull(RecMovimentoCP("nrLancamentoContabil")), 0, RecMovimentoCP("nrLancamentoContabil").Value))

                        ' When an accounting launch is found, the reversal references it and uses
                        ' the accounted average cost. When none is found, an adjustment is queued
                        ' with operation code plus 3, so 5 becomes 8 and 6 becomes 9.
                        If NrLancamentoCP <> 0 Then
                            locHistorico = "Transferência de Almoxarifado " & _
                                If(inTpOperacao = 5, "(Saída)", "(Entrada)") & _
                                " - CM (Estorno)" & vbCr & _
                                "Número do Documento: " & txtnrDocumento.Text

                            glfEngrenagemCM.InsereLancamento(inTpOperacao, _
                                inCdAlmoxarifado, _
                                funProcuraClassificacaoMaterial(RecMovimentoCP("cdMaterial").Value), _
                                Format6(RecMovimentoCP("vlCustoMedioContabilizado").Value * CDec(RecMovimentoCP("qtdeTransferida").Value), "0.00", 0, 0), _
                                CDate(glbDtEstorno), _
                                funProcuraUGAlmoxarifado(inCdAlmoxarifado), _
                                locHistorico, "0", RecMovimentoCP("nrLancamento").Value, _
                                NrLancamentoCP, _
                                enumTipoExecucao_DLL.TipoExecucao_DLL_Off_SQLServer_On, 0)
                        Else

                            locHistorico = "Acerto de Inventário referente a Transferência de Almoxarifado (" & _
                                If(inIndiceOperacao = 1, "Saida", "Entrada") & _
                                ") - CM (Estorno)" & vbCrLf & "Número do Documento: " & txtnrDocumento.Text

                            glfEngrenagemCM.InsereLancamento(inTpOperacao + 3, _
                                inCdAlmoxarifado, _
                                funProcuraClassificacaoMaterial(RecMovimentoCP("cdMaterial").Value), _
                                Format6(If(RecMovimentoCP("vlCustoMedio").Value <> 0, _
                                    RecMovimentoCP("vlCustoMedio").Value, RecMovimentoCP("vlCustoItem").Value) * CDec(RecMovimentoCP("qtdeTransferida").Value), "0.00", 0, 0), _
                                CDate(glbDtEstorno), _
                                funProcuraUGAlmoxarifado(inCdAlmoxarifado), _
                                locHistorico, "0", RecMovimentoCP("nrLancamento").Value, _
                                0, enumTipoExecucao_DLL.TipoExecucao_DLL_On_SQLServer_Off, 0)
                        End If

                    End If

                    ' Stores this row's nrLancamento in the matching locMaterial entry.
                    ' InsereLancamentosAcerto uses it after the recalculation.
                    Call subPreencheNumeroLancamentoMaterial(locMaterial, RecMovimentoCP("cdMaterial").Value, RecMovimentoCP("nrLancamento").Value)

                    RecMovimentoCP.MoveNext()
                Loop
                RecMovimentoCP.Close()
            End If
        Next

        'Estornando o CP para o fuso de destino
        If glfIntegradoCP = True And NbcaspFusoDestino = True Then
            glfEngrenagemCM.Conectar(Year(CDate(glbDtEstorno)))

            If Not glfEngrenagemCM.GravaLancamentos("Estorno de Transferência de Almoxarifado", True, _
                glbJustificativaEstorno, CDate(glbDtEstorno)) Then

                glfEngrenagemCM.Desconectar()

                supRollback() : supSMsgBox(glfEngrenagemCM.MsgRetorno, vbExclamation) : GoTo PROC_EXIT

            End If

            glfEngrenagemCM.Desconectar()
        End If

        ' Builds "12, 15, 40" by adding ", " after each code and cutting the last two characters.
        Dim mskcdMaterial As String = ""
        For locIndice = 1 To UBound6(locMaterial, 1)
            mskcdMaterial = mskcdMaterial & locMaterial(locIndice).cdMaterial & ", "
        Next
        mskcdMaterial = Left(mskcdMaterial, Len6(mskcdMaterial) - 2)

        'Efetua o bloqueio de registro com os materiais da transferência para o Almoxarifado de Origem
        If Not funBloqueioWith(mskcdAlmoxarifado.Text, mskcdMaterial, False) Then
            supRollback() : GoTo PROC_EXIT
        End If
        'Efetua o bloqueio de registro com os materiais da transferência para o Almoxarifado de Destino
        If Not funBloqueioWith(mskcdAlmoxarifadoDestino.Text, mskcdMaterial, False) Then
            supRollback() : GoTo PROC_EXIT
        End If

        ' ********************************************************************************
        ' Retornando para o Almoxarifado de origem
        ' ********************************************************************************
        glbSQL = "SELECT dtMovimento, nrLancamento, cdMaterial, qtdeTransferida, qtdeSaida, nrDocumento FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
        glbSQL = glbSQL & " AND cdOperacao = 5 "
        glbSQL = glbSQL & " AND nrDocumento = " & Chr(34) & supDuplicaAspas(txtnrDocumento.Text) & Chr(34)
        If Not supCreateRecordset(glbSQL, TABELA_DINAMICA, glbDatabase, glbDataBaseODBC, TIPO_RECORDSET_CONSULTA, glbPlataforma, RecMovimento) Then
            supRollback() : GoTo PROC_EXIT
        End If

        Do While RecMovimento.EOF = False
            'Buscando lote e validade do material para excluir
            glbSQL = "SELECT cdMaterial, nrLote, dtValidade, qtdeMovimentada FROM MovimentoVencimento WHERE cdMaterial = " & RecMovimento("cdMaterial").Value
            glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & " AND nrLancamento = " & RecMovimento("nrLancamento").Value
            If Not supCreateRecordset(glbSQL, TABELA_DINAMICA, glbDatabase, glbDataBaseODBC, TIPO_RECORDSET_CONSULTA, glbPlataforma, recMovimentoVencimento) Then
                supRollback()
                GoTo PROC_EXIT
            End If

            Do While recMovimentoVencimento.EOF = False
                'Validando o material com determinado lote e validade a ser deletado
                If Not objMaterialVencimento.Inicializa(CShort(mskcdAlmoxarifado.Text), recMovimentoVencimento("cdMaterial").Value, recMovimentoVencimento("nrLote").Value) Then
                    supRollback()
                    GoTo PROC_EXIT
                End If
                objMaterialVencimento.dtValidade = recMovimentoVencimento("dtValidade").Value
                ' An ID of 0 or less is handled as a lot with no stored balance, so it receives
                ' the moved quantity. Otherwise the quantity is added, for example 3 + 5 = 8.
                If objMaterialVencimento.ID <= 0 Then
                    objMaterialVencimento.sldQuantidade = recMovimentoVencimento("qtdeMovimentada").Value
                Else
                    objMaterialVencimento.sldQuantidade = objMaterialVencimento.sldQuantidade + recMovimentoVencimento("qtdeMovimentada").Value
                End If
                If objMaterialVencimento.Grava = False Then
                    supRollback()
                    GoTo PROC_EXIT
                End If
                recMovimentoVencimento.MoveNext()
            Loop
            recMovimentoVencimento.Close()

            glbSQL = "DELETE FROM MovimentoVencimento WHERE cdMaterial = " & RecMovimento("cdMaterial").Value
            glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & " AND nrLancamento = " & RecMovimento("nrLancamento").Value
            If Not supCreateRecordset(glbSQL, TABELA_DINAMICA, glbDatabase, glbDataBaseODBC, TIPO_RECORDSET_EXECUTA, glbPlataforma) Then
                supRollback()
                GoTo PROC_EXIT
            End If

            If Not funExcluiMovimentoLoteLocal(mskcdAlmoxarifado.Text, _
                RecMovimento("cdMaterial").Value, _
                RecMovimento("nrLancamento").Value) Then

                supRollback()
                GoTo PROC_EXIT
            End If

            glbSQL = "SELECT cdMaterial, cdLocalFisicoReduzido, qtdeSaida, vlCusto FROM MovimentoLocalFisico WHERE cdMaterial = " & RecMovimento("cdMaterial").Value
            glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & " AND nrLancamento = " & RecMovimento("nrLancamento").Value
            If Not supCreateRecordset(glbSQL, TABELA_DINAMICA, glbDatabase, glbDataBaseODBC, TIPO_RECORDSET_CONSULTA, glbPlataforma, recMovimentoLocal) Then
                supRollback()
                GoTo PROC_EXIT
            End If

            Do While recMovimentoLocal.EOF = False
                glbSQL = "SELECT sldQuantidade FROM SaldoLocalFisico WHERE cdMaterial = " & recMovimentoLocal("cdMaterial").Value
                glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & recMovimentoLocal("cdLocalFisicoReduzido").Value
                If Not supCreateRecordset(glbSQL, TABELA_DINAMICA, glbDatabase, glbDataBaseODBC, TIPO_RECORDSET_CONSULTA, glbPlataforma, recSaldoLocalFisico) Then supRollback() : GoTo PROC_EXIT

                ' A missing location balance row is created with the exit quantity and the value
                ' quantity × cost. An existing row is increased. For example, a balance of 2 plus
                ' an exit of 5 at cost 1.20 gives 7 and 8.40.
                If recSaldoLocalFisico.EOF Then
                    'Incluindo saldo do Material com Local Físico Inexistente
                    glbSQL = "INSERT INTO SaldoLocalFisico (cdAlmoxarifado, cdLocalFisicoReduzido, "
                    glbSQL = glbSQL & "cdMaterial, sldQuantidade, sldValor) values ("
                    glbSQL = glbSQL & mskcdAlmoxarifado.Text & ", "
                    glbSQL = glbSQL & recMovimentoLocal("cdLocalFisicoReduzido").Value & ", "
                    glbSQL = glbSQL & recMovimentoLocal("cdMaterial").Value & ", "
                    glbSQL = glbSQL & supConverteNumeroFormatoAmericano(Format6(recMovimentoLocal("qtdeSaida").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Calculo), 0, 0)) & ", "
                    glbSQL = glbSQL & supConverteNumeroFormatoAmericano(recMovimentoLocal("qtdeSaida").Value * recMovimentoLocal("vlCusto").Value) & ")"
                Else
                    'Atualizando o saldo local Físico 
                    dblSaldoMaterial = 0
                    dblSaldoMaterial = Format6(recSaldoLocalFisico("sldQuantidade").Value + recMovimentoLocal("qtdeSaida").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Calculo), 0, 0)
                    glbSQL = "UPDATE SaldoLocalFisico SET "
                    glbSQL = glbSQL & "sldQuantidade = " & supConverteNumeroFormatoAmericano(Format6(dblSaldoMaterial, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Calculo), 0, 0))
                    glbSQL = glbSQL & ", sldValor = " & supConverteNumeroFormatoAmericano(Format6(dblSaldoMaterial * recMovimentoLocal("vlCusto").Value, "0.00", 0, 0))
                    glbSQL = glbSQL & " WHERE "
                    glbSQL = glbSQL & " cdMaterial = " & recMovimentoLocal("cdMaterial").Value
                    glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                    glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & recMovimentoLocal("cdLocalFisicoReduzido").Value
                End If
                If Not supCreateRecordset(glbSQL, TABELA_DINAMICA, glbDatabase, glbDataBaseODBC, TIPO_RECORDSET_EXECUTA, glbPlataforma) Then
                    supRollback() : GoTo PROC_EXIT
                End If

                recSaldoLocalFisico.Close()
                recMovimentoLocal.MoveNext()
            Loop
            recMovimentoLocal.Close()

            glbSQL = "DELETE FROM MovimentoLocalFisico WHERE cdMaterial = " & RecMovimento("cdMaterial").Value
            glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & " AND nrLancamento = " & RecMovimento("nrLancamento").Value
            If Not supCreateRecordset(glbSQL, TABELA_DINAMICA, glbDatabase, glbDataBaseODBC, TIPO_RECORDSET_EXECUTA, glbPlataforma) Then
                supRollback()
                GoTo PROC_EXIT
            End If

            'Atualizando saldo do Material na Saida
            glbSQL = "SELECT sldQuantidade, vlCustoMedio FROM Saldo WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & " AND cdMaterial = " & RecMovimento("cdMaterial").Value
            If Not supCreateRecordset(glbSQL, TABELA_DINAMICA, glbDatabase, glbDataBaseODBC, TIPO_RECORDSET_CONSULTA, glbPlataforma, RecSaldo) Then
                supRollback()
                GoTo PROC_EXIT
            End If

            ' Without a Saldo row the reversal rolls back and stops, and it does not pass through
            ' PROC_EXIT, so the form keeps its data.
            If RecSaldo.EOF Then
                Screen6.MousePointer = MousePointerConstants.vbDefault
                supRollback() : supSMsgBox("Inconsistência na leitura do saldo do material. Efetue o Recálculo.", vbExclamation)
                RecSaldo.Close() : RecMovimento.Close()
                Exit Sub
            Else
                dblSaldoMaterial = 0
                dblSldValor = 0
                ' For example, a Saldo of 10 plus 4 transferred gives 14, and at an average cost
                ' of 2.00 the value becomes 28.00.
                dblSaldoMaterial = Format6(RecSaldo("sldQuantidade").Value + RecMovimento("qtdeTransferida").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Calculo), 0, 0)
                dblSldValor = Format6(dblSaldoMaterial * RecSaldo("vlCustoMedio").Value, "0.00", 0, 0)
            End If

            RecSaldo.Close()

            glbSQL = "UPDATE Saldo SET "
            glbSQL = glbSQL & "sldQuantidade = " & supConverteNumeroFormatoAmericano(Format6(dblSaldoMaterial, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Calculo), 0, 0))
            glbSQL = glbSQL & ", sldValor = " & supConverteNumeroFormatoAmericano(Format6(dblSldValor, "0.00", 0, 0))
            ' The date goes into the SQL as a #mm/dd/yyyy# literal.
            glbSQL = glbSQL & ", dtUltimoMovimento = #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
            glbSQL = glbSQL & " WHERE "
            glbSQL = glbSQL & " cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & " AND cdMaterial = " & RecMovimento("cdMaterial").Value
            If Not supCreateRecordset(glbSQL, TABELA_DINAMICA, glbDatabase, glbDataBaseODBC, TIPO_RECORDSET_EXECUTA, glbPlataforma) Then
                supRollback() : GoTo PROC_EXIT
            End If

            ' One log line is written per origin row. A failed log write undoes the reversal.
            If Not supLogAtualizacao(mdiPrincipal.mnuTransfereGlobal, _
                "EXC MOVIMENTO TRANSFERÊNCIA" & _
                "-cdAlmoxarifado:" & mskcdAlmoxarifado.Text & ";cdMaterial:" & RecMovimento("cdMaterial").Value & _
                ";QtdeOperacao:" & Format6(RecMovimento("qtdeSaida").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0) & _
                ";dtMovimento:" & RecMovimento("dtMovimento").Value & _
                ";nrLancamento:" & RecMovimento("nrLancamento").Value & _
                ";nrDocumento:" & RecMovimento("nrDocumento").Value) Then supRollback() : GoTo PROC_EXIT

            RecMovimento.MoveNext()
        Loop

        RecMovimento.Close()

        'Deletando o movimento da Dev na Saída
        glbSQL = "DELETE FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
        glbSQL = glbSQL & " AND cdOperacao = 5 "
        glbSQL = glbSQL & " AND nrDocumento = " & Chr(34) & supDuplicaAspas(txtnrDocumento.Text) & Chr(34)
        If Not supCreateRecordset(glbSQL, TABELA_DINAMICA, glbDatabase, glbDataBaseODBC, TIPO_RECORDSET_EXECUTA, glbPlataforma) Then
            supRollback()
            GoTo PROC_EXIT
        End If

        ' ********************************************************************************
        ' Retornando para o Almoxarifado de destino
        ' ********************************************************************************

        'Buscando dados do Movimento para cancelar
        glbSQL = "SELECT nrLancamento, cdMaterial, qtdeTransferida FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifadoDestino.Text
        glbSQL = glbSQL & " AND cdAlmoxarifadoOrigem = " & mskcdAlmoxarifado.Text
        glbSQL = glbSQL & " AND cdOperacao = 6 "
        glbSQL = glbSQL & " AND nrDocumento = " & Chr(34) & supDuplicaAspas(txtnrDocumento.Text) & Chr(34)
        If Not supCreateRecordset(glbSQL, TABELA_DINAMICA, glbDatabase, glbDataBaseODBC, TIPO_RECORDSET_CONSULTA, glbPlataforma, RecMovimento) Then supRollback() : GoTo PROC_EXIT

        Do While RecMovimento.EOF = False
            'Buscando lote e validade do material para excluir
            glbSQL = "SELECT cdMaterial, nrLote, dtValidade, qtdeMovimentada FROM MovimentoVencimento WHERE cdMaterial = " & RecMovimento("cdMaterial").Value
            glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifadoDestino.Text
            glbSQL = glbSQL & " AND nrLancamento = " & RecMovimento("nrLancamento").Value
            If Not supCreateRecordset(glbSQL, TABELA_DINAMICA, glbDatabase, glbDataBaseODBC, TIPO_RECORDSET_CONSULTA, glbPlataforma, recMovimentoVencimento) Then supRollback() : GoTo PROC_EXIT

            Do While recMovimentoVencimento.EOF = False
                'Validando o material com determinado lote e validade a ser deletado
                If Not objMaterialVencimento.Inicializa(CShort(mskcdAlmoxarifadoDestino.Text), recMovimentoVencimento("cdMaterial").Value, recMovimentoVencimento("nrLote").Value) Then
                    supRollback()
                    GoTo PROC_EXIT
                End If
                ' Only a lot that already exists is reduced. Nothing is created on this side.
                If objMaterialVencimento.ID > 0 Then
                    objMaterialVencimento.sldQuantidade = objMaterialVencimento.sldQuantidade - recMovimentoVencimento("qtdeMovimentada").Value
                    If objMaterialVencimento.Grava = False Then
                        supRollback()
                        GoTo PROC_EXIT
                    End If
                End If
                recMovimentoVencimento.MoveNext()
            Loop
            recMovimentoVencimento.Close()

            glbSQL = "DELETE FROM MovimentoVencimento WHERE cdMaterial = " & RecMovimento("cdMaterial").Value
            glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifadoDestino.Text
            glbSQL = glbSQL & " AND nrLancamento = " & RecMovimento("nrLancamento").Value
            If Not supCreateRecordset(glbSQL, TABELA_DINAMICA, glbDatabase, glbDataBaseODBC, TIPO_RECORDSET_EXECUTA, glbPlataforma) Then
                supRollback()
                GoTo PROC_EXIT
            End If

            'Efetua o estorno da entrada do material pelo Local Fisico
            If Not funExcluiMovimentoLoteLocal(mskcdAlmoxarifadoDestino.Text, _
                RecMovimento("cdMaterial").Value, _
                RecMovimento("nrLancamento").Value) Then

                supRollback()
                GoTo PROC_EXIT
            End If

            'Buscando dados do Movimento para cancelar
            glbSQL = "SELECT cdMaterial, cdLocalFisicoReduzido, qtdeEntrada, vlCusto FROM MovimentoLocalFisico WHERE cdMaterial = " & RecMovimento("cdMaterial").Value
            glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifadoDestino.Text
            glbSQL = glbSQL & " AND nrLancamento = " & RecMovimento("nrLancamento").Value
            If Not supCreateRecordset(glbSQL, TABELA_DINAMICA, glbDatabase, glbDataBaseODBC, TIPO_RECORDSET_CONSULTA, glbPlataforma, recMovimentoLocal) Then
                supRollback()
                GoTo PROC_EXIT
            End If

            Do While recMovimentoLocal.EOF = False
                glbSQL = "SELECT sldQuantidade FROM SaldoLocalFisico WHERE cdMaterial = " & recMovimentoLocal("cdMaterial").Value
                glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifadoDestino.Text
                glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & recMovimentoLocal("cdLocalFisicoReduzido").Value
                If Not supCreateRecordset(glbSQL, TABELA_DINAMICA, glbDatabase, glbDataBaseODBC, TIPO_RECORDSET_CONSULTA, glbPlataforma, recSaldoLocalFisico) Then
                    supRollback()
                    GoTo PROC_EXIT
                End If

                dblSaldoMaterial = 0

                ' Every matching location balance row is reduced by the entry quantity. If none
                ' exists, nothing changes.
                Do While recSaldoLocalFisico.EOF = False

                    dblSaldoMaterial = Format6(recSaldoLocalFisico("sldQuantidade").Value - recMovimentoLocal("qtdeEntrada").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Calculo), 0, 0)
                    'Atualizando o saldo Local Físico 
                    glbSQL = "UPDATE SaldoLocalFisico SET "
                    glbSQL = glbSQL & "sldQuantidade = " & supConverteNumeroFormatoAmericano(Format6(dblSaldoMaterial, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Calculo), 0, 0))
                    glbSQL = glbSQL & ", sldValor = " & supConverteNumeroFormatoAmericano(Format6(dblSaldoMaterial * recMovimentoLocal("vlCusto").Value, "0.00", 0, 0))
                    glbSQL = glbSQL & " WHERE "
                    glbSQL = glbSQL & " cdMaterial = " & recMovimentoLocal("cdMaterial").Value
                    glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifadoDestino.Text
                    glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & recMovimentoLocal("cdLocalFisicoReduzido").Value

                    If Not supCreateRecordset(glbSQL, TABELA_DINAMICA, glbDatabase, glbDataBaseODBC, TIPO_RECORDSET_EXECUTA, glbPlataforma) Then
                        supRollback()
                        GoTo PROC_EXIT
                    End If

                    recSaldoLocalFisico.MoveNext()

                Loop

                recSaldoLocalFisico.Close()

                recMovimentoLocal.MoveNext()
            Loop

            recMovimentoLocal.Close()

            'Deleta o movimento do Local Fisico para estornar
            glbSQL = "DELETE FROM MovimentoLocalFisico WHERE cdMaterial = " & RecMovimento("cdMaterial").Value
            glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifadoDestino.Text
            glbSQL = glbSQL & " AND nrLancamento = " & RecMovimento("nrLancamento").Value
            If Not supCreateRecordset(glbSQL, TABELA_DINAMICA, glbDatabase, glbDataBaseODBC, TIPO_RECORDSET_EXECUTA, glbPlataforma) Then
                supRollback()
                GoTo PROC_EXIT
            End If

            'Atualizando saldo do Material para o Almox Destino
            glbSQL = "SELECT sldQuantidade, vlCustoMedio FROM Saldo WHERE cdAlmoxarifado = " & mskcdAlmoxarifadoDestino.Text
            glbSQL = glbSQL & " AND cdMaterial = " & RecMovimento("cdMaterial").Value
            If Not supCreateRecordset(glbSQL, TABELA_DINAMICA, glbDatabase, glbDataBaseODBC, TIPO_RECORDSET_CONSULTA, glbPlataforma, RecSaldo) Then
                supRollback()
                GoTo PROC_EXIT
            End If

            If RecSaldo.EOF Then
                Screen6.MousePointer = MousePointerConstants.vbDefault
                supRollback() : supSMsgBox("Inconsistência na leitura do saldo do material. Efetue o Recálculo.", vbExclamation)
                RecSaldo.Close() : RecMovimento.Close()
                Exit Sub
            Else
                dblSaldoMaterial = 0
                ' For example, a Saldo of 4 minus 4 transferred leaves 0, and then the average
                ' cost is also reset to 0.
                dblSaldoMaterial = Format6(RecSaldo("sldQuantidade").Value - RecMovimento("qtdeTransferida").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Calculo), 0, 0)
            End If

            'Atualizando o saldo de destino 
            glbSQL = "UPDATE Saldo SET "
            glbSQL = glbSQL & "sldQuantidade = " & supConverteNumeroFormatoAmericano(Format6(dblSaldoMaterial, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Calculo), 0, 0))
            glbSQL = glbSQL & ", sldValor = " & supConverteNumeroFormatoAmericano(Format6(dblSaldoMaterial * RecSaldo("vlCustoMedio").Value, "0.00", 0, 0))
            If (dblSaldoMaterial) = 0 Then
                glbSQL = glbSQL & ", vlCustoMedio = " & CStr(0)
            End If
            glbSQL = glbSQL & ", dtUltimoMovimento = #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
            glbSQL = glbSQL & " WHERE "
            glbSQL = glbSQL & " cdAlmoxarifado = " & mskcdAlmoxarifadoDestino.Text
            glbSQL = glbSQL & " AND cdMaterial = " & RecMovimento("cdMaterial").Value

            If Not supCreateRecordset(glbSQL, TABELA_DINAMICA, glbDatabase, glbDataBaseODBC, TIPO_RECORDSET_EXECUTA, glbPlataforma) Then
                supRollback()
                GoTo PROC_EXIT
            End If

            'Encerrando o recordset de destino para trazer os proximos lote
            RecSaldo.Close()

            RecMovimento.MoveNext()
        Loop

        RecMovimento.Close()

        'Deletando o movimento da Dev no de Entrada para o Almoxarfado de destino
        glbSQL = "DELETE FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifadoDestino.Text
        glbSQL = glbSQL & " and cdAlmoxarifadoOrigem = " & mskcdAlmoxarifado.Text
        glbSQL = glbSQL & " AND cdOperacao = 6 "
        glbSQL = glbSQL & " AND nrDocumento = " & Chr(34) & supDuplicaAspas(txtnrDocumento.Text) & Chr(34)
        If Not supCreateRecordset(glbSQL, TABELA_DINAMICA, glbDatabase, glbDataBaseODBC, TIPO_RECORDSET_EXECUTA, glbPlataforma) Then
            supRollback()
            GoTo PROC_EXIT
        End If

        ' ********************************************************************************
        ' Processando o Recalculo dos dados retificados
        ' ********************************************************************************
        If glfIntegradoCP = True Then
            glfEngrenagemCM.InicializaLancamentos()
        End If

        Dim objProgresso As clsProgresso
        objProgresso = subCriaJanelaProgresso()

        'Chamando funçao para atualizar o saldo do Almoxarifado
        objProgresso.ValorMaximo = UBound6(locMaterial, 1)
        objProgresso.MostraJanela()
        ' Recalculates each material in the origin and then in the destination from the movement
        ' date. A blank code ends the loop early, and any failure rolls back everything.
        For locIndice = 1 To UBound6(locMaterial, 1)
            If locMaterial(locIndice).cdMaterial = "" Then Exit For

            'Refazendo os dados do Movimento Almox para a data informada
            'do parametro e refazendo Lote e Local Fisico 
            If Not funRecalculaMovimento(mskcdAlmoxarifado.Text, _
                locMaterial(locIndice).cdMaterial, _
                CDate6(mskdtMovimento.FormattedText), _
                glfMensagem, _
                glfIntegradoCP, _
                MyBase.Form.Text) Then

                supRollback()
                objProgresso.EscondeJanela()

                If glfMensagem <> "" Then
                    supSMsgBox(glfMensagem, vbExclamation) : GoTo PROC_EXIT
                Else
                    GoTo PROC_EXIT
                End If
            End If

            If Not funRecalculaMovimento(mskcdAlmoxarifadoDestino.Text, _
                locMaterial(locIndice).cdMaterial, _
                CDate6(mskdtMovimento.FormattedText), _
                glfMensagem, _
                glfIntegradoCP, _
                MyBase.Form.Text) Then

                supRollback()
                objProgresso.EscondeJanela()

                If glfMensagem <> "" Then
                    supSMsgBox(glfMensagem, vbExclamation) : GoTo PROC_EXIT
                Else
                    GoTo PROC_EXIT
                End If
            End If

            ' The adjustment uses the launch number saved in locMaterial during the CP step.
            If glfIntegradoCP = True Then
                Call glfEngrenagemCM.InsereLancamentosAcerto(CInt(locMaterial(locIndice).cdMaterial), _
                    locMaterial(locIndice).nrLancamento)
            End If

            objProgresso.Valor = locIndice
        Next

        objProgresso.EscondeJanela()

        If glfIntegradoCP = True Then
            Call glfEngrenagemCM.GravaLancamentosAcerto(CDate6(mskdtMovimento.FormattedText), "")
        End If

        ' The only commit of the reversal.
        supCommitTrans()

' Reached both after the commit and after handled failures, and either way the screen is cleared.
PROC_EXIT:
        supLimpaForm(MyBase.Form)
        Exit Sub

TRATA_ERRO:
        Select Case supVerificaErro(Err)
            Case MSGError.Tratada
                Resume
            Case MSGError.Desabilitada
                supLimpaForm(MyBase.Form)
                Exit Sub
        End Select

' Also reached by fall-through from TRATA_ERRO for any other error result.
PROC_ERR:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub

    Sub sbbButtonBar_Imprime()

        Try
            ' Prints from and to the same document number, using the year of the movement date.
            Call subImprimeVariavel("T", glbcdTransferencia, mskcdAlmoxarifado.Text, txtnrDocumento.Text, txtnrDocumento.Text, Chr(32), String.Empty, String.Empty, Year(CDate(mskdtMovimento.FormattedText)), True, "")
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Resets the arrays to a single unused slot 0, clears the fields and disables all three
    ''' buttons. Grava is enabled again by loading a class, and Estorna and Imprime by loading an
    ''' existing document.
    ''' </summary>
    Sub sbbButtonBar_Limpa()

        Try
            locBloqueado = 0

            mskdtMovimento.Clear()
            mskcdAlmoxarifado.Clear()
            mskdtEmissao.Clear()
            txtnrDocumento.Clear()
            mskcdAlmoxarifadoDestino.Clear()
            mskcdClasseReduzido.Clear()
            barProgresso.Text = "0%"
            glbLoteMaterial = New glbTabMaterial(0) {}
            glbTranLocalFisico = New typTranLocalFisico(0) {}
            Redim6(locMaterial, 0, 0)
            trgMaterial.Rows = 0
            trgMaterial.Refresh(0)

            locMaterialVencimento = New glbTabMaterial(0) {}
            locTranLocalFisico = New typTranMaterialLocalFisico(0) {}
            glbLoteLocal = New glbTabMaterial(0) {}
            locMaterialLocalFisico = New typMaterialLocalFisico(0) {}

            sbbButtonBar.Buttons("Grava").Enabled = False
            sbbButtonBar.Buttons("Estorna").Enabled = False
            sbbButtonBar.Buttons("Imprime").Enabled = False

            mskdtMovimento.Enabled = True
            mskcdAlmoxarifado.Enabled = True
            txtnrDocumento.Enabled = True
            mskdtEmissao.Enabled = True
            mskcdAlmoxarifadoDestino.Enabled = True
            mskcdClasseReduzido.Enabled = True
            picResto.Enabled = False

            ' A default storeroom of 0 means none, so the field stays empty.
            If glbcdAlmoxarifadoPadrao <> 0 Then
                mskcdAlmoxarifado.Text = glbcdAlmoxarifadoPadrao
            End If

            Screen6.MousePointer = MousePointerConstants.vbDefault
            supVoltaCampo(mskcdAlmoxarifado)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Sub Form_Load()

        Try
            locPrimeiraVez = True

            supAtribuiPermissaoBotoes(MyBase.Form)
            supTornaLabelTransparente(MyBase.Form)
            funMudaHelp(MyBase.Form)
            supCentralizaForm(MyBase.Form)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Sub Form_Paint()

        Try
            ' The first Paint clears the form once, after the screen is shown.
            If locPrimeiraVez = True Then
                locPrimeiraVez = False
                supLimpaForm(MyBase.Form)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Sub Form_Unload(ByRef Cancel As Short)

        Try
            ' The engine is released only if the last value of glfIntegradoCP was True.
            If glfIntegradoCP = True Then
                glfEngrenagemCM.Destroi_Servico()
                glfEngrenagemCM = Nothing
            End If
        Catch ex As Exception
            supTrataErro(Err, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Validates the fields in screen order and stops at the first failure. Passing False closes
    ''' the product recordset inside ValidaCdClasseReduzido.
    ''' </summary>
    Private Function ValidaCampos() As Boolean

        Dim RecProduto As DAORecordset
        ValidaCampos = False

        Try
            If Not ValidaCdAlmoxarifado() Then
                Exit Function
            End If
            If Not ValidaDtMovimento() Then
                Exit Function
            End If
            If Not ValidaDtEmissao() Then
                Exit Function
            End If
            If Not ValidaCdAlmoxarifadoDestino() Then
                Exit Function
            End If
            If Not ValidaCdClasseReduzido(False, RecProduto) Then Exit Function

            ValidaCampos = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Function

    Private Function ValidaCdAlmoxarifado() As Boolean
        ValidaCdAlmoxarifado = False
        Try
            If Not supCampoPreenchido(mskcdAlmoxarifado) Then
                Exit Function
            End If

            'Verifica se existe almoxarifado para a UG do usuário
            If Not fugValidaAlmoxarifadoPorUGInformada(CInt(mskcdAlmoxarifado.Text), 9999, glfMensagem) Then
                supSMsgBox(glfMensagem, vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Function
            End If

            'Verifica a permissão do usuário ao almoxarifado
            If Not funPermissaoAlmoxarifado(mskcdAlmoxarifado.Text) Then
                supSMsgBox("Acesso não permitido a este almoxarifado.", vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Function
            End If

            ' A True result from either of these two functions rejects the origin, and no message
            ' is shown here.
            If funAlmoxarifadoTransferencia(mskcdAlmoxarifado.Text, True) = True Then
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Function
            End If

            If funAlmoxEmInventario(mskcdAlmoxarifado.Text) = True Then
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Function
            End If

            If Not funUsuarioAlmoxarife(mskcdAlmoxarifado.Text) Then
                supSMsgBox("A utilização do recurso da Transferência de Almoxarifado Imediata não é permitida. O usuário " & _
                    funRetornoDescricao(glbCdUsuario, "Usuario", _
                    "cdUsuario", "nmUsuario") & _
                    " não está cadastrado como almoxarife para o almoxarifado selecionado: " & mskcdAlmoxarifado.Text & " - " & funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text) & ".", vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Function
            End If

            ValidaCdAlmoxarifado = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    Sub mskcdAlmoxarifado_Leave()

        Try
            If Not supValidaCampo(mskcdAlmoxarifado) Then
                Exit Sub
            End If

            If Not ValidaCdAlmoxarifado() Then
                Exit Sub
            End If

            mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)
            mskcdAlmoxarifado.Enabled = False

            'Procura a data de movimento credenciada para preencher o campo Data de Movimento
            mskdtMovimento.Text = funProcuraDtMovimento(mskcdAlmoxarifado.Text)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Private Function ValidaCdAlmoxarifadoDestino() As Boolean
        ValidaCdAlmoxarifadoDestino = False
        Try
            If Not supCampoPreenchido(mskcdAlmoxarifadoDestino) Then
                Exit Function
            End If

            ' The codes are compared as field text.
            If mskcdAlmoxarifado.Text = mskcdAlmoxarifadoDestino.Text Then
                supSMsgBox("Almoxarifado de origem e destino devem ser diferentes.", vbExclamation)
                supVoltaCampo(mskcdAlmoxarifadoDestino)
                Exit Function
            End If

            ' Cleared first, so the message shown below comes only from this call.
            glfMensagem = ""
            'Verifica se existe almoxarifado para a UG do usuário
            If Not fugValidaAlmoxarifadoPorUGInformada(CInt(mskcdAlmoxarifadoDestino.Text), 9999, glfMensagem) Then
                supSMsgBox(glfMensagem, vbExclamation)
                supVoltaCampo(mskcdAlmoxarifadoDestino)
                Exit Function
            End If

            'Verificando se o Almoxarifado esta em Inventario
            If funAlmoxEmInventario(mskcdAlmoxarifadoDestino.Text) Then
                supVoltaCampo(mskcdAlmoxarifadoDestino)
                Exit Function
            End If

            If Not funUsuarioAlmoxarife(mskcdAlmoxarifadoDestino.Text) Then
                supSMsgBox("A utilização do recurso da Transferência de Almoxarifado Imediata não é permitida. O usuário " & _
                    funRetornoDescricao(glbCdUsuario, "Usuario", _
                    "cdUsuario", "nmUsuario") & _
                    " não está cadastrado como almoxarife para o almoxarifado selecionado: " & mskcdAlmoxarifadoDestino.Text & " - " & funProcuraDsAlmoxarifado(mskcdAlmoxarifadoDestino.Text) & ".", vbExclamation)
                supVoltaCampo(mskcdAlmoxarifadoDestino)
                Exit Function
            End If

            ' The destination must also accept the movement date.
            If Not funVerificaDtMovimento(CShort(mskcdAlmoxarifadoDestino.Text), CDate6(mskdtMovimento.FormattedText)) Then
                supVoltaCampo(mskcdAlmoxarifadoDestino)
                Exit Function
            End If

            ValidaCdAlmoxarifadoDestino = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    Sub mskcdAlmoxarifadoDestino_Leave()

        Try
            If Not supValidaCampo(mskcdAlmoxarifadoDestino) Then
                Exit Sub
            End If

            If Not ValidaCdAlmoxarifadoDestino() Then
                Exit Sub
            End If

            mskcdAlmoxarifadoDestino.Description = funProcuraDsAlmoxarifado(mskcdAlmoxarifadoDestino.Text)
            mskcdAlmoxarifadoDestino.Enabled = False
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Checks that the class exists and then loads the origin balances of its materials. Classes
    ''' are matched by code prefix, so class "3.01" also takes "3.01.05". Only material type 1 with
    ''' a positive quantity or value is included. With parSaidaCampo True, the recordset stays open
    ''' for the caller, who must close it.
    ''' </summary>
    Private Function ValidaCdClasseReduzido(ByVal parSaidaCampo As Boolean, ByRef parRecordSetProduto As DAORecordset) As Boolean

        Dim rsClassificacao As DAORecordset
        Dim strSQL As New System.Text.StringBuilder()

        ValidaCdClasseReduzido = False

        Try
            If Not supCampoPreenchido(mskcdClasseReduzido) Then Exit Function

            strSQL.Clear()
            strSQL.AppendLine("SELECT cdClassificacao")
            strSQL.AppendLine("     , dsClassificacao")
            strSQL.AppendLine("  FROM Classificacao")
            strSQL.AppendLine(" WHERE cdClasseReduzido = {0}", mskcdClasseReduzido.Text)

            If Not supCreateRecordset(strSQL.ToString, TABELA_DINAMICA, glbDatabase, glbDataBaseODBC, TIPO_RECORDSET_CONSULTA, glbPlataforma, rsClassificacao) Then
                supVoltaCampo(txtnrDocumento) : Exit Function
            End If

            ' A class that is not registered sends focus back to the class field.
            If rsClassificacao.RecordCount = 0 Then
                rsClassificacao.Close()
                supSMsgBox("Classificação não cadastrada.", vbExclamation)
                supVoltaCampo(mskcdClasseReduzido)
                Exit Function
            Else
                mskcdClasseReduzido.Description = rsClassificacao("dsClassificacao").Value
            End If

            strSQL.Clear()
            strSQL.AppendLine("SELECT Saldo.sldQuantidade")
            strSQL.AppendLine("     , Saldo.sldValor")
            strSQL.AppendLine("     , Produto.cdMaterial")
            strSQL.AppendLine("  FROM Saldo")
            strSQL.AppendLine(" INNER JOIN Produto")
            strSQL.AppendLine("    ON Saldo.cdMaterial = Produto.cdMaterial")
            strSQL.AppendLine(" INNER JOIN Classificacao")
            strSQL.AppendLine("    ON Produto.cdClasseReduzido = Classificacao.cdClasseReduzido ")
            strSQL.AppendLine(" WHERE Saldo.cdAlmoxarifado = {0}", mskcdAlmoxarifado.Text)
            strSQL.AppendLine("   AND Classificacao.cdClassificacao Like '{0}*'", rsClassificacao("cdClassificacao").Value)
            strSQL.AppendLine("   AND (Saldo.sldQuantidade > 0 OR Saldo.sldValor > 0)")
            strSQL.AppendLine("   AND tpMaterial = 1")
            rsClassificacao.Close()

            If Not supCreateRecordset(strSQL.ToString, TABELA_DINAMICA, glbDatabase, glbDataBaseODBC, TIPO_RECORDSET_CONSULTA, glbPlataforma, parRecordSetProduto) Then
                supVoltaCampo(txtnrDocumento) : Exit Function
            End If

            ' No material with a balance means there is nothing to transfer.
            If parRecordSetProduto.EOF Then
                supSMsgBox("Não há saldos neste almoxarifado.", vbExclamation)
                parRecordSetProduto.Close()
                supVoltaCampo(mskcdClasseReduzido)
                Exit Function
            End If

            If Not parSaidaCampo Then
                parRecordSetProduto.Close()
            End If

            ValidaCdClasseReduzido = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Function

    ''' <summary>
    ''' Loads every material returned for the class. A material with a nonzero balance also gets its
    ''' lots, its lot-location totals and its location balances appended to the class arrays. Each
    ''' material, even one with a zero balance, then gets a locMaterial entry, which it either
    ''' updates or appends.
    ''' </summary>
    Sub mskcdClasseReduzido_Leave()

        Dim RecProduto, RecMovimentoVencimento, RecMovimentoLocal As DAORecordset
        Dim strMaterial As String = ""
        Dim strQtdeAtual As String = ""
        Dim strDsMaterial As String = ""
        Dim strDsUnidade As String = ""

        Try
            If Not supValidaCampo(mskcdClasseReduzido) Then
                Exit Sub
            End If

            If Not ValidaCdClasseReduzido(True, RecProduto) Then Exit Sub

            'Abrindo a ampulheta
            Screen6.MousePointer = MousePointerConstants.vbHourglass
            ' ********************************************************************************
            ' Processando os dados da tabela Saldo Lote
            ' ********************************************************************************
            RecProduto.MoveLast(0)
            RecProduto.MoveFirst()
            Do While RecProduto.EOF = False
                strMaterial = RecProduto("cdMaterial").Value
                strDsMaterial = funProcuraDaProduto(CInt(strMaterial), 1, 0)
                strDsUnidade = funProcuraDsUnidadeMaterial(CInt(strMaterial))
                ' A nonzero glbDtAnterior makes the balance read at the movement date instead of
                ' the current balance.
                If glbDtAnterior <> 0 Then
                    strQtdeAtual = (Format6(funProcuraQtdeSaldoData(mskcdAlmoxarifado.Text, strMaterial, CDate6(mskdtMovimento.FormattedText), 0), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Calculo), 0, 0))
                Else
                    strQtdeAtual = (Format6(funProcuraQtdeSaldo(mskcdAlmoxarifado.Text, strMaterial), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Calculo), 0, 0))
                End If
                Dim intEmLote As Short
                Dim intEmLocalFisico As Short
                If (CDec(strQtdeAtual) <> 0) Then
                    intEmLocalFisico = funProcurainLocalFisico(CInt(strMaterial))
                    intEmLote = funProcurainVencimento(CInt(strMaterial))

                    If intEmLote <> 0 Then
                        ' For each lot and validity, keeps only the last movement on or before the
                        ' movement date (latest date, then highest launch) and only positive
                        ' balances, ordered by validity and then lot.
                        If glbDtAnterior <> 0 Then
                            glbSQL = "select M1.cdAlmoxarifado, M1.cdMaterial, M1.nrLote, M1.dtValidade, M1.sldQuantidade"
                            glbSQL = glbSQL & " from MovimentoVencimento M1"
                            glbSQL = glbSQL & " where M1.cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                            glbSQL = glbSQL & "   and M1.cdMaterial = " & strMaterial
                            glbSQL = glbSQL & "   and M1.nrLancamento = (select top 1 (M3.nrLancamento)"
                            glbSQL = glbSQL & "                          from MovimentoVencimento M3"
                            glbSQL = glbSQL & "                          where M3.cdAlmoxarifado = M1.cdAlmoxarifado"
                            glbSQL = glbSQL & "                            and M3.cdMaterial = M1.cdMaterial"
                            glbSQL = glbSQL & "                            and M3.nrLote = M1.nrLote"
                            glbSQL = glbSQL & "                            and M3.dtValidade = M1.dtValidade"
                            glbSQL = glbSQL & "                            and M3.dtMovimento <= #" & Format6(mskdtMovimento.Text, "mm/dd/yyyy", 0, 0) & "#"
                            glbSQL = glbSQL & "                          order by M3.dtMovimento desc, M3.nrLancamento desc)"
                            glbSQL = glbSQL & "   and M1.sldQuantidade > 0"
                            glbSQL = glbSQL & " order by M1.dtValidade, M1.nrLote"
                            If Not supCreateRecordset(glbSQL, TABELA_DINAMICA, glbDatabase, glbDataBaseODBC, TIPO_RECORDSET_CONSULTA, glbPlataforma, RecMovimentoVencimento) Then
                                Screen6.MousePointer = MousePointerConstants.vbDefault : RecProduto.Close() : Exit Sub
                            End If
                        Else
                            glbSQL = "SELECT * FROM MaterialVencimento"
                            glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                            glbSQL = glbSQL & " AND cdMaterial = " & strMaterial
                            If Not supCreateRecordset(glbSQL, TABELA_DINAMICA, glbDatabase, glbDataBaseODBC, TIPO_RECORDSET_CONSULTA, glbPlataforma, RecMovimentoVencimento) Then Screen6.MousePointer = MousePointerConstants.vbDefault : RecProduto.Close() : Exit Sub
                        End If

                        Do While RecMovimentoVencimento.EOF = False
                            ReDim Preserve locMaterialVencimento(UBound6(locMaterialVencimento, 1) + 1)
                            locMaterialVencimento(UBound6(locMaterialVencimento, 1)).cdAlmoxarifado = mskcdAlmoxarifado.Text
                            locMaterialVencimento(UBound6(locMaterialVencimento, 1)).cdMaterial = Val(strMaterial)
                            locMaterialVencimento(UBound6(locMaterialVencimento, 1)).lote = RecMovimentoVencimento("nrLote").Value
                            locMaterialVencimento(UBound6(locMaterialVencimento, 1)).dtValidade = RecMovimentoVencimento("dtValidade").Value
                            locMaterialVencimento(UBound6(locMaterialVencimento, 1)).qtdeMaterial = Format6(RecMovimentoVencimento("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Calculo), 0, 0)
                            RecMovimentoVencimento.MoveNext()
                        Loop

                        RecMovimentoVencimento.Close()
                    End If

                    If (intEmLocalFisico) Then
                        ' ********************************************************************************
                        ' Processando os dados do Saldo Local Físico para a data informada do parâmetro 
                        ' ********************************************************************************
                        glbSQL = "select cdAlmoxarifado, cdMaterial, cdLocalFisicoReduzido, nrLote, dtValidade, sum(qtdeMovimentada) As sldMovimentado"
                        glbSQL = glbSQL & " From movimentolotelocal"
                        glbSQL = glbSQL & " Where cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                        glbSQL = glbSQL & " and cdmaterial = " & strMaterial
                        glbSQL = glbSQL & " group by cdAlmoxarifado, cdMaterial, cdLocalFisicoReduzido, nrLote, dtValidade "
                        glbSQL = glbSQL & " Having Sum(qtdeMovimentada) > 0 "
                        If Not supCreateRecordset(glbSQL, TABELA_DINAMICA, glbDatabase, glbDataBaseODBC, TIPO_RECORDSET_CONSULTA, glbPlataforma, RecMovimentoLocal) Then
                            Screen6.MousePointer = MousePointerConstants.vbDefault : RecProduto.Close() : Exit Sub
                        End If
                        Do While RecMovimentoLocal.EOF = False
                            '--> Verificando se o próprio item não faz parte de um determinado local fisico
                            ReDim Preserve locTranLocalFisico(UBound6(locTranLocalFisico, 1) + 1)
                            locTranLocalFisico(UBound6(locTranLocalFisico, 1)).cdAlmoxarifadoOrigem = mskcdAlmoxarifado.Text
                            locTranLocalFisico(UBound6(locTranLocalFisico, 1)).cdAlmoxarifadoDestino = mskcdAlmoxarifadoDestino.Text
                            locTranLocalFisico(UBound6(locTranLocalFisico, 1)).cdMaterial = strMaterial
                            locTranLocalFisico(UBound6(locTranLocalFisico, 1)).cdLocalFisicoOrigem = RecMovimentoLocal("cdLocalFisicoReduzido").Value
                            locTranLocalFisico(UBound6(locTranLocalFisico, 1)).cdLocalFisicoDestino = RecMovimentoLocal("cdLocalFisicoReduzido").Value
                            locTranLocalFisico(UBound6(locTranLocalFisico, 1)).qtdeMaterial = RecMovimentoLocal("sldMovimentado").Value
                            locTranLocalFisico(UBound6(locTranLocalFisico, 1)).lote = RecMovimentoLocal("nrLote").Value
                            locTranLocalFisico(UBound6(locTranLocalFisico, 1)).dtValidade = RecMovimentoLocal("dtValidade").Value
                            RecMovimentoLocal.MoveNext()
                        Loop
                        RecMovimentoLocal.Close()
                    End If

                    ' ********************************************************************************
                    ' Processando os dados do Saldo Local Físico
                    ' ********************************************************************************
                    glbSQL = "SELECT * FROM SaldoLocalFisico"
                    glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                    glbSQL = glbSQL & " AND cdMaterial = " & strMaterial
                    If Not supCreateRecordset(glbSQL, TABELA_DINAMICA, glbDatabase, glbDataBaseODBC, TIPO_RECORDSET_CONSULTA, glbPlataforma, RecMovimentoLocal) Then
                        Screen6.MousePointer = MousePointerConstants.vbDefault : RecProduto.Close() : Exit Sub
                    End If

                    Do While RecMovimentoLocal.EOF = False
                        ReDim Preserve locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1) + 1)
                        locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).cdAlmoxarifado = mskcdAlmoxarifado.Text
                        locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).cdLocalFisicoReduzido = RecMovimentoLocal("cdLocalFisicoReduzido").Value
                        locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).cdMaterial = strMaterial
                        locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).dsLocalFisico = funProcuraDsLocalFisico(RecMovimentoLocal("cdLocalFisicoReduzido").Value)
                        locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).qtdeMaterial = Format6(RecMovimentoLocal("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Calculo), 0, 0)
                        locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).sldQuantidade = Format6(RecMovimentoLocal("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Calculo), 0, 0)
                        RecMovimentoLocal.MoveNext()
                    Loop
                    RecMovimentoLocal.Close()
                End If
                ' When no entry matches, the For loop leaves locIndice at upper bound + 1. For
                ' example, with 3 entries it ends at 4, and the code below grows the array to 4
                ' and fills that slot.
                For locIndice = 1 To UBound6(locMaterial, 1)
                    If locMaterial(locIndice).cdMaterial = strMaterial Then
                        locMaterial(locIndice).nmMaterial = strDsMaterial
                        locMaterial(locIndice).NmUnidade = strDsUnidade
                        locMaterial(locIndice).qtdeMaterial = strQtdeAtual : Exit For
                    End If
                Next
                If locIndice > UBound6(locMaterial, 1) Then
                    RedimPreserve6(locMaterial, 0, UBound6(locMaterial, 1) + 1)
                    locMaterial(locIndice).cdMaterial = strMaterial
                    locMaterial(locIndice).nmMaterial = strDsMaterial
                    locMaterial(locIndice).NmUnidade = strDsUnidade
                    locMaterial(locIndice).qtdeMaterial = strQtdeAtual
                End If

                ' Grava becomes available only while no existing document is loaded and the date
                ' is not blocked.
                If Not sbbButtonBar.Buttons("Estorna").Enabled Then
                    If Not locBloqueado Then sbbButtonBar.Buttons("Grava").Enabled = True
                End If

                RecProduto.MoveNext()
            Loop
            ' The row count follows the 1-based upper bound, so the unused slot 0 is never shown.
            trgMaterial.Rows = UBound6(locMaterial, 1)
            trgMaterial.Refresh(0)
            trgMaterial.RowIndex = UBound6(locMaterial, 1)
            trgMaterial.Refresh(0)
            barProgresso.Text = "0%"

            'Fechando a ampulheta
            Screen6.MousePointer = MousePointerConstants.vbDefault

            RecProduto.Close()
            mskcdClasseReduzido.Enabled = False
        Catch ex As Exception
            'Fechando a ampulheta
            Screen6.MousePointer = MousePointerConstants.vbDefault

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Sub mskdtEmissao_Enter()

        Try
            ' An empty emission date defaults to the movement date.
            If String.IsNullOrEmpty(mskdtEmissao.Text) Then
                mskdtEmissao.Text = mskdtMovimento.Text
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Private Function ValidaDtEmissao() As Boolean
        Dim datEmissao As Date
        ValidaDtEmissao = False

        Try
            If Not supValidaData(mskdtEmissao, datEmissao) Then Exit Function

            ' A negative day difference means the emission is later than the movement. For
            ' example, emission on day 12 and movement on day 10 gives -2, which is rejected.
            If DateDiff6("d", mskdtEmissao.FormattedText, mskdtMovimento.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                supSMsgBox("Data de Emissão não pode ser maior que a data de Movimento.", vbExclamation)
                supVoltaCampo(mskdtEmissao)
                Exit Function
            End If

            ValidaDtEmissao = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Function

    Sub mskdtEmissao_Leave()

        Dim dtAux As Date

        Try
            If Not supValidaCampo(mskdtEmissao) Then Exit Sub
            ' The movement date must be valid too, because ValidaDtEmissao compares the two.
            If Not supValidaData(mskdtMovimento, dtAux) Then Exit Sub
            If Not ValidaDtEmissao() Then Exit Sub

            mskdtEmissao.Enabled = False
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Private Function ValidaDtMovimento() As Boolean
        Dim datAux As Date
        ValidaDtMovimento = False

        Try
            If Not supValidaData(mskdtMovimento, datAux) Then Exit Function
            If funDataMaior(mskdtMovimento) Then Exit Function

            ' The date must not be earlier than the storeroom's last movement date.
            If DateDiff6("d", funProcuraDtMovimento(mskcdAlmoxarifado.Text), mskdtMovimento.Text, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                supSMsgBox("A data utiliza para realizar a Transferência Global " & _
                    "não pode ser menor que a data do último movimento (" & funProcuraDtMovimento(mskcdAlmoxarifado.Text) & _
                    ") do Almoxarifado " & mskcdAlmoxarifado.Text & " - " & mskcdAlmoxarifado.Description & ".", vbExclamation)
                supVoltaCampo(mskdtMovimento)
                Exit Function
            End If

            If Not funVerificaDtMovimento(mskcdAlmoxarifado.Text, CDate6(mskdtMovimento.FormattedText)) Then
                supVoltaCampo(mskdtMovimento) : Exit Function
            End If

            ValidaDtMovimento = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    Sub mskdtMovimento_Leave()

        Try
            If Not supValidaCampo(mskdtMovimento) Then Exit Sub
            ' Without an origin storeroom, the date is cleared, because the checks below depend on
            ' it.
            If Not supCampoPreenchido(mskcdAlmoxarifado) Then mskdtMovimento.Clear() : Exit Sub
            If Not ValidaDtMovimento() Then Exit Sub

            mskdtMovimento.Enabled = False

            'Buscando a Flag p/ integração com a Contabilidade Pública
            'para o exercicio relacionado à data de Movimento
            glfIntegradoCP = glfEngrenagemCM.funNBCaspAtivo(Year(CDate6(mskdtMovimento.FormattedText)))
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String)

        Select Case parEvento
            Case "Estorna"
                cmdEstorno_Click()
        End Select

    End Sub

    ''' <summary>
    ''' The grid asks for each cell. Row n reads locMaterial(n), and columns 1 to 4 show code, name,
    ''' unit and quantity.
    ''' </summary>
    Sub trgMaterial_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgMaterial.Fetch

        Try
            Select Case col
                Case 1
                    Value = Format6(locMaterial(Row).cdMaterial, "0", 0, 0)
                Case 2
                    Value = locMaterial(Row).nmMaterial
                Case 3
                    Value = locMaterial(Row).NmUnidade
                Case 4
                    Value = Format6(locMaterial(Row).qtdeMaterial, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)
            End Select
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Sub trgMaterial_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String)

        Try
            If col = 2 Then
                Value = locMaterial(Row).nmMaterial
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Sub txtnrDocumento_Leave()

        Dim RecMovimento, recMovimentoLocal As DAORecordset

        Try
            If Not supValidaCampo(txtnrDocumento) Then Exit Sub
            If Not supCampoPreenchido(mskcdAlmoxarifado) Then Exit Sub

            picResto.Enabled = True

            ' A blank number skips the lookup. The save path then treats the number as not yet
            ' assigned.
            If Trim(txtnrDocumento.Text) <> "" Then
                glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND cdOperacao = 5 "
                glbSQL = glbSQL & " AND nrDocumento = " & Chr(34) & supDuplicaAspas(txtnrDocumento.Text) & Chr(34)
                If Not supCreateRecordset(glbSQL, TABELA_DINAMICA, glbDatabase, glbDataBaseODBC, TIPO_RECORDSET_CONSULTA, glbPlataforma, RecMovimento) Then
                    supVoltaCampo(txtnrDocumento) : Exit Sub
                End If

                ' An existing operation 5 document puts the screen in reversal mode. Its date,
                ' emission and destination are loaded, locMaterial is filled from qtdeTransferida,
                ' and Estorna and Imprime are enabled.
                If Not RecMovimento.EOF Then
                    'Verifica se o documento cadastrado no Movimento não é proveniente da Transferencia de Almoxarifado Futura
                    If funAlmoxarifadoTransferencia(RecMovimento("cdAlmoxarifadoDestino").Value, False) Then
                        supSMsgBox("A utilização da Transferência de Almoxarifado Futura para esta funcionalidade não será permitida.", vbExclamation)
                        supVoltaCampo(txtnrDocumento) : Exit Sub
                    End If
                    supSMsgBox("Documento já cadastrado. Alteração não permitida.", vbExclamation)
                    mskdtMovimento.Text = RecMovimento("dtMovimento").Value
                    mskdtEmissao.Text = RecMovimento("dtEmissao").Value
                    mskcdAlmoxarifadoDestino.Text = RecMovimento("cdAlmoxarifadoDestino").Value
                    mskcdAlmoxarifadoDestino.Description = funProcuraDsAlmoxarifado(mskcdAlmoxarifadoDestino.Text)

                    locIndice = 0

                    Do While RecMovimento.EOF = False
                        locIndice += 1
                        RedimPreserve6(locMaterial, 0, UBound6(locMaterial, 1) + 1)
                        locMaterial(locIndice).cdMaterial = RecMovimento("cdMaterial").Value
                        locMaterial(locIndice).nmMaterial = funProcuraDaProduto(RecMovimento("cdMaterial").Value, 1, 0)
                        locMaterial(locIndice).NmUnidade = funProcuraDsUnidadeMaterial(RecMovimento("cdMaterial").Value)
                        locMaterial(locIndice).qtdeMaterial = RecMovimento("qtdeTransferida").Value
                        RecMovimento.MoveNext()
                    Loop
                    trgMaterial.Rows = UBound6(locMaterial, 1)
                    trgMaterial.Refresh(0)
                    trgMaterial.RowIndex = UBound6(locMaterial, 1)
                    trgMaterial.Refresh(0)

                    sbbButtonBar.Buttons("Estorna").Enabled = True
                    sbbButtonBar.Buttons("Imprime").Enabled = True

                    picResto.Enabled = False

                    'Carregando os locais físicos caso contenha
                    glbSQL = "select M.cdAlmoxarifado, M.cdMaterial, MLF.cdLocalFisicoReduzido, MLF.qtdeEntrada "
                    glbSQL = glbSQL & " from Movimento M "
                    glbSQL = glbSQL & " inner join MovimentoLocalFisico MLF on (MLF.cdAlmoxarifado = M.cdAlmoxarifado"
                    glbSQL = glbSQL & "                                     and MLF.cdMaterial = M.cdMaterial"
                    glbSQL = glbSQL & "                                     and MLF.nrLancamento = M.nrLancamento"
                    glbSQL = glbSQL & "                                     and MLF.dtMovimento = M.dtMovimento)"
                    glbSQL = glbSQL & " where M.cdAlmoxarifadoOrigem = " & mskcdAlmoxarifado.Text
                    glbSQL = glbSQL & "   and M.cdAlmoxarifadoDestino = " & mskcdAlmoxarifadoDestino.Text
                    glbSQL = glbSQL & "   and M.nrDocumento = " & Chr(34) & supDuplicaAspas(txtnrDocumento.Text) & Chr(34)
                    glbSQL = glbSQL & "   and M.cdOperacao = 6"
                    glbSQL = glbSQL & " order by M.cdAlmoxarifado, M.cdMaterial, MLF.cdLocalFisicoReduzido"
                    If Not supCreateRecordset(glbSQL, TABELA_DINAMICA, glbDatabase, glbDataBaseODBC, TIPO_RECORDSET_CONSULTA, glbPlataforma, recMovimentoLocal) Then
                        supVoltaCampo(txtnrDocumento) : Exit Sub
                    End If

                    ' Resets the array to slot 0 before appending.
                    ReDim locTranLocalFisico(0)
                    Do While recMovimentoLocal.EOF = False
                        ReDim Preserve locTranLocalFisico(UBound6(locTranLocalFisico, 1) + 1)
                        locTranLocalFisico(UBound6(locTranLocalFisico, 1)).cdAlmoxarifadoDestino = recMovimentoLocal("cdAlmoxarifado").Value
                        locTranLocalFisico(UBound6(locTranLocalFisico, 1)).cdMaterial = recMovimentoLocal("cdMaterial").Value
                        locTranLocalFisico(UBound6(locTranLocalFisico, 1)).cdLocalFisicoDestino = recMovimentoLocal("cdLocalFisicoReduzido").Value
                        locTranLocalFisico(UBound6(locTranLocalFisico, 1)).qtdeMaterial = Format6(recMovimentoLocal("qtdeEntrada").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Calculo), 0, 0)
                        recMovimentoLocal.MoveNext()
                    Loop

                    recMovimentoLocal.Close()
                Else
                    'Incluir AAAA em branco acompanhando o documento 
                    'quando no parametro de Produtos a transferencia for número sequencial
                    If Not glbinTransferenciaGeral AndAlso _
                        Val(txtnrDocumento.Text) > 0 AndAlso _
                        (InStr(txtnrDocumento.Text, "/") = 0) Then

                        txtnrDocumento.Text = txtnrDocumento.Text & "/" & Format6(mskdtMovimento.FormattedText, "yyyy", 0, 0)
                    End If

                    If Not funConsisteCampoNumeracaoAno(txtnrDocumento.Text, glbinTransferenciaGeral) Then
                        supVoltaCampo(txtnrDocumento)
                        Exit Sub
                    End If

                End If

                RecMovimento.Close()
            End If

            txtnrDocumento.Enabled = False

            ' A blocked movement date disables both Grava and Estorna, and locBloqueado keeps a
            ' later class load from enabling Grava.
            If Not funVerificaDtBloqueio(mskcdAlmoxarifado.Text, CDate6(mskdtMovimento.FormattedText), True) Then
                locBloqueado = True
                sbbButtonBar.Buttons("Grava").Enabled = False
                sbbButtonBar.Buttons("Estorna").Enabled = False
                trgMaterial.Refresh(0)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

End Class
