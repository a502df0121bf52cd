' Reverses a stock transfer between two warehouses, found by its document number, by undoing its
' effects on the balances and deleting its movement records. It first walks the origin's exit
' movements (operation 5). For each one it adds the quantity back to the lot balances through
' clsMaterialVencimento, to SaldoLocalFisico and to Saldo, deletes the per-lot and per-location
' movement rows, writes a log entry, and afterwards deletes those exit movements. It then does the
' same for the destination's entry movements (operation 6) from that origin, subtracting instead,
' and deletes the TRANSFERENCIA_ALMOXARIFADO row they reference. All SQL text is built in the
' shared glbSQL and run through supCreateRecordset, and every failure calls supRollback.
Imports SULibrary
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VisualBasic6_Support
Imports [AS].Comum

Partial Public Module modCMMOVTO

    ''' <summary>
    ''' Returns True only when both sides and the transfer link row have been processed. Every early
    ''' exit leaves the False set at the start, so callers can treat any False as "nothing committed
    ''' by this call".
    ''' </summary>
    Public Function funExcluiTransferencia(ByRef parMaterial() As Global.CM.Comum.typMaterialRequisicao, ByRef parTranLocalFisico() As Global.CM.Comum.typTranMaterialLocalFisico, ByVal parcdAlmoxarifadoDestino As Short, ByVal parcdAlmoxarifadoOrigem As Short, ByVal pardtMovimento As String, _
                                   ByVal parNrDocumento As String) As Boolean

        ' Any runtime error, including one raised while reading a recordset field, jumps to
        ' Trata_Erro, which rolls back and reports instead of propagating.
        On Error GoTo Trata_Erro

        Dim rsMovimentoVenc As DAORecordset
        Dim rsMovtoLocalFisico As DAORecordset, rsSaldoLocal As DAORecordset
        Dim rsMovto As DAORecordset, rsSaldo As DAORecordset
        Dim vldecQtdeSaldo As Decimal, vldecValor As Decimal
        Dim vlstrAux As String = ""
        ' A single instance is reused for every lot on both sides. Each Inicializa call reloads it
        ' for a new warehouse, material and lot before its balance is changed and saved.
        Dim objMaterialVencimento As New clsMaterialVencimento

        funExcluiTransferencia = False

        'Localiza movimento de saída no almoxarifado de origem
        glbSQL = "SELECT * FROM Movimento" & _
                 " WHERE cdAlmoxarifado = " & parcdAlmoxarifadoOrigem
        glbSQL = glbSQL & " AND cdOperacao = 5 "
        ' Embedded double quotes are doubled so the document number stays inside the quoted
        ' literal, e.g. A"1 becomes "A""1".
        glbSQL = glbSQL & " AND nrDocumento = " & """" & Replace(parNrDocumento, """", """""") & """"

        If Not supCreateRecordset(glbSQL, 0, _
                              glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot_RecordSet, glbPlataforma, rsMovto) Then
            supRollback()
            Exit Function
        End If

        'REAJUSTA SALDO POR VENCIMENTO
        Do While rsMovto.EOF = False

            ' Each exit movement is matched to its per-lot rows by material, origin warehouse and
            ' nrLancamento, the same key later used to delete them.
            glbSQL = "SELECT * FROM MovimentoVencimento WHERE cdMaterial = " & rsMovto!cdMaterial.Value
            glbSQL = glbSQL & " AND cdAlmoxarifado = " & parcdAlmoxarifadoOrigem
            glbSQL = glbSQL & " AND nrLancamento = " & rsMovto!nrLancamento.Value

            If Not supCreateRecordset(glbSQL, 0, _
                                  glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot_RecordSet, glbPlataforma, rsMovimentoVenc) Then
                supRollback()
                Exit Function
            End If

            Do While rsMovimentoVenc.EOF = False

                If objMaterialVencimento.Inicializa(parcdAlmoxarifadoOrigem, _
                                                     rsMovimentoVenc!cdMaterial.Value, _
                                                     rsMovimentoVenc!nrLote.Value) = False Then
                    supRollback()
                    Exit Function
                End If
                ' The expiry date is copied from the movement row before Grava, so a lot record
                ' written here carries the date recorded on the movement.
                objMaterialVencimento.dtValidade = rsMovimentoVenc!dtValidade.Value

                ' When ID is not positive the lot has no stored balance to add to, so the quantity
                ' is set outright. Otherwise the returned quantity is added, e.g. stored 3 plus
                ' moved 5 gives 8.
                If objMaterialVencimento.ID <= 0 Then
                    objMaterialVencimento.sldQuantidade = rsMovimentoVenc!qtdeMovimentada.Value
                Else
                    objMaterialVencimento.sldQuantidade = objMaterialVencimento.sldQuantidade + rsMovimentoVenc!qtdeMovimentada.Value
                End If

                If objMaterialVencimento.Grava() = False Then
                    supRollback()
                    Exit Function
                End If

                rsMovimentoVenc.MoveNext()

            Loop

            ' The per-lot rows have already been read into the balances, so they can now be
            ' deleted without losing the quantities they held.
            rsMovimentoVenc.Close()

            'EXCLUI MOVIMENTO VENCIMENTO DE ORIGEM
            glbSQL = "DELETE FROM MovimentoVencimento WHERE cdMaterial = " & rsMovto!cdMaterial.Value
            glbSQL = glbSQL & " AND cdAlmoxarifado = " & parcdAlmoxarifadoOrigem
            glbSQL = glbSQL & " AND nrLancamento = " & rsMovto!nrLancamento.Value

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, _
                                  glbDataBaseODBC, TipoRecordset.UpdateSQL_RecordSet, glbPlataforma) Then
                supRollback()
                Exit Function
            End If

            'EXCLUI TAMBÉM OS POSSÍVEIS REGISTROS NA TABELA INTERMEDIÁRIA
            If Not modCMVENLOC.funExcluiMovimentoLoteLocal(parcdAlmoxarifadoOrigem, rsMovto!cdMaterial.Value, rsMovto!nrLancamento.Value) Then
                supRollback()
                Exit Function
            End If

            'REAJUSTA SALDO POR LOCAL FISICO
            glbSQL = "SELECT * FROM MovimentoLocalFisico WHERE cdMaterial = " & rsMovto!cdMaterial.Value
            glbSQL = glbSQL & " AND cdAlmoxarifado = " & parcdAlmoxarifadoOrigem
            glbSQL = glbSQL & " AND nrLancamento = " & rsMovto!nrLancamento.Value

            If Not supCreateRecordset(glbSQL, 0, _
                                  glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot_RecordSet, glbPlataforma, rsMovtoLocalFisico) Then
                supRollback()
                Exit Function
            End If

            ' Each per-location exit row returns its qtdeSaida to that physical location's balance
            ' in the origin warehouse.
            Do While rsMovtoLocalFisico.EOF = False

                'Localiza existencia de SaldoLocalFisico
                glbSQL = "SELECT * FROM SaldoLocalFisico WHERE cdMaterial = " & rsMovtoLocalFisico!cdMaterial.Value
                glbSQL = glbSQL & " AND cdAlmoxarifado = " & parcdAlmoxarifadoOrigem
                glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & rsMovtoLocalFisico!cdLocalFisicoReduzido.Value

                If Not supCreateRecordset(glbSQL, 0, _
                                      glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot_RecordSet, glbPlataforma, rsSaldoLocal) Then
                    supRollback()
                    Exit Function
                End If

                'Caso NÃO exista, inclui
                If rsSaldoLocal.EOF Then

                    glbSQL = "INSERT INTO SaldoLocalFisico (cdAlmoxarifado, cdLocalFisicoReduzido, "
                    glbSQL = glbSQL & "cdMaterial, sldQuantidade, sldValor) values ("
                    glbSQL = glbSQL & parcdAlmoxarifadoOrigem & ", "
                    glbSQL = glbSQL & rsMovtoLocalFisico!cdLocalFisicoReduzido.Value & ", "
                    glbSQL = glbSQL & rsMovtoLocalFisico!cdMaterial.Value & ", "
                    glbSQL = glbSQL & supConverteNumeroFormatoAmericano(rsMovtoLocalFisico!qtdeSaida.Value) & ", "
                    glbSQL = glbSQL & supConverteNumeroFormatoAmericano(rsMovtoLocalFisico!qtdeSaida.Value * rsMovtoLocalFisico!vlCusto.Value) & ")"

                Else   'Caso Exista, atualiza quantidade
                    vldecQtdeSaldo = 0
                    ' The new quantity is rounded with the material quantity mask before it is
                    ' stored, e.g. balance 7 plus returned 3 gives 10. The value is then rebuilt
                    ' from it, 10 × 1.20 = 12.00.
                    vldecQtdeSaldo = Format6(rsSaldoLocal!sldQuantidade.Value + rsMovtoLocalFisico!qtdeSaida.Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0)

                    glbSQL = "UPDATE SaldoLocalFisico SET "
                    glbSQL = glbSQL & "sldQuantidade = " & supConverteNumeroFormatoAmericano(Format6(vldecQtdeSaldo, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                    glbSQL = glbSQL & ", sldValor = " & supConverteNumeroFormatoAmericano(Format6(vldecQtdeSaldo * rsMovtoLocalFisico!vlCusto.Value, "0.00", 0, 0))
                    glbSQL = glbSQL & " WHERE "
                    glbSQL = glbSQL & " cdMaterial = " & rsMovtoLocalFisico!cdMaterial.Value
                    glbSQL = glbSQL & " AND cdAlmoxarifado = " & parcdAlmoxarifadoOrigem
                    glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & rsMovtoLocalFisico!cdLocalFisicoReduzido.Value

                End If

                ' glbSQL holds either the INSERT or the UPDATE built just above, so a single
                ' execution covers both branches.
                If Not supCreateRecordset(glbSQL, 0, _
                                      glbDatabase, glbDataBaseODBC, TipoRecordset.UpdateSQL_RecordSet, glbPlataforma) Then
                    supRollback()
                    Exit Function
                End If

                ' The balance recordset is reopened for every location row, so it is closed here
                ' on each pass.
                rsSaldoLocal.Close()

                rsMovtoLocalFisico.MoveNext()

            Loop

            rsMovtoLocalFisico.Close()

            'EXCLUI MOVIMENTO LOCAL FISICO DE ORIGEM
            glbSQL = "DELETE FROM MovimentoLocalFisico WHERE cdMaterial = " & rsMovto!cdMaterial.Value
            glbSQL = glbSQL & " AND cdAlmoxarifado = " & parcdAlmoxarifadoOrigem
            glbSQL = glbSQL & " AND nrLancamento = " & rsMovto!nrLancamento.Value

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, _
                                  glbDataBaseODBC, TipoRecordset.UpdateSQL_RecordSet, glbPlataforma) Then
                supRollback()
                Exit Function
            End If

            'REAJUSTA SALDO GERAL
            glbSQL = "SELECT * FROM Saldo WHERE cdAlmoxarifado = " & parcdAlmoxarifadoOrigem
            glbSQL = glbSQL & " AND cdMaterial = " & rsMovto!cdMaterial.Value

            If Not supCreateRecordset(glbSQL, 0, _
                                  glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot_RecordSet, glbPlataforma, rsSaldo) Then
                supRollback()
                Exit Function
            End If

            ' The origin must already have a Saldo row. Without one the work is rolled back before
            ' the message appears, and the function returns False.
            If rsSaldo.EOF Then
                supRollback()
                supSMsgBox("Erro de Leitura na Tabela Saldo !", vbOKOnly + vbCritical)
                Exit Function
            End If

            vldecQtdeSaldo = 0 : vldecValor = 0
            ' qtdeTransferida is added back and the value is recomputed from the unchanged average
            ' cost, e.g. 40 + 10 = 50 at 2.50 gives 125.00.
            vldecQtdeSaldo = Format6(rsSaldo!sldQuantidade.Value + rsMovto!qtdeTransferida.Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0)
            vldecValor = Format6(vldecQtdeSaldo * rsSaldo!vlCustoMedio.Value, "0.00", 0, 0)

            glbSQL = "UPDATE Saldo SET "
            glbSQL = glbSQL & "sldQuantidade = " & supConverteNumeroFormatoAmericano(Format6(vldecQtdeSaldo, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
            glbSQL = glbSQL & ", sldValor = " & supConverteNumeroFormatoAmericano(Format6(vldecValor, "0.00", 0, 0))
            ' The movement date is reformatted month-first and wrapped in # so it is written as a
            ' date literal, whatever the local date format is.
            glbSQL = glbSQL & ", dtUltimoMovimento = #" & Format6(pardtMovimento, "mm/dd/yyyy", 0, 0) & "#"  'format americano
            glbSQL = glbSQL & " WHERE "
            glbSQL = glbSQL & " cdAlmoxarifado = " & parcdAlmoxarifadoOrigem
            glbSQL = glbSQL & " AND cdMaterial = " & rsMovto!cdMaterial.Value

            If Not supCreateRecordset(glbSQL, 0, _
                                  glbDatabase, glbDataBaseODBC, TipoRecordset.UpdateSQL_RecordSet, glbPlataforma) Then
                supRollback()
                Exit Function
            End If

            rsSaldo.Close()

            ' The log records the origin side with qtdeSaida. If the log write fails, the whole
            ' exclusion is rolled back.
            If supLogAtualizacao(mdiPrincipal.mnuTransfere, _
                                 "EXC MOVIMENTO TRANSFERÊNCIA" & _
                                 "-cdAlmoxarifado:" & parcdAlmoxarifadoOrigem & _
                                 ";cdMaterial:" & rsMovto!cdMaterial.Value & _
                                 ";QtdeOperacao:" & rsMovto!qtdeSaida.Value & _
                                 ";dtMovimento:" & rsMovto!dtMovimento.Value & _
                                 ";nrLancamento:" & rsMovto!nrLancamento.Value & _
                                 ";nrDocumento:" & rsMovto!nrDocumento.Value & _
                                 ";nrVersao:" & clsVersaoSistema.CompletaFormatada) = False Then
                supRollback()
                Exit Function
            End If

            ' Each exit movement row goes through the full cycle of lots, link rows, locations,
            ' general balance and log before the next one is read.
            rsMovto.MoveNext()

        Loop

        rsMovto.Close()

        'EXCLUI MOVIMENTO DE SAIDA (DO ALMOXARIFADO DE ORIGEM)
        glbSQL = "DELETE FROM Movimento WHERE cdAlmoxarifado = " & parcdAlmoxarifadoOrigem
        glbSQL = glbSQL & " AND cdOperacao = 5 "
        glbSQL = glbSQL & " AND nrDocumento = " & """" & Replace(parNrDocumento, """", """""") & """"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, _
                              glbDataBaseODBC, TipoRecordset.UpdateSQL_RecordSet, glbPlataforma) Then
            supRollback()
            Exit Function
        End If

        'Localiza movimento a exluir
        glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = " & parcdAlmoxarifadoDestino
        glbSQL = glbSQL & " AND CdAlmoxarifadoOrigem = " & parcdAlmoxarifadoOrigem
        glbSQL = glbSQL & " AND cdOperacao = 6 "
        glbSQL = glbSQL & " AND nrDocumento = " & """" & Replace(parNrDocumento, """", """""") & """"

        If Not supCreateRecordset(glbSQL, 0, _
                              glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot_RecordSet, glbPlataforma, rsMovto) Then
            supRollback()
            Exit Function
        End If

        'REAJUSTA SALDO POR VENCIMENTO
        Do While rsMovto.EOF = False

            glbSQL = "SELECT * FROM MovimentoVencimento WHERE cdMaterial = " & rsMovto!cdMaterial.Value
            glbSQL = glbSQL & " AND cdAlmoxarifado = " & parcdAlmoxarifadoDestino
            glbSQL = glbSQL & " AND nrLancamento = " & rsMovto!nrLancamento.Value

            If Not supCreateRecordset(glbSQL, 0, _
                                  glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot_RecordSet, glbPlataforma, rsMovimentoVenc) Then
                supRollback()
                Exit Function
            End If

            ' On the destination side the entry is reversed, so each lot's balance shrinks by the
            ' quantity that came in.
            Do While rsMovimentoVenc.EOF = False

                If objMaterialVencimento.Inicializa(parcdAlmoxarifadoDestino, _
                                                    rsMovimentoVenc!cdMaterial.Value, _
                                                    rsMovimentoVenc!nrLote.Value) = False Then
                    supRollback()
                    Exit Function
                End If

                ' Only lots that already have a stored record are reduced. A lot with no record is
                ' skipped rather than created with a negative quantity.
                If objMaterialVencimento.ID > 0 Then

                    'ENTRADA-RETIRA SALDO
                    objMaterialVencimento.sldQuantidade = objMaterialVencimento.sldQuantidade - rsMovimentoVenc!qtdeMovimentada.Value

                    If objMaterialVencimento.Grava() = False Then
                        supRollback()
                        Exit Function
                    End If

                End If

                rsMovimentoVenc.MoveNext()

            Loop

            rsMovimentoVenc.Close()

            'EXCLUI MOVIMENTO VENCIMENTO DE DESTINO
            glbSQL = "DELETE FROM MovimentoVencimento WHERE cdMaterial = " & rsMovto!cdMaterial.Value
            glbSQL = glbSQL & " AND cdAlmoxarifado = " & parcdAlmoxarifadoDestino
            glbSQL = glbSQL & " AND nrLancamento = " & rsMovto!nrLancamento.Value

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, _
                                  glbDataBaseODBC, TipoRecordset.UpdateSQL_RecordSet, glbPlataforma) Then
                supRollback()
                Exit Function
            End If

            'EXCLUI TAMBÉM OS POSSÍVEIS REGISTROS NA TABELA INTERMEDIÁRIA
            If Not modCMVENLOC.funExcluiMovimentoLoteLocal(parcdAlmoxarifadoDestino, rsMovto!cdMaterial.Value, rsMovto!nrLancamento.Value) Then
                supRollback()
                Exit Function
            End If

            'REAJUSTA SALDO POR LOCAL FISICO
            glbSQL = "SELECT * FROM MovimentoLocalFisico WHERE cdMaterial = " & rsMovto!cdMaterial.Value
            glbSQL = glbSQL & " AND cdAlmoxarifado = " & parcdAlmoxarifadoDestino
            glbSQL = glbSQL & " AND nrLancamento = " & rsMovto!nrLancamento.Value

            If Not supCreateRecordset(glbSQL, 0, _
                                  glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot_RecordSet, glbPlataforma, rsMovtoLocalFisico) Then
                supRollback()
                Exit Function
            End If

            Do While rsMovtoLocalFisico.EOF = False

                'Localiza existencia de SaldoLocalFisico
                glbSQL = "SELECT * FROM SaldoLocalFisico WHERE cdMaterial = " & rsMovtoLocalFisico!cdMaterial.Value
                glbSQL = glbSQL & " AND cdAlmoxarifado = " & parcdAlmoxarifadoDestino
                glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & rsMovtoLocalFisico!cdLocalFisicoReduzido.Value

                If Not supCreateRecordset(glbSQL, 0, _
                                      glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot_RecordSet, glbPlataforma, rsSaldoLocal) Then
                    supRollback()
                    Exit Function
                End If

                'Caso  exista, atualiza quantidade e valor
                vldecQtdeSaldo = 0
                ' Every matching location balance row is reduced by qtdeEntrada. When no row
                ' exists nothing is inserted, unlike the origin branch.
                Do While rsSaldoLocal.EOF = False

                    ' Example: a balance of 12 minus an entry of 4 gives 8, valued at 8 times the
                    ' movement's vlCusto.
                    vldecQtdeSaldo = Format6(rsSaldoLocal!sldQuantidade.Value - rsMovtoLocalFisico!qtdeEntrada.Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0)
                    vldecQtdeSaldo = Format6(rsSaldoLocal!sldQuantidade.Value - rsMovtoLocalFisico!qtdeEntrada.Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0)

                    glbSQL = "UPDATE SaldoLocalFisico SET "
                    glbSQL = glbSQL & "sldQuantidade = " & supConverteNumeroFormatoAmericano(Format6(vldecQtdeSaldo, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                    glbSQL = glbSQL & ", sldValor = " & supConverteNumeroFormatoAmericano(Format6(vldecQtdeSaldo * rsMovtoLocalFisico!vlCusto.Value, "0.00", 0, 0))
                    glbSQL = glbSQL & " WHERE "
                    glbSQL = glbSQL & " cdMaterial = " & rsMovtoLocalFisico!cdMaterial.Value
                    glbSQL = glbSQL & " AND cdAlmoxarifado = " & parcdAlmoxarifadoDestino
                    glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & rsMovtoLocalFisico!cdLocalFisicoReduzido.Value

                    If Not supCreateRecordset(glbSQL, 0, _
                                          glbDatabase, glbDataBaseODBC, TipoRecordset.UpdateSQL_RecordSet, glbPlataforma) Then
                        supRollback()
                        Exit Function
                    End If

                    rsSaldoLocal.MoveNext()

                Loop

                ' Closed inside the per-location loop because the balance recordset is reopened
                ' for each location row.
                rsSaldoLocal.Close()
                rsMovtoLocalFisico.MoveNext()

            Loop

            rsMovtoLocalFisico.Close()

            'EXCLUI MOVIMENTO LOCAL FISICO DE DESTINO
            glbSQL = "DELETE FROM MovimentoLocalFisico WHERE cdMaterial = " & rsMovto!cdMaterial.Value
            glbSQL = glbSQL & " AND cdAlmoxarifado = " & parcdAlmoxarifadoDestino
            glbSQL = glbSQL & " AND nrLancamento = " & rsMovto!nrLancamento.Value

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, _
                                  glbDataBaseODBC, TipoRecordset.UpdateSQL_RecordSet, glbPlataforma) Then
                supRollback()
                Exit Function
            End If

            'REAJUSTA SALDO GERAL
            glbSQL = "SELECT * FROM Saldo WHERE cdAlmoxarifado = " & parcdAlmoxarifadoDestino
            glbSQL = glbSQL & " AND cdMaterial = " & rsMovto!cdMaterial.Value

            If Not supCreateRecordset(glbSQL, 0, _
                                  glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot_RecordSet, glbPlataforma, rsSaldo) Then
                supRollback()
                Exit Function
            End If

            ' As on the origin side, a missing Saldo row aborts with a rollback before the message
            ' is shown.
            If rsSaldo.EOF Then
                supRollback()
                supSMsgBox("Erro de Leitura na Tabela Saldo.", vbOKOnly + vbExclamation)
                Exit Function
            End If

            'Recalcula da Qte Saidet Media
            vldecQtdeSaldo = 0
            ' The transferred quantity is removed from the destination, e.g. 10 - 10 = 0.
            vldecQtdeSaldo = Format6(rsSaldo!sldQuantidade.Value - rsMovto!qtdeTransferida.Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0)


            glbSQL = "UPDATE Saldo SET "
            glbSQL = glbSQL & "sldQuantidade = " & supConverteNumeroFormatoAmericano(Format6(vldecQtdeSaldo, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
            glbSQL = glbSQL & ", sldValor = " & supConverteNumeroFormatoAmericano(Format6(vldecQtdeSaldo * rsSaldo!vlCustoMedio.Value, "0.00", 0, 0))
            ' When the quantity reaches zero the average cost is also reset to 0. sldValor in the
            ' same statement is already 0, because it is the zero quantity times the old cost.
            If vldecQtdeSaldo = 0 Then
                glbSQL = glbSQL & ", vlCustoMedio = " & 0
            End If
            glbSQL = glbSQL & ", dtUltimoMovimento = #" & Format6(pardtMovimento, "mm/dd/yyyy", 0, 0) & "#"  'format americano
            glbSQL = glbSQL & " WHERE "
            glbSQL = glbSQL & " cdAlmoxarifado = " & parcdAlmoxarifadoDestino
            glbSQL = glbSQL & " AND cdMaterial = " & rsMovto!cdMaterial.Value

            If Not supCreateRecordset(glbSQL, 0, _
                                  glbDatabase, glbDataBaseODBC, TipoRecordset.UpdateSQL_RecordSet, glbPlataforma) Then
                supRollback()
                Exit Function
            End If

            rsSaldo.Close()

            ' The destination log entry reports qtdeEntrada, where the origin entry reported
            ' qtdeSaida.
            If supLogAtualizacao(mdiPrincipal.mnuTransfere, _
                                 "EXC MOVIMENTO TRANSFERÊNCIA" & _
                                 "-cdAlmoxarifado:" & parcdAlmoxarifadoDestino & _
                                 ";cdMaterial:" & rsMovto!cdMaterial.Value & _
                                 ";QtdeOperacao:" & rsMovto!qtdeEntrada.Value & _
                                 ";dtMovimento:" & rsMovto!dtMovimento.Value & _
                                 ";nrLancamento:" & rsMovto!nrLancamento.Value & _
                                 ";nrDocumento:" & rsMovto!nrDocumento.Value & _
                                 ";nrVersao:" & clsVersaoSistema.CompletaFormatada) = False Then
                supRollback()
                Exit Function
            End If

            rsMovto.MoveNext()

        Loop

        'EXCLUI MOVIMENTO DE ENTRADA (DO ALMOXARIFADO DE DESTINO)
        glbSQL = "DELETE FROM Movimento WHERE cdAlmoxarifado = " & parcdAlmoxarifadoDestino
        glbSQL = glbSQL & " AND cdAlmoxarifadoOrigem = " & parcdAlmoxarifadoOrigem
        glbSQL = glbSQL & " AND cdOperacao = 6 "
        glbSQL = glbSQL & " AND nrDocumento = " & """" & Replace(parNrDocumento, """", """""") & """"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, _
                              glbDataBaseODBC, TipoRecordset.UpdateSQL_RecordSet, glbPlataforma) Then
            supRollback()
            Exit Function
        End If

        '### TRATA TABELA INTERMEDIARIA DA TRANSFERENCIA ###
        rsMovto.MoveFirst()

        ' The id is passed through fugAjustaCampoSQL as an integer field, so the link row is
        ' deleted using the value taken from the first destination movement.
        vlstrAux = "DELETE FROM TRANSFERENCIA_ALMOXARIFADO WHERE ID = " & fugAjustaCampoSQL(VB6SpecialMethods.ByVal6(rsMovto("id_transferencia_almoxarifado").Value), enuContainerDataType.Inteiro, False)

        ' This runs after both sides' movements are gone, so the link row is the last record
        ' removed.
        If Not supCreateRecordset(vlstrAux, 0, glbDatabase, _
                              glbDataBaseODBC, TipoRecordset.UpdateSQL_RecordSet, glbPlataforma) Then
            supRollback()
            Exit Function
        End If

        rsMovto.Close()

        ' Success is reported only after every statement above has run without a failure exit.
        funExcluiTransferencia = True
        Exit Function

Trata_Erro:

        ' Errors are suppressed inside the handler so each cleanup step still runs even if an
        ' earlier one fails.
        On Error Resume Next

        ' The rollback happens first, then the cursor is restored, the form is cleared and the
        ' translated error is shown. The result stays False.
        supRollback()
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        supLimpaForm(Nothing)
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)
        Exit Function

    End Function

End Module
