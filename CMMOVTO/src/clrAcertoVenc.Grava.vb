' Saves an inventory adjustment ("Acerto de Inventário") for one material in one almoxarifado. The
' detail rows in locLoteLocal are split by local físico, by lote, or by both, depending on
' glfControle (1, 3, 5 or 7). The routine first validates the grid rows. It then re-reads the
' stored balances and aborts if they no longer match what the form loaded, and checks
' authorization and accounting accounts. After that it reserves an nrLancamento, locks the
' almoxarifado and material, writes the tables for the mode, logs, recalculates later movements
' and may post NBCasp entries, all in one transaction. Failures inside that transaction roll it
' back.
Imports System.Text
Imports [AS].Comum
Imports CM.Comum
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VBRUN.MousePointerConstants
Imports VisualBasic6_Support

Partial Public Class clrAcertoVenc
    Inherits SULibrary.SUControlador

#Region " Button Bar - Grava "

    ''' <summary>
    ''' The order is fixed: grid checks, then balance checks against the database, then
    ''' authorization and account checks, then the writes. Mode 1 has no Case in the first Select,
    ''' so its detail balances are not re-checked, though it still writes Movimento and local físico
    ''' rows.
    ''' </summary>
    Sub sbbButtonBar_Grava()

        ' Any runtime error jumps to TrataErro, which shows the translated error, rolls back and
        ' clears the form. This includes CDec on a non-numeric text in the grid or mask fields.
        On Error GoTo TrataErro

        Dim dycSaldo As DAORecordset
        Dim dycSaldoLote As DAORecordset
        Dim intLinhas As Short
        Dim intProximoLanc As Integer
        Dim locMsg As String = ""
        Dim strMensagem As New StringBuilder
        Dim blnGravado As Boolean = False

        ' In the detailed modes, the grid's total in lblSaldo must equal the total typed in
        ' mskAlterarSaldo. For example, rows of 4 and 6 against a typed 12 stop the save before
        ' any database access.
        If glfControle > 1 Then
            If CDec(lblSaldo.Caption) <> CDec(mskAlterarSaldo.Text) Then
                supSMsgBox("A soma das quantidades da coluna Saldo Real deve ser igual a quantidade informada no campo Saldo Real.", vbExclamation)
                Exit Sub
            End If
        End If

        ' The hourglass is reset to vbDefault on most exits below. The row and balance checks
        ' reset it explicitly before each Exit Sub.
        Screen6.MousePointer = vbHourglass

        ' Rows run from 1 to UBound6, so the row number in each message equals the grid RowIndex
        ' used to move focus to the bad cell.
        For intLinhas = 1 To UBound6(locLoteLocal, 1)
            ' Modes 5 and 7 carry lote data, so each row needs a non-blank lote and a usable
            ' dtValidade. On the first failing row, focus moves to column 1 or 2 of that row.
            If glfControle = 5 Or glfControle = 7 Then
                If String.IsNullOrWhiteSpace(locLoteLocal(intLinhas).lote) Then
                    strMensagem.Clear()
                    strMensagem.AppendLine("É necessário informar o lote para a linha {0}.", intLinhas)
                    supSMsgBox(strMensagem.ToString(), vbExclamation)
                    trgMaterial.RowIndex = intLinhas
                    trgMaterial.ColumnIndex = 1
                    supVoltaCampo(trgMaterial)
                    Screen6.MousePointer = vbDefault
                    Exit Sub
                ElseIf String.IsNullOrWhiteSpace(locLoteLocal(intLinhas).dtValidade) OrElse CDate6(locLoteLocal(intLinhas).dtValidade) < CDate("01/01/1900") Then
                    strMensagem.Clear()
                    strMensagem.AppendLine("A data de validade informada na linha {0} é inválida.", intLinhas)
                    supSMsgBox(strMensagem.ToString(), vbExclamation)
                    trgMaterial.RowIndex = intLinhas
                    trgMaterial.ColumnIndex = 2
                    supVoltaCampo(trgMaterial)
                    Screen6.MousePointer = vbDefault
                    Exit Sub
                End If
            End If

            ' Modes 3 and 7 carry local físico data, so each row needs a cdLocalFisico. Otherwise
            ' focus goes to column 4 of that row.
            If glfControle = 3 Or glfControle = 7 Then
                If String.IsNullOrWhiteSpace(locLoteLocal(intLinhas).cdLocalFisico) Then
                    strMensagem.Clear()
                    strMensagem.AppendLine("É necessário informar o local físico para a linha {0}.", intLinhas)
                    supSMsgBox(strMensagem.ToString(), vbExclamation)
                    trgMaterial.RowIndex = intLinhas
                    trgMaterial.ColumnIndex = 4
                    supVoltaCampo(trgMaterial)
                    Screen6.MousePointer = vbDefault
                    Exit Sub
                End If
            End If

            ' This catches a row whose Saldo Real was changed but whose movement quantity was
            ' never computed. For example, sldAtual 10 and qtdeDigitada 8 with qtdeMovimentada 0
            ' would save nothing for that row, so the save is refused. Because And does not
            ' short-circuit, all three CDec conversions always run.
            If CDec(locLoteLocal(intLinhas).qtdeDigitada) <> CDec(locLoteLocal(intLinhas).sldAtual) And CDec(locLoteLocal(intLinhas).qtdeMovimentada) = 0 Then
                If glfControle = 3 Then
                    locMsg = "Local Físico " & locLoteLocal(intLinhas).cdLocalFisico
                Else
                    locMsg = "Lote " & locLoteLocal(intLinhas).lote
                End If

                strMensagem.Clear()
                strMensagem.AppendLine("Atenção!")

                ' Only the wording of the instruction differs. Desktop users are told to re-enter
                ' the cell and press TAB, while other environments are told to edit the row.
                If supAmbienteDesktop() Then
                    strMensagem.AppendLine("Foi identificado que o {0} não está apresentando a operação de Acerto (Baixar ou Acrescentar).", locMsg)
                    strMensagem.AppendLine("Para corrigir esta situação, clique na coluna Saldo Real da linha correspondente ao ")
                    strMensagem.AppendLine("{0} e tecle TAB para que o sistema indique a operação correta.", locMsg)
                Else
                    strMensagem.AppendLine("Foi identificado que o {0} não está apresentando a operação de Acerto (Baixar ou Acrescentar).", locMsg)
                    strMensagem.AppendLine("Para corrigir esta situação, edite a linha correspondente ao {0} e informe o Saldo Real a ser atualizado.", locMsg)
                End If

                supSMsgBox(strMensagem.ToString(), vbExclamation)
                Screen6.MousePointer = vbDefault
                Exit Sub
            End If
        Next intLinhas

        ' This reads the current total balance to detect changes made after the form was loaded.
        ' For a backdated movement it takes the sldQuantidade of the latest Movimento on or before
        ' mskdtMovimento, with ties on date broken by the highest nrLancamento. Otherwise it reads
        ' the SALDO table.
        If glbDtAnterior Then
            glbSQL = "SELECT TOP 1 sldQuantidade "
            glbSQL = glbSQL & " FROM Movimento WHERE cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
            glbSQL = glbSQL & " AND cdMaterial = " & Val(mskcdMaterial.Text)
            glbSQL = glbSQL & " AND dtMovimento <= #" & Format6(mskdtMovimento.Text, "mm/dd/yyyy", 0, 0) & "#"
            glbSQL = glbSQL & " ORDER BY dtMovimento DESC, nrLancamento DESC "
        Else
            glbSQL = "SELECT sldQuantidade FROM SALDO"
            glbSQL = glbSQL & " WHERE CDALMOXARIFADO = " & Val(mskcdAlmoxarifado.Text)
            glbSQL = glbSQL & " AND CDMATERIAL = " & Val(mskcdMaterial.Text)
        End If

        'TABELA DE DADOS
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, vbSQLConsulta, glbPlataforma, dycSaldo) Then
            ' If the recordset cannot be opened, focus returns to the material field and nothing
            ' is saved.
            supVoltaCampo(mskcdMaterial)

            Exit Sub
        End If

        'TRATAMENTO DE DADOS RETORNADOS
        If Not dycSaldo.EOF Then

            ' Any difference from the balance shown on the form (msksldQuantidade) means another
            ' movement happened in between. The adjustment was computed from stale data, so the
            ' form is cleared.
            If CDec(dycSaldo("sldQuantidade").Value) <> CDec(msksldQuantidade.Text) Then
                dycSaldo.Close()

                Screen6.MousePointer = vbDefault
                supSMsgBox("Após o carregamento das informações para a realização do acerto de saldo do material " & mskcdMaterial.Text & " ocorreram movimentação que alteraram o saldo do material, sendo assim, não será possível realizar a gravação deste acerto. ", vbExclamation)
                supLimpaForm(Me.Form)
                Exit Sub
            End If

            ' A backdated adjustment that lowers stock (negative glfQtdeMaterial) is checked as an
            ' outgoing movement of the positive amount. For example, -5 is passed as 5, so the
            ' later history cannot go below zero. On failure it goes to RollBack, which also
            ' clears the form.
            If glbDtAnterior Then
                If glfQtdeMaterial < 0 Then
                    If Not funValidaSaldoMaterial_MovimentoSaida(mskcdAlmoxarifado.Text, mskcdMaterial.Text, mskdtMovimento.Text, glfQtdeMaterial * -1, glfMensagem, -1, 0) Then
                        supRollback()
                        If glfMensagem <> "" Then
                            supSMsgBox(glfMensagem, vbExclamation)
                        End If
                        dycSaldo.Close()
                        GoTo RollBack
                    End If
                End If
            End If

            ' Each detailed mode re-reads the per-local and/or per-lote balances and compares them
            ' with the sldAtual loaded into each grid row.
            Select Case glfControle
                Case 3
                    If glbDtAnterior Then
                        ' For a backdated date, the local físico balance is rebuilt as entries
                        ' minus exits per local up to the movement date, instead of being read
                        ' from SALDOLOCALFISICO.
                        glbSQL = "SELECT CDMATERIAL, CDLOCALFISICOREDUZIDO, (SUM(QTDEENTRADA) - SUM(QTDESAIDA)) AS SLDQUANTIDADE"
                        glbSQL = glbSQL & " FROM MOVIMENTOLOCALFISICO"
                        glbSQL = glbSQL & " WHERE CDALMOXARIFADO = " & Val(mskcdAlmoxarifado.Text)
                        glbSQL = glbSQL & " AND CDMATERIAL = " & Val(mskcdMaterial.Text)
                        glbSQL = glbSQL & " AND DTMOVIMENTO <= '" & Format6(mskdtMovimento.Text, "mm/dd/yyyy", 0, 0) & "'"
                        glbSQL = glbSQL & " GROUP BY CDMATERIAL, CDLOCALFISICOREDUZIDO"
                    Else
                        glbSQL = "SELECT CDMATERIAL, CDLOCALFISICOREDUZIDO, SLDQUANTIDADE"
                        glbSQL = glbSQL & " FROM SALDOLOCALFISICO"
                        glbSQL = glbSQL & " WHERE CDALMOXARIFADO = " & Val(mskcdAlmoxarifado.Text)
                        glbSQL = glbSQL & " AND CDMATERIAL = " & Val(mskcdMaterial.Text)
                    End If

                    'TABELA DE DADOS
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, vbSQLConsulta, glbPlataforma, dycSaldoLote) Then
                        dycSaldo.Close()
                        Screen6.MousePointer = vbDefault
                        Exit Sub
                    Else
                        'TRATAMENTO DE DADOS RETORNADOS
                        While Not dycSaldoLote.EOF
                            ' Database rows are matched to grid rows by Val of the local code, so
                            ' "007" and 7 match. Database locals absent from the grid, and grid
                            ' rows with no database row, are not compared.
                            For intLinhas = 1 To UBound6(locLoteLocal, 1)
                                If Val(locLoteLocal(intLinhas).cdLocalFisico) = Val(dycSaldoLote("cdLocalFisicoReduzido").Value) Then
                                    'Acha os locais relativos
                                    If CDec(locLoteLocal(intLinhas).sldAtual) <> CDec(dycSaldoLote("sldQuantidade").Value) Then
                                        dycSaldo.Close()
                                        dycSaldoLote.Close()
                                        Screen6.MousePointer = vbDefault
                                        supSMsgBox("Após o carregamento das informações para a realização do acerto de saldo do material " & mskcdMaterial.Text & " ocorreram movimentação que alteraram o saldo do material, sendo assim, não será possível realizar a gravação deste acerto.", vbExclamation)
                                        supLimpaForm(Me.Form)

                                        Exit Sub
                                    End If
                                End If
                            Next intLinhas

                            dycSaldoLote.MoveNext()
                        End While

                        dycSaldoLote.Close()

                        ' For a backdated decrease, every grid row's qtdeMovimentada is checked
                        ' against that local's balance history through
                        ' funConsisteSaldoLocalFisicoMaterial. The first failure clears the form.
                        If glbDtAnterior Then
                            If glfQtdeMaterial < 0 Then
                                For intLinhas = 1 To UBound6(locLoteLocal, 1)
                                    If Not funConsisteSaldoLocalFisicoMaterial(mskcdAlmoxarifado.Text, mskcdMaterial.Text, locLoteLocal(intLinhas).cdLocalFisico, mskdtMovimento.Text, 0, "o Acerto de Inventário", locLoteLocal(intLinhas).qtdeMovimentada) Then
                                        dycSaldo.Close()
                                        Screen6.MousePointer = vbDefault
                                        supLimpaForm(Me.Form)

                                        Exit Sub
                                    End If
                                Next intLinhas
                            End If
                        End If
                    End If

                Case 5
                    If glbDtAnterior Then
                        ' For a backdated date, the correlated subquery keeps, for each lote and
                        ' dtValidade pair, only the latest MovimentoVencimento row on or before
                        ' the date. Its sldQuantidade is the balance at that date.
                        glbSQL = "SELECT M1.CDMATERIAL, M1.NRLOTE, M1.SLDQUANTIDADE"
                        glbSQL = glbSQL & " FROM MOVIMENTOVENCIMENTO AS M1"
                        glbSQL = glbSQL & " WHERE M1.CDALMOXARIFADO = " & Val(mskcdAlmoxarifado.Text)
                        glbSQL = glbSQL & " AND M1.CDMATERIAL = " & Val(mskcdMaterial.Text)
                        glbSQL = glbSQL & "   and M1.nrLancamento = (select top 1 (M2.nrLancamento)"
                        glbSQL = glbSQL & "                          from MovimentoVencimento M2"
                        glbSQL = glbSQL & "                          where M2.cdAlmoxarifado = M1.cdAlmoxarifado"
                        glbSQL = glbSQL & "                            and M2.cdMaterial = M1.cdMaterial"
                        glbSQL = glbSQL & "                            and M2.nrLote = M1.nrLote"
                        glbSQL = glbSQL & "                            and M2.dtValidade = M1.dtValidade"
                        glbSQL = glbSQL & "                            and M2.dtMovimento <= #" & Format6(mskdtMovimento.Text, "mm/dd/yyyy", 0, 0) & "#"
                        glbSQL = glbSQL & "                          order by M2.dtMovimento desc, M2.nrLancamento desc)"
                        glbSQL = glbSQL & " order by M1.cdMaterial, M1.nrLote"
                    Else
                        glbSQL = "SELECT CDMATERIAL, NRLOTE, SLDQUANTIDADE"
                        glbSQL = glbSQL & " FROM MATERIALVENCIMENTO"
                        glbSQL = glbSQL & " WHERE CDALMOXARIFADO = " & Val(mskcdAlmoxarifado.Text)
                        glbSQL = glbSQL & " AND CDMATERIAL = " & Val(mskcdMaterial.Text)
                    End If

                    'TABELA DE DADOS
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, vbSQLConsulta, glbPlataforma, dycSaldoLote) Then
                        dycSaldo.Close()
                        Screen6.MousePointer = vbDefault
                        Exit Sub
                    Else
                        'TRATAMENTO DE DADOS RETORNADOS
                        While Not dycSaldoLote.EOF
                            For intLinhas = 1 To UBound6(locLoteLocal, 1)
                                ' Lotes are matched by exact string equality with nrLote, so case
                                ' or spacing differences make a grid row go unchecked.
                                If locLoteLocal(intLinhas).lote = dycSaldoLote("nrLote").Value Then
                                    'Acha os locais relativos
                                    If CDec(locLoteLocal(intLinhas).sldAtual) <> CDec(dycSaldoLote("sldQuantidade").Value) Then
                                        dycSaldo.Close()
                                        dycSaldoLote.Close()
                                        Screen6.MousePointer = vbDefault
                                        supSMsgBox("Após o carregamento das informações para a realização do acerto de saldo do material " & mskcdMaterial.Text & " ocorreram movimentação que alteraram o saldo do material, sendo assim, não será possível realizar a gravação deste acerto.", vbExclamation)
                                        supLimpaForm(Me.Form)

                                        Exit Sub
                                    End If
                                End If
                            Next intLinhas

                            dycSaldoLote.MoveNext()
                        End While

                        dycSaldoLote.Close()

                        If glbDtAnterior Then
                            For intLinhas = 1 To UBound6(locLoteLocal, 1)
                                ' InStr returns the position of "Baixar" or 0, so only rows whose
                                ' operation text contains "Baixar" are validated against the later
                                ' lote history.
                                If InStr(1, locLoteLocal(intLinhas).tpOperacao, "Baixar") Then
                                    If Not funValidaSaldoLoteMaterial_MovimentoEntrada(mskcdAlmoxarifado.Text, mskcdMaterial.Text, mskdtMovimento.Text, 0, "o Acerto de Inventário", locLoteLocal(intLinhas).lote, CDate6(locLoteLocal(intLinhas).dtValidade), locLoteLocal(intLinhas).qtdeMovimentada) Then
                                        Screen6.MousePointer = vbDefault
                                        supLimpaForm(Me.Form)
                                        Exit Sub
                                    End If
                                End If
                            Next intLinhas
                        End If
                    End If

                Case 7
                    If glbDtAnterior Then
                        ' For mode 7, the balance per local and lote is the sum of
                        ' QTDEMOVIMENTADA. When backdated, only rows whose joined Movimento date
                        ' is on or before the movement date are counted.
                        glbSQL = "SELECT L.CDLOCALFISICOREDUZIDO, L.NRLOTE, L.DTVALIDADE, SUM(L.QTDEMOVIMENTADA) AS SLDQUANTIDADE"
                        glbSQL = glbSQL & " FROM MOVIMENTOLOTELOCAL AS L, MOVIMENTO AS M"
                        glbSQL = glbSQL & " Where L.cdAlmoxarifado = M.cdAlmoxarifado"
                        glbSQL = glbSQL & " AND L.CDMATERIAL = M.CDMATERIAL"
                        glbSQL = glbSQL & " AND L.NRLANCAMENTO = M.NRLANCAMENTO"
                        glbSQL = glbSQL & " AND L.CDALMOXARIFADO = " & Val(mskcdAlmoxarifado.Text)
                        glbSQL = glbSQL & " AND L.CDMATERIAL = " & Val(mskcdMaterial.Text)
                        glbSQL = glbSQL & " AND M.DTMOVIMENTO <='" & Format6(mskdtMovimento.Text, "mm/dd/yyyy", 0, 0) & "'"
                        glbSQL = glbSQL & " GROUP BY L.CDLOCALFISICOREDUZIDO, L.NRLOTE, L.DTVALIDADE"
                        glbSQL = glbSQL & " ORDER BY L.NRLOTE, L.CDLOCALFISICOREDUZIDO"
                    Else
                        glbSQL = "SELECT CDLOCALFISICOREDUZIDO, NRLOTE, SUM(QTDEMOVIMENTADA) AS SLDQUANTIDADE"
                        glbSQL = glbSQL & " From MOVIMENTOLOTELOCAL"
                        glbSQL = glbSQL & " WHERE CDALMOXARIFADO = " & Val(mskcdAlmoxarifado.Text)
                        glbSQL = glbSQL & " AND CDMATERIAL = " & Val(mskcdMaterial.Text)
                        glbSQL = glbSQL & " GROUP BY CDLOCALFISICOREDUZIDO, NRLOTE"
                    End If

                    'TABELA DE DADOS
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, vbSQLConsulta, glbPlataforma, dycSaldoLote) Then
                        dycSaldo.Close()
                        Screen6.MousePointer = vbDefault
                        Exit Sub
                    Else
                        'TRATAMENTO DE DADOS RETORNADOS
                        While Not dycSaldoLote.EOF
                            For intLinhas = 1 To UBound6(locLoteLocal, 1)
                                ' A grid row is compared only when both the lote string and Val of
                                ' the local code match the database row.
                                If locLoteLocal(intLinhas).lote = dycSaldoLote("nrLote").Value And
                                    Val(locLoteLocal(intLinhas).cdLocalFisico) = Val(dycSaldoLote("cdLocalFisicoReduzido").Value) Then
                                    'Acha os locais relativos
                                    If CDec(locLoteLocal(intLinhas).sldAtual) <> CDec(dycSaldoLote("sldQuantidade").Value) Then
                                        dycSaldo.Close()
                                        dycSaldoLote.Close()
                                        Screen6.MousePointer = vbDefault
                                        supSMsgBox("Após o carregamento das informações para a realização do acerto de saldo do material " & mskcdMaterial.Text & " ocorreram movimentação que alteraram o saldo do material, sendo assim, não será possível realizar a gravação deste acerto.", vbExclamation)
                                        supLimpaForm(Me.Form)

                                        Exit Sub
                                    End If
                                End If
                            Next intLinhas

                            dycSaldoLote.MoveNext()
                        End While

                        dycSaldoLote.Close()
                    End If
            End Select
        Else
            ' No balance row means the material was never moved in this almoxarifado, so there is
            ' nothing to adjust. Focus returns to the material field.
            dycSaldo.Close()
            Screen6.MousePointer = vbDefault
            supSMsgBox("Este material não possui movimentação para este almoxarifado.", vbExclamation)
            supVoltaCampo(mskcdMaterial)

            Exit Sub
        End If

        ' From here on the main recordset is no longer needed. Every earlier branch closes it
        ' before leaving.
        dycSaldo.Close()

        ' The user must have the "Grava" permission on this button bar's menu. Otherwise the
        ' routine leaves without touching the form.
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then
            Exit Sub
        End If

        ' If the accounting accounts for the quantity and date are not valid, the routine goes to
        ' Sair, which only clears the form. No transaction is open yet.
        If Not funValidaContasLancamentoContabil(glfQtdeMaterial, mskdtMovimento.Text, False, False) Then
            GoTo Sair
        End If

        ' The nrLancamento counter is advanced and committed in its own short transaction. A new
        ' transaction then opens for the actual writes and locks.
        supBeginTrans()
        intProximoLanc = funAtualizanrLancamento(1)
        supCommitTrans()
        supBeginTrans()

        ' Locks the per-almoxarifado CTRLMULTIUSUARIO entry so concurrent saves in the same
        ' almoxarifado are held off until commit or rollback.
        If Not supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO" & mskcdAlmoxarifado.Text, glbPlataforma) Then
            supRollback()
            Exit Sub
        End If

        ' This is the second lock, by almoxarifado and material. If it fails, the transaction is
        ' rolled back before anything is written.
        If Not funBloqueioWith(mskcdAlmoxarifado.Text, mskcdMaterial.Text, False) Then
            supRollback()
            Screen6.MousePointer = vbDefault
            Exit Sub
        End If

        'Atualiza a data para ser comparada na USP SPD_CTRLMULTIUSUARIO
        If Not funRegravaDtMovimento(mskcdAlmoxarifado.Text, mskcdMaterial.Text, mskdtMovimento.Text, Me.Form.Name) Then
            supRollback()
            Screen6.MousePointer = vbDefault
            Exit Sub
        Else
            ' The document number comes from funProximoAcerto2 for the almoxarifado and date. When
            ' glbinAcertoGeral is 0, the movement year is appended: a returned 12 becomes "12/"
            ' followed by the four-digit year.
            msknrAcerto.Text = funProximoAcerto2(mskcdAlmoxarifado.Text, Format6(mskdtMovimento.FormattedText, "dd/mm/yyyy", 0, 0))

            If glbinAcertoGeral = 0 Then
                msknrAcerto.Text &= "/" & Format6(mskdtMovimento.FormattedText, "yyyy", 0, 0)
            End If

            ' The writes below use one more than the value returned by funAtualizanrLancamento.
            ' The same number is recorded in the log.
            intProximoLanc = intProximoLanc + 1

            ' Mode 1 and mode 3 write Movimento plus local físico rows. Mode 5 writes Movimento,
            ' lote, and lote-by-local rows. Mode 7 writes all four. The first failure rolls
            ' everything back and clears the form.
            Select Case glfControle
                Case 1
                    If Not funGravaMovimento(intProximoLanc) Then
                        supRollback()
                        supSMsgBox("Erro na gravação da tabela movimento.", vbExclamation)
                        supLimpaForm(Me.Form)

                        Exit Sub
                    Else
                        If Not funGravaLocalFisico(intProximoLanc) Then
                            supRollback()
                            supSMsgBox("Erro na gravação da tabela movimento local físico.", vbExclamation)
                            supLimpaForm(Me.Form)

                            Exit Sub
                        End If
                    End If
                Case 3
                    If Not funGravaMovimento(intProximoLanc) Then
                        supRollback()
                        supSMsgBox("Erro na gravação da tabela movimento.", vbExclamation)
                        supLimpaForm(Me.Form)

                        Exit Sub
                    Else
                        If Not funGravaLocalFisico(intProximoLanc) Then
                            supRollback()
                            supSMsgBox("Erro na gravação da tabela movimento local físico.", vbExclamation)
                            supLimpaForm(Me.Form)

                            Exit Sub
                        End If
                    End If
                Case 5
                    If Not funGravaMovimento(intProximoLanc) Then
                        supRollback()
                        supSMsgBox("Erro na gravação da tabela movimento.", vbExclamation)
                        supLimpaForm(Me.Form)

                        Exit Sub
                    Else
                        If Not funGravaLote(intProximoLanc) Then
                            supRollback()
                            supSMsgBox("Erro na gravação da tabela movimento de lote.", vbExclamation)
                            supLimpaForm(Me.Form)

                            Exit Sub
                        Else
                            If Not funGravaLoteLocal(intProximoLanc) Then
                                supRollback()
                                supSMsgBox("Erro na gravação da tabela movimento de lote por local físico.", vbExclamation)
                                supLimpaForm(Me.Form)

                                Exit Sub
                            End If
                        End If
                    End If
                Case 7
                    If Not funGravaMovimento(intProximoLanc) Then
                        supRollback()
                        supSMsgBox("Erro na gravação da tabela movimento.", vbExclamation)
                        supLimpaForm(Me.Form)

                        Exit Sub
                    Else
                        If Not funGravaLocalFisico(intProximoLanc) Then
                            supRollback()
                            supSMsgBox("Erro na gravação da tabela movimento local físico.", vbExclamation)
                            supLimpaForm(Me.Form)

                            Exit Sub
                        ElseIf Not funGravaLote(intProximoLanc) Then
                            supRollback()
                            supSMsgBox("Erro na gravação da tabela movimento de lote.", vbExclamation)
                            supLimpaForm(Me.Form)

                            Exit Sub
                        ElseIf Not funGravaLoteLocal(intProximoLanc) Then
                            supRollback()
                            supSMsgBox("Erro na gravação da tabela movimento de lote por local físico.", vbExclamation)
                            supLimpaForm(Me.Form)

                            Exit Sub
                        End If
                    End If
            End Select

            ' The log entry records almoxarifado, date, nrLancamento, document, material and
            ' system version. If logging fails, the whole adjustment is undone.
            If Not supLogAtualizacao(mdiPrincipal.mnuAcerto, " INC - Acerto de Inventário - cdAlmoxarifado:" & mskcdAlmoxarifado.Text & ";dtMovimento:" & mskdtMovimento.FormattedText & ";nrLancamento:" & intProximoLanc & ";nrDocumento:" & msknrAcerto.Text & ";cdMaterial:" & mskcdMaterial.Text & ";nrVersao:" & clsVersaoSistema.CompletaFormatada) Then
                supRollback()
                GoTo RollBack
            Else
                'Verifica se existe mais algum lançamento com movimentação posterior para ser recalculada a movimentação
                'Recalcula o saldo material
                If Not funRecalculaMovimento(mskcdAlmoxarifado.Text, mskcdMaterial.Text, CDate6(mskdtMovimento.FormattedText), locMensagem, glfEngrenagemCM.funNBCaspAtivo(Year(CDate6(mskdtMovimento.FormattedText))), "Acerto de Saldo") Then
                    ' funRecalculaMovimento re-derives balances of movements after the adjustment
                    ' date. If that fails, all writes so far are rolled back and its message, if
                    ' any, is shown.
                    supRollback()
                    If locMensagem <> "" Then
                        supSMsgBox(locMensagem, vbExclamation)
                    End If
                    Screen6.MousePointer = vbDefault
                    Exit Sub
                Else
                    'Verifica se tem restrição de valor savaldo financeiro onter saldo quantidade para gerar a movimentação da saída do acerto
                    If Not funValidaValorFinanceiroMaterial_MovimentoSaida(mskcdAlmoxarifado.Text, mskcdMaterial.Text, mskdtMovimento.Text, glfQtdeMaterial * -1, glfMensagem) Then
                        ' The financial-value check treats the adjustment as an outgoing movement
                        ' of minus glfQtdeMaterial. A rejection undoes the save.
                        supRollback()
                        If glfMensagem <> "" Then
                            supSMsgBox(glfMensagem, vbExclamation)
                        End If

                        Screen6.MousePointer = vbDefault
                        Exit Sub
                    Else
                        ' NBCasp entries are generated only when funNBCaspAtivo is true for the
                        ' movement's year. They are built from the new nrLancamento, written, and
                        ' the engine is disconnected on both outcomes.
                        If glfEngrenagemCM.funNBCaspAtivo(Year(CDate(mskdtMovimento.Text))) = True Then

                            glfEngrenagemCM.InsereLancamentosAcerto(mskcdMaterial.Text, intProximoLanc)

                            If Not glfEngrenagemCM.GravaLancamentos("Acerto de Inventário", False, "", #12/30/1899#) Then
                                glfEngrenagemCM.Desconectar()

                                supRollback()
                                supSMsgBox(glfEngrenagemCM.MsgRetorno, vbExclamation)
                                GoTo RollBack
                            Else
                                glfEngrenagemCM.Desconectar()
                            End If
                        End If

                        ' This commit is the only point where the adjustment becomes permanent.
                        ' blnGravado then records success for the print prompt.
                        supCommitTrans()
                        blnGravado = True

                        supSMsgBox("Acerto de Inventário gravado sob o número " & msknrAcerto.Text & ".", vbInformation)
                    End If
                End If
            End If
        End If
' Reached both by falling through after a successful commit and by the GoTo paths after a failure,
' but the print question is asked only after a successful commit.
RollBack:

        'Atualizar modo de Transação
        supRollback()

        ' The code below runs after a commit and after the GoTo failure paths. The supRollback
        ' above it affects only an open transaction.
        Screen6.MousePointer = vbDefault

        ' Printing is offered only after a committed save, and only when the print parameter is
        ' set to warn or to print. Every other case just clears the form.
        If blnGravado And (glbinImprimeAcerto = vbTipoExportacao_Avisa Or glbinImprimeAcerto = vbTipoExportacao_Imprime) Then 'Se parametro esta com opção vbAvisa

            'Enviar a Impressão do Acerto sempre que efetivar o acerto?
            If supFMsgBox("Deseja imprimir o acerto de inventário? ", vbQuestion + vbYesNo, 0) = vbYes Then
                ' The Imprime button is enabled before calling its handler, which prints the
                ' adjustment just saved.
                sbbButtonBar.Buttons.Item("Imprime").Enabled = True
                sbbButtonBar_Imprime()
            Else
                supLimpaForm(Me.Form)
            End If
        Else
            supLimpaForm(Me.Form)
        End If

        Exit Sub

TrataErro:
        ' Shows the error, undoes any open transaction, then continues into Sair to clear the
        ' form.
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        supRollback()

Sair:
        ' DoEvents6 lets pending UI messages run before the form is cleared for a new adjustment.
        DoEvents6()
        supLimpaForm(Me.Form)

        Exit Sub
        Resume
    End Sub

#End Region

End Class
