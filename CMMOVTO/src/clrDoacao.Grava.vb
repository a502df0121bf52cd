Option Strict Off
Option Explicit On

Imports [AS].Comum.ModAcessoBanco
Imports [AS].Comum
Imports [AS].Comum.modPROCURA

Imports CM.Comum.modCMUG
Imports CM.Comum.modCMLIB
Imports CM.Comum.modCMINV
Imports CM.Comum.modRECALC
Imports CM.Comum.modCMFD
Imports CM.Comum.modRELATVAR

Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SUControls
Imports System.DBNull
Imports [AS].Comum.modXLIB
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6VariantMethods

Partial Public Class clrDoacao
    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' Saves a donation note from the in-memory grid (locMaterial, with its lot rows in
    ''' locMaterialVencimento and location rows in locMaterialLocalFisico). It validates the grid,
    ''' reserves movement numbers and opens a transaction. Inside it, it undoes removed materials,
    ''' writes NotaFiscal, ItemNota, Movimento, Saldo, lot and location rows, optionally records
    ''' immediate application, recalculates later movements and posts accounting entries, then
    ''' commits once. The Estorna button's Enabled state is what selects the edit path over the
    ''' new-note path throughout.
    ''' </summary>
    Public Sub sbbButtonBar_Grava()
        ' Until TrataErro is installed further down, a runtime error in the validation stage lands
        ' in GravaErro. That handler only shows the translated error and leaves the typed data on
        ' the form.
        On Error GoTo GravaErro

        Dim snpSaldo As DAORecordset

        Dim snpNotaFiscal As DAORecordset

        Dim snpMaterialFornecedor As DAORecordset

        Dim snpSaldoLocalFisicoMensal As DAORecordset

        Dim ObjNota As typMovimentoLoteLocal

        Dim locCusto As Object

        Dim locMaxValor As Decimal

        Dim locLocalFisico As Short

        Dim locVencimento As Short

        Dim locIndiceLocal As Short

        Dim locMesAno As Integer

        Dim clsLote As New [AS].Comum.clsMaterialVencimento

        Dim locValor As Decimal

        Dim locControle As Integer

        ' The form-level permission check runs before anything else; leaving here changes neither
        ' the form nor the database.
        If Not supPermiteGravacao(Me.Form, False, True) Then Exit Sub

        ' Field-level checks live in ValidaCampos; the checks below look at the material grid as a
        ' whole.
        If Not ValidaCampos() Then Exit Sub

        ' :: VERIFICA SE EXISTE ALGUM MATERIAL NESTA NOTA
        '   -----------------------------------------------
        If UBound6(locMaterial, 1) = 0 Then
            ' The material arrays are used from index 1 upward, so an upper bound of 0 means the
            ' grid is empty; focus goes back to the material code field.
            supSMsgBox("Informe pelo menos um material.", vbExclamation)
            supVoltaCampo(mskcdMaterial)
            Exit Sub
        End If

        ' :: VERIFICA SE ALGUM DOS ITENS DESTÀ NOTA NÃO É FARÁ PARTE DE UM
        ' :: MOVIMENTO DE ENTRADA DE ALMOXARIFADO NORMAL (ENTRADA SIMPLES
        ' :: EM ALMOXARIFADO).
        ' ----------------------------------------------------------------
        For locIndiceLocal = 1 To UBound6(locMaterial, 1)
            ' The first non-stockable material stops the save. Its code and description are copied
            ' back into the entry fields so the user lands on the offending row.
            If Not funProcurainEstocavel(CInt(locMaterial(locIndiceLocal).cdMaterial)) Then
                supSMsgBox("Material " & locMaterial(locIndiceLocal).cdMaterial & "-" & locMaterial(locIndiceLocal).nmMaterial & " não é estocável, não sendo possível a operação.", vbExclamation)
                mskcdMaterial.Text = locMaterial(locIndiceLocal).cdMaterial
                mskcdMaterial.Description = locMaterial(locIndiceLocal).nmMaterial
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If
        Next

        ' :: VERIFICA SE ALGUM DOS ITENS DESTÀ NOTA NÃO ESTÀ AFETADO POR
        ' :: UM TRANSFERENCIA FUTURA. CASO ISSO EVENTUALMENTE OCORRER,
        ' :: NÃO FARÁ SENTIDO GRAVAR E RECALCULAR OS MOVIMENTOS, O QUE ALTERA
        ' :: INDEVIDAMENTE OS SALDOS.
        ' ----------------------------------------------------------------
        For locIndice = 1 To UBound6(locMaterial, 1)
            ' funVerificaMaterial decides per material whether saving may continue. On a false
            ' result the method leaves without a message of its own and before any database write.
            If Not funVerificaMaterial(CInt(locMaterial(locIndice).cdMaterial)) Then Exit Sub
        Next

        ' The total note value is the sum of unit price times quantity. For example, 100 × 12.50
        ' plus 4 × 250.00 gives 2,250.00, and that same total is later written to vlTotalProduto
        ' and vlTotalNota.
        locValor = 0
        For locIndice = 1 To UBound6(locMaterial, 1)
            ' CDec is applied to both grid strings so the product is computed in Decimal, not in
            ' floating point.
            locValor = locValor + (CDec(locMaterial(locIndice).vlPrecoUnitario) * CDec(locMaterial(locIndice).qtdeMaterial))
        Next

        ' A total of one billion or more is refused here, before any number is reserved or any
        ' table is touched.
        If locValor >= 1000000000 Then
            supSMsgBox("O valor total da operação não pode ser superior a 1.000.000.000,00.", vbExclamation)
            Exit Sub
        End If


        '' :: VERIFICA QUANTIDADES DO LOCAL FISICO INFORMADAS ERRADAMENTE
        '' ----------------------------------------------------------------
        locLocalFisico = 0
        For locIndice = 1 To UBound6(locMaterial, 1)
            ' Materials that need a physical location (the lookup returns -1) must have typed
            ' location rows whose quantities add up exactly to the material quantity. For example,
            ' locations of 6 and 3 against a quantity of 10 give 9, and the save is refused by the
            ' check below.
            If funProcurainLocalFisico(CInt(locMaterial(locIndice).cdMaterial)) = -1 Then
                locMaxValor = 0
                For locIndiceLocal = 1 To UBound6(locMaterialLocalFisico, 1)
                    If CInt(locMaterial(locIndice).cdMaterial) = locMaterialLocalFisico(locIndiceLocal).cdMaterial Then
                        locLocalFisico = -1
                        ' Every location row of the same material adds to the sum, so a material
                        ' split across several locations is checked as one total.
                        locMaxValor = locMaxValor + CDec(locMaterialLocalFisico(locIndiceLocal).qtdeMaterial)
                    End If
                Next

                ' This branch is reached when no location row matched. The unit, quantity and
                ' costs of the row are put back in the entry fields before focus moves to the
                ' material.
                If locLocalFisico = 0 Then
                    supSMsgBox("Local Físico do Material não foi digitado.", vbExclamation)
                    mskcdMaterial.Text = locMaterial(locIndice).cdMaterial
                    mskcdMaterial.Description = locMaterial(locIndice).nmMaterial
                    txtsgUnidade.Text = locMaterial(locIndice).NmUnidade
                    txtqtdeMaterial.Text = locMaterial(locIndice).qtdeMaterial
                    txtvlCustoUnitario.Text = locMaterial(locIndice).vlPrecoUnitario
                    txtvlCustoMedio.Text = locMaterial(locIndice).vlCustoMedio
                    supVoltaCampo(mskcdMaterial)
                    Exit Sub
                End If

                ' The comparison is Decimal, so a difference in any decimal place is enough to
                ' refuse the save.
                If locMaxValor <> CDec(locMaterial(locIndice).qtdeMaterial) Then
                    supSMsgBox("Quantidade informada no Local Físico do Material é" & vbCr & "diferente do total do Material.", vbExclamation)
                    mskcdMaterial.Text = locMaterial(locIndice).cdMaterial
                    mskcdMaterial.Description = locMaterial(locIndice).nmMaterial
                    txtsgUnidade.Text = locMaterial(locIndice).NmUnidade
                    txtqtdeMaterial.Text = locMaterial(locIndice).qtdeMaterial
                    txtvlCustoUnitario.Text = locMaterial(locIndice).vlPrecoUnitario
                    txtvlCustoMedio.Text = locMaterial(locIndice).vlCustoMedio
                    supVoltaCampo(mskcdMaterial)
                    Exit Sub
                End If

            End If
        Next

        ' :: VERIFICA QUANTIDADES DO VENCIMENTO INFORMADAS ERRADAMENTE
        ' ----------------------------------------------------------------
        locVencimento = 0
        locMaxValor = 0
        For locIndice = 1 To UBound6(locMaterial, 1)
            ' Lot-controlled materials follow the same rule as locations, with one extra step. The
            ' query checks whether lots already recorded under this note and material appear in
            ' movements of operations 1, 2, 4, 5 or 9; if they do, the material counts as having
            ' lots even when none were typed.
            If funProcurainVencimento(CInt(locMaterial(locIndice).cdMaterial)) = -1 Then
                glbSQL = "SELECT MovimentoVencimento.nrLote FROM MovimentoVencimento, Movimento"
                glbSQL = glbSQL & " WHERE MovimentoVencimento.nrLancamento = Movimento.nrLancamento"
                glbSQL = glbSQL & " AND MovimentoVencimento.cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
                glbSQL = glbSQL & " AND MovimentoVencimento.cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND Movimento.cdOperacao IN (1, 2, 4, 5, 9) "
                glbSQL = glbSQL & " AND MovimentoVencimento.nrLote IN"
                glbSQL = glbSQL & " (SELECT nrLote FROM MovimentoVencimento, Movimento"
                glbSQL = glbSQL & " WHERE Movimento.nrLancamento = MovimentoVencimento.nrLancamento"
                glbSQL = glbSQL & " AND Movimento.cdOperacao = 7"
                glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND Movimento.cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
                ' The note number is quoted with inner quotes doubled by supDuplicaAspas. An empty
                ' series is stored and searched as a single space, and every nrSerie comparison in
                ' this method uses that same substitution so the keys match.
                glbSQL = glbSQL & " AND Movimento.nrDocumento = """ & supDuplicaAspas(msknrNota.Text) & """ "

                glbSQL = glbSQL & " AND Movimento.nrSerie = """ & supDuplicaAspas(If(Not String.IsNullOrEmpty(txtnrSerie.Text), txtnrSerie.Text, " ")) & """)"
                ' If the query cannot be opened, the method leaves without a message, still before
                ' any write.
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, ABSOLUTA, glbPlataforma, snpMovimentoVencimento) Then Exit Sub
                ' Any row returned is enough; the rows themselves are not read.
                If Not snpMovimentoVencimento.EOF Then locVencimento = -1
                snpMovimentoVencimento.Close()

                locMaxValor = 0
                ' This sums the typed lot quantities for the material. The total must equal the
                ' material quantity: lots of 5 and 5 for a quantity of 10 pass, while 5 and 4 fail
                ' with the message below.
                For locIndiceLocal = 1 To UBound6(locMaterialVencimento, 1)
                    If CInt(locMaterial(locIndice).cdMaterial) = _
                        locMaterialVencimento(locIndiceLocal).cdMaterial Then

                        ' A single typed lot row for the material is enough to mark lots as
                        ' entered.
                        locVencimento = -1
                        locMaxValor = locMaxValor + CDec(locMaterialVencimento(locIndiceLocal).qtdeMaterial)
                    End If
                Next
                If locVencimento = 0 Then
                    supSMsgBox("Vencimento do Material não foi digitado.", vbExclamation)
                    mskcdMaterial.Text = locMaterial(locIndice).cdMaterial
                    mskcdMaterial.Description = locMaterial(locIndice).nmMaterial
                    txtsgUnidade.Text = locMaterial(locIndice).NmUnidade
                    txtqtdeMaterial.Text = locMaterial(locIndice).qtdeMaterial
                    txtvlCustoUnitario.Text = locMaterial(locIndice).vlPrecoUnitario
                    txtvlCustoMedio.Text = locMaterial(locIndice).vlCustoMedio
                    supVoltaCampo(mskcdMaterial)
                    Exit Sub
                End If

                If locMaxValor <> CDec(locMaterial(locIndice).qtdeMaterial) Then
                    supSMsgBox("Quantidade informada nos lotes do Material é" & vbCr & "diferente do total do Material.", vbExclamation)
                    mskcdMaterial.Text = locMaterial(locIndice).cdMaterial
                    mskcdMaterial.Description = locMaterial(locIndice).nmMaterial
                    txtsgUnidade.Text = locMaterial(locIndice).NmUnidade
                    txtqtdeMaterial.Text = locMaterial(locIndice).qtdeMaterial
                    txtvlCustoUnitario.Text = locMaterial(locIndice).vlPrecoUnitario
                    txtvlCustoMedio.Text = locMaterial(locIndice).vlCustoMedio
                    supVoltaCampo(mskcdMaterial)
                    Exit Sub
                End If

            End If
        Next

        ' The shared recordsets may or may not be open at this point. Their Close calls therefore
        ' run under Resume Next, so closing one that is not open raises nothing.
        On Error Resume Next
        snpMovimento.Close()
        snpMovimentoVencimento.Close()
        snpMaterialVencimento.Close()

        ' In edit mode, a lot-controlled material blocks the whole change when its lots from this
        ' note were already used by operations 1, 2, 4, 5 or 9. Because of this check, the later
        ' lot rewrite for such materials only runs when no such use exists.
        If sbbButtonBar.Buttons("Estorna").Enabled = True Then
            For locIndice = 1 To UBound6(locMaterial, 1)
                If funProcurainVencimento(CInt(locMaterial(locIndice).cdMaterial)) = -1 Then
                    glbSQL = "SELECT MovimentoVencimento.* FROM MovimentoVencimento, Movimento"
                    glbSQL = glbSQL & " WHERE MovimentoVencimento.nrLancamento ="
                    glbSQL = glbSQL & " Movimento.nrLancamento AND MovimentoVencimento.cdMaterial ="
                    glbSQL = glbSQL & CInt(locMaterial(locIndice).cdMaterial) & " AND MovimentoVencimento.cdAlmoxarifado ="
                    glbSQL = glbSQL & mskcdAlmoxarifado.Text & " AND Movimento.cdOperacao IN (1, 2, 4, 5, 9)"
                    glbSQL = glbSQL & " AND MovimentoVencimento.nrLote IN (SELECT nrLote"
                    glbSQL = glbSQL & " FROM MovimentoVencimento, Movimento WHERE Movimento.nrLancamento ="
                    glbSQL = glbSQL & " MovimentoVencimento.nrLancamento AND Movimento.cdOperacao = 7 AND"
                    glbSQL = glbSQL & " Movimento.cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                    glbSQL = glbSQL & " AND Movimento.cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
                    glbSQL = glbSQL & " AND Movimento.nrDocumento = """ & supDuplicaAspas(msknrNota.Text) & """ "
                    glbSQL = glbSQL & " AND Movimento.nrSerie = """ & supDuplicaAspas(If(Not String.IsNullOrEmpty(txtnrSerie.Text), txtnrSerie.Text, " ")) & """)"
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, ABSOLUTA, glbPlataforma, snpMovimentoVencimento) Then Exit Sub
                    If Not snpMovimentoVencimento.EOF Then
                        ' The material name shown comes from funProcuraDaProduto. The recordset is
                        ' closed before leaving so no cursor stays open.
                        supSMsgBox("Material " & locMaterial(locIndice).cdMaterial & " - " & funProcuraDaProduto(CInt(locMaterial(locIndice).cdMaterial), 1, 0) & " possui controle de vencimento. Nota não pode ser alterada.", vbExclamation)
                        snpMovimentoVencimento.Close()
                        Exit Sub
                    End If
                    snpMovimentoVencimento.Close()
                End If
            Next
        End If

        ' The shared recordsets are closed again before the write phase; errors are ignored only
        ' until the handler below is installed.
        On Error Resume Next

        snpxRef.Close()

        snpMovimento.Close()

        snpSaldoLocalFisico.Close()

        snpMaterialVencimento.Close()

        snpMovimentoVencimento.Close()

        snpMovimentoLocalFisico.Close()

        ' The hourglass stays on until TerminaExecucao or Erro_Aqui restores the default pointer.
        ' A few early exits further down also restore it themselves.
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

        ' From here on, runtime errors go to TrataErro, which can retry the failing statement or
        ' abandon the save.
        On Error GoTo TrataErro

        ' With accounting integration on, the entries the save will produce are first built with
        ' lancamento -1 and validated against the accounts of the movement year. An invalid
        ' account therefore stops the save before any number is reserved or any row is written.
        If glfIntegradoCP = True Then
            locCdUg = funProcuraUGAlmoxarifado(mskcdAlmoxarifado.Text, locMensagem)

            ' InicializaLancamentos starts a fresh batch.
            Call glfEngrenagemCM.InicializaLancamentos()

            For locIndice = 1 To UBound6(locMaterial, 1)
                ' Each material adds one type-18 entry. Its value is unit price times quantity,
                ' formatted with the quantity mask, and the last flag marks whether immediate
                ' application is on.
                Call glfEngrenagemCM.InsereLancamento(18, mskcdAlmoxarifado.Text, locMaterial(locIndice).cdClassificacao, Format6(CDec(locMaterial(locIndice).vlPrecoUnitario) * CDec(locMaterial(locIndice).qtdeMaterial), glbMascaraQtdeMaterial.Mascara, 0, 0), mskdtMovimento.Text, locCdUg, locHistorico, If(chkAplicacaoImediata.Value = 0, "0", "1"), -1, 0, Global.CM.Comum.enumTipoExecucao_DLL.Normal, 0)

                If chkAplicacaoImediata.Value = 0 Then
                    ' Only without immediate application, and only when the material has movements
                    ' dated after this one, two extra entries of types 16 and 17 with value 0.01
                    ' join the batch for validation.
                    If funPossuiMovimentosFuturosMaterial(mskcdAlmoxarifado.Text, locMaterial(locIndice).cdMaterial, mskdtMovimento.Text) Then
                        Call glfEngrenagemCM.InsereLancamento(16, mskcdAlmoxarifado.Text, locMaterial(locIndice).cdClassificacao, 0.01D, mskdtMovimento.Text, locCdUg, "", If(chkAplicacaoImediata.Value = 0, "0", "1"), -1, 0, Global.CM.Comum.enumTipoExecucao_DLL.Normal, 0)
                        Call glfEngrenagemCM.InsereLancamento(17, mskcdAlmoxarifado.Text, locMaterial(locIndice).cdClassificacao, 0.01D, mskdtMovimento.Text, locCdUg, "", If(chkAplicacaoImediata.Value = 0, "0", "1"), -1, 0, Global.CM.Comum.enumTipoExecucao_DLL.Normal, 0)
                    End If
                End If
            Next locIndice

            ' The connection is opened for the year of the movement date and is closed on both the
            ' failure path and the success path.
            Call glfEngrenagemCM.Conectar(Year(mskdtMovimento.Text))

            If Not glfEngrenagemCM.ValidaContasLancamentos Then
                Call glfEngrenagemCM.Desconectar()
                DoEvents6()
                supSMsgBox(glfEngrenagemCM.MsgRetorno, vbExclamation + vbOKOnly)
                ' TerminaExecucao clears the form, so a failed account validation discards what
                ' the user typed; no transaction is open yet at this point.
                GoTo TerminaExecucao
            End If
            Call glfEngrenagemCM.Desconectar()
        End If

        ' The authorization check runs after the accounting validation and before the number
        ' reservation.
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If

        ' locControle counts how many movement numbers the save will consume. Per material it adds
        ' one for the Movimento row, one more when there is no Saldo row yet (for
        ' funImplantaMovtoSaldoZero) and two more with immediate application. For example, three
        ' materials with one lacking Saldo and immediate application on give 4 + 3 + 3 = 10.
        locControle = 0

        For locIndice = 1 To UBound6(locMaterial, 1)
            ' :: QTDE DE MATERIAIS QUE PODEM AFETAR O SALDO
            glbSQL = "select cdMaterial from Saldo"
            glbSQL = glbSQL & " where cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & "   and cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, ABSOLUTA, glbPlataforma, snpxRef) Then Exit Sub
            If snpxRef.EOF Then
                ' A Saldo row whose cdMaterial is null is counted the same as a missing row.
                locControle = locControle + 1
            ElseIf modRotinas.IsNull(snpxRef("cdMaterial")) Then
                locControle = locControle + 1
            End If

            snpxRef.Close()

            ' chkAplicacaoImediata being 1 means immediate application is checked; the same test
            ' chooses the requisition and receipt branch below.
            If chkAplicacaoImediata.Value = 1 Then locControle = locControle + 2

            locControle = locControle + 1
        Next

        ' The reservation runs in its own short transaction and is committed at once. The reserved
        ' range therefore stays taken even if the main save is rolled back later.
        supBeginTrans()

        ' :: DEFINE UM NOVO NÚMERO DE LANÇAMENTO PARA A TABELA "Movimento"
        ' ----------------------------------------------------------------
        locnrLancamento = funAtualizanrLancamento(locControle)

        ' Only the number reservation is committed here. The returned base is incremented before
        ' each later insert that needs a new lancamento.
        supCommitTrans()

        '' :: EVITAR QUE OUTROS USUARIOS FAÇAM ACERTOS OU ENTRADAS
        '' :: NAS MESMAS CONDIÇÕES.
        '' ----------------------------------------------------------------
        supBeginTrans()

        ' The main transaction opens here and stays open until the single commit near the end. The
        ' lock key is CTRLMULTIUSUARIO followed by the almoxarifado code; if the lock fails, the
        ' transaction is rolled back and the method leaves quietly.
        If supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO" & mskcdAlmoxarifado.Text, glbPlataforma) = False Then
            supRollback()
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If

        Dim locListaMaterial As String

        locListaMaterial = ""
        ' This builds the comma-separated list of material codes for funBloqueioWith.
        For locIndice = 1 To UBound6(locMaterial, 1)
            locListaMaterial = locListaMaterial & locMaterial(locIndice).cdMaterial & ", "
        Next

        ' The trailing ", " is cut off, so codes 12, 40 and 7 give "12, 40, 7". The grid was
        ' checked to be non-empty, so the cut always has text to work on.
        locListaMaterial = Left(locListaMaterial, Len6(locListaMaterial) - 2)

        ' Erro_Aqui rolls back the transaction opened above and returns focus to the material
        ' field.
        If Not funBloqueioWith(mskcdAlmoxarifado.Text, locListaMaterial, False) Then
            GoTo Erro_Aqui
        End If

        ' funProximoNumeroOrdem fills mskNrOrdem with the receipt order number for the
        ' almoxarifado and the movement year. That value is written to NotaFiscal.nrOrdemNota on
        ' insert and announced after the commit.
        If Not modCMMOVTO.funProximoNumeroOrdem(mskcdAlmoxarifado.Text, _
                         Year(mskdtMovimento.Text), _
                         mskNrOrdem) Then
            supRollback()
            supSMsgBox("Seqüência do Número de Ordem de Recebimento da Nota não encontrada.", vbExclamation)
            GoTo TerminaExecucao
        End If

        ' A note with the same number, series and supplier that already has an almoxarifado is
        ' refused. The message names that almoxarifado as a four-digit code with its description.
        glbSQL = "select top 1 cdAlmoxarifado from NotaFiscal "
        glbSQL = glbSQL & " where NrNota = """ & supDuplicaAspas(msknrNota.Text) & """"
        glbSQL = glbSQL & "   and nrSerie = """ & supDuplicaAspas(If(Not String.IsNullOrEmpty(txtnrSerie.Text), txtnrSerie.Text, " ")) & """"
        glbSQL = glbSQL & "   and cdFornecedor = " & mskcdFornecedor.Text

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, ABSOLUTA, glbPlataforma, snpNotaFiscal) Then
            supRollback()
            GoTo TerminaExecucao
        End If

        ' An empty result, or a found row with a null almoxarifado, lets the save continue.
        If Not snpNotaFiscal.EOF Then
            If Not modRotinas.IsNull(snpNotaFiscal("cdAlmoxarifado")) Then
                supRollback()
                supSMsgBox("Esta nota já está cadastrada no almoxarifado " & _
                         Format6(snpNotaFiscal("cdAlmoxarifado").Value, "0000", 0, 0) & _
                         "-" & funProcuraDsAlmoxarifado(snpNotaFiscal("cdAlmoxarifado").Value) & "!", vbExclamation)
                snpNotaFiscal.Close()
                GoTo TerminaExecucao
            End If
        End If

        snpNotaFiscal.Close()

        ' With immediate application on, a requisition number and a receipt number are drawn
        ' inside the transaction.
        If chkAplicacaoImediata.Value = 1 Then
            ' locMensagem goes into funProximaRequisicao holding whether the requisition field was
            ' empty, and it is read afterwards as message text.
            locMensagem = If(String.IsNullOrEmpty(txtnrRequisicao.Text), True, False) 'Incluído False para nulo número da requisição, pois tem outra validação também
            txtnrRequisicao.Text = funProximaRequisicao(mskcdAlmoxarifado.Text, _
                                                    Format6(mskdtMovimento.FormattedText, _
                                                    "dd/mm/yyyy", 0, 0), _
                                                    txtnrRequisicao.Text, locMensagem)

            ' A Val of 0 for the returned requisition is treated as failure.
            If Val(txtnrRequisicao.Text) = 0 Then
                supRollback()
                ' With glbMostraMensagem set, only a generic message is shown. Otherwise the
                ' returned text (if any) is shown, the requisition field is cleared and enabled,
                ' and focus moves to it so the user can type a number.
                If glbMostraMensagem = True Then
                    supSMsgBox("Erro na tentativa de localizar próxima requisição.", vbExclamation)
                Else
                    If (locMensagem <> "") Then
                        supSMsgBox(locMensagem, vbExclamation)
                    End If
                    txtnrRequisicao.Clear()
                    txtnrRequisicao.Enabled = True
                    supVoltaCampo(txtnrRequisicao)
                End If
                VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
                Exit Sub
            Else
                ' When requisition numbering is not global, the movement year is appended, so 35
                ' becomes 35/yyyy with the four-digit year.
                If glbinRequisicaoGeral = 0 Then
                    txtnrRequisicao.Text = txtnrRequisicao.Text & "/" & Format6(mskdtMovimento.FormattedText, "yyyy", 0, 0)
                End If
            End If


            ' The receipt number is drawn for the almoxarifado and movement date; a Val of 0 rolls
            ' back and leaves.
            txtnrRecibo.Text = funProximoRecibo(mskcdAlmoxarifado.Text, _
                                      Format6(mskdtMovimento.FormattedText, _
                                                    "dd/mm/yyyy", 0, 0))
            If Val(txtnrRecibo.Text) = 0 Then
                supRollback()
                supSMsgBox("Erro na tentativa de localizar próximo recibo.", vbExclamation)
                VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
                Exit Sub
            Else
                ' The receipt number gets the same year suffix when receipt numbering is not
                ' global.
                If glbinReciboGeral = 0 Then
                    txtnrRecibo.Text = txtnrRecibo.Text & "/" & Format6(mskdtMovimento.FormattedText, "yyyy", 0, 0)
                End If
            End If
        End If

        ' Materials removed from the grid while editing are undone before anything is rewritten.
        ' Their lot and location balances lose what their movement had added, and their location
        ' rows and their operation-7 Movimento row are deleted.
        If UBound6(locMaterialDeletado, 1) > 0 Then

            For locIndice = 1 To UBound6(locMaterialDeletado, 1)
                glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND cdOperacao = 7 "
                glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(msknrNota.Text) & """"
                glbSQL = glbSQL & " AND nrSerie = """ & supDuplicaAspas(If(Not String.IsNullOrEmpty(txtnrSerie.Text), txtnrSerie.Text, " ")) & """"
                glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterialDeletado(locIndice).cdMaterial)

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, ABSOLUTA, glbPlataforma, snpMovimento) Then
                    supRollback()
                    GoTo TerminaExecucao
                End If

                ' The cleanup of lots and locations runs only when the removed material actually
                ' has a movement under this note.
                If Not snpMovimento.EOF Then
                    glbSQL = "SELECT * FROM MovimentoVencimento WHERE cdMaterial = " & CInt(locMaterialDeletado(locIndice).cdMaterial)
                    glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                    glbSQL = glbSQL & " AND nrLancamento = " & snpMovimento("nrLancamento").Value
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, ABSOLUTA, glbPlataforma, snpMovimentoVencimento) Then
                        supRollback()
                        GoTo TerminaExecucao
                    End If

                    If Not snpMovimentoVencimento.EOF Then
                        Do While Not snpMovimentoVencimento.EOF
                            ' clsLote.Inicializa loads the lot by almoxarifado, material and lot
                            ' number. An ID above 0 means the lot exists, and only then is its
                            ' balance reduced by the quantity stored on the movement row and
                            ' saved.
                            If Not clsLote.Inicializa(snpMovimentoVencimento("cdAlmoxarifado").Value, snpMovimentoVencimento("cdMaterial").Value, snpMovimentoVencimento("nrLote").Value) Then
                                supRollback()
                                GoTo TerminaExecucao
                            End If

                            If clsLote.ID > 0 Then
                                clsLote.sldQuantidade = clsLote.sldQuantidade - snpMovimentoVencimento("sldQuantidade").Value

                                If Not clsLote.Grava Then
                                    supRollback()
                                    GoTo TerminaExecucao
                                End If
                            End If

                            snpMovimentoVencimento.MoveNext()
                        Loop
                    End If

                    ' The lot movement rows of the removed material are read here but not deleted.
                    snpMovimentoVencimento.Close()

                    glbSQL = "SELECT * FROM MovimentoLocalFisico WHERE cdMaterial = " & CInt(locMaterialDeletado(locIndice).cdMaterial)
                    glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                    glbSQL = glbSQL & " AND nrLancamento = " & snpMovimento("nrLancamento").Value

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, ABSOLUTA, glbPlataforma, snpMovimentoLocalFisico) Then
                        supRollback()
                        GoTo TerminaExecucao
                    End If

                    If Not snpMovimentoLocalFisico.EOF Then
                        Do While Not snpMovimentoLocalFisico.EOF
                            glbSQL = "SELECT * FROM SaldoLocalFisico "
                            glbSQL = glbSQL & " WHERE cdMaterial = " & snpMovimentoLocalFisico("cdMaterial").Value
                            glbSQL = glbSQL & " AND cdAlmoxarifado = " & snpMovimentoLocalFisico("cdAlmoxarifado").Value
                            glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value

                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, ABSOLUTA, glbPlataforma, snpSaldoLocalFisico) Then
                                supRollback()
                                GoTo TerminaExecucao
                            End If

                            If Not snpSaldoLocalFisico.EOF Then
                                locsldQuantidade = 0
                                locSldValor = 0

                                ' The new location balance is the old balance minus the quantity
                                ' this movement brought in, for example 30 − 10 = 20. The value is
                                ' recomputed as that new quantity times the cost stored on the
                                ' movement row rather than by subtracting the old value.
                                locsldQuantidade = Format6(snpSaldoLocalFisico("sldQuantidade").Value - snpMovimentoLocalFisico("qtdeEntrada").Value, glbMascaraQtdeMaterial.Mascara, 0, 0)
                                locSldValor = Format6(locsldQuantidade * snpMovimentoLocalFisico("vlCusto").Value, "0.00", 0, 0)

                                glbSQL = "UPDATE SaldoLocalFisico SET "
                                glbSQL = glbSQL & "sldQuantidade = " & supConverteNumeroFormatoAmericano(Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara, 0, 0))
                                glbSQL = glbSQL & ", sldValor = " & supConverteNumeroFormatoAmericano(Format6(locSldValor, "0.00", 0, 0))
                                glbSQL = glbSQL & " WHERE cdMaterial = " & snpMovimentoLocalFisico("cdMaterial").Value
                                glbSQL = glbSQL & " AND cdAlmoxarifado = " & snpMovimentoLocalFisico("cdAlmoxarifado").Value
                                glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value

                                ' supCreateRecordset with NORMAL and no recordset argument is how
                                ' this method runs action queries; the ABSOLUTA calls open
                                ' read-only recordsets.
                                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, NORMAL, glbPlataforma) Then
                                    supRollback()
                                    GoTo TerminaExecucao
                                End If
                            End If
                            snpSaldoLocalFisico.Close()
                            ' The balance recordset is closed on every pass, whether or not a
                            ' balance row existed.
                            snpMovimentoLocalFisico.MoveNext()
                        Loop
                    End If

                    snpMovimentoLocalFisico.Close()

                    ' The location rows are deleted only after every one of them has been taken
                    ' out of the balances.
                    glbSQL = "DELETE FROM MovimentoLocalFisico WHERE cdMaterial = " & CInt(locMaterialDeletado(locIndice).cdMaterial)
                    glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                    glbSQL = glbSQL & " AND nrLancamento = " & snpMovimento("nrLancamento").Value

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, NORMAL, glbPlataforma) Then
                        supRollback()
                        GoTo TerminaExecucao
                    End If
                End If

                ' The Movimento recordset is closed before the delete below removes its row.
                snpMovimento.Close()


                ' The Movimento row is matched on almoxarifado, operation 7, note number, series
                ' and material. It is deleted even when the lookup above found nothing, in which
                ' case no row is affected.
                glbSQL = "DELETE FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND cdOperacao = 7 "
                glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(msknrNota.Text) & """"
                glbSQL = glbSQL & " AND nrSerie = """ & supDuplicaAspas(If(Not String.IsNullOrEmpty(txtnrSerie.Text), txtnrSerie.Text, " ")) & """"
                glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterialDeletado(locIndice).cdMaterial)

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, NORMAL, glbPlataforma) Then
                    supRollback()
                    GoTo TerminaExecucao
                End If
            Next
        End If

        ' When the Estorna button is enabled, an existing note is being edited and the NotaFiscal
        ' row is updated in place; otherwise a new row is inserted. Discount, IPI, freight,
        ' expenses, ICMS and the bases are always zero for a donation, and both totals are
        ' locValor.
        If sbbButtonBar.Buttons("Estorna").Enabled Then

            glbSQL = "UPDATE NotaFiscal SET "
            ' Dates are written as #mm/dd/yyyy# literals and numbers go through
            ' supConverteNumeroFormatoAmericano; every date and decimal this method writes follows
            ' that pattern.
            glbSQL = glbSQL & "dtEmissao = #" & Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
            glbSQL = glbSQL & ", vlTotalProduto = " & supConverteNumeroFormatoAmericano(Format6(locValor, "0.00", 0, 0))
            glbSQL = glbSQL & ", vlDesconto = " & 0
            glbSQL = glbSQL & ", vlIPI = " & 0
            glbSQL = glbSQL & ", vlFrete = " & 0
            glbSQL = glbSQL & ", vlDespesa = " & 0
            glbSQL = glbSQL & ", perICMS = " & 0
            glbSQL = glbSQL & ", dtMovimento = #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
            glbSQL = glbSQL & ", vlTotalNota = " & supConverteNumeroFormatoAmericano(Format6(locValor, "0.00", 0, 0))
            glbSQL = glbSQL & ", vlBaseDesconto = " & 0
            glbSQL = glbSQL & ", vlBaseIPI = " & 0
            glbSQL = glbSQL & ", vlArredondamentoNota = " & 0
            glbSQL = glbSQL & ", inDoacao = " & True
            ' An empty CFOP is written as SQL null.
            glbSQL = glbSQL & ", cdCFOP = " & If(Not String.IsNullOrEmpty(mskcdCFOP.Text), mskcdCFOP.Text, "null")
            glbSQL = glbSQL & " WHERE "
            glbSQL = glbSQL & "cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & " AND cdFornecedor = " & mskcdFornecedor.Text
            glbSQL = glbSQL & " AND nrNota = '" & supDuplicaAspas(msknrNota.Text) & "'"
            glbSQL = glbSQL & " AND nrSerie = '" & supDuplicaAspas(If(Not String.IsNullOrEmpty(txtnrSerie.Text), txtnrSerie.Text, " ")) & "'"
        Else
            glbSQL = "INSERT INTO NotaFiscal ("
            glbSQL = glbSQL & "cdAlmoxarifado, "
            glbSQL = glbSQL & "nrNota, "
            glbSQL = glbSQL & "nrSerie, "
            glbSQL = glbSQL & "cdFornecedor, "
            glbSQL = glbSQL & "dtEmissao, "
            glbSQL = glbSQL & "vlTotalProduto, "
            glbSQL = glbSQL & "vlDesconto, "
            glbSQL = glbSQL & "vlIPI, "
            glbSQL = glbSQL & "vlFrete, "
            glbSQL = glbSQL & "vlDespesa, "
            glbSQL = glbSQL & "perICMS, "
            glbSQL = glbSQL & "dtMovimento, "
            glbSQL = glbSQL & "vlTotalNota, "
            glbSQL = glbSQL & "vlBaseDesconto, "
            glbSQL = glbSQL & "vlBaseIPI, "
            glbSQL = glbSQL & "vlArredondamentoNota, "
            glbSQL = glbSQL & "inDoacao, "
            glbSQL = glbSQL & "inAplicacao, "
            glbSQL = glbSQL & "cdCFOP, "
            glbSQL = glbSQL & "nrOrdemNota) "
            glbSQL = glbSQL & "VALUES ("
            glbSQL = glbSQL & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & ", """ & supDuplicaAspas(msknrNota.Text) & """"
            glbSQL = glbSQL & ", """ & supDuplicaAspas(If(Not String.IsNullOrEmpty(txtnrSerie.Text), txtnrSerie.Text, " ")) & """"
            glbSQL = glbSQL & ", " & mskcdFornecedor.Text
            glbSQL = glbSQL & ", #" & Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(locValor, "0.00", 0, 0))
            glbSQL = glbSQL & ", " & 0
            glbSQL = glbSQL & ", " & 0
            glbSQL = glbSQL & ", " & 0
            glbSQL = glbSQL & ", " & 0
            glbSQL = glbSQL & ", " & 0
            glbSQL = glbSQL & ", #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(locValor, "0.00", 0, 0))
            glbSQL = glbSQL & ", " & 0
            glbSQL = glbSQL & ", " & 0
            glbSQL = glbSQL & ", " & 0
            glbSQL = glbSQL & ", " & True
            ' A new note always gets inAplicacao "C".
            glbSQL = glbSQL & ", """ & supDuplicaAspas("C") & """"
            glbSQL = glbSQL & ", " & If(Not String.IsNullOrEmpty(mskcdCFOP.Text), mskcdCFOP.Text, "null")
            glbSQL = glbSQL & ", " & mskNrOrdem.Text
            glbSQL = glbSQL & ")"
        End If

        ' One execution serves either the update or the insert built above.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, _
                          glbDataBaseODBC, NORMAL, _
                          glbPlataforma) Then
            supRollback()
            GoTo TerminaExecucao
        End If

        ' In edit mode all ItemNota rows of the note are deleted, so the loop below inserts
        ' exactly one row per current grid material.
        If (sbbButtonBar.Buttons("Estorna").Enabled) Then
            glbSQL = "DELETE FROM ItemNota WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & " AND cdFornecedor = " & mskcdFornecedor.Text
            glbSQL = glbSQL & " AND nrNota = '" & supDuplicaAspas(msknrNota.Text) & "'"
            glbSQL = glbSQL & " AND nrSerie = '" & supDuplicaAspas(If(Not String.IsNullOrEmpty(txtnrSerie.Text), txtnrSerie.Text, " ")) & "'"

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, _
                          glbDataBaseODBC, NORMAL, _
                          glbPlataforma) Then
                supRollback()
                GoTo TerminaExecucao
            End If
        End If

        ' This is the main per-material pass. It refreshes Saldo, inserts or updates the
        ' operation-7 Movimento row, posts the accounting entry and logs the change, then rewrites
        ' lot and location details and the supplier link.
        For locIndice = 1 To UBound6(locMaterial, 1)

            ' :: PARA FORÇAR A GRAVAÇÃO DO CUSTO MÉDIO E DA COMPRA NA LISTA
            ' :: DE MATERIAIS ENVOLVIDOS, O SQL RECEBE NOVOS PARÂMETROS,
            ' :: CASO CONTRÁRIO, O SQL AMBGUE-SE EM RELAÇÃO A DATA DO
            ' :: MOVIMENTO DE ENTRADA COM O MOVIMENTO DE COMPRA.
            If Not funRegravaDtMovimento(mskcdAlmoxarifado.Text, locMaterial(locIndice).cdMaterial, mskdtMovimento.Text, Me.Form.Name) Then
                supRollback()
                GoTo TerminaExecucao
            End If

            If glbDtAnterior = -1 Then locMaterial(locIndice).Refazer = -1

            ' Because Refazer is set to -1 for every material right here, each material is
            ' recalculated after the loop regardless of glbDtAnterior.
            locMaterial(locIndice).Refazer = -1

            ' The first Saldo query only tests existence; balance figures are read by the second
            ' query below.
            glbSQL = "SELECT cdAlmoxarifado FROM Saldo WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, _
                          glbDataBaseODBC, ABSOLUTA, _
                          glbPlataforma, snpSaldo) Then
                supRollback()
                GoTo TerminaExecucao
            End If

            If snpSaldo.EOF Then
                locnrLancamento = locnrLancamento + 1

                ' A material with no Saldo row gets one through funImplantaMovtoSaldoZero, using
                ' the next reserved number. If that fails, the transaction is rolled back and the
                ' method leaves without clearing the form.
                If Not funImplantaMovtoSaldoZero(mskcdAlmoxarifado.Text, Val(locMaterial(locIndice).cdMaterial), CDate6(mskdtMovimento.FormattedText), False, locnrLancamento) Then
                    supRollback()
                    Exit Sub
                End If
            End If

            snpSaldo.Close()

            glbSQL = "SELECT sldQuantidade, vlCustoMedio FROM Saldo WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, _
                          glbDataBaseODBC, ABSOLUTA, _
                          glbPlataforma, snpSaldo) Then
                supRollback()
                GoTo TerminaExecucao
            End If

            ' An existing operation-7 row for this note, material and supplier means the item is
            ' being edited. Its old quantity and its immediate-application flag drive the balance
            ' and the recalculation below.
            glbSQL = "SELECT nrLancamento, qtdeComprada, inAplicacaoImediata FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & " AND cdOperacao = 7 "
            glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(msknrNota.Text) & """"
            glbSQL = glbSQL & " AND nrSerie = """ & supDuplicaAspas(If(Not String.IsNullOrEmpty(txtnrSerie.Text), txtnrSerie.Text, " ")) & """"
            glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
            glbSQL = glbSQL & " AND cdFornecedor = " & mskcdFornecedor.Text

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, ABSOLUTA, glbPlataforma, snpMovimento) Then
                supRollback()
                GoTo TerminaExecucao
            End If

            ' For a new item, the average cost blends the incoming value into the stock: 10 units
            ' at 5.00 added to 20 units at 2.00 give (50 + 40) / 30 = 3.00. For an edited item,
            ' the stored average is kept.
            locCustoMedio = 0
            If snpMovimento.EOF Then
                locCustoMedio = funConverteDecimal(CDbl(((CDbl(locMaterial(locIndice).vlPrecoUnitario) * Convert.ToDouble(CDec(locMaterial(locIndice).qtdeMaterial))) + (snpSaldo("sldQuantidade").Value * snpSaldo("vlCustoMedio").Value)) / (CDec(locMaterial(locIndice).qtdeMaterial) + snpSaldo("sldQuantidade").Value)))
            Else
                locCustoMedio = funConverteDecimal(CDbl(snpSaldo("vlCustoMedio").Value))
            End If
            ' locCusto keeps this average cost for pricing the location balances written later in
            ' the same iteration.
            locCusto = locCustoMedio

            locsldQuantidade = 0
            locSldValor = 0

            ' For a new item, the balance is stock plus the incoming quantity. For an edited item,
            ' the earlier quantity is taken out first: stock 30 with 10 previously booked and 12
            ' now gives 30 − 10 + 12 = 32. The value is that quantity times the average cost,
            ' formatted to two places.
            If snpMovimento.EOF Then
                locsldQuantidade = Format6(snpSaldo("sldQuantidade").Value + CDec(locMaterial(locIndice).qtdeMaterial), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)
                locSldValor = Format6(locsldQuantidade * locCustoMedio, "0.00", 0, 0)
            Else
                locsldQuantidade = Format6(snpSaldo("sldQuantidade").Value - snpMovimento("qtdeComprada").Value + CDec(locMaterial(locIndice).qtdeMaterial), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)
                locSldValor = Format6(locsldQuantidade * locCustoMedio, "0.00", 0, 0)
            End If

            ' Besides the balance, Saldo records the last movement date, the last purchase price
            ' to four decimals, the emission date as last purchase date, the supplier and the
            ' average cost.
            glbSQL = "UPDATE Saldo SET "
            glbSQL = glbSQL & "sldQuantidade = " & supConverteNumeroFormatoAmericano(Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara, 0, 0))
            glbSQL = glbSQL & ", sldValor = " & supConverteNumeroFormatoAmericano(Format6(locSldValor, "0.00", 0, 0))
            glbSQL = glbSQL & ", dtUltimoMovimento = #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
            glbSQL = glbSQL & ", vlUltimaCompra = " & supConverteNumeroFormatoAmericano(Format6(CDec(locMaterial(locIndice).vlPrecoUnitario), "0.0000", 0, 0))
            glbSQL = glbSQL & ", dtUltimaCompra = #" & Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
            glbSQL = glbSQL & ", cdUltimoFornecedor = " & mskcdFornecedor.Text
            glbSQL = glbSQL & ", vlCustoMedio = " & supConverteNumeroFormatoAmericano(locCustoMedio)
            glbSQL = glbSQL & " WHERE "
            glbSQL = glbSQL & " cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, _
                          glbDataBaseODBC, NORMAL, _
                          glbPlataforma) Then
                supRollback()
                GoTo TerminaExecucao
            End If

            If Not snpMovimento.EOF Then
                ' A change in the immediate-application flag compared with locAplicacao also flags
                ' the material for recalculation.
                If snpMovimento("inAplicacaoImediata").Value <> locAplicacao Then locMaterial(locIndice).Refazer = -1
            End If

            ' The grid row is updated with the computed average cost and with the price normalised
            ' to four decimals, so later writes in this iteration use those values.
            locMaterial(locIndice).vlCustoMedio = CStr(locCustoMedio)
            locMaterial(locIndice).vlPrecoUnitario = Format6(CDec(locMaterial(locIndice).vlPrecoUnitario), "0.0000", 0, 0)

            ' :: DEFINE 0 PARA O CUSTO MÉDIO CONTABILIZADO
            ' :: só apresentará diferença entre os custos MÉDIO e LANÇAMENTO caso a integração com o CP esteja ativa.
            locvlCustoMedioContabilizado = 0

            ' Without accounting integration the stored accounted cost is 0; with it, the
            ' accounted cost equals the unit price.
            If glfIntegradoCP = True Then
                locvlCustoMedioContabilizado = CDec(locMaterial(locIndice).vlPrecoUnitario)
            End If

            ' A new item takes the next reserved number, while an edited item reuses its existing
            ' lancamento. Either way, the lot, location and accounting rows below hang off
            ' locnrLancamento.
            If snpMovimento.EOF Then
                locnrLancamento = locnrLancamento + 1

                glbSQL = "INSERT INTO Movimento ("
                glbSQL = glbSQL & "cdAlmoxarifado, "
                glbSQL = glbSQL & "cdOperacao, "
                glbSQL = glbSQL & "nrLancamento, "
                glbSQL = glbSQL & "nrDocumento, "
                glbSQL = glbSQL & "cdFornecedor, "
                glbSQL = glbSQL & "cdMaterial, "
                glbSQL = glbSQL & "dtMovimento, "
                glbSQL = glbSQL & "vlCustoMedio, "
                glbSQL = glbSQL & "vlCustoItem, "
                glbSQL = glbSQL & "vlFornecido, "
                glbSQL = glbSQL & "cdMotivo, "
                glbSQL = glbSQL & "qtdeRequisitada, "
                glbSQL = glbSQL & "qtdeFornecida, "
                glbSQL = glbSQL & "qtdeDevolvida, "
                glbSQL = glbSQL & "qtdeTransferida, "
                glbSQL = glbSQL & "qtdeComprada, "
                glbSQL = glbSQL & "sldQuantidade, "
                glbSQL = glbSQL & "sldValor, "
                glbSQL = glbSQL & "vlPrecoUnitario, "
                glbSQL = glbSQL & "nrNota, "
                glbSQL = glbSQL & "NrSerie, "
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
                glbSQL = glbSQL & "vlCustoMedioContabilizado,"
                glbSQL = glbSQL & "cdtqCombustivel) "
                glbSQL = glbSQL & "VALUES ("
                glbSQL = glbSQL & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & ", " & 7
                glbSQL = glbSQL & ", " & locnrLancamento
                glbSQL = glbSQL & ", """ & supDuplicaAspas(msknrNota.Text) & """"
                glbSQL = glbSQL & ", " & mskcdFornecedor.Text
                glbSQL = glbSQL & ", " & CInt(locMaterial(locIndice).cdMaterial)

                glbSQL = glbSQL & ", #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(locCustoMedio)
                ' vlCustoItem is the unit price, while vlCustoMedio is the blended average
                ' computed above.
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(CDbl(CDec(locMaterial(locIndice).vlPrecoUnitario)))
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDec(locMaterial(locIndice).qtdeMaterial), glbMascaraQtdeMaterial.Mascara, 0, 0))
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara, 0, 0))
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(locSldValor, "0.00", 0, 0))
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDec(locMaterial(locIndice).vlPrecoUnitario), "0.0000", 0, 0))
                glbSQL = glbSQL & ", """ & supDuplicaAspas(msknrNota.Text) & """"
                glbSQL = glbSQL & ", """ & supDuplicaAspas(If(Not String.IsNullOrEmpty(txtnrSerie.Text), txtnrSerie.Text, " ")) & """"
                ' The requisition and receipt columns on the movement hold a single space even
                ' with immediate application on; those numbers are kept in the application records
                ' instead.
                glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"
                glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"


                glbSQL = glbSQL & ", #" & Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                ' inDesconto holds "S" for an item that bears discount; any other value writes
                ' False.
                glbSQL = glbSQL & ", " & If(locMaterial(locIndice).inDesconto.Value = "S", True, False)
                If chkAplicacaoImediata.Value = 1 Then
                    glbSQL = glbSQL & ", " & True
                Else
                    glbSQL = glbSQL & ", " & False
                End If


                ' qtdeEntrada repeats the donated quantity, and qtdeSaida is zero.
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDec(locMaterial(locIndice).qtdeMaterial), glbMascaraQtdeMaterial.Mascara, 0, 0))
                glbSQL = glbSQL & ", " & 0

                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                ' The accounted cost is written with eight decimals.
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(locvlCustoMedioContabilizado, "0.00000000", 0, 0))
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ")"
            Else
                ' On the edit path, the quantity columns other than purchased and entered quantity
                ' are zeroed again, and the row is matched on the same keys that found it.
                locnrLancamento = snpMovimento("nrLancamento").Value

                glbSQL = "UPDATE Movimento SET "
                glbSQL = glbSQL & "vlCustoMedio = " & supConverteNumeroFormatoAmericano(locCustoMedio)
                glbSQL = glbSQL & ", vlCustoItem = " & supConverteNumeroFormatoAmericano(CDbl(CDec(locMaterial(locIndice).vlPrecoUnitario)))
                glbSQL = glbSQL & ", vlFornecido = " & 0
                glbSQL = glbSQL & ", cdMotivo = " & 0
                glbSQL = glbSQL & ", qtdeRequisitada = " & 0
                glbSQL = glbSQL & ", qtdeFornecida = " & 0
                glbSQL = glbSQL & ", qtdeDevolvida = " & 0
                glbSQL = glbSQL & ", qtdeTransferida = " & 0
                glbSQL = glbSQL & ", qtdeComprada = " & supConverteNumeroFormatoAmericano(Format6(CDec(locMaterial(locIndice).qtdeMaterial), glbMascaraQtdeMaterial.Mascara, 0, 0))
                glbSQL = glbSQL & ", sldQuantidade = " & supConverteNumeroFormatoAmericano(Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara, 0, 0))
                glbSQL = glbSQL & ", sldValor = " & supConverteNumeroFormatoAmericano(Format6(locSldValor, glbMascaraQtdeMaterial.Mascara, 0, 0))
                glbSQL = glbSQL & ", vlPrecoUnitario = " & supConverteNumeroFormatoAmericano(Format6(CDec(locMaterial(locIndice).vlPrecoUnitario), "0.0000", 0, 0))
                glbSQL = glbSQL & ", nrNota = """ & supDuplicaAspas(msknrNota.Text) & """"
                glbSQL = glbSQL & ", nrSerie = """ & supDuplicaAspas(If(Not String.IsNullOrEmpty(txtnrSerie.Text), txtnrSerie.Text, " ")) & """"
                glbSQL = glbSQL & ", nrRequisicao = """ & supDuplicaAspas(" ") & """"
                glbSQL = glbSQL & ", nrRecibo = """ & supDuplicaAspas(" ") & """"
                glbSQL = glbSQL & ", dtEmissao = #" & Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                glbSQL = glbSQL & ", cdOrgaoReduzido = " & 0
                glbSQL = glbSQL & ", cdAlmoxarifadoOrigem = " & 0
                glbSQL = glbSQL & ", cdAlmoxarifadoDestino = " & 0
                glbSQL = glbSQL & ", inIncideDesconto = " & If(locMaterial(locIndice).inDesconto.Value = "S", True, False)
                If chkAplicacaoImediata.Value = 1 Then
                    glbSQL = glbSQL & ", inAplicacaoImediata = " & True
                Else
                    glbSQL = glbSQL & ", inAplicacaoImediata = " & False
                End If
                glbSQL = glbSQL & ", qtdeEntrada = " & supConverteNumeroFormatoAmericano(Format6(CDec(locMaterial(locIndice).qtdeMaterial), glbMascaraQtdeMaterial.Mascara, 0, 0))
                glbSQL = glbSQL & ", qtdeSaida = " & 0
                glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND cdOperacao = 7 "
                glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(msknrNota.Text) & """"
                glbSQL = glbSQL & " AND nrSerie = """ & supDuplicaAspas(If(Not String.IsNullOrEmpty(txtnrSerie.Text), txtnrSerie.Text, " ")) & """"
                glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
                glbSQL = glbSQL & " AND cdFornecedor = " & mskcdFornecedor.Text
            End If

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, _
                          glbDataBaseODBC, NORMAL, _
                          glbPlataforma) Then
                supRollback()
                GoTo TerminaExecucao
            End If

            ' With integration on, the entry is registered again with the real lancamento and the
            ' Acerto execution type.
            If glfIntegradoCP = True Then

                ' The history text names the note, the series, the CFOP when present and the
                ' supplier, separated by carriage returns.
                locHistorico = "Entrada por Doação de Material - CM" & vbCr & "Nota: " & msknrNota.Text & " - Série " & txtnrSerie.Text & If(Not String.IsNullOrEmpty(mskcdCFOP.Text), " - C.F.O.P: " & mskcdCFOP.Text, "") & vbCr & "Fornecedor: " & mskcdFornecedor.Text

                Call glfEngrenagemCM.InsereLancamento(18, mskcdAlmoxarifado.Text, locMaterial(locIndice).cdClassificacao, Format6(CDec(locMaterial(locIndice).vlPrecoUnitario) * CDec(locMaterial(locIndice).qtdeMaterial), glbMascaraQtdeMaterial.Mascara, 0, 0), mskdtMovimento.Text, locCdUg, locHistorico, If(chkAplicacaoImediata.Value = 0, "0", "1"), locnrLancamento, 0, Global.CM.Comum.enumTipoExecucao_DLL.Acerto, 0)

                ' The lancamento is stored back on the grid row, which is where the recalculation
                ' pass reads nrLancamento for adjustment entries.
                Call subPreencheNumeroLancamentoMaterial(locMaterial, locMaterial(locIndice).cdMaterial, locnrLancamento)
            End If

            ' Every material write is logged as INC for a new note or ALT when editing. The log
            ' line carries almoxarifado, material, quantity, date, lancamento, note, system
            ' version and integration flag, and a logging failure undoes the whole save.
            If Not supLogAtualizacao(My.Forms.mdiPrincipal.mnuDoacao, If(Not sbbButtonBar.Buttons("Estorna").Enabled, "INC ", "ALT ") & "MOVIMENTO DOAÇÃO" & "-" & "cdAlmoxarifado:" & mskcdAlmoxarifado.Text & ";cdMaterial:" & CInt(locMaterial(locIndice).cdMaterial) & ";QtdeOperacao:" & CDec(locMaterial(locIndice).qtdeMaterial) & ";dtMovimento:" & mskdtMovimento.FormattedText & ";nrLancamento:" & locnrLancamento & ";nrDocumento:" & msknrNota.Text & ";nrVersao:" & clsVersaoSistema.CompletaFormatada & ";" & "Integrado-CP:" & If(glfIntegradoCP = False, "NAO", "SIM")) Then
                supRollback()
                GoTo TerminaExecucao
            End If


            ''Atualiza SErie Material
            ObjNota.inAlteracao = If(sbbButtonBar.Buttons("Estorna").Enabled = True, True, False)
            ' ObjNota carries the keys that funGravaMovimentoLoteLocal combines with locLoteLocal;
            ' inAlteracao tells it whether the note is being edited.
            ObjNota.cdAlmoxarifado = mskcdAlmoxarifado.Text
            ObjNota.cdMaterial = locMaterial(locIndice).cdMaterial
            ObjNota.nrLancamento = locnrLancamento
            ObjNota.dtMovimento = mskdtMovimento.FormattedText

            ' A failure here rolls back everything written so far, including rows for earlier
            ' materials.
            If Not modCMVENLOC.funGravaMovimentoLoteLocal(ObjNota, locLoteLocal) Then
                supRollback()
                GoTo TerminaExecucao
            End If


            ' ItemNota mirrors the grid row. IPI is flagged only when perIPI is non-empty, and an
            ' empty perIPI is written as 0.
            glbSQL = "INSERT INTO ItemNota ("
            glbSQL = glbSQL & "cdAlmoxarifado, "
            glbSQL = glbSQL & "nrNota, "
            glbSQL = glbSQL & "nrSerie, "
            glbSQL = glbSQL & "cdFornecedor, "
            glbSQL = glbSQL & "cdMaterial, "
            glbSQL = glbSQL & "inIncideIPI, "
            glbSQL = glbSQL & "inIncideDesconto, "
            glbSQL = glbSQL & "perIPI, "
            glbSQL = glbSQL & "qtdeMaterial, "
            glbSQL = glbSQL & "vlPrecoUnitario) "
            glbSQL = glbSQL & "VALUES ("
            glbSQL = glbSQL & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & ", """ & supDuplicaAspas(msknrNota.Text) & """"
            glbSQL = glbSQL & ", """ & supDuplicaAspas(If(Not String.IsNullOrEmpty(txtnrSerie.Text), txtnrSerie.Text, " ")) & """"
            glbSQL = glbSQL & ", " & mskcdFornecedor.Text
            glbSQL = glbSQL & ", " & CInt(locMaterial(locIndice).cdMaterial)
            glbSQL = glbSQL & ", " & If(locMaterial(locIndice).perIPI <> "", True, False)
            glbSQL = glbSQL & ", " & If(locMaterial(locIndice).inDesconto.Value = "S", True, False)
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(If(locMaterial(locIndice).perIPI <> "", locMaterial(locIndice).perIPI, CObj(0)))
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(locMaterial(locIndice).qtdeMaterial)
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(locMaterial(locIndice).vlPrecoUnitario)
            glbSQL = glbSQL & ")"

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, _
                          glbDataBaseODBC, NORMAL, _
                          glbPlataforma) Then
                supRollback()
                GoTo TerminaExecucao
            End If

            ' In edit mode, when none of this note's lots for the material were used by operations
            ' 1, 2, 4, 5 or 9, the old lot rows are undone. Each lot balance is reduced by what
            ' those rows had added, and the rows are deleted so the typed lots below are written
            ' fresh.
            If sbbButtonBar.Buttons("Estorna").Enabled = True Then
                glbSQL = "SELECT MovimentoVencimento.* FROM MovimentoVencimento, Movimento"
                glbSQL = glbSQL & " WHERE MovimentoVencimento.nrLancamento ="
                glbSQL = glbSQL & " Movimento.nrLancamento AND MovimentoVencimento.cdMaterial ="
                glbSQL = glbSQL & CInt(locMaterial(locIndice).cdMaterial) & " AND MovimentoVencimento.cdAlmoxarifado ="
                glbSQL = glbSQL & mskcdAlmoxarifado.Text & " AND Movimento.cdOperacao IN (1, 2, 4, 5, 9)"
                glbSQL = glbSQL & " AND MovimentoVencimento.nrLote IN (SELECT nrLote FROM"
                glbSQL = glbSQL & " MovimentoVencimento, Movimento WHERE Movimento.nrLancamento ="
                glbSQL = glbSQL & " MovimentoVencimento.nrLancamento AND Movimento.cdOperacao = 7 AND"
                glbSQL = glbSQL & " Movimento.cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND Movimento.cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
                glbSQL = glbSQL & " AND Movimento.nrDocumento = """ & supDuplicaAspas(msknrNota.Text) & """ "
                glbSQL = glbSQL & " AND Movimento.nrSerie = """ & supDuplicaAspas(If(Not String.IsNullOrEmpty(txtnrSerie.Text), txtnrSerie.Text, " ")) & """)"

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, ABSOLUTA, glbPlataforma, snpMovimentoVencimento) Then
                    supRollback()
                    GoTo TerminaExecucao
                End If

                ' The undo runs only on an empty result; otherwise the old lot rows stay in place.
                If snpMovimentoVencimento.EOF Then
                    snpMovimentoVencimento.Close()

                    glbSQL = "SELECT * FROM MovimentoVencimento WHERE cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
                    glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                    glbSQL = glbSQL & " AND nrLancamento = " & locnrLancamento

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, ABSOLUTA, glbPlataforma, snpMovimentoVencimento) Then
                        supRollback()
                        GoTo TerminaExecucao
                    End If

                    ' Each old lot row reduces its lot balance before the delete below removes the
                    ' rows.
                    Do While Not snpMovimentoVencimento.EOF
                        If Not clsLote.Inicializa(snpMovimentoVencimento("cdAlmoxarifado").Value, snpMovimentoVencimento("cdMaterial").Value, snpMovimentoVencimento("nrLote").Value) Then
                            supRollback()
                            GoTo TerminaExecucao
                        End If

                        If clsLote.ID > 0 Then
                            clsLote.sldQuantidade = clsLote.sldQuantidade - snpMovimentoVencimento("sldQuantidade").Value

                            If Not clsLote.Grava Then
                                supRollback()
                                GoTo TerminaExecucao
                            End If
                        End If

                        snpMovimentoVencimento.MoveNext()
                    Loop

                    ' The delete is limited to this material's rows under the current lancamento.
                    glbSQL = "DELETE FROM MovimentoVencimento WHERE cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
                    glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                    glbSQL = glbSQL & " AND nrLancamento = " & locnrLancamento
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, NORMAL, glbPlataforma) Then
                        supRollback()
                        GoTo TerminaExecucao
                    End If
                End If

                snpMovimentoVencimento.Close()
            End If


            If UBound6(locMaterialVencimento, 1) > 0 Then
                For locIndiceLocal = 1 To UBound6(locMaterialVencimento, 1)
                    ' Grid rows with material code 0 are blanks and are skipped; only rows of the
                    ' current material are written.
                    If Not locMaterialVencimento(locIndiceLocal).cdMaterial = 0 Then
                        If locMaterialVencimento(locIndiceLocal).cdMaterial = CInt(locMaterial(locIndice).cdMaterial) Then

                            ' Inicializa loads or prepares the lot. Its validity date, and its
                            ' fabrication date when the text parses as a date, are taken from the
                            ' grid, and the typed quantity is added to its balance.
                            If Not clsLote.Inicializa(locMaterialVencimento(locIndiceLocal).cdAlmoxarifado, locMaterialVencimento(locIndiceLocal).cdMaterial, locMaterialVencimento(locIndiceLocal).lote) Then
                                supRollback()
                                GoTo TerminaExecucao
                            End If
                            clsLote.dtValidade = CDate(locMaterialVencimento(locIndiceLocal).dtValidade)

                            clsLote.sldQuantidade = clsLote.sldQuantidade + CDec(locMaterialVencimento(locIndiceLocal).qtdeMaterial)
                            If IsDate(locMaterialVencimento(locIndiceLocal).dtFabricacao) Then
                                clsLote.DATA_FABRICACAO = CDate(locMaterialVencimento(locIndiceLocal).dtFabricacao)
                            End If


                            ' The lot is saved before its movement row is inserted, so the balance
                            ' written next already includes this entry.
                            If Not clsLote.Grava Then
                                supRollback()
                                GoTo TerminaExecucao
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
                            glbSQL = glbSQL & locMaterialVencimento(locIndiceLocal).cdAlmoxarifado
                            glbSQL = glbSQL & ", " & locMaterialVencimento(locIndiceLocal).cdMaterial
                            glbSQL = glbSQL & ", """ & supDuplicaAspas(locMaterialVencimento(locIndiceLocal).lote) & """"
                            ' The validity column takes whatever funRetornaDataValidadeLote
                            ' returns for the material, lot and typed date.
                            glbSQL = glbSQL & ", " & funRetornaDataValidadeLote(locMaterialVencimento(locIndiceLocal).cdMaterial, _
                                                locMaterialVencimento(locIndiceLocal).lote, CDate6(locMaterialVencimento(locIndiceLocal).dtValidade), _
                                                False)
                            ' sldQuantidade on the movement row is the typed quantity for a lot
                            ' with no ID; otherwise it is the lot balance after this entry, so 8
                            ' in stock plus 5 typed stores 13.
                            If (clsLote.ID <= 0) Then
                                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDec(locMaterialVencimento(locIndiceLocal).qtdeMaterial), glbMascaraQtdeMaterial.Mascara, 0, 0))
                            Else
                                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(clsLote.sldQuantidade, glbMascaraQtdeMaterial.Mascara, 0, 0))
                            End If
                            glbSQL = glbSQL & ", " & locnrLancamento
                            glbSQL = glbSQL & ", #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDec(locMaterialVencimento(locIndiceLocal).qtdeMaterial), glbMascaraQtdeMaterial.Mascara, 0, 0))
                            glbSQL = glbSQL & ", " & 7 & ")"

                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, NORMAL, glbPlataforma) Then
                                supRollback()
                                GoTo TerminaExecucao
                            End If

                            ' Only materials without physical-location control are passed to
                            ' funGravaMovimentoLote here.
                            If Not funProcurainLocalFisico(locMaterialVencimento(locIndiceLocal).cdMaterial) Then

                                If Not modCMVENLOC.funGravaMovimentoLote(locMaterialVencimento(locIndiceLocal).cdAlmoxarifado, locMaterialVencimento(locIndiceLocal).cdMaterial, locnrLancamento, locMaterialVencimento(locIndiceLocal).lote, locMaterialVencimento(locIndiceLocal).dtValidade, locMaterialVencimento(locIndiceLocal).qtdeMaterial, True) Then
                                    supRollback()
                                    GoTo TerminaExecucao
                                End If
                            End If
                        End If
                    End If
                Next
            End If

            ' In edit mode, location rows are checked through a query that lists operations 1, 2,
            ' 4, 7, 5 and 9. Any location row left by this note's own movement therefore matches.
            If sbbButtonBar.Buttons("Estorna").Enabled = True Then
                glbSQL = "SELECT MovimentoLocalFisico.* FROM MovimentoLocalFisico, Movimento"
                glbSQL = glbSQL & " WHERE MovimentoLocalFisico.nrLancamento ="
                glbSQL = glbSQL & " Movimento.nrLancamento AND MovimentoLocalFisico.cdMaterial ="
                glbSQL = glbSQL & CInt(locMaterial(locIndice).cdMaterial) & " AND MovimentoLocalFisico.cdAlmoxarifado ="
                glbSQL = glbSQL & mskcdAlmoxarifado.Text & " AND Movimento.cdOperacao IN (1, 2, 4, 7, 5, 9)"
                glbSQL = glbSQL & " AND MovimentoLocalFisico.cdLocalFisicoReduzido IN (SELECT cdLocalFisicoReduzido FROM"
                glbSQL = glbSQL & " MovimentoLocalFisico, Movimento WHERE Movimento.nrLancamento ="
                glbSQL = glbSQL & " MovimentoLocalFisico.nrLancamento AND Movimento.cdOperacao = 7 AND"
                glbSQL = glbSQL & " Movimento.cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND Movimento.cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
                glbSQL = glbSQL & " AND Movimento.nrDocumento = """ & supDuplicaAspas(msknrNota.Text) & """ "
                glbSQL = glbSQL & " AND Movimento.nrSerie = """ & supDuplicaAspas(If(Not String.IsNullOrEmpty(txtnrSerie.Text), txtnrSerie.Text, " ")) & """)"

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, ABSOLUTA, glbPlataforma, snpMovimentoLocalFisico) Then
                    supRollback()
                    GoTo TerminaExecucao
                End If

                ' When matches exist, the rows under the current lancamento have their quantity
                ' taken back out of SaldoLocalFisico and are deleted, so the typed locations below
                ' are written fresh.
                If Not snpMovimentoLocalFisico.EOF Then
                    snpMovimentoLocalFisico.Close()

                    glbSQL = "SELECT * FROM MovimentoLocalFisico WHERE cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
                    glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                    glbSQL = glbSQL & " AND nrLancamento = " & locnrLancamento

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, ABSOLUTA, glbPlataforma, snpMovimentoLocalFisico) Then
                        supRollback()
                        GoTo TerminaExecucao
                    End If

                    Do While Not snpMovimentoLocalFisico.EOF
                        glbSQL = "SELECT * FROM SaldoLocalFisico "
                        glbSQL = glbSQL & " WHERE cdMaterial = " & snpMovimentoLocalFisico("cdMaterial").Value
                        glbSQL = glbSQL & " AND cdAlmoxarifado = " & snpMovimentoLocalFisico("cdAlmoxarifado").Value
                        glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value


                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, ABSOLUTA, glbPlataforma, snpSaldoLocalFisico) Then
                            supRollback()
                            GoTo TerminaExecucao
                        End If

                        If Not snpSaldoLocalFisico.EOF Then
                            locsldQuantidade = 0

                            ' Only the quantity is reduced, for example 25 − 10 = 15; sldValor is
                            ' set again when the typed locations are written.
                            locsldQuantidade = Format6(snpSaldoLocalFisico("sldQuantidade").Value - snpMovimentoLocalFisico("qtdeEntrada").Value, glbMascaraQtdeMaterial.Mascara, 0, 0)

                            glbSQL = "UPDATE SaldoLocalFisico SET "
                            glbSQL = glbSQL & "sldQuantidade = " & supConverteNumeroFormatoAmericano(Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara, 0, 0))
                            glbSQL = glbSQL & " WHERE cdMaterial = " & snpMovimentoLocalFisico("cdMaterial").Value
                            glbSQL = glbSQL & " AND cdAlmoxarifado = " & snpMovimentoLocalFisico("cdAlmoxarifado").Value
                            glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value

                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, NORMAL, glbPlataforma) Then
                                supRollback()
                                GoTo TerminaExecucao
                            End If
                        End If
                        snpSaldoLocalFisico.Close()
                        snpMovimentoLocalFisico.MoveNext()
                    Loop

                    ' The delete is limited to this material's rows under the current lancamento.
                    glbSQL = "DELETE FROM MovimentoLocalFisico WHERE cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
                    glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                    glbSQL = glbSQL & " AND nrLancamento = " & locnrLancamento

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, NORMAL, glbPlataforma) Then
                        supRollback()
                        GoTo TerminaExecucao
                    End If
                End If

                snpMovimentoLocalFisico.Close()
            End If
            If UBound6(locMaterialLocalFisico, 1) > 0 Then
                For locIndiceLocal = 1 To UBound6(locMaterialLocalFisico, 1)
                    If Not locMaterialLocalFisico(locIndiceLocal).cdMaterial = 0 Then
                        If locMaterialLocalFisico(locIndiceLocal).cdMaterial = CInt(locMaterial(locIndice).cdMaterial) Then

                            ' Rows with a zero quantity are skipped, so they create neither a
                            ' balance row nor a movement row.
                            If CDec(locMaterialLocalFisico(locIndiceLocal).qtdeMaterial) <> 0 Then
                                glbSQL = "SELECT sldQuantidade FROM SaldoLocalFisico "
                                glbSQL = glbSQL & " WHERE cdMaterial = " & locMaterialLocalFisico(locIndiceLocal).cdMaterial
                                glbSQL = glbSQL & " AND cdAlmoxarifado = " & locMaterialLocalFisico(locIndiceLocal).cdAlmoxarifado
                                glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & CStr(CInt(locMaterialLocalFisico(locIndiceLocal).cdLocalFisicoReduzido))

                                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, ABSOLUTA, glbPlataforma, snpSaldoLocalFisico) Then
                                    supRollback()
                                    GoTo TerminaExecucao
                                End If

                                ' A new location balance starts at the typed quantity with value
                                ' quantity times locCusto. An existing one gets the quantity
                                ' added, so 15 + 10 = 25 at cost 3.00 gives 75.00.
                                ' locsldQuantidade keeps the resulting balance for the movement
                                ' row.
                                If snpSaldoLocalFisico.EOF Then
                                    glbSQL = "INSERT INTO SaldoLocalFisico ("
                                    glbSQL = glbSQL & "cdMaterial, "
                                    glbSQL = glbSQL & "cdAlmoxarifado, "
                                    glbSQL = glbSQL & "cdLocalFisicoReduzido, "
                                    glbSQL = glbSQL & "sldQuantidade, "
                                    glbSQL = glbSQL & "sldValor) "
                                    glbSQL = glbSQL & "VALUES ("
                                    glbSQL = glbSQL & locMaterialLocalFisico(locIndiceLocal).cdMaterial
                                    glbSQL = glbSQL & ", " & locMaterialLocalFisico(locIndiceLocal).cdAlmoxarifado
                                    glbSQL = glbSQL & ", " & CStr(CInt(locMaterialLocalFisico(locIndiceLocal).cdLocalFisicoReduzido))
                                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDec(locMaterialLocalFisico(locIndiceLocal).qtdeMaterial), glbMascaraQtdeMaterial.Mascara, 0, 0))
                                    ' The value of a new location balance is formatted with the
                                    ' quantity mask, while an updated one uses two decimals.
                                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDec(locMaterialLocalFisico(locIndiceLocal).qtdeMaterial) * locCusto, glbMascaraQtdeMaterial.Mascara, 0, 0))

                                    glbSQL = glbSQL & ")"

                                    locsldQuantidade = Format6(CDec(locMaterialLocalFisico(locIndiceLocal).qtdeMaterial), glbMascaraQtdeMaterial.Mascara, 0, 0)
                                Else
                                    glbSQL = "UPDATE SaldoLocalFisico SET "
                                    glbSQL = glbSQL & "sldQuantidade = " & supConverteNumeroFormatoAmericano(Format6(snpSaldoLocalFisico("sldQuantidade").Value + CDec(locMaterialLocalFisico(locIndiceLocal).qtdeMaterial), glbMascaraQtdeMaterial.Mascara, 0, 0))
                                    glbSQL = glbSQL & ", sldValor = " & supConverteNumeroFormatoAmericano(Format6((snpSaldoLocalFisico("sldQuantidade").Value + CDec(locMaterialLocalFisico(locIndiceLocal).qtdeMaterial)) * locCusto, "0.00", 0, 0))
                                    glbSQL = glbSQL & " WHERE cdMaterial = " & locMaterialLocalFisico(locIndiceLocal).cdMaterial
                                    glbSQL = glbSQL & " AND cdAlmoxarifado = " & locMaterialLocalFisico(locIndiceLocal).cdAlmoxarifado
                                    glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & CStr(CInt(locMaterialLocalFisico(locIndiceLocal).cdLocalFisicoReduzido))

                                    locsldQuantidade = Format6(snpSaldoLocalFisico("sldQuantidade").Value + CDec(locMaterialLocalFisico(locIndiceLocal).qtdeMaterial), Nothing, 0, 0)
                                End If

                                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, NORMAL, glbPlataforma) Then
                                    supRollback()
                                    GoTo TerminaExecucao
                                End If

                                snpSaldoLocalFisico.Close()

                                ' The movement row records the entry quantity, a zero exit, the
                                ' running location balance and the cost to four decimals under the
                                ' current lancamento.
                                glbSQL = "INSERT INTO MovimentoLocalFisico ("
                                glbSQL = glbSQL & "cdAlmoxarifado, "
                                glbSQL = glbSQL & "cdMaterial, "
                                glbSQL = glbSQL & "cdLocalFisicoReduzido, "
                                glbSQL = glbSQL & "dtMovimento, "
                                glbSQL = glbSQL & "qtdeEntrada, "
                                glbSQL = glbSQL & "qtdeSaida, "
                                glbSQL = glbSQL & "sldQuantidade, "
                                glbSQL = glbSQL & "vlCusto, "
                                glbSQL = glbSQL & "nrLancamento) "
                                glbSQL = glbSQL & "VALUES ("
                                glbSQL = glbSQL & locMaterialLocalFisico(locIndiceLocal).cdAlmoxarifado
                                glbSQL = glbSQL & ", " & locMaterialLocalFisico(locIndiceLocal).cdMaterial
                                glbSQL = glbSQL & ", " & CStr(CInt(locMaterialLocalFisico(locIndiceLocal).cdLocalFisicoReduzido))
                                glbSQL = glbSQL & ", #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDec(locMaterialLocalFisico(locIndiceLocal).qtdeMaterial), glbMascaraQtdeMaterial.Mascara, 0, 0))
                                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(0, glbMascaraQtdeMaterial.Mascara, 0, 0))
                                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara, 0, 0))
                                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(locCusto, "0.0000", 0, 0))
                                glbSQL = glbSQL & ", " & locnrLancamento
                                glbSQL = glbSQL & ")"

                                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, NORMAL, glbPlataforma) Then
                                    supRollback()
                                    GoTo TerminaExecucao
                                End If

                                ' The check looks for any monthly row of this location, whatever
                                ' the month.
                                glbSQL = "SELECT cdLocalFisicoReduzido FROM SaldoLocalFisicoMensal WHERE cdAlmoxarifado = " & locMaterialLocalFisico(locIndiceLocal).cdAlmoxarifado
                                glbSQL = glbSQL & " AND cdMaterial = " & locMaterialLocalFisico(locIndiceLocal).cdMaterial
                                glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & locMaterialLocalFisico(locIndiceLocal).cdLocalFisicoReduzido

                                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, ABSOLUTA, glbPlataforma, snpSaldoLocalFisicoMensal) Then
                                    supRollback()
                                    GoTo TerminaExecucao
                                End If
                                ' When the location has no monthly balance yet, a zero row is
                                ' created for the month before the movement. MesAnoSaldo is built
                                ' from characters 4–5 (month) and 7–10 (year) of the date text, so
                                ' it expects dd/mm/yyyy text; held in an Integer, the month keeps
                                ' no leading zero.
                                If snpSaldoLocalFisicoMensal.EOF Then
                                    locMesAno = Mid(DateAdd6("m", -1, mskdtMovimento.FormattedText), 4, 2)
                                    locMesAno = locMesAno & Mid(DateAdd6("m", -1, mskdtMovimento.FormattedText), 7, 4)
                                    glbSQL = "INSERT INTO SaldoLocalFisicoMensal ("
                                    glbSQL = glbSQL & "cdAlmoxarifado, "
                                    glbSQL = glbSQL & "cdMaterial, "
                                    glbSQL = glbSQL & "cdLocalFisicoReduzido, "
                                    glbSQL = glbSQL & "MesAnoSaldo, "
                                    glbSQL = glbSQL & "sldQuantidade, "
                                    glbSQL = glbSQL & "sldValor) "
                                    glbSQL = glbSQL & "VALUES ("
                                    glbSQL = glbSQL & locMaterialLocalFisico(locIndiceLocal).cdAlmoxarifado
                                    glbSQL = glbSQL & ", " & locMaterialLocalFisico(locIndiceLocal).cdMaterial
                                    glbSQL = glbSQL & ", " & locMaterialLocalFisico(locIndiceLocal).cdLocalFisicoReduzido
                                    glbSQL = glbSQL & ", " & CStr(locMesAno)
                                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(0, glbMascaraQtdeMaterial.Mascara, 0, 0))
                                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(0, "0.00", 0, 0))
                                    glbSQL = glbSQL & ")"
                                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, NORMAL, glbPlataforma) Then
                                        supRollback()
                                        GoTo TerminaExecucao
                                    End If
                                End If
                                snpSaldoLocalFisicoMensal.Close()

                            End If
                        End If
                    End If
                Next
            End If

            ' With locIncluiMaterialFornecedor set, a supplier–material link is created when it is
            ' missing; an existing link is left alone.
            If locIncluiMaterialFornecedor Then
                glbSQL = "SELECT cdMaterial FROM MaterialFornecedor "
                glbSQL = glbSQL & " WHERE cdFornecedor = " & mskcdFornecedor.Text
                glbSQL = glbSQL & "   AND cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, _
                              glbDataBaseODBC, ABSOLUTA, _
                              glbPlataforma, snpMaterialFornecedor) Then
                    supRollback()
                    GoTo TerminaExecucao
                End If

                If snpMaterialFornecedor.EOF Then
                    glbSQL = "INSERT INTO MaterialFornecedor ("
                    glbSQL = glbSQL & "cdFornecedor, "
                    glbSQL = glbSQL & "cdMaterial) "
                    glbSQL = glbSQL & "VALUES ("
                    glbSQL = glbSQL & mskcdFornecedor.Text
                    glbSQL = glbSQL & ", " & CInt(locMaterial(locIndice).cdMaterial)
                    glbSQL = glbSQL & ")"

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, _
                                  glbDataBaseODBC, NORMAL, _
                                  glbPlataforma) Then
                        supRollback()
                        GoTo TerminaExecucao
                    End If
                End If

                snpMaterialFornecedor.Close()
            End If

            ' The Resume Next set here stays in force for the remaining iterations and for
            ' everything after the loop. Later runtime errors therefore continue at the next
            ' statement instead of reaching TrataErro.
            On Error Resume Next

            snpMovimento.Close()
        Next

        ' Immediate application goes through GravaAplicacaoImediata, which works from the shared
        ' glbMaterial array. The array is rebuilt here from the grid and emptied again afterwards.
        If chkAplicacaoImediata.Value = 1 Then
            Redim6(glbMaterial, 0, 0)

            For locIndice = 1 To UBound6(locMaterial, 1)
                ' The array grows by one per material, so each glbMaterial entry sits at the same
                ' 1-based index as its grid row.
                RedimPreserve6(glbMaterial, 0, UBound6(glbMaterial, 1) + 1)

                glbMaterial(locIndice).cdMaterial = locMaterial(locIndice).cdMaterial
                glbMaterial(locIndice).nmMaterial = locMaterial(locIndice).nmMaterial
                glbMaterial(locIndice).qtdePedida = locMaterial(locIndice).qtdeMaterial
                glbMaterial(locIndice).qtdeFornecida = locMaterial(locIndice).qtdeMaterial
                ' The cost passed is the grid's vlCustoItem, and both the requested and the
                ' supplied quantity equal the donated quantity.
                glbMaterial(locIndice).vlCustoMedio = locMaterial(locIndice).vlCustoItem
                glbMaterial(locIndice).vlPrecoUnitario = locMaterial(locIndice).vlPrecoUnitario
            Next

            ' Exactly one application record is built. It carries the requisition and receipt
            ' numbers drawn earlier, the movement date for both, and the location and project from
            ' the form.
            ReDim locAplicacaoImediata(1)

            locAplicacaoImediata(1).nrRequisicao = txtnrRequisicao.Text
            locAplicacaoImediata(1).dtRequisicao = mskdtMovimento.FormattedText
            locAplicacaoImediata(1).nrRecibo = txtnrRecibo.Text
            locAplicacaoImediata(1).dtRecibo = mskdtMovimento.FormattedText
            locAplicacaoImediata(1).cdLocalReduzido = mskcdLocalReduzido.Text
            locAplicacaoImediata(1).dsLocal = lbldsLocal.Caption
            locAplicacaoImediata(1).cdProjeto = mskcdProjeto.Text
            locAplicacaoImediata(1).dsProjeto = lbldsProjeto.Caption

            ' A failure rolls back every write made since the transaction opened.
            If Not GravaAplicacaoImediata(locAplicacaoImediata(1).nrRequisicao) Then
                On Error Resume Next

                supRollback()
                GoTo TerminaExecucao
            End If

            Redim6(glbMaterial, 0, 0)
        End If

        ' :: DEFINE VISUAL DE PROCESSO EM EXECUÇÃO
        Dim oProgresso As SULibrary.clsProgresso
        oProgresso = subCriaJanelaProgresso()
        ' The progress window is sized to the material count and is reused for the removed
        ' materials afterwards.
        oProgresso.ValorMaximo = UBound6(locMaterial, 1)
        oProgresso.MostraJanela()

        ' Recalculation runs inside the still-open transaction. On failure with a message, the
        ' method rolls back, hides the window and shows the message; every failure path ends in
        ' Erro_Aqui.
        For locIndice = 1 To UBound6(locMaterial, 1)
            If locMaterial(locIndice).Refazer = -1 Then

                If locMaterial(locIndice).Refazer = -1 Then
                    If Not funRecalculaMovimento(mskcdAlmoxarifado.Text, locMaterial(locIndice).cdMaterial, CDate6(mskdtMovimento.FormattedText), locMensagem, glfIntegradoCP, "Entrada por Doação") Then
                        If locMensagem <> "" Then
                            supRollback()
                            oProgresso.EscondeJanela()
                            supSMsgBox(locMensagem, vbExclamation)
                            GoTo Erro_Aqui
                        Else
                            GoTo Erro_Aqui
                        End If
                    Else
                        If glfIntegradoCP = True Then
                            If chkAplicacaoImediata.Value = 0 Then
                                ' Adjustment accounting entries use the lancamento stored on the
                                ' grid row by subPreencheNumeroLancamentoMaterial, and are added
                                ' only without immediate application.
                                Call glfEngrenagemCM.InsereLancamentosAcerto(locMaterial(locIndice).cdMaterial, locMaterial(locIndice).nrLancamento)
                            End If
                        End If
                    End If
                End If

            End If

            ' :: INCREMENTA BARRA DE VISUAL DE PROCESSO
            oProgresso.Valor = locIndice
        Next locIndice
        ' :: TERMINA COM PROCESSO DE VISUAL EM EXECUÇÃO
        oProgresso.EscondeJanela()

        ' :: REALIZA OS AJUSTES PARA OS MATERIAIS DELETADOS
        ' ----------------------------------------------------------------
        If UBound6(locMaterialDeletado, 1) > 0 Then
            ' :: DEFINE VISUAL DE PROCESSO EM EXECUÇÃO
            oProgresso.ValorMaximo = UBound6(locMaterialDeletado, 1)
            oProgresso.MostraJanela()
            For locIndice = 1 To UBound6(locMaterialDeletado, 1)
                ' Removed materials also have their movements recalculated from the movement date,
                ' since their entry was deleted. Adjustment entries use the nrLancamento held in
                ' the removed-material list.
                If Not funRecalculaMovimento(mskcdAlmoxarifado.Text, locMaterialDeletado(locIndice).cdMaterial, CDate6(mskdtMovimento.FormattedText), locMensagem, glfIntegradoCP, "Entrada por Doação") Then
                    If locMensagem <> "" Then
                        supRollback()
                        oProgresso.EscondeJanela()
                        supSMsgBox(locMensagem, vbExclamation)
                        GoTo Erro_Aqui
                    Else
                        GoTo Erro_Aqui
                    End If
                Else
                    If glfIntegradoCP = True Then
                        If chkAplicacaoImediata.Value = 0 Then
                            Call glfEngrenagemCM.InsereLancamentosAcerto(locMaterialDeletado(locIndice).cdMaterial, locMaterialDeletado(locIndice).nrLancamento)
                        End If
                    End If
                End If

                ' :: INCREMENTA BARRA DE VISUAL DE PROCESSO
                oProgresso.Valor = locIndice
            Next locIndice
            ' :: TERMINA COM PROCESSO DE VISUAL EM EXECUÇÃO
            oProgresso.EscondeJanela()
        End If

        If glfIntegradoCP = True Then

            locCdUg = funProcuraUGAlmoxarifado(mskcdAlmoxarifado.Text, locMensagem)

            locHistorico = "Entrada por Doação de Material - CM" & vbCr & "Nota:  " & msknrNota.Text & " - Série " & txtnrSerie.Text & If(Not String.IsNullOrEmpty(mskcdCFOP.Text), " - C.F.O.P: " & mskcdCFOP.Text, "") & vbCr & "Fornecedor: " & mskcdFornecedor.Text

            Call glfEngrenagemCM.Conectar(Year(mskdtMovimento.Text))

            ' The batched accounting entries are written before the commit. If writing fails, the
            ' data changes are rolled back as well.
            If Not glfEngrenagemCM.GravaLancamentos("Entrada por Doação de Material", False, "", #12/30/1899#) Then
                supRollback()
                glfEngrenagemCM.Desconectar()
                supSMsgBox(glfEngrenagemCM.MsgRetorno, vbExclamation + vbOKOnly)
                GoTo TerminaExecucao
            End If
            Call glfEngrenagemCM.Desconectar()
        End If

        ' This is the only commit of the main transaction; every handled failure before this point
        ' has rolled back.
        supCommitTrans()

        If mskNrOrdem.Visible = True Then
            ' The order-number message appears only when the order number field is visible.
            supSMsgBox("Nota de Compra gravação sob o número da Ordem de Recebimento " & mskNrOrdem.Text & ".", vbInformation + vbOKOnly)
        End If

        ' Called with "E" and the full material list after the commit.
        subEstoqueMaximoMinimo(locMaterial, "E", 0, mskcdAlmoxarifado.Text)

        If glbAplicacao Then
            If chkAplicacaoImediata.Value = 1 Then
                If glbinRequisicaoPendente Then
                    supSMsgBox("Requisição gravada sob número: " & txtnrRequisicao.Text & " e Recibo de Entrega sob número: " & txtnrRecibo.Text & ".", vbInformation + vbOKOnly)
                Else
                    supSMsgBox("Requisição gravada sob número: " & txtnrRequisicao.Text & ".", vbInformation + vbOKOnly)
                End If
            End If
        End If

        ' With report-type printing, requisitions print only when a requisition layout code is
        ' set, immediate application was used and the user agrees. With form-type printing,
        ' funFDImprimeRequisicaoMaterialImediata prints the current requisition.
        If glbinImprimeAplRequisicao = Global.CM.Comum.TipoImpressaoMovimento.Relatório Then
            If glbcdRequisicao > 0 Then
                If glbinImprimeAplRequisicao Then
                    If UBound6(locAplicacaoImediata, 1) > 0 Then
                        If chkAplicacaoImediata.Value = 1 Then
                            If supFMsgBox("Deseja imprimir a(s) requisição(ões) ? ", vbQuestion + vbYesNo, 0) = vbYes Then
                                For locIndiceLocal = 1 To UBound6(locAplicacaoImediata, 1)
                                    glbParametro = locAplicacaoImediata(locIndiceLocal).nrRequisicao

                                    ' glbParametro carries the requisition number into
                                    ' subImprimeVariavel and is reset after each print.
                                    subImprimeVariavel("R", glbcdRequisicao, mskcdAlmoxarifado.Text, glbParametro, glbParametro, " ", String.Empty, String.Empty, Year(CDate(mskdtMovimento.FormattedText)), False, "")

                                    glbParametro = ""
                                Next
                            End If
                        End If
                    End If
                End If
            End If

            ' Receipts are offered only under report-type printing, with a positive requisition
            ' number and pending-requisition mode on.
            If CDbl(txtnrRequisicao.Text) > 0 Then
                If glbinImprimeAplRecibo Then
                    If UBound6(locAplicacaoImediata, 1) > 0 Then
                        If glbinRequisicaoPendente Then
                            If chkAplicacaoImediata.Value = 1 Then
                                If supFMsgBox("Deseja imprimir o(s) recibo(s) de entrega ? ", vbQuestion + vbYesNo, 0) = vbYes Then
                                    Dim locEmiteRecibosIniciais As Boolean

                                    locEmiteRecibosIniciais = False

                                    ' Among records without a typed requisition, only the first
                                    ' receipt prints and the Salta label skips the rest; records
                                    ' with a typed requisition always print. The single record
                                    ' built above has no typed requisition set, so it prints once.
                                    For locIndiceLocal = 1 To UBound6(locAplicacaoImediata, 1)
                                        If Not locAplicacaoImediata(locIndiceLocal).inRequisicaoInformada Then
                                            If locEmiteRecibosIniciais = True Then
                                                GoTo Salta
                                            Else
                                                locEmiteRecibosIniciais = True
                                            End If
                                        End If

                                        glbParametro = locAplicacaoImediata(locIndiceLocal).nrRecibo

                                        subImprimeVariavel("E", glbcdRecibo, mskcdAlmoxarifado.Text, glbParametro, glbParametro, glbParametro, String.Empty, String.Empty, Year(CDate(mskdtMovimento.FormattedText)), False, "")

                                        glbParametro = ""
Salta:
                                    Next
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        ElseIf glbinImprimeAplRequisicao = Global.CM.Comum.TipoImpressaoMovimento.Formulário Then
            If chkAplicacaoImediata.Value = 1 Then
                If supFMsgBox("Deseja imprimir a(s) requisição(ões) ? ", vbQuestion + vbYesNo, 0) = vbYes Then
                    funFDImprimeRequisicaoMaterialImediata(txtnrRequisicao.Text, mskcdAlmoxarifado.Text, False)
                End If
            End If
        End If

        If mskNrOrdem.Visible = True Then
            ' glbSQL is reused here only to hold the question text.
            glbSQL = "Deseja imprimir a Nota de Recebimento?"

            ' The receipt note prints as a report through subImprimeVariavel with the order
            ' number, or as a form through funFDImprimeNotaRecebimento; any other setting prints
            ' nothing.
            Select Case glbinImprimeNotaRecebimento
                Case Global.CM.Comum.TipoImpressaoMovimento.Relatório
                    ' Imprimindo tirinha de Nota Fiscal
                    If supFMsgBox(glbSQL, vbQuestion + vbYesNo, 0) = vbYes Then
                        subImprimeVariavel("O", glbcdNotaRecebimento, mskcdAlmoxarifado.Text, mskNrOrdem.Text, 0, 0, String.Empty, String.Empty, Year(CDate(mskdtMovimento.FormattedText)), False, "")
                    End If

                Case Global.CM.Comum.TipoImpressaoMovimento.Formulário
                    If supFMsgBox(glbSQL, vbQuestion + vbYesNo, 0) = vbYes Then
                        funFDImprimeNotaRecebimento(mskcdAlmoxarifado.Text, mskNrOrdem.Text, Year(CDate(mskdtMovimento.Text)), False)
                    End If
            End Select
        End If
' This is the shared exit for success and for handled failures. Every jump here that happens with
' a transaction open has already rolled back, so this block only restores the pointer and clears
' the form.
TerminaExecucao:
        On Error GoTo 0
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        DoEvents6()

        ' The form is cleared on every path through this label, including refused saves.
        supLimpaForm(Me.Form)

        Exit Sub
TrataErro:

        ' supVerificaErro decides the outcome: 1 retries the failing statement, and 2 clears the
        ' form and leaves. Any other result falls through into Erro_Aqui.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                DoEvents6()
                supLimpaForm(Me.Form)
                Exit Sub
        End Select
' Erro_Aqui rolls back under Resume Next, so any error from the rollback itself is ignored. It
' restores the pointer and keeps the form contents, with focus on the material field.
Erro_Aqui:
        On Error Resume Next
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        supRollback()
        supVoltaCampo(mskcdMaterial)
        Exit Sub

GravaErro:
        ' Errors from the validation stage arrive here; the translated text is shown and nothing
        ' has been written.
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Sub


    End Sub

End Class
