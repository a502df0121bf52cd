' Implantação de Saldo: the recording of the opening balance, which the first commit's clrSaldo
' lacks (frmSaldo's Grava button calls it). Written from the controller around it: what the
' "Estorna" branch of sbbButtonBar_OutrosEventos undoes (Movimento cdOperacao 0, Saldo,
' MovimentoLocalFisico/SaldoLocalFisico, MovimentoVencimento/MaterialVencimento,
' MovimentoLoteLocal, the weighted average cost in Produto, the log line and the accounting entry)
' is what it records.
Imports CM.Comum
Imports SULibrary
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports CM.Comum.modCMLIB
Imports [AS].Comum
Imports [AS].Comum.modXLIB
Imports [AS].Comum.modPROCURA
Imports CM.Comum.modCMUG

Partial Public Class clrSaldo

    ''' <summary>
    ''' Reruns the field validations, checks authorization and, when NBCasp is on for the movement's
    ''' year, validates the accounting entry before anything is written. Everything after
    ''' supBeginTrans runs in one transaction under the storeroom lock. That covers the duplicate
    ''' check, the movement, balances, locations, lots, the material's totals, the log and the
    ''' accounting entry. Any step that fails jumps to Desfaz and rolls back. Only after
    ''' supCommitTrans is the screen cleared for the next material.
    ''' </summary>
    Public Sub sbbButtonBar_Grava()
        Dim locAlmoxarifado As Short
        Dim locMaterial As Integer
        Dim locDtMovimento As Date
        Dim locQtde As Decimal
        Dim locCusto As Decimal
        Dim locValor As Decimal
        Dim locNrLanc As Integer
        Dim locNBCasp As Boolean
        Dim snpAux As DAORecordset = Nothing

        Try
            ' ValidaCampos also reopens snpMaterial and snpMovimento, which later steps read.
            If Not ValidaCampos() Then Exit Sub
            If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then Exit Sub

            locAlmoxarifado = CShort(mskcdAlmoxarifado.Text)
            locMaterial = CInt(mskcdMaterial.Text)
            locDtMovimento = CDate6(mskdtMovimento.FormattedText)
            locQtde = CDec(txtqtdeMaterial.Text)
            locCusto = CDec(txtvlCustoMedio.Text)
            ' Total value, rounded to cents before it goes to the accounting engine: 3 units at
            ' 1.3333 give 3.9999, posted as 4.00. The movement itself receives the quantity and
            ' unit cost, not this total.
            locValor = Math.Round(locQtde * locCusto, 2)

            ' The accounting entry of the opening balance (operation 0, as the reversal posts it) is
            ' checked before anything is written.
            locNBCasp = glfEngrenagemCM.funNBCaspAtivo(CShort(Year(locDtMovimento)))
            ' This validation pass uses entry number -1 and Validacao mode and runs before
            ' supBeginTrans, so a rejected account set exits with nothing to undo.
            If locNBCasp Then
                glfEngrenagemCM.InicializaLancamentos()
                glfEngrenagemCM.InsereLancamento(Enum_TipoOperacao.Implantacao, mskcdAlmoxarifado.Text, funProcuraClassificacaoMaterial(mskcdMaterial.Text), locValor, locDtMovimento,
                                                 funProcuraUGAlmoxarifado(mskcdAlmoxarifado.Text, glfMensagem), "", "0", -1, 0, enumTipoExecucao_DLL.Validacao, 0)
                glfEngrenagemCM.Conectar(CShort(Year(locDtMovimento)))
                If Not glfEngrenagemCM.ValidaContasLancamentos() Then
                    ' The engine is disconnected before MsgRetorno is shown, so the message does
                    ' not keep the connection open.
                    glfEngrenagemCM.Desconectar()
                    supSMsgBox(glfEngrenagemCM.MsgRetorno, vbExclamation)
                    Exit Sub
                End If
                glfEngrenagemCM.Desconectar()
            End If

            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass
            supBeginTrans()
            ' The lock name carries the storeroom code, so it is taken per storeroom; if it cannot
            ' be taken, the transaction is rolled back.
            If Not supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO" & mskcdAlmoxarifado.Text, glbPlataforma) Then GoTo Desfaz

            ' The material may have no implantation yet (the screen turns to "Estorna" otherwise).
            If Not modSUSQL.supCreateRecordsetParametros("SELECT nrLancamento FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdMaterial = @p1 AND cdOperacao = 0",
                                                        snpAux, locAlmoxarifado, locMaterial) Then GoTo Desfaz
            ' The screen check ran earlier, and another implantation may have been recorded since,
            ' so the check is repeated here inside the transaction and after the lock.
            If Not snpAux.EOF Then
                snpAux.Close()
                supSMsgBox("Já foi feita a implantação de saldo para este material.", vbExclamation)
                GoTo Desfaz
            End If
            snpAux.Close()

            ' funInsereMovimento returns the new entry number, and the location, lot and
            ' accounting steps below all attach to it. A blank motivo becomes 0 through Val.
            locNrLanc = funInsereMovimento(locAlmoxarifado, Enum_TipoOperacao.Implantacao, "", locMaterial, locDtMovimento, locCusto, locCusto, locQtde, 0D, cdMotivo:=CInt(Val(mskcdMotivo.Text)))
            ' Kept in the field that the lot and location handlers use to filter
            ' MovimentoVencimento and MovimentoLocalFisico.
            locnrLancamento = locNrLanc

            ' Balances of the material in the storeroom, from its movements.
            If Not funRecalcula(locAlmoxarifado, locMaterial, locDtMovimento, "Implantação de Saldo") Then GoTo Desfaz
            ' Saldo takes the material's registered location from the Produto row in snpMaterial;
            ' Val of the appended empty string turns a null cdLocalFisico into 0.
            modSUSQL.supExecutaParametros("UPDATE Saldo SET cdLocalFisico = @p0 WHERE cdAlmoxarifado = @p1 AND cdMaterial = @p2",
                                          CInt(Val(snpMaterial("cdLocalFisico").Value & "")), locAlmoxarifado, locMaterial)

            ' Locations come first, then lots; both write under the same entry number and unit
            ' cost as the movement.
            If Not funGravaLocaisFisicos(locAlmoxarifado, locMaterial, locDtMovimento, locNrLanc, locCusto) Then GoTo Desfaz
            If Not funGravaLotes(locAlmoxarifado, locMaterial, locDtMovimento, locNrLanc) Then GoTo Desfaz

            ' Average cost of the material over every storeroom, as the reversal recomputes it.
            If Not funAtualizaProduto(locMaterial) Then GoTo Desfaz

            ' The log line mirrors the EXC line the reversal writes, with INC, so both ends of an
            ' implantation can be matched by entry number.
            If Not supLogAtualizacao(My.Forms.mdiPrincipal.mnuImplantaSaldo, "INC MOVIMENTO IMPLANTAÇÃO DE SALDO-cdAlmoxarifado:" & mskcdAlmoxarifado.Text & ";cdMaterial:" & mskcdMaterial.Text &
                                     ";QtdeOperacao:" & txtqtdeMaterial.Text & ";dtMovimento:" & mskdtMovimento.Text & ";nrLancamento:" & locNrLanc &
                                     ";nrVersao:" & clsVersaoSistema.CompletaFormatada & ";Integrado-CP:" & If(locNBCasp, "SIM", "NAO")) Then GoTo Desfaz

            If locNBCasp Then
                glfHistorico = "Implantação de Saldo - CM" & vbCrLf &
                               "Data do Movimento: " & Format6(locDtMovimento, "dd/mm/yyyy", 0, 0) & vbCrLf &
                               "Almoxarifado: " & mskcdAlmoxarifado.Text & " - " & mskcdAlmoxarifado.Description & vbCrLf &
                               "Material: " & mskcdMaterial.Text & " - " & mskcdMaterial.Description
                glfEngrenagemCM.InicializaLancamentos()
                ' This pass uses the real history text, the new entry number and Normal mode.
                ' GravaLancamentos runs inside the same database transaction, so its refusal rolls
                ' back every stock write above.
                glfEngrenagemCM.InsereLancamento(Enum_TipoOperacao.Implantacao, mskcdAlmoxarifado.Text, funProcuraClassificacaoMaterial(mskcdMaterial.Text), locValor, locDtMovimento,
                                                 funProcuraUGAlmoxarifado(mskcdAlmoxarifado.Text, glfMensagem), glfHistorico, "0", locNrLanc, 0, enumTipoExecucao_DLL.Normal, 0)
                glfEngrenagemCM.Conectar(CShort(Year(locDtMovimento)))
                If Not glfEngrenagemCM.GravaLancamentos("Implantação de Saldo", False, "", locDtMovimento) Then
                    glfEngrenagemCM.Desconectar()
                    supSMsgBox(glfEngrenagemCM.MsgRetorno, vbExclamation)
                    GoTo Desfaz
                End If
                glfEngrenagemCM.Desconectar()
            End If

            supCommitTrans()
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            sbbButtonBar_Limpa()
            Exit Sub

