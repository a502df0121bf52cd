' Validates and saves the general parameters form in one database transaction. The validation
' steps run in a fixed order and stop at the first failure; each failure selects the tab that
' holds the field. Each setting is then written through funGravaParametro, along with the per-year
' receiving-note numbering rows and an optional mirror of one flag into the LC database. After a
' commit or a rollback, the global parameters are reloaded so that memory matches the database.
Imports SULibrary.modSULIB
Imports SULibrary.modSUString
Imports [AS].Comum.modXLIB
Imports [AS].Comum.modPROCURA
Imports SULibrary.modSUSQL
Imports CM.Comum.modCMLIB
Partial Public Class clrParametrosGerais
    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' Save handler for the button bar. It has three error exits: LbErro covers the checks before
    ''' the transaction, LbTrata covers runtime errors after it starts, and LbErroGravacao is the
    ''' jump target when a write returns False.
    ''' </summary>
    Public Sub sbbButtonBar_Grava()
        ' Opened only for the LC lookup near the end, and closed on every path that leaves that
        ' block.
        Dim loctbParametrosGerais As VBLibrary.DAORecordset

        ' Errors raised during validation only show a translated message; nothing has been written
        ' yet, so there is nothing to undo.
        On Error GoTo LbErro
        If Not supPermiteGravacao(Me.Form, False, True) Then Exit Sub
        ' Starts on the first tab so that failures in the two checks below show the fields they
        ' point to.
        SSTab.Tab = 0

        If Not supCampoPreenchido(mskcdPais) Then Exit Sub
        If Not supCampoPreenchido(mskcdUF) Then Exit Sub
        If Not supNumericoPreenchido(txtCNPJ, False) Then
            SSTab.Tab = 5
            Exit Sub
        End If
        If Not supValidaCGC(Me.txtCNPJ) Then
             SSTab.Tab = 5
             supSMsgBox("O CNPJ informado é inválido.", vbExclamation)
             supVoltaCampo(txtCNPJ)
             Exit Sub
        End If

        ' The location codes form a hierarchy. A zero country clears state and municipality, a
        ' zero state clears municipality, and a municipality is looked up only when nonzero.
        ' Example: country 55 with state blank saves municipality as 0.
        If Val(mskcdPais.Text) = 0 Then
            mskcdUF.Clear()
            mskcdMunicipio.Clear()
        Else

            ' An empty name from the lookup means the code has no row, so the save stops on the
            ' general-data tab.
            If funProcuranmPais(CType(mskcdPais.Text, Integer)) = "" Then
                SSTab.Tab = 1
                supSMsgBox("País não cadastrado.", vbExclamation)
                supVoltaCampo(mskcdPais)
                Exit Sub
            End If

            If Val(mskcdUF.Text) = 0 Then
                mskcdMunicipio.Clear()
            Else

                If funProcuraNmUF(mskcdPais.Text, mskcdUF.Text) = "" Then
                    Me.SSTab.Tab = 1
                    supSMsgBox("Unidade da Federação não cadastrada.", vbExclamation)
                    supVoltaCampo(Me.mskcdUF)
                    Exit Sub
                End If

                If Val(mskcdMunicipio.Text) <> 0 Then
                    ' The extra parentheses pass the Text values by value, so the lookup cannot
                    ' write back into the controls.
                    If funProcuraNmMunicipio((mskcdPais.Text), (mskcdUF.Text), (mskcdMunicipio.Text)) = "" Then
                        Me.SSTab.Tab = 1
                        supSMsgBox("Município não cadastrado.", vbExclamation)
                        supVoltaCampo(Me.mskcdMunicipio)
                        Exit Sub
                    End If
                End If

            End If

        End If

        ' The state abbreviation on tab 5 is checked only when it is filled in. It needs a
        ' country, a row in UnidadeFederacao for that country, and a match in UF_VALIDA.
        If Trim(txtUF.Text) <> "" Then
            If Val(mskcdPais.Text) = 0 Then
                supSMsgBox("Informe o País na guia de dados gerais.", vbExclamation)
                Me.SSTab.Tab = 0
                supVoltaCampo(mskcdPais)
                Exit Sub
            End If

            glbSQL = "Select NmUF from UnidadeFederacao "
            glbSQL = glbSQL & " WHERE CdPais = " & Val(mskcdPais.Text)
            ' The abbreviation is trimmed, upper-cased and passed through supDuplicaAspas before
            ' it is placed between double quotes in the SQL.
            glbSQL = glbSQL & " AND SgUF = """ & supDuplicaAspas(UCase(Trim(txtUF.Text))) & """"
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TPR_SNAPSHOT, glbPlataforma) Then Exit Sub

            ' The snapshot is closed on both the empty and the found path before continuing.
            If glbSnapShot.EOF Then
                glbSnapShot.Close()
                supSMsgBox("Unidade de Federação não cadastrada.", vbExclamation)
                Me.SSTab.Tab = 5
                supVoltaCampo(txtUF)
                Exit Sub
            End If
            glbSnapShot.Close()

            ' InStr only requires the upper-cased text to occur somewhere inside UF_VALIDA; it is
            ' not compared against a list of separate items.
            If InStr(UF_VALIDA, UCase(txtUF.Text)) = 0 Then
                supSMsgBox("Unidade de Federação inválida.", vbExclamation)
                Me.SSTab.Tab = 5
                supVoltaCampo(txtUF)
                Exit Sub
            End If
        End If
        ' Without pending requisitions, immediate delivery is forced off, so inEntregaImediata is
        ' saved as 0.
        If optNaoExisteRequisicao.Value Then chkHabilitaEntregaImediata.Value = 0

        ' Numbering fields are normalised through Val and written back. Blank or non-numeric text
        ' becomes "0", "0012" becomes "12", and "12abc" becomes "12", so the controls show what is
        ' saved.
        mskcdRequisicao.Text = Val(mskcdRequisicao.Text)
        mskcdRequisicaoBens.Text = Val(mskcdRequisicaoBens.Text)
        mskcdRequisicaoObras.Text = Val(mskcdRequisicaoObras.Text)
        mskcdRecibo.Text = Val(mskcdRecibo.Text)
        mskcdDevRequisicao.Text = Val(mskcdDevRequisicao.Text)
        mskcdDevNota.Text = Val(mskcdDevNota.Text)
        mskcdTransferencia.Text = Val(mskcdTransferencia.Text)
        mskcdAcerto.Text = Val(mskcdAcerto.Text)
        mskcdPedido.Text = Val(mskcdPedido.Text)
        mskcdPedidoBens.Text = Val(mskcdPedidoBens.Text)
        mskcdPedidoObras.Text = Val(mskcdPedidoObras.Text)
        mskcdEtiquetaMaterial.Text = Val(mskcdEtiquetaMaterial.Text)

        If String.IsNullOrEmpty(txtVlArredondamentoNota.Text) Then 'Coloquei essa validação aqui, pois não podem ser nulos estes campos, mais tem que aparecer os botões!
            txtVlArredondamentoNota.Text = 0
        End If

        ' The consumption, organ and physical-location masks are required. The asset and works
        ' masks are not checked here and are saved only when their boxes are enabled.
        If String.IsNullOrEmpty(txtMaterialConsumo.Text) Then
            supSMsgBox("Este campo tem conteúdo obrigatório!", vbExclamation)
            Me.SSTab.Tab = 4
            supVoltaCampo(txtMaterialConsumo)
            Exit Sub
        End If


        If String.IsNullOrEmpty(txtOrgao.Text) Then
            supSMsgBox("Este campo tem conteúdo obrigatório.", vbExclamation)
            Me.SSTab.Tab = 4
            supVoltaCampo(txtOrgao)
            Exit Sub
        End If

        If String.IsNullOrEmpty(txtLocalFisico.Text) Then
            supSMsgBox("Este campo tem conteúdo obrigatório.", vbExclamation)
            Me.SSTab.Tab = 4
            supVoltaCampo(txtLocalFisico)
            Exit Sub
        End If

        ' The hourglass is reset to the default after the commit and in the write-failure path.
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

        If Not supVerificaAutorizacao(Me.sbbButtonBar.Menu, "Grava") Then
            Exit Sub
        End If

        ' From here on, runtime errors go to LbTrata instead of the validation handler, because a
        ' transaction may be open.
        On Error GoTo LbTrata
        supBeginTrans()
        ' A mask is written only when its box is enabled, after conversion by funConverteMasc; a
        ' disabled box keeps its stored value.
        If txtOrgao.Enabled Then
            If Not funGravaParametro("dsMascaraLocalizacao", funConverteMasc(txtOrgao.Text)) Then GoTo LbErroGravacao
        End If

        If txtMaterialConsumo.Enabled Then
            If Not funGravaParametro("dsMascaraClassificacao", funConverteMasc(txtMaterialConsumo.Text)) Then GoTo LbErroGravacao
        End If

        If txtBensPatr.Enabled Then
            If Not funGravaParametro("dsMascaraClassificacaoBens", funConverteMasc(txtBensPatr.Text)) Then GoTo LbErroGravacao
        End If

        If txtObrasServico.Enabled Then
            If Not funGravaParametro("dsMascaraClassificacaoObras", funConverteMasc(txtObrasServico.Text)) Then GoTo LbErroGravacao
        End If

        If txtLocalFisico.Enabled Then
            If Not funGravaParametro("dsMascaraLocalFisico", funConverteMasc(txtLocalFisico.Text)) Then GoTo LbErroGravacao
        End If

        ' Several keys carry trailing spaces and are passed exactly as written. The location codes
        ' go through Val, so cleared fields are saved as 0.
        If Not funGravaParametro("cdPais                ", Val(mskcdPais.Text)) Then GoTo LbErroGravacao

        If Not funGravaParametro("cdUF                  ", Val(mskcdUF.Text)) Then GoTo LbErroGravacao

        If Not funGravaParametro("cdMunicipio           ", Val(mskcdMunicipio.Text)) Then GoTo LbErroGravacao

        If Not funGravaParametro("cdRequisicao          ", mskcdRequisicao.Text) Then GoTo LbErroGravacao

        If Not funGravaParametro("cdRequisicaoBens      ", mskcdRequisicaoBens.Text) Then GoTo LbErroGravacao

        If Not funGravaParametro("cdRequisicaoObras     ", mskcdRequisicaoObras.Text) Then GoTo LbErroGravacao

        If Not funGravaParametro("cdRecibo              ", mskcdRecibo.Text) Then GoTo LbErroGravacao

        If Not funGravaParametro("cdDevRequisicao       ", mskcdDevRequisicao.Text) Then GoTo LbErroGravacao

        If Not funGravaParametro("cdDevNota             ", mskcdDevNota.Text) Then GoTo LbErroGravacao

        If Not funGravaParametro("cdTransferencia       ", mskcdTransferencia.Text) Then GoTo LbErroGravacao

        If Not funGravaParametro("cdAcerto              ", mskcdAcerto.Text) Then GoTo LbErroGravacao

        If Not funGravaParametro("cdPedido              ", mskcdPedido.Text) Then GoTo LbErroGravacao

        If Not funGravaParametro("cdPedidoBens          ", mskcdPedidoBens.Text) Then GoTo LbErroGravacao

        If Not funGravaParametro("cdPedidoObras         ", mskcdPedidoObras.Text) Then GoTo LbErroGravacao

        If Not funGravaParametro("cdEtiquetaMaterial    ", mskcdEtiquetaMaterial.Text) Then GoTo LbErroGravacao

        ' CInt of a Boolean option value gives -1 for selected and 0 otherwise, so these flags are
        ' stored as -1 or 0.
        If Not funGravaParametro("inRequisicaoGeral     ", CInt(optRequisicaoGeral.Value)) Then GoTo LbErroGravacao

        If Not funGravaParametro("inTransferenciaGeral  ", CInt(optTransferenciaGeral.Value)) Then GoTo LbErroGravacao

        If Not funGravaParametro("inPedidoGeral         ", CInt(optPedidoGeral.Value)) Then GoTo LbErroGravacao

        If Not funGravaParametro("inAcertoGeral         ", CInt(optAcertoGeral.Value)) Then GoTo LbErroGravacao

        If Not funGravaParametro("inDevRequisicaoGeral  ", CInt(optDevRequisicaoGeral.Value)) Then GoTo LbErroGravacao

        If Not funGravaParametro("inDevNotaGeral        ", CInt(optDevNotaGeral.Value)) Then GoTo LbErroGravacao

        If Not funGravaParametro("inReciboGeral         ", CInt(optReciboGeral.Value)) Then GoTo LbErroGravacao

        If Not funGravaParametro("inRequisicaoPendente  ", CInt(optExisteRequisicao.Value)) Then GoTo LbErroGravacao

        ' Checkbox states are compared with 1 first, so a checked box saves -1 and any other state
        ' saves 0.
        If Not funGravaParametro("inControlaUsuarioOrgao", CInt(chkControlaUsuarioOrgao.Value = 1)) Then GoTo LbErroGravacao

        If Not funGravaParametro("vlArredondamentoNota  ", txtVlArredondamentoNota.Text) Then GoTo LbErroGravacao

        If Not funGravaParametro("inAplicacao           ", CInt(optExiste.Value)) Then GoTo LbErroGravacao

        If Not funGravaParametro("inEntregaImediata", CInt(chkHabilitaEntregaImediata.Value = 1)) Then GoTo LbErroGravacao

        If Not funGravaParametro("inExigeMaterialcomSaldo", CInt(chkExigeMaterialComSaldo.Value = 1)) Then GoTo LbErroGravacao

        ' The checkbox value is used as a Boolean, so any nonzero state takes this branch and
        ' enables per-warehouse note numbering.
        If chkNotaRecebimento.Value Then
            If Not funGravaParametro("inNrOrdemNotaRecebimento", -1) Then GoTo LbErroGravacao

            ' The year's numbering rows are deleted and then rebuilt from locNotaRecebimento
            ' inside the same transaction. A failed insert therefore rolls back the delete as
            ' well.
            glbSQL = "DELETE AlmoxarifadoNrOrdemNota WHERE dtAno = " & Val(mskAno.Text)
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TPR_INSERT, glbPlataforma) Then GoTo LbErroGravacao

            ' The loop starts at index 1 and runs to the array's upper bound. With an upper bound
            ' of 3 it inserts three rows, and element 0 is never written.
            For locIndice = 1 To VBLibrary.VB6ArrayMethods.UBound6(locNotaRecebimento, 1)
                glbSQL = "INSERT INTO AlmoxarifadoNrOrdemNota (dtAno, cdAlmoxarifado, nrOrdemNota) VALUES ("
                glbSQL = glbSQL & Val(mskAno.Text)
                glbSQL = glbSQL & ", " & locNotaRecebimento(locIndice).cdAlmoxarifado
                glbSQL = glbSQL & ", " & locNotaRecebimento(locIndice).nrOrdemNota & ")"
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TPR_INSERT, glbPlataforma) Then GoTo LbErroGravacao
            Next locIndice

            ' Print mode uses three values: the Imprime option saves 1, the Formata option saves
            ' 2, and neither saves 0. The same mapping is repeated for each document type below.
            If optImprimeNotaRecebimento.Value Then
                If Not funGravaParametro("inImprimeNotaRecebimento", 1) Then GoTo LbErroGravacao
            ElseIf optFormataNotaRecebimento.Value Then
                If Not funGravaParametro("inImprimeNotaRecebimento", 2) Then GoTo LbErroGravacao
            Else
                If Not funGravaParametro("inImprimeNotaRecebimento", 0) Then GoTo LbErroGravacao
            End If
        Else
            ' When numbering is off, both flags are saved as 0 and the existing
            ' AlmoxarifadoNrOrdemNota rows are left untouched.
            If Not funGravaParametro("inNrOrdemNotaRecebimento", 0) Then GoTo LbErroGravacao
            If Not funGravaParametro("inImprimeNotaRecebimento", 0) Then GoTo LbErroGravacao
        End If

        If Not funGravaParametro("cdNotaRecebimento", mskNotaRecebimento.Text) Then GoTo LbErroGravacao

        ' Saved as -1 when the box is in any nonzero state, otherwise 0.
        If chkProcessoLicitatorio.Value Then
            If Not funGravaParametro("inNrProcessoNaNotaCompra", -1) Then GoTo LbErroGravacao
        Else
            If Not funGravaParametro("inNrProcessoNaNotaCompra", 0) Then GoTo LbErroGravacao
        End If


        If optImprimeRequisicao.Value Then
            If Not funGravaParametro("inImprimeRequisicao   ", 1) Then GoTo LbErroGravacao
        ElseIf optFormataRequisicao.Value Then
            If Not funGravaParametro("inImprimeRequisicao   ", 2) Then GoTo LbErroGravacao
        Else
            If Not funGravaParametro("inImprimeRequisicao   ", 0) Then GoTo LbErroGravacao
        End If

        If optImprimeRecibo.Value Then
            If Not funGravaParametro("inImprimeRecibo       ", 1) Then GoTo LbErroGravacao
        ElseIf optFormataRecibo.Value Then
            If Not funGravaParametro("inImprimeRecibo       ", 2) Then GoTo LbErroGravacao
        Else
            If Not funGravaParametro("inImprimeRecibo       ", 0) Then GoTo LbErroGravacao
        End If

        If optImprimeAcerto.Value Then
            If Not funGravaParametro("inImprimeAcerto       ", 1) Then GoTo LbErroGravacao
        ElseIf optFormataAcerto.Value Then
            If Not funGravaParametro("inImprimeAcerto       ", 2) Then GoTo LbErroGravacao
        Else
            If Not funGravaParametro("inImprimeAcerto       ", 0) Then GoTo LbErroGravacao
        End If


        If optImprimeDevolucaoReq.Value Then
            If Not funGravaParametro("inImprimeDevRequisicao", 1) Then GoTo LbErroGravacao
        ElseIf optFormataDevolucaoReq.Value Then
            If Not funGravaParametro("inImprimeDevRequisicao", 2) Then GoTo LbErroGravacao
        Else
            If Not funGravaParametro("inImprimeDevRequisicao", 0) Then GoTo LbErroGravacao
        End If


        If optImprimeDevolucaoNota.Value Then
            If Not funGravaParametro("inImprimeDevNota      ", 1) Then GoTo LbErroGravacao
        ElseIf optFormataDevolucaoNota.Value Then
            If Not funGravaParametro("inImprimeDevNota      ", 2) Then GoTo LbErroGravacao
        Else
            If Not funGravaParametro("inImprimeDevNota      ", 0) Then GoTo LbErroGravacao
        End If

        If optImprimeTransferencia.Value Then
            If Not funGravaParametro("inImprimeTransferencia", 1) Then GoTo LbErroGravacao
        ElseIf optFormataTransferencia.Value Then
            If Not funGravaParametro("inImprimeTransferencia", 2) Then GoTo LbErroGravacao
        Else
            If Not funGravaParametro("inImprimeTransferencia", 0) Then GoTo LbErroGravacao
        End If


        If optImprimePedido.Value Then
            If Not funGravaParametro("inImprimePedido       ", 1) Then GoTo LbErroGravacao
        ElseIf optFormataPedido.Value Then
            If Not funGravaParametro("inImprimePedido       ", 2) Then GoTo LbErroGravacao
        Else
            If Not funGravaParametro("inImprimePedido       ", 0) Then GoTo LbErroGravacao
        End If


        If optImprimeReqAp.Value Then
            If Not funGravaParametro("inImprimeAplicacaoRequisicao", 1) Then GoTo LbErroGravacao
        ElseIf optFormataRequisicaoAp.Value Then
            If Not funGravaParametro("inImprimeAplicacaoRequisicao", 2) Then GoTo LbErroGravacao
        Else
            If Not funGravaParametro("inImprimeAplicacaoRequisicao", 0) Then GoTo LbErroGravacao
        End If

        If optImprimeReciboAp.Value Then
            If Not funGravaParametro("inImprimeAplicacaoRecibo", 1) Then GoTo LbErroGravacao
        ElseIf optFormataReciboAp.Value Then
            If Not funGravaParametro("inImprimeAplicacaoRecibo", 2) Then GoTo LbErroGravacao
        Else
            If Not funGravaParametro("inImprimeAplicacaoRecibo", 0) Then GoTo LbErroGravacao
        End If

        ' The purchase note has only two print states, so the Formata value 2 never occurs for
        ' this key.
        If optImprimeNotaCompraAp.Value Then
            If Not funGravaParametro("inImprimeNotaCompra", 1) Then GoTo LbErroGravacao
        Else
            If Not funGravaParametro("inImprimeNotaCompra", 0) Then GoTo LbErroGravacao
        End If


        ' Default codes go through Val, so a blank field saves 0.
        If Not funGravaParametro("cdAlmoxarifadoPadrao  ", Val(mskcdAlmoxarifado.Text)) Then GoTo LbErroGravacao

        If Not funGravaParametro("cdOrgaoPadrao         ", Val(mskcdOrgao.Text)) Then GoTo LbErroGravacao

        If Not funGravaParametro("cdProjetoPadrao       ", Val(mskcdProjeto.Text)) Then GoTo LbErroGravacao

        If Not funGravaParametro("inControlaOrgaoAno    ", optOrgaoAno.Value) Then GoTo LbErroGravacao

        ' The saved year is the current year when the option is enabled. Otherwise it is
        ' glbdtAnoCorrente if positive, with the current year as fallback. Example: disabled with
        ' glbdtAnoCorrente 0 saves Year(Now).
        If Not funGravaParametro("dtAnoCorrente         ", If(optOrgaoAno.Enabled = True, Year(Now), If(glbdtAnoCorrente > 0, glbdtAnoCorrente, Year(Now)))) Then GoTo LbErroGravacao

        If Not funGravaParametro("Entidade              ", txtEntidade.Text) Then GoTo LbErroGravacao

        ' The abbreviation is saved upper-cased, matching the form used in the validation query.
        If Not funGravaParametro("UF                    ", UCase(txtUF.Text)) Then GoTo LbErroGravacao

        If Not funGravaParametro("Municipio             ", txtMunicipio.Text) Then GoTo LbErroGravacao

        If Not funGravaParametro("Endereco              ", txtEndereco.Text) Then GoTo LbErroGravacao

        If Not funGravaParametro("CNPJ                  ", txtCNPJ.Text) Then GoTo LbErroGravacao

        ' If none of the three options is selected, nothing is written and the stored
        ' inOrdemSistema keeps its previous value.
        If optNovoMaterial_000.Value = True Then
          If Not funGravaParametro("inOrdemSistema", 0) Then GoTo LbErroGravacao
        ElseIf optNovoMaterial_001.Value = True Then
          If Not funGravaParametro("inOrdemSistema", 1) Then GoTo LbErroGravacao
        ElseIf optNovoMaterial_002.Value = True Then
          If Not funGravaParametro("inOrdemSistema", 2) Then GoTo LbErroGravacao
        End If

        ' Supplier lookup type: the Fantasia option saves 0, the Razao option saves 1, and
        ' anything else saves 2.
        If optFantasia.Value Then
            If Not funGravaParametro("inTipoConsultaFornecedor", 0) Then GoTo LbErroGravacao
        ElseIf optRazao.Value Then
            If Not funGravaParametro("inTipoConsultaFornecedor", 1) Then GoTo LbErroGravacao
        Else
            If Not funGravaParametro("inTipoConsultaFornecedor", 2) Then GoTo LbErroGravacao
        End If

        If ChkPermiteClassificacaoDif.Value Then
            If Not funGravaParametro("inPermiteClassificacaoDiferente", -1) Then GoTo LbErroGravacao
        Else
            If Not funGravaParametro("inPermiteClassificacaoDiferente", 0) Then GoTo LbErroGravacao
        End If

        If Not funGravaParametro("PastaArmazenamentoNFe", mskNFe.Text) Then GoTo LbErroGravacao

        If Not funGravaParametro("PastaArmazenamentoNFSe", mskNFSe.Text) Then GoTo LbErroGravacao

        If chkValidaNFe.Value Then
            If Not funGravaParametro("inValidaNFe", -1) Then GoTo LbErroGravacao
        Else
            If Not funGravaParametro("inValidaNFe", 0) Then GoTo LbErroGravacao
        End If


        ' When integrated with LC, the class-difference flag is copied into the LC database. The
        ' copy happens only when that key already has a row there, and the recordset is closed
        ' before any jump to the error label.
        If glbinIntegradoLC Then

            glbSQL = "Select * FROM ParametrosGerais WHERE dsChave = 'inPermiteClassificacaoDiferente'"
            If (Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TPR_SNAPSHOT, glbPlataformaLC, loctbParametrosGerais)) = 0 Then
                If Not loctbParametrosGerais.EOF Then
                    If ChkPermiteClassificacaoDif.Value Then
                        If Not funGravaParametroEx("inPermiteClassificacaoDiferente", -1, glbDataBaseLC, glbDataBaseODBCLC, glbPlataformaLC) Then loctbParametrosGerais.Close() : GoTo LbErroGravacao
                    Else
                        If Not funGravaParametroEx("inPermiteClassificacaoDiferente", 0, glbDataBaseLC, glbDataBaseODBCLC, glbPlataformaLC) Then loctbParametrosGerais.Close() : GoTo LbErroGravacao
                    End If
                End If
                loctbParametrosGerais.Close()
            End If

        End If

        ' If neither selection option is set, inTipoSelecaoAutorizacaoCompra is not rewritten.
        If OptPedidoCompra.Value Then
            If Not funGravaParametro("inTipoSelecaoAutorizacaoCompra", 0) Then GoTo LbErroGravacao
        ElseIf optAutorizacaoCompra.Value Then
            If Not funGravaParametro("inTipoSelecaoAutorizacaoCompra", 1) Then GoTo LbErroGravacao
        End If

        ' Turning off per-year organ control resets dtAno to 0 on every Localizacao row, in the
        ' same transaction as the parameters.
        If optNaoOrgaoAno.Value Then
            glbSQL = "UPDATE Localizacao SET dtAno = 0"
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TPR_INSERT, glbPlataforma) Then GoTo LbErroGravacao
        End If

        ' The log is written before the commit, so a logging failure rolls back every parameter
        ' written above.
        If Not supLogAtualizacao(mdiPrincipal.mnuParametrosGerais, "ALT ParametrosUsuario") Then GoTo LbErroGravacao

        supCommitTrans()
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        ' Globals are reloaded only after the commit. If the reload fails, the application is shut
        ' down instead of running with stale settings.
        If Not fugCarregaParametrosGlobais() Then
            supEncerraAplicacao()
            Exit Sub
        End If

        ' On the desktop the user chooses to stay, which restores the form, or to leave, which
        ' disables Grava and closes the form. Other environments always restore after the message.
        If supAmbienteDesktop() Then
            If supFMsgBox("Parâmetros Gerais atualizados com sucesso." & vbCrLf & vbCrLf & "Deseja continuar na janela de Parâmetros Gerais?", vbQuestion + vbYesNo + vbDefaultButton2, 0) = vbYes Then
                sbbButtonBar_OutrosEventos("Restaura")
            Else
                sbbButtonBar.Buttons("Grava").Enabled = False
                supFechaForm()
            End If
        Else
            supSMsgBox("Parâmetros Gerais atualizados com sucesso.", vbInformation)
            sbbButtonBar_OutrosEventos("Restaura")
        End If

        Exit Sub
' Reached when any write returns False. The transaction is rolled back and the globals are
' reloaded, so memory reflects the unchanged database.
LbErroGravacao:
        supRollback()
        If Not fugCarregaParametrosGlobais() Then
            supEncerraAplicacao()
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Exit Sub

' supVerificaErro decides the outcome: 1 retries the failing statement with Resume, 2 restores the
' form, and any other value just leaves the method.
LbTrata:
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                sbbButtonBar_OutrosEventos("Restaura")
        End Select
        Exit Sub

' Handles errors raised before the transaction starts by showing the translated error text.
LbErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub

    End Sub


End Class