' Reached only by GoTo from the steps above. Each failing step has shown its own message where it
' has one, so only the rollback and the pointer reset remain here.
Desfaz:
            supRollback()
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Catch ex As Exception
            ' Exceptions from any step, including ones raised before supBeginTrans, end here with
            ' a rollback and the translated error message.
            supRollback()
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' The quantity by physical location: glbLocalFisico as the location screen left it, or the
    ''' material's own location when it has no location control (the one line txtqtdeMaterial_Leave
    ''' writes).
    ''' </summary>
    Private Function funGravaLocaisFisicos(parAlmoxarifado As Short, parMaterial As Integer, parDtMovimento As Date, parNrLancamento As Integer, parCusto As Decimal) As Boolean
        ' Keyed by location code, so if the same code appears twice in glbLocalFisico, only the
        ' last row's quantity is kept.
        Dim locQtdePorLocal As New Dictionary(Of Integer, Decimal)

        ' Slot 0 is the empty one that sbbButtonBar_Limpa leaves, so rows start at 1. With no
        ' rows, the loop does not run and nothing is moved.
        For i As Integer = 1 To UBound6(glbLocalFisico, 1)
            If Val(glbLocalFisico(i).cdLocalFisicoReduzido & "") <> 0 Then
                ' A blank quantity counts as 0 and is dropped below.
                locQtdePorLocal(CInt(Val(glbLocalFisico(i).cdLocalFisicoReduzido & ""))) = If(Trim(glbLocalFisico(i).qtdeMaterial & "") = "", 0D, CDec(glbLocalFisico(i).qtdeMaterial))
            End If
        Next

        For Each locLocal As KeyValuePair(Of Integer, Decimal) In locQtdePorLocal
            ' Only positive quantities produce a location movement, each at the implantation's
            ' unit cost. Example: rows (5, 10) and (7, 0) yield a single movement of 10 into
            ' location 5.
            If locLocal.Value > 0 Then subMovimentaLocalFisico(parAlmoxarifado, parMaterial, locLocal.Key, parDtMovimento, parNrLancamento, parCusto, locLocal.Value, True)
        Next
        ' No failure path of its own: it returns True whenever the loop completes.
        Return True
    End Function

    ''' <summary>
    ''' The lots typed in the expiry screen (glbLoteMaterial, glbLoteLocal): the lot balance in
    ''' MaterialVencimento, the implantation's lots in MovimentoVencimento (read back by the
    ''' reversal) and the lot by location in MovimentoLoteLocal.
    ''' </summary>
    Private Function funGravaLotes(parAlmoxarifado As Short, parMaterial As Integer, parDtMovimento As Date, parNrLancamento As Integer) As Boolean
        Dim objMaterialVencimento As clsMaterialVencimento
        Dim locQtdeLote As Decimal
        Dim locParam As typMovimentoLoteLocal

        ' Materials without expiry control write no lots and succeed.
        If Not locControlaVencimento Then Return True

        For i As Integer = 1 To UBound6(glbLoteMaterial, 1)
            ' Blank lot names and non-positive quantities are skipped, since the reversal only
            ' finds what is written here.
            If Trim(glbLoteMaterial(i).lote & "") = "" Then Continue For
            locQtdeLote = CDec(glbLoteMaterial(i).qtdeMaterial)
            If locQtdeLote <= 0 Then Continue For

            objMaterialVencimento = New clsMaterialVencimento
            ' Lot codes are upper-cased for both the lot balance and the movement row, so a lot
            ' typed in different case lands on one record.
            If Not objMaterialVencimento.Inicializa(parAlmoxarifado, parMaterial, UCase(glbLoteMaterial(i).lote)) Then Return False
            objMaterialVencimento.dtValidade = glbLoteMaterial(i).dtValidade
            ' Adds to whatever balance the lot already holds: a lot with 5 in stock and 3
            ' implanted is saved with 8.
            objMaterialVencimento.sldQuantidade = objMaterialVencimento.sldQuantidade + locQtdeLote
            If Not objMaterialVencimento.Grava() Then Return False

            ' @p4 fills both sldQuantidade and qtdeMovimentada with the lot quantity. The reversal
            ' reads these rows back by nrLancamento, so the entry number must be the movement's.
            modSUSQL.supExecutaParametros("INSERT INTO MovimentoVencimento (cdAlmoxarifado, cdMaterial, nrLote, dtValidade, sldQuantidade, nrLancamento, dtMovimento, qtdeMovimentada, cdOperacao)" &
                                          " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p4, 99)",
                                          parAlmoxarifado, parMaterial, UCase(glbLoteMaterial(i).lote), CDate6(glbLoteMaterial(i).dtValidade), locQtdeLote, parNrLancamento, parDtMovimento.Date)
        Next

        locParam.inAlteracao = False
        locParam.cdAlmoxarifado = parAlmoxarifado
        locParam.cdMaterial = parMaterial
        locParam.nrLancamento = parNrLancamento
        ' The date travels as dd/mm/yyyy text. Whatever funGravaMovimentoLoteLocal returns for
        ' glbLoteLocal becomes this function's result.
        locParam.dtMovimento = Format6(parDtMovimento, "dd/mm/yyyy", 0, 0)
        locParam.cdOperacao = Enum_TipoOperacao.Implantacao
        Return funGravaMovimentoLoteLocal(locParam, glbLoteLocal)
    End Function

    ''' <summary>
    ''' Produto keeps the material's balance over all storerooms and its weighted average cost.
    ''' </summary>
    Private Function funAtualizaProduto(parMaterial As Integer) As Boolean
        Dim locSaldos As DAORecordset = Nothing
        Dim locQtde As Decimal
        Dim locValor As Decimal

        ' No storeroom filter: every Saldo row of the material feeds the totals, including the one
        ' just recalculated for this storeroom.
        If Not modSUSQL.supCreateRecordsetParametros("SELECT sldQuantidade, vlCustoMedio FROM Saldo WHERE cdMaterial = @p0", locSaldos, parMaterial) Then Return False
        While Not locSaldos.EOF
            locQtde += CDec(locSaldos("sldQuantidade").Value)
            ' Each storeroom's value is rounded to cents before summing. Example: 10 at 2.5 and 5
            ' at 3.1 give quantity 15 and value 25.00 + 15.50 = 40.50, so the average cost is
            ' 40.50 / 15 = 2.7000.
            locValor += Math.Round(CDec(locSaldos("sldQuantidade").Value) * CDec(locSaldos("vlCustoMedio").Value), 2)
            locSaldos.MoveNext()
        End While
        locSaldos.Close()

        ' A zero total quantity stores cost 0 instead of dividing by zero; the cost keeps four
        ' decimals.
        modSUSQL.supExecutaParametros("UPDATE Produto SET vlCustoMedio = @p0, sldQuantidade = @p1, sldValor = @p2 WHERE cdMaterial = @p3",
                                      If(locQtde <> 0, Math.Round(locValor / locQtde, 4), 0D), locQtde, locValor, parMaterial)
        Return True
    End Function

End Class
