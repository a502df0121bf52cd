Option Strict Off
Option Explicit On

Imports [AS].Comum
Imports SULibrary
Imports SUControls
Imports CM.Comum
Imports VBLibrary
Imports VisualBasic6_Support

Partial Public Class clrRequisicao
	Inherits SULibrary.SUControlador

	''' <summary>
	''' Saves the requisition on the form. It validates, reserves launch numbers, then in one
	''' transaction writes Requisicao, Recibo, Movimento, Saldo, lot and physical-location rows for
	''' each material, recalculates materials that need it, posts CP launches, commits, offers
	''' printing and clears the form. An enabled Estorna button marks an alteration of a loaded
	''' requisition, which the log records as ALT. A disabled one marks a new requisition (INC).
	''' Stock, lots and locations change only when the requisition is not pending or is delivered
	''' immediately.
	''' </summary>
	Public Sub sbbButtonBar_Grava()
        ' Set to -1 when the number field is empty just before a new number is generated. At the
        ' end this decides whether the assigned number is announced. It stays 0 when altering,
        ' because no number is generated then.
        Dim exisReq As Short
        ' Quantity and value read from Saldo before this material's exit. The requisition row of
        ' an immediate delivery stores them, so that row shows the balance before delivery and the
        ' delivery row shows the balance after it.
        Dim sldQuantidadeAnterior As Decimal
        Dim sldValorAnterior As Decimal
        Dim intUGAlmoxarifado As Short
        ' Becomes True once any recalculation succeeds. When the CP launches are not posted, it
        ' triggers removal of the adjustment launches before the commit.
        Dim addMovimentoSemHistorico As Boolean
        Dim vLoteLocal As typMovimentoLoteLocal
        ' Average cost of the material as of the movement date, read again for each material. It
        ' feeds the item cost, the supplied value, the physical-location value and the CP launch
        ' value.
        Dim vlCustoMedio As Decimal
        Dim FOUND As Boolean
        Dim dblTotalEntrada As Decimal
        Dim quantidadePedida As Decimal
        Dim TotalLocaisFisicos As Decimal
        Dim TotalLotes As Decimal
        Dim strMotivo As String = ""
        ' Count of launch numbers to reserve when altering: one for each row that has none yet, or
        ' two for each such row with immediate delivery.
        Dim lngNrMovimentosEntrada As Integer
        ' Launch number of the Movimento row that the current material's lot and physical-location
        ' records attach to. With immediate delivery it ends up on the delivery row.
        Dim lngNrLancamentoMaterial As Integer
        Dim cdAlmoxarifado As Short
        Dim strNrDocumento As String = ""
        Dim intAnoMovimento As Short
        Dim blnEntregaImediata As Boolean
        Dim blnOrdena As Boolean
        Dim blnClasse As Boolean
        Dim blnLocal As Boolean
        ' Comma-separated material codes handed to funBloqueioWith.
        Dim strMateriais As String
        Dim materialBase As [AS].Comum.clsMaterial
        ' Filled in the first pass with one loaded clsMaterial per row. Later checks read the
        ' physical-location and expiry flags from it instead of loading each material again.
        Dim materiaisBaseEstoque As List(Of [AS].Comum.clsMaterial)
        ' One instance is reused. Each Inicializa call loads another lot, whose balance is then
        ' changed and saved with Grava.
        Dim objMaterialVencimento As New [AS].Comum.clsMaterialVencimento

        ' Until the transaction part begins, a run-time error only shows the translated message
        ' and restores the pointer. Nothing has been written at that stage.
        On Error GoTo Trata_Erro_Geral

        If Not modSULIB.supPermiteGravacao(Form, False, True) Then
            Exit Sub
        End If

        ' Runs the header validators in order. A failing validator has already shown its message
        ' and moved the focus, so this only returns.
        If Not ValidaCampos() Then
            Exit Sub
        End If

        ' The number format and year check applies to a new requisition when CP integration is
        ' off. When altering, the number was accepted when it was loaded.
        If Not glfIntegradoCP Then
            If Not sbbButtonBar.Buttons.Item("Estorna").Enabled Then
                If Not funConsisteCampoNumeracaoAno(txtnrRequisicao.Text, glbinRequisicaoGeral) Then
                    Exit Sub
                End If
            End If
        End If


        ' locMaterial is used from index 1. The ReDim in sbbButtonBar_Limpa leaves only element 0,
        ' so an upper bound of 0 means no material row was entered.
        If VB6ArrayMethods.UBound6(locMaterial, 1) = 0 Then
            modSULIB.supSMsgBox("Material da requisição não digitado.", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
            modSULIB.supVoltaCampoComSSTab(ocxTab, mskcdMaterial, 0)
            Exit Sub
        End If

        ' funControleCotas collects quota state across materials in tmpControle. Resetting it to
        ' one element keeps figures from an earlier save attempt out of this one.
        ReDim tmpControle(0)

        materiaisBaseEstoque = New List(Of [AS].Comum.clsMaterial)

        ' First pass: read-only checks for each material before anything is written. glfMaterial
        ' is replaced on every turn and holds the last material after the loop.
        For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)
            glfMaterial = New [AS].Comum.clsMaterial
            glfMaterial.Inicializa(CInt(locMaterial(locIndice).cdMaterial), enuTpMaterial.Consumo)

            materiaisBaseEstoque.Add(glfMaterial)

            ' MaterialBloqueado writes its message into glbSQL, which is then shown. Leaving here
            ' needs no rollback because no transaction is open yet.
            If glfMaterial.MaterialBloqueado(glbSQL) Then
                modSULIB.supSMsgBox(glbSQL, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub
            End If

            ' Active when the inExigeMaterialcomSaldo parameter is nonzero. When backdating
            ' (glbDtAnterior), the balance is taken as of the movement date. Otherwise the current
            ' balance is used. Only a balance of exactly zero stops the save, and the requested
            ' quantity is not compared with it here.
            If glfInExigeMaterialComSaldo Then

                Dim _saldoMaterial As Decimal

                If glbDtAnterior Then
                    _saldoMaterial = funProcuraQtdeSaldoData(
                        mskcdAlmoxarifado.Text,
                        glfMaterial.cdMaterial,
                        VB6Methods.CDate6(mskdtMovimento.FormattedText),
                        0
                    )
                Else
                    _saldoMaterial = funProcuraQtdeSaldo(
                          mskcdAlmoxarifado.Text,
                          glfMaterial.cdMaterial
                    )
                End If

                If _saldoMaterial = 0 Then
                    modSULIB.supSMsgBox("Material " & glfMaterial.cdMaterial & "-" & glfMaterial.dsMaterial & " não possuí saldo em " & mskdtMovimento.FormattedText & ".", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                    Exit Sub
                End If

            End If

            ' An empty quantity cell counts as zero. Otherwise the text is converted implicitly,
            ' which Option Strict Off allows.
            quantidadePedida = If(locMaterial(locIndice).qtdePedida = "", 0, locMaterial(locIndice).qtdePedida)

            ' Verifica se já existe requisição pendente para o material em questão.

            If Not glfIntegradoCP Then

                ' When altering, the quantity on the existing exit row is subtracted, so the quota
                ' check below sees only the change. Example: 10 saved earlier and 12 now gives 2.
                ' Lowering it to 8 gives -2, and the quota check skips it because it needs a
                ' quantity above zero.
                If sbbButtonBar.Buttons.Item("Estorna").Enabled Then

                    glbSQL = "SELECT qtdeRequisitada" & " FROM Movimento" & " WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                    glbSQL = glbSQL & " AND cdOperacao = 1 "
                    glbSQL = glbSQL & " AND nrDocumento = " & Chr(34) & modSULIB.supDuplicaAspas(txtnrRequisicao.Text) & Chr(34)
                    glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)

                    ' A failed query leaves the focus on the quantity field and ends the save
                    ' before any write.
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpSomenteLeitura, glbPlataforma, snpMovimento) Then
                        modSULIB.supVoltaCampoComSSTab(ocxTab, txtqtdePedida, 0)
                        Exit Sub
                    End If

                    If Not snpMovimento.EOF Then

                        quantidadePedida = quantidadePedida - snpMovimento("qtdeRequisitada").Value

                    End If

                    snpMovimento.Close()

                End If
            End If

            ' Cota de Consumo

            If modCMMOVTO.glbCotasConsumo.UTILIZA_COTASCONSUMO Then
                ' Quota validation (operation "V") for materials with a consumption quota. The
                ' year is the last four characters of the date text when quotas are kept per
                ' department and year, and 0 otherwise. The month is formatted to two digits, so
                ' March becomes "03". A failed check ends the save with nothing written.
                If quantidadePedida > 0 And glfMaterial.TEM_COTACONSUMO Then
                    pCota.tpOperacao = "V"
                    If glbInControlaOrgaoAno Then
                        pCota.pAno = Microsoft.VisualBasic.Right(mskdtMovimento.Text, 4)
                    Else
                        pCota.pAno = 0
                    End If
                    pCota.pMes = VB6Methods.Format6(Month(CDate(mskdtMovimento.Text)), "00", 0, 0)
                    pCota.pcdLocalReduzido = mskcdLocalReduzido.Text
                    pCota.pcdMaterial = CInt(locMaterial(locIndice).cdMaterial)
                    pCota.pqtdePedida = quantidadePedida

                    If Not funControleCotas(pCota, tmpControle) Then
                        Exit Sub
                    End If
                End If
            End If
        Next

        ' Authorization for "Grava" is asked only after all read-only checks. A refused user has
        ' had the whole list checked, but nothing is saved.
        If Not modSULIB.supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then Exit Sub

        ' From here on, errors go to Trata_Erro, whose outcome depends on supVerificaErro.
        On Error GoTo Trata_Erro

        '-------------------------------------------------------------------
        'Gera os lançamentos de Requisicao para o integrado com o CP
        If glfIntegradoCP And (Not glbinRequisicaoPendente Or chkEntregaImediata.Value = System.Windows.Forms.CheckState.Checked) Then
            ' Runs only with CP integration, and only when the requisition is not pending or is
            ' delivered immediately. One launch of type 1 is added per material, plus types 16 and
            ' 17 when backdating a material that has later movements. They carry a value of 0.01
            ' in ADICIONA mode, and ValidaContasLancamentos checks their accounts before any table
            ' is written.
            glfEngrenagemCM.InicializaLancamentos()
            ' The store room's UG. It is also passed to the real launch of each material in the
            ' main pass.
            intUGAlmoxarifado = funProcuraUGAlmoxarifado(mskcdAlmoxarifado.Text, glfMensagem)

            For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)
                glfEngrenagemCM.InsereLancamento(1, mskcdAlmoxarifado.Text, funProcuraClassificacaoMaterial(locMaterial(locIndice).cdMaterial), 0.01D, CDate(mskdtMovimento.Text), intUGAlmoxarifado, "", "0", -1, 0, enumTipoExecucao_DLL.ADICIONA, 0)
                ' Types 16 and 17 take "1" as their flag when immediate delivery is checked and
                ' "0" otherwise.
                If glbDtAnterior And funPossuiMovimentosFuturosMaterial(mskcdAlmoxarifado.Text, locMaterial(locIndice).cdMaterial, mskdtMovimento.Text) Then
                    glfEngrenagemCM.InsereLancamento(16, mskcdAlmoxarifado.Text, funProcuraClassificacaoMaterial(locMaterial(locIndice).cdMaterial), 0.01D, CDate(mskdtMovimento.Text), intUGAlmoxarifado, "", If(chkEntregaImediata.Value = System.Windows.Forms.CheckState.Checked, "1", "0"), -1, 0, enumTipoExecucao_DLL.ADICIONA, 0)
                    glfEngrenagemCM.InsereLancamento(17, mskcdAlmoxarifado.Text, funProcuraClassificacaoMaterial(locMaterial(locIndice).cdMaterial), 0.01D, CDate(mskdtMovimento.Text), intUGAlmoxarifado, "", If(chkEntregaImediata.Value = System.Windows.Forms.CheckState.Checked, "1", "0"), -1, 0, enumTipoExecucao_DLL.ADICIONA, 0)
                End If
            Next

            ' The connection uses the year of the movement date.
            Call glfEngrenagemCM.Conectar(Year(mskdtMovimento.Text))

            ' An account error disconnects, shows the engine's message and goes to ROLLBACK, which
            ' also clears the form.
            If Not glfEngrenagemCM.ValidaContasLancamentos() Then
                glfEngrenagemCM.Desconectar()
                modSULIB.supSMsgBox(glfEngrenagemCM.MsgRetorno, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
                GoTo ROLLBACK
            End If
        End If
        '-------------------------------------------------------------------------------

        If sbbButtonBar.Buttons.Item("Estorna").Enabled Then

            ' When altering, numbers are reserved only for rows without a launch number
            ' (nrLancamento = 0). Immediate delivery writes two Movimento rows per material, so it
            ' counts two. Example: three rows of which one is new, with immediate delivery,
            ' reserves 2.
            lngNrMovimentosEntrada = 0
            For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)
                If locMaterial(locIndice).nrLancamento = 0 Then
                    If chkEntregaImediata.Value = System.Windows.Forms.CheckState.Checked Then
                        lngNrMovimentosEntrada = lngNrMovimentosEntrada + 2
                    Else
                        lngNrMovimentosEntrada = lngNrMovimentosEntrada + 1
                    End If
                End If
            Next locIndice

            ' Gera os nº do lançamento pesquisando o maior nº
            If lngNrMovimentosEntrada > 0 Then
                ' The reservation runs in its own short transaction, committed at once, so the
                ' numbers stay taken even if the save later rolls back. Each insert below adds 1
                ' to locnrLancamento before using it, so the returned value sits just below the
                ' first number used.
                supBeginTrans()
                locnrLancamento = funAtualizanrLancamento(lngNrMovimentosEntrada)
                supCommitTrans()
            End If

        Else
            ' A new requisition reserves one number per material, or two with immediate delivery.
            ' Four materials delivered immediately reserve 8.
            supBeginTrans()

            'Gera os nº do lançamento pesquisando o maior nº
            If chkEntregaImediata.Value = System.Windows.Forms.CheckState.Checked Then
                locnrLancamento = funAtualizanrLancamento((VB6ArrayMethods.UBound6(locMaterial, 1) * 2))
            Else
                locnrLancamento = funAtualizanrLancamento(VB6ArrayMethods.UBound6(locMaterial, 1))
            End If

            supCommitTrans()

        End If

        ' The main transaction starts here. The failure paths below roll it back, and only the
        ' commit after the CP launches makes the writes permanent.
        supBeginTrans()

        ' The hourglass stays until one of the exits below restores the pointer.
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
        strMateriais = ""

        ' Builds the list as "12, 45, 78". Each code is followed by ", " and the last two
        ' characters are cut afterwards. At least one row exists, as checked earlier, so the cut
        ' keeps a valid length.
        For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)
            strMateriais = strMateriais & locMaterial(locIndice).cdMaterial & ", "
        Next
        strMateriais = Left(strMateriais, VB6Methods.Len6(strMateriais) - 2)

        'Testa se Já está rodando (t = true), não roda
        If Not modRECALC.funBloqueioWith(mskcdAlmoxarifado.Text, strMateriais, False) Then
            ' When funBloqueioWith does not grant the lock for these materials, Bloqueia rolls
            ' back and clears the form without showing a message of its own.
            GoTo Bloqueia
        End If

        ' Se Entrega Imediata ( Gera o Recibo )
        If chkEntregaImediata.Value = System.Windows.Forms.CheckState.Checked Then
            ' The receipt number for immediate delivery is taken inside the transaction. A result
            ' that Val reads as 0 means no number was found.
            locRecibo = funProximoRecibo(mskcdAlmoxarifado.Text, VB6Methods.Format6(mskdtMovimento.FormattedText, "dd/mm/yyyy", 0, 0))

            If Val(locRecibo) = 0 Then
                supRollback()
                modSULIB.supSMsgBox("Erro na tentativa de localizar próximo recibo.", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
                GoTo ROLLBACK
            End If

            ' With per-year receipt numbering (glbinReciboGeral = 0), the year is appended, so
            ' "15" becomes "15/" followed by the four-digit year of the movement date. Movimento
            ' and Recibo are written and matched with this full text.
            If glbinReciboGeral = 0 Then
                locRecibo = locRecibo & "/" & VB6Methods.Format6(mskdtMovimento.FormattedText, "yyyy", 0, 0)
            End If

        End If

        ' Physical-location checks, run only in the cases that move stock: a requisition that is
        ' not pending, or one delivered immediately.
        If glbinRequisicaoPendente = 0 Or (chkEntregaImediata.Value = System.Windows.Forms.CheckState.Checked) Then

            FOUND = False
            For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)
                ' Rows with zero or negative quantity skip the location checks.
                If CDec(locMaterial(locIndice).qtdePedida) > 0 Then
                    ' Finds the material in the list built in the first pass. Every row was added
                    ' there, so the lookup finds it.
                    materialBase = BuscaMaterialLista(materiaisBaseEstoque, CInt(locMaterial(locIndice).cdMaterial))

                    ' inControleLocalFisico = -1 marks a material whose stock is kept per physical
                    ' location. The quantities entered for its locations are summed and must equal
                    ' the requested quantity. Example: 6 + 4 for a request of 10 passes, and 6 + 3
                    ' is refused.
                    If materialBase.inControleLocalFisico = -1 Then
                        TotalLocaisFisicos = 0
                        For locContador = 1 To VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1)
                            If CInt(locMaterial(locIndice).cdMaterial) = locMaterialLocalFisico(locContador).cdMaterial Then
                                TotalLocaisFisicos = TotalLocaisFisicos + CDec(locMaterialLocalFisico(locContador).qtdeMaterial)
                                FOUND = True
                            End If
                        Next

                        ' On these errors the material is put back into the edit fields. FECHA
                        ' then rolls back without clearing the form, so the user can correct the
                        ' entry and save again.
                        If Not FOUND Then
                            supRollback()
                            modSULIB.supSMsgBox("Local Físico do Material não foi digitado.", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
                            mskcdMaterial.Text = locMaterial(locIndice).cdMaterial
                            lbldaMaterial.Caption = locMaterial(locIndice).nmMaterial
                            lblDsUnidade.Caption = locMaterial(locIndice).NmUnidade
                            txtqtdePedida.Text = locMaterial(locIndice).qtdePedida
                            modSULIB.supVoltaCampoComSSTab(ocxTab, mskcdMaterial, 0)
                            GoTo FECHA
                        End If

                        If TotalLocaisFisicos <> CDec(locMaterial(locIndice).qtdePedida) Then
                            supRollback()
                            modSULIB.supSMsgBox("Quantidade informada nos locais físicos do Material é " & Chr(13) & "diferente do total do Material.", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
                            mskcdMaterial.Text = locMaterial(locIndice).cdMaterial
                            lbldaMaterial.Caption = locMaterial(locIndice).nmMaterial
                            lblDsUnidade.Caption = locMaterial(locIndice).NmUnidade
                            txtqtdePedida.Text = locMaterial(locIndice).qtdePedida
                            modSULIB.supVoltaCampoComSSTab(ocxTab, mskcdMaterial, 0)
                            GoTo FECHA
                        End If

                        ' When backdating, the newest MovimentoLocalFisico row on or before the
                        ' movement date is read. Only that row's location is compared with the
                        ' entered locations. If its balance is below the quantity taken from it,
                        ' the save is refused. Example: newest row for location 3 with balance 5,
                        ' and 7 entered for location 3, stops the save.
                        If glbDtAnterior Then
                            glbSQL = "SELECT cdLocalFisicoReduzido, dtMovimento, sldQuantidade"
                            glbSQL = glbSQL & " FROM MovimentoLocalFisico"
                            glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                            glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
                            ' Dates go into the SQL as #mm/dd/yyyy# literals, whatever display
                            ' format the form uses.
                            glbSQL = glbSQL & " AND dtMovimento <= #" & VB6Methods.Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                            glbSQL = glbSQL & " ORDER BY dtMovimento DESC"

                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpSomenteLeitura, glbPlataforma, snpxRef) Then
                                GoTo ROLLBACK
                            End If

                            If Not snpxRef.EOF Then
                                For locContador = 1 To VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1)
                                    If CInt(locMaterial(locIndice).cdMaterial) = locMaterialLocalFisico(locContador).cdMaterial Then
                                        If snpxRef("cdLocalFisicoReduzido").Value = CInt(locMaterialLocalFisico(locContador).cdLocalFisicoReduzido) Then
                                            If snpxRef("sldQuantidade").Value < CDec(locMaterialLocalFisico(locContador).qtdeMaterial) Then
                                                ' glbSQL is reused here to build the message text.
                                                glbSQL = "Não é possível a gravação, pois o saldo do Material " & Chr(13)
                                                glbSQL = glbSQL & locMaterial(locIndice).cdMaterial
                                                glbSQL = glbSQL & " - " & locMaterial(locIndice).nmMaterial & Chr(13)
                                                glbSQL = glbSQL & "ficaria negativo em " & VB6Methods.Format6(snpxRef("dtMovimento").Value, "dd/mm/yyyy", 0, 0) & Chr(13) & "no Local Físico "
                                                glbSQL = glbSQL & snpxRef("cdLocalFisicoReduzido").Value & Chr(13)
                                                glbSQL = glbSQL & "Utilize quantidades de outros Locais Físicos, se necessário."
                                                supRollback()
                                                modSULIB.supSMsgBox(glbSQL, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
                                                snpxRef.Close()
                                                GoTo FECHA
                                            End If
                                        End If
                                    End If
                                Next locContador
                            End If
                            snpxRef.Close()
                        End If

                    End If
                End If
            Next locIndice

        End If

        ' funValidaSaldoMaterial_MovimentoSaida checks whether each material's stock allows an
        ' exit of the requested quantity on the movement date. An empty glfStrMensagem means no
        ' message is shown. Both cases leave through FECHA, which keeps the form.
        If glbinRequisicaoPendente = 0 Or (chkEntregaImediata.Value = System.Windows.Forms.CheckState.Checked) Then
            For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)
                If Not funValidaSaldoMaterial_MovimentoSaida(CInt(mskcdAlmoxarifado.Text), CInt(locMaterial(locIndice).cdMaterial), CDate(mskdtMovimento.Text), CDec(locMaterial(locIndice).qtdePedida), glfStrMensagem, -1, 0D) Then
                    supRollback()
                    If glfStrMensagem <> "" Then
                        modSULIB.supSMsgBox(glfStrMensagem, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
                        GoTo FECHA
                    Else
                        GoTo FECHA
                    End If
                End If
            Next

            ' All lots are validated in one call over the whole locMaterialVencimento array, with
            ' the same message handling.
            If Not funValidaSaldoLoteMaterial_MovimentoSaida(locMaterialVencimento, CDate(mskdtMovimento.Text), glfStrMensagem) Then
                supRollback()
                If glfStrMensagem <> "" Then
                    modSULIB.supSMsgBox(glfStrMensagem, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
                    GoTo FECHA
                Else
                    GoTo FECHA
                End If
            End If
        End If

        ' Lot checks for expiry-controlled materials (inControleVencimento = -1). A material's lot
        ' quantities are summed and must equal its requested quantity, as with physical locations.
        If glbinRequisicaoPendente = 0 Or (chkEntregaImediata.Value = System.Windows.Forms.CheckState.Checked) Then
            ' Verifica se O Vencimento do Material foi digitado.
            FOUND = False
            For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)
                If CDec(locMaterial(locIndice).qtdePedida) > 0 Then

                    materialBase = BuscaMaterialLista(materiaisBaseEstoque, CInt(locMaterial(locIndice).cdMaterial))

                    If materialBase.inControleVencimento = -1 Then

                        TotalLotes = 0
                        For locContador = 1 To VB6ArrayMethods.UBound6(locMaterialVencimento, 1)
                            If CInt(locMaterial(locIndice).cdMaterial) = locMaterialVencimento(locContador).cdMaterial Then
                                TotalLotes = TotalLotes + CDec(locMaterialVencimento(locContador).qtdeMaterial)
                                FOUND = True
                                If glbDtAnterior Then
                                    glbSQL = "SELECT nrLancamento FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                                    glbSQL = glbSQL & " AND cdOperacao = 1 "
                                    glbSQL = glbSQL & " AND nrDocumento = " & Chr(34) & modSULIB.supDuplicaAspas(txtnrRequisicao.Text) & Chr(34)

                                    If chkEntregaImediata.Value = System.Windows.Forms.CheckState.Checked Then
                                        glbSQL = glbSQL & " AND nrRecibo = '" & locRecibo & "'"
                                    Else
                                        glbSQL = glbSQL & " AND nrRecibo = ' '"
                                    End If

                                    glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
                                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpSomenteLeitura, glbPlataforma, snpMovimento) Then
                                        supRollback()
                                        GoTo ROLLBACK
                                    End If

                                    If Not snpMovimento.EOF Then

                                        glbSQL = "SELECT qtdeMovimentada FROM MovimentoVencimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                                        glbSQL = glbSQL & " AND cdMaterial = " & locMaterialVencimento(locContador).cdMaterial
                                        glbSQL = glbSQL & " AND nrLote = " & Chr(34) & modSULIB.supDuplicaAspas(locMaterialVencimento(locContador).lote) & Chr(34)
                                        glbSQL = glbSQL & " AND dtMovimento >=#" & VB6Methods.Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                                        glbSQL = glbSQL & " AND nrLancamento = " & snpMovimento("nrLancamento").Value

                                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpSomenteLeitura, glbPlataforma, snpxRef) Then
                                            supRollback()
                                            GoTo ROLLBACK
                                        End If

                                        If Not snpxRef.EOF Then
                                            dblTotalEntrada = snpxRef("qtdeMovimentada").Value
                                        Else
                                            dblTotalEntrada = 0
                                        End If
                                    End If
                                    snpMovimento.Close()
                                End If
                            End If
                        Next

                        ' As with physical locations, the material goes back to the edit fields
                        ' and FECHA keeps the form for correction.
                        If Not FOUND Then
                            supRollback()
                            modSULIB.supSMsgBox("Vencimento do Material " & locMaterial(locIndice).cdMaterial & " não foi digitado.", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
                            mskcdMaterial.Text = locMaterial(locIndice).cdMaterial
                            lbldaMaterial.Caption = locMaterial(locIndice).nmMaterial
                            lblDsUnidade.Caption = locMaterial(locIndice).NmUnidade
                            txtqtdePedida.Text = locMaterial(locIndice).qtdePedida
                            modSULIB.supVoltaCampoComSSTab(ocxTab, mskcdMaterial, 0)
                            GoTo FECHA
                        End If

                        If TotalLotes <> CDec(locMaterial(locIndice).qtdePedida) Then
                            supRollback()
                            modSULIB.supSMsgBox("Quantidade informada nos lotes do Material é" & Chr(13) & "diferente do total do Material.", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
                            mskcdMaterial.Text = locMaterial(locIndice).cdMaterial
                            lbldaMaterial.Caption = locMaterial(locIndice).nmMaterial
                            lblDsUnidade.Caption = locMaterial(locIndice).NmUnidade
                            txtqtdePedida.Text = locMaterial(locIndice).qtdePedida
                            modSULIB.supVoltaCampoComSSTab(ocxTab, mskcdMaterial, 0)
                            GoTo FECHA
                        End If
                    End If
                End If
            Next locIndice
        End If

        ' Closes recordsets that may not be open. Resume Next lets a failing Close be ignored
        ' until normal handling is restored just after.
        On Error Resume Next

        snpSaldo.Close()
        snpMaterial.Close()
        snpMovimento.Close()
        snpSaldoMensal.Close()
        snpSaldoLocalFisico.Close()
        snpMaterialVencimento.Close()
        snpMovimentoVencimento.Close()
        snpMovimentoLocalFisico.Close()

        On Error GoTo Trata_Erro

        ' A new requisition gets its number here, inside the transaction. The current text is
        ' passed to funProximaRequisicao, and a result that Val reads as 0 means no number was
        ' obtained.
        If Not sbbButtonBar.Buttons.Item("Estorna").Enabled Then

            If String.IsNullOrEmpty(txtnrRequisicao.Text) Then
                exisReq = -1
            Else
                exisReq = 0
            End If

            txtnrRequisicao.Text = funProximaRequisicao(mskcdAlmoxarifado.Text, VB6Methods.Format6(mskdtMovimento.FormattedText, "dd/mm/yyyy", 0, 0), txtnrRequisicao.Text, glfStrMensagem)

            If Val(txtnrRequisicao.Text) = 0 Then
                supRollback()
                ' glbMostraMensagem chooses between a fixed message and the message
                ' funProximaRequisicao left in glfStrMensagem, which also returns the focus to the
                ' number field.
                If glbMostraMensagem Then
                    modSULIB.supSMsgBox("Erro na tentativa de localizar próxima requisição.", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
                    GoTo ROLLBACK
                Else
                    If glfStrMensagem <> "" Then
                        modSULIB.supSMsgBox(glfStrMensagem, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
                    End If

                    txtnrRequisicao.Clear()
                    txtnrRequisicao.Enabled = True
                    modSULIB.supVoltaCampo(txtnrRequisicao)
                    GoTo ROLLBACK
                End If
            End If

            ' Verifica se excedeu o número máximo da Requisição do Almox.
            If Val(txtnrRequisicao.Text) > 9999999999.0 Then
                ' Numbers above 9999999999 are refused and the save is rolled back.
                supRollback()
                modSULIB.supSMsgBox("Excedeu o limite máximo (9999999999) do número da Requisição de Materiais de Consumo para o Almoxarifado: " & mskcdAlmoxarifado.Text & " - " & mskcdAlmoxarifado.Description & "." & vbNewLine & vbNewLine & "A gravação será abortada.", MsgBoxStyle.Exclamation)
                GoTo ROLLBACK
            End If

            ' With per-year numbering (glbinRequisicaoGeral = 0), "/" and the year are appended,
            ' so "123" becomes "123/" plus the four-digit year. All later queries and the log use
            ' this full text.
            If glbinRequisicaoGeral = 0 Then
                txtnrRequisicao.Text = txtnrRequisicao.Text & "/" & VB6Methods.Format6(mskdtMovimento.FormattedText, "yyyy", 0, 0)
            End If
        End If

        'Verica se Existe material deletado
        If VB6ArrayMethods.UBound6(locMaterialDeletado, 1) > 0 Then
            ' Materials removed from the grid while altering. Each one's exit row is found by
            ' document, receipt and material, and then undone.
            For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterialDeletado, 1)

                ' Exclui a Saída
                glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND cdOperacao = 1 "
                glbSQL = glbSQL & " AND nrDocumento = " & Chr(34) & modSULIB.supDuplicaAspas(txtnrRequisicao.Text) & Chr(34)

                ' Rows without immediate delivery hold a single space in nrRecibo. That is the
                ' value the insert of a new exit row writes.
                If chkEntregaImediata.Value = System.Windows.Forms.CheckState.Checked Then
                    glbSQL = glbSQL & " AND nrRecibo = '" & locRecibo & "'"
                Else
                    glbSQL = glbSQL & " AND nrRecibo = ' '"
                End If

                glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterialDeletado(locIndice).cdMaterial)
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpSomenteLeitura, glbPlataforma, snpMovimento) Then
                    supRollback()
                    GoTo ROLLBACK
                End If

                If Not snpMovimento.EOF Then

                    ' Lot and physical-location undo runs only when the requisition moves stock.
                    If glbinRequisicaoPendente = 0 Or (chkEntregaImediata.Value = System.Windows.Forms.CheckState.Checked) Then

                        ' Exclui os vencimentos
                        glbSQL = "SELECT * FROM MovimentoVencimento WHERE cdMaterial = " & CInt(locMaterialDeletado(locIndice).cdMaterial)
                        glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                        glbSQL = glbSQL & " AND nrLancamento = " & snpMovimento("nrLancamento").Value

                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpSomenteLeitura, glbPlataforma, snpMovimentoVencimento) Then
                            supRollback()
                            GoTo ROLLBACK
                        End If
                        ' Each lot movement of the removed row adds its quantity back to the lot's
                        ' balance. A lot that Inicializa loads with ID 0 ends the save with a
                        ' message.
                        While Not snpMovimentoVencimento.EOF
                            If Not objMaterialVencimento.Inicializa(CShort(snpMovimentoVencimento("cdAlmoxarifado").Value), CInt(snpMovimentoVencimento("cdMaterial").Value), CStr(snpMovimentoVencimento("nrLote").Value)) Then
                                supRollback()
                                GoTo ROLLBACK
                            End If

                            If objMaterialVencimento.ID > 0 Then
                                objMaterialVencimento.sldQuantidade = objMaterialVencimento.sldQuantidade + snpMovimentoVencimento("qtdeMovimentada").Value
                                If Not objMaterialVencimento.Grava() Then
                                    supRollback()
                                    GoTo ROLLBACK
                                End If
                            Else
                                supRollback()
                                modSULIB.supSMsgBox("Erro de Leitura tabela Material Vencimento.", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
                                GoTo ROLLBACK
                            End If
                            snpMovimentoVencimento.MoveNext()
                        End While
                        snpMovimentoVencimento.Close()

                        ' Once the lot balances are restored, the lot movements themselves are
                        ' deleted.
                        glbSQL = "DELETE FROM MovimentoVencimento WHERE cdMaterial = " & CInt(locMaterialDeletado(locIndice).cdMaterial)
                        glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                        glbSQL = glbSQL & " AND nrLancamento = " & snpMovimento("nrLancamento").Value
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpExecutaSQL, glbPlataforma) Then
                            supRollback()
                            GoTo ROLLBACK
                        End If

                        ' Exclui a tabela de Lote por Local Fisico
                        If Not funExcluiMovimentoLoteLocal(mskcdAlmoxarifado.Text, snpMovimento("cdMaterial").Value, snpMovimento("nrLancamento").Value) Then
                            supRollback()
                            GoTo ROLLBACK
                        End If

                        ' Exclui os locais físicos da requisição
                        glbSQL = "SELECT * FROM MovimentoLocalFisico WHERE cdMaterial = " & CInt(locMaterialDeletado(locIndice).cdMaterial)
                        glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                        glbSQL = glbSQL & " AND nrLancamento = " & snpMovimento("nrLancamento").Value
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpSomenteLeitura, glbPlataforma, snpMovimentoLocalFisico) Then
                            supRollback()
                            GoTo ROLLBACK
                        End If
                        ' Each physical-location movement adds its exit back to that location's
                        ' balance. A location without a balance row gets one inserted.
                        While Not snpMovimentoLocalFisico.EOF
                            glbSQL = "SELECT * FROM SaldoLocalFisico "
                            glbSQL = glbSQL & " WHERE cdMaterial = " & snpMovimentoLocalFisico("cdMaterial").Value
                            glbSQL = glbSQL & " AND cdAlmoxarifado = " & snpMovimentoLocalFisico("cdAlmoxarifado").Value
                            glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value

                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpSomenteLeitura, glbPlataforma, snpSaldoLocalFisico) Then
                                supRollback()
                                GoTo ROLLBACK
                            End If

                            If Not snpSaldoLocalFisico.EOF Then
                                locsldQuantidade = 0
                                ' New balance = current balance + qtdeSaida, formatted with the
                                ' quantity mask. The value is new balance × the movement's
                                ' vlCusto, to two decimals. Example: 8 + 2 = 10 at cost 1.50 gives
                                ' 15.00.
                                locsldQuantidade = VB6Methods.Format6(snpSaldoLocalFisico("sldQuantidade").Value + snpMovimentoLocalFisico("qtdeSaida").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0)
                                glbSQL = "UPDATE SaldoLocalFisico SET "
                                glbSQL = glbSQL & "sldQuantidade = " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                                glbSQL = glbSQL & ", sldValor = " & supConverteNumeroFormatoAmericano(VB6Methods.Format6((locsldQuantidade * snpMovimentoLocalFisico("vlCusto").Value), "0.00", 0, 0))
                                glbSQL = glbSQL & " WHERE "
                                glbSQL = glbSQL & " cdMaterial = " & snpMovimentoLocalFisico("cdMaterial").Value
                                glbSQL = glbSQL & " AND cdAlmoxarifado = " & snpMovimentoLocalFisico("cdAlmoxarifado").Value
                                glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value
                            Else
                                ' The inserted balance row takes sldQuantidade and vlCusto from
                                ' the movement row.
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
                                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(snpMovimentoLocalFisico("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(snpMovimentoLocalFisico("sldQuantidade").Value * snpMovimentoLocalFisico("vlCusto").Value, "0.00", 0, 0))
                                glbSQL = glbSQL & ")"
                            End If
                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpExecutaSQL, glbPlataforma) Then
                                supRollback()
                                GoTo ROLLBACK
                            End If
                            snpSaldoLocalFisico.Close()
                            snpMovimentoLocalFisico.MoveNext()
                        End While

                        snpMovimentoLocalFisico.Close()
                        glbSQL = "DELETE FROM MovimentoLocalFisico WHERE cdMaterial = " & CInt(locMaterialDeletado(locIndice).cdMaterial)
                        glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                        glbSQL = glbSQL & " AND nrLancamento = " & snpMovimento("nrLancamento").Value
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpExecutaSQL, glbPlataforma) Then
                            supRollback()
                            GoTo ROLLBACK
                        End If

                    End If

                    ' The exit row is deleted, matched by the same document, receipt and material
                    ' used to find it.
                    glbSQL = "DELETE FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                    glbSQL = glbSQL & " AND cdOperacao = 1 "
                    glbSQL = glbSQL & " AND nrDocumento = " & Chr(34) & modSULIB.supDuplicaAspas(txtnrRequisicao.Text) & Chr(34)
                    If chkEntregaImediata.Value = System.Windows.Forms.CheckState.Checked Then
                        glbSQL = glbSQL & " AND nrRecibo = '" & locRecibo & "'"
                    Else
                        glbSQL = glbSQL & " AND nrRecibo = ' '"
                    End If
                    glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterialDeletado(locIndice).cdMaterial)

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpExecutaSQL, glbPlataforma) Then
                        supRollback()
                        GoTo ROLLBACK
                    End If

                    ' Expiry-controlled materials also have their lot-per-location records removed
                    ' here, with a message on failure.
                    If funProcurainVencimento(CInt(locMaterialDeletado(locIndice).cdMaterial)) Then
                        ' Exclui a tabela de Lote por Local Fisico
                        If Not funExcluiMovimentoLoteLocal(mskcdAlmoxarifado.Text, CInt(locMaterialDeletado(locIndice).cdMaterial), snpMovimento("nrLancamento").Value) Then
                            supRollback()
                            modSULIB.supSMsgBox("Erro na exclusão do Movimento Lote por Local.", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
                            GoTo ROLLBACK
                        End If
                    End If

                    ' The removed quantity (qtdeRequisitada of the deleted row) goes back to the
                    ' quota with operation "E". Here the year is the last four characters of the
                    ' date text whatever the per-year setting. The month is characters 4 and 5 as
                    ' a number, so a dd/mm/yyyy date with month 03 gives 3.
                    If modCMMOVTO.glbCotasConsumo.UTILIZA_COTASCONSUMO Then

                        pCota.tpOperacao = "E"
                        pCota.pAno = Microsoft.VisualBasic.Right(mskdtMovimento.Text, 4)
                        pCota.pMes = CShort(Mid(mskdtMovimento.Text, 4, 2))
                        pCota.pcdLocalReduzido = mskcdLocalReduzido.Text
                        pCota.pcdMaterial = CInt(locMaterialDeletado(locIndice).cdMaterial)
                        pCota.pqtdePedida = CDec(snpMovimento("qtdeRequisitada").Value)

                        If Not funControleCotas(pCota, tmpControle) Then
                            supRollback()
                            GoTo ROLLBACK
                        End If
                    End If

                End If

                snpMovimento.Close()
            Next locIndice
        End If

        ' Header row: an UPDATE when altering without CP integration, and otherwise an INSERT with
        ' inAplicacao "E" and idOrigem 0. Text values are wrapped in double quotes after
        ' supDuplicaAspas. Codes are concatenated as typed.
        If Not glfIntegradoCP And sbbButtonBar.Buttons.Item("Estorna").Enabled Then
            ' Grava Requisição
            glbSQL = "UPDATE Requisicao SET "
            glbSQL = glbSQL & "cdLocalReduzido = " & mskcdLocalReduzido.Text
            glbSQL = glbSQL & ", cdProjeto = " & mskcdProjeto.Text
            glbSQL = glbSQL & ", dtMovimento = #" & VB6Methods.Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
            glbSQL = glbSQL & ", dtRequisicao = #" & VB6Methods.Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
            glbSQL = glbSQL & ", dsObservacao = " & Chr(34) & modSULIB.supDuplicaAspas(txtObservacao.Text) & Chr(34)
            glbSQL = glbSQL & " WHERE "
            glbSQL = glbSQL & " cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & " AND nrRequisicao = " & Chr(34) & modSULIB.supDuplicaAspas(txtnrRequisicao.Text) & Chr(34)
        Else
            ' Grava Requisição
            glbSQL = "INSERT INTO Requisicao ("
            glbSQL = glbSQL & "cdAlmoxarifado, "
            glbSQL = glbSQL & "nrRequisicao, "
            glbSQL = glbSQL & "inAplicacao, "
            glbSQL = glbSQL & "cdLocalReduzido, "
            glbSQL = glbSQL & "cdProjeto, "
            glbSQL = glbSQL & "dtMovimento, "
            glbSQL = glbSQL & "dtRequisicao, "
            glbSQL = glbSQL & "dsObservacao, "
            glbSQL = glbSQL & "idOrigem) "
            glbSQL = glbSQL & "VALUES ("
            glbSQL = glbSQL & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & ", " & Chr(34) & modSULIB.supDuplicaAspas(txtnrRequisicao.Text) & Chr(34)
            glbSQL = glbSQL & ", " & Chr(34) & modSULIB.supDuplicaAspas("E") & Chr(34)
            glbSQL = glbSQL & ", " & mskcdLocalReduzido.Text
            glbSQL = glbSQL & ", " & mskcdProjeto.Text
            glbSQL = glbSQL & ", #" & VB6Methods.Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
            glbSQL = glbSQL & ", #" & VB6Methods.Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
            glbSQL = glbSQL & ", " & Chr(34) & modSULIB.supDuplicaAspas(txtObservacao.Text) & Chr(34)
            glbSQL = glbSQL & ", 0)"
        End If
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpExecutaSQL, glbPlataforma) Then
            supRollback()
            GoTo ROLLBACK
        End If

        ' Grava Recibo
        If chkEntregaImediata.Value = System.Windows.Forms.CheckState.Checked Then
            ' The receipt header follows the same update-or-insert rule, keyed by store room and
            ' locRecibo.
            If Not glfIntegradoCP And sbbButtonBar.Buttons.Item("Estorna").Enabled Then
                glbSQL = "UPDATE Recibo SET "
                glbSQL = glbSQL & "cdLocalReduzido = " & mskcdLocalReduzido.Text
                glbSQL = glbSQL & ", nrRequisicao = " & Chr(34) & modSULIB.supDuplicaAspas(txtnrRequisicao.Text) & Chr(34)
                glbSQL = glbSQL & ", dtMovimento = #" & VB6Methods.Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                glbSQL = glbSQL & ", dtRecibo = #" & VB6Methods.Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                glbSQL = glbSQL & " WHERE "
                glbSQL = glbSQL & "cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND NrRecibo = '" & locRecibo & "'"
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
                glbSQL = glbSQL & ", " & Chr(34) & modSULIB.supDuplicaAspas(locRecibo) & Chr(34)
                glbSQL = glbSQL & ", " & mskcdLocalReduzido.Text
                glbSQL = glbSQL & ", " & Chr(34) & modSULIB.supDuplicaAspas(txtnrRequisicao.Text) & Chr(34)
                glbSQL = glbSQL & ", #" & VB6Methods.Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                glbSQL = glbSQL & ", #" & VB6Methods.Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                glbSQL = glbSQL & ")"
            End If
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpExecutaSQL, glbPlataforma) Then
                supRollback()
                GoTo ROLLBACK
            End If
        End If

        ' Main pass for each material: find the existing exit row, adjust quotas and Saldo, insert
        ' or update the exit row, add the delivery row for immediate delivery, then write the CP
        ' launch, lots and physical locations.
        For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)

            ' MOVIMENTO SAIDA
            glbSQL = "SELECT dtMovimento, nrLancamento, qtdeRequisitada, qtdeFornecida FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & " AND cdOperacao = 1 "
            glbSQL = glbSQL & " AND nrDocumento = " & Chr(34) & modSULIB.supDuplicaAspas(txtnrRequisicao.Text) & Chr(34)
            If chkEntregaImediata.Value = System.Windows.Forms.CheckState.Checked Then
                glbSQL = glbSQL & " AND nrRecibo = '" & locRecibo & "'"
            Else
                glbSQL = glbSQL & " AND nrRecibo = ' '"
            End If
            glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
            ' EOF on this query means the material is new to the requisition and gets a new row.
            ' Otherwise the row found is updated.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpSomenteLeitura, glbPlataforma, snpMovimento) Then
                supRollback()
                GoTo ROLLBACK
            End If

            ' An existing row first returns its earlier requested quantity to the quota ("E"), and
            ' the new quantity is then charged ("G"). Example: 10 earlier and 12 now returns 10
            ' and charges 12, a net charge of 2.
            If Not snpMovimento.EOF Then

                '' Quando estorna a Requisição, fica saldo negativo na Cota
                If modCMMOVTO.glbCotasConsumo.UTILIZA_COTASCONSUMO Then

                    pCota.tpOperacao = "E"
                    pCota.pAno = Microsoft.VisualBasic.Right(mskdtMovimento.Text, 4)
                    pCota.pMes = CShort(Mid(mskdtMovimento.Text, 4, 2))
                    pCota.pcdLocalReduzido = mskcdLocalReduzido.Text
                    pCota.pcdMaterial = CInt(locMaterial(locIndice).cdMaterial)
                    pCota.pqtdePedida = CDec(snpMovimento("qtdeRequisitada").Value)

                    If Not funControleCotas(pCota, tmpControle) Then
                        supRollback()
                        GoTo ROLLBACK
                    End If
                End If
            End If

            ' The charge uses the same year and month rules as the validation in the first pass.
            If modCMMOVTO.glbCotasConsumo.UTILIZA_COTASCONSUMO Then

                pCota.tpOperacao = "G"

                If glbInControlaOrgaoAno Then
                    pCota.pAno = Microsoft.VisualBasic.Right(mskdtMovimento.Text, 4)
                Else
                    pCota.pAno = 0
                End If

                pCota.pMes = VB6Methods.Format6(Month(CDate(mskdtMovimento.Text)), "00", 0, 0)

                pCota.pcdLocalReduzido = mskcdLocalReduzido.Text
                pCota.pcdMaterial = CInt(locMaterial(locIndice).cdMaterial)
                pCota.pqtdePedida = If(locMaterial(locIndice).qtdePedida = "", 0, locMaterial(locIndice).qtdePedida)

                If Not funControleCotas(pCota, tmpControle) Then
                    supRollback()
                    GoTo ROLLBACK
                End If
            End If

            ' funRegravaDtMovimento runs for each material before its balance is read, and a
            ' failure rolls back.
            If Not funRegravaDtMovimento(mskcdAlmoxarifado.Text, locMaterial(locIndice).cdMaterial, mskdtMovimento.Text, Form.Name) Then
                supRollback()
                GoTo ROLLBACK
            End If

            ' Backdated materials get Refazer = -1, so the recalculation pass after the log entry
            ' processes them.
            If glbDtAnterior = -1 Then
                locMaterial(locIndice).Refazer = -1
            End If

            ' SALDO
            glbSQL = "SELECT sldQuantidade, vlCustoMedio, sldValor FROM Saldo WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpSomenteLeitura, glbPlataforma, snpSaldo) Then
                supRollback()
                GoTo ROLLBACK
            End If

            ' Exibe mensagem se não possui saldo para o material não permitindo a gravação
            If snpSaldo.EOF Then
                ' A material without an implanted Saldo row stops the save. Its grid row is
                ' selected and FECHA keeps the form.
                supRollback()
                modSULIB.supSMsgBox("Não houve Implantação de Saldo para o Material " & Val(locMaterial(locIndice).cdMaterial) & ".", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)

                trgMaterial.RowIndex = locIndice
                modSULIB.supVoltaCampoComSSTab(ocxTab, trgMaterial, 0)
                snpSaldo.Close()

                GoTo FECHA
            End If

            locsldQuantidade = 0
            locSldValor = 0

            ' Stock-moving case. For a new row the balance is current − requested. For an existing
            ' row it is current + quantity supplied earlier − requested, which undoes the old exit
            ' before applying the new one. Example: balance 50, 10 supplied earlier, 12 now gives
            ' 48. At an average cost of 2.50 the value is 120.00.
            If glbinRequisicaoPendente = 0 Or (chkEntregaImediata.Value = System.Windows.Forms.CheckState.Checked) Then

                ' converte campos apos leitura do MOVIMENTO, SALDO
                If snpMovimento.EOF Then

                    locsldQuantidade = VB6Methods.Format6(snpSaldo("sldQuantidade").Value - CDec(locMaterial(locIndice).qtdePedida), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0)
                    locSldValor = VB6Methods.Format6(locsldQuantidade * snpSaldo("vlCustoMedio").Value, "0.00", 0, 0)
                Else

                    locsldQuantidade = VB6Methods.Format6(snpSaldo("sldQuantidade").Value + snpMovimento("qtdeFornecida").Value - CDec(locMaterial(locIndice).qtdePedida), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0)
                    locSldValor = VB6Methods.Format6(locsldQuantidade * snpSaldo("vlCustoMedio").Value, "0.00", 0, 0)
                End If

                ' UPDATE SALDO
                If locsldQuantidade < 0 Then
                    ' A negative balance refuses the save for the whole requisition.
                    supRollback()
                    modSULIB.supSMsgBox("Não é possível efetuar a transação pois o saldo do material " & Chr(13) & locMaterial(locIndice).cdMaterial & " - " & locMaterial(locIndice).nmMaterial & Chr(13) & " ficaria negativo.", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
                    GoTo ROLLBACK
                End If
                ' Saldo gets the new quantity, the new value and the movement date as its last
                ' movement.
                glbSQL = "UPDATE Saldo SET "
                glbSQL = glbSQL & "dtUltimoMovimento = #" & VB6Methods.Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                glbSQL = glbSQL & ", sldQuantidade = " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                glbSQL = glbSQL & ", sldValor = " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(locSldValor, "0.00", 0, 0))
                glbSQL = glbSQL & " WHERE "
                glbSQL = glbSQL & " cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpExecutaSQL, glbPlataforma) Then
                    supRollback()
                    GoTo ROLLBACK
                End If

                ' UPDATE HISTORICO
                sldQuantidadeAnterior = snpSaldo("sldQuantidade").Value
                sldValorAnterior = snpSaldo("sldValor").Value

            Else
                ' A pending requisition without immediate delivery leaves Saldo untouched. Its
                ' current figures are only copied into the Movimento row.
                locsldQuantidade = snpSaldo("sldQuantidade").Value
                locSldValor = snpSaldo("sldValor").Value
            End If
            snpSaldo.Close()

            ' Average cost as of the movement date, converted to Decimal and used for every cost
            ' on this material.
            vlCustoMedio = funConverteDecimal(funProcuravlCustoMedioSaldoData(mskcdAlmoxarifado.Text, CInt(locMaterial(locIndice).cdMaterial), VB6Methods.CDate6(mskdtMovimento.FormattedText), 0))

            ' se inexistir o movimento entrada, INSERT entrada
            If snpMovimento.EOF Then
                ' A new exit row takes the next reserved number. That number is kept for this
                ' material's lot and location records.
                locnrLancamento = locnrLancamento + 1
                lngNrLancamentoMaterial = locnrLancamento
                glbSQL = "INSERT INTO Movimento ("
                glbSQL = glbSQL & "cdAlmoxarifado, "
                glbSQL = glbSQL & "cdOperacao, "
                glbSQL = glbSQL & "nrDocumento, "
                glbSQL = glbSQL & "cdFornecedor, "
                glbSQL = glbSQL & "cdMaterial, "
                glbSQL = glbSQL & "dtMovimento, "
                glbSQL = glbSQL & "nrLancamento, "
                glbSQL = glbSQL & "qtdeDevolvida, "
                glbSQL = glbSQL & "qtdeTransferida, "
                glbSQL = glbSQL & "qtdeComprada, "
                glbSQL = glbSQL & "vlPrecoUnitario, "
                glbSQL = glbSQL & "nrNota, "
                glbSQL = glbSQL & "nrSerie, "
                glbSQL = glbSQL & "nrRequisicao, "
                glbSQL = glbSQL & "nrRecibo, "
                glbSQL = glbSQL & "cdAlmoxarifadoOrigem, "
                glbSQL = glbSQL & "cdAlmoxarifadoDestino, "
                glbSQL = glbSQL & "inIncideDesconto, "
                glbSQL = glbSQL & "inAplicacaoImediata, "
                glbSQL = glbSQL & "vlCustoMedio, "
                glbSQL = glbSQL & "vlCustoItem, "
                glbSQL = glbSQL & "cdMotivo, "
                glbSQL = glbSQL & "qtdeRequisitada, "
                glbSQL = glbSQL & "qtdeFornecida, "
                glbSQL = glbSQL & "vlFornecido, "
                glbSQL = glbSQL & "qtdeSaida, "
                glbSQL = glbSQL & "sldQuantidade, "
                glbSQL = glbSQL & "sldValor, "
                glbSQL = glbSQL & "dtEmissao, "
                glbSQL = glbSQL & "cdOrgaoReduzido, "
                glbSQL = glbSQL & "qtdeEntrada, "
                glbSQL = glbSQL & "inIncideIPI, "
                glbSQL = glbSQL & "perIPI, "
                glbSQL = glbSQL & "cdtqCombustivel, "
                glbSQL = glbSQL & "vlCustoMedioContabilizado "
                glbSQL = glbSQL & " ) "
                glbSQL = glbSQL & "VALUES ("
                ' The values follow the column list above one for one. A column added there needs
                ' its value at the same position here.
                glbSQL = glbSQL & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & ", " & 1
                glbSQL = glbSQL & ", " & Chr(34) & modSULIB.supDuplicaAspas(txtnrRequisicao.Text) & Chr(34)
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & CInt(locMaterial(locIndice).cdMaterial)
                glbSQL = glbSQL & ", #" & VB6Methods.Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                glbSQL = glbSQL & ", " & locnrLancamento
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & Chr(34) & modSULIB.supDuplicaAspas(" ") & Chr(34)
                glbSQL = glbSQL & ", " & Chr(34) & modSULIB.supDuplicaAspas(" ") & Chr(34)
                'Requisição de Materiais = null
                glbSQL = glbSQL & ", " & Chr(34) & modSULIB.supDuplicaAspas(" ") & Chr(34)
                ' Immediate delivery stores the receipt number here, and other rows store a single
                ' space.
                If chkEntregaImediata.Value = System.Windows.Forms.CheckState.Checked Then
                    glbSQL = glbSQL & ", " & Chr(34) & modSULIB.supDuplicaAspas(locRecibo) & Chr(34)
                Else
                    glbSQL = glbSQL & ", " & Chr(34) & modSULIB.supDuplicaAspas(" ") & Chr(34)
                End If

                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                ' vlCustoMedio and vlCustoItem both receive the average cost.
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(CDbl(vlCustoMedio))
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(CDbl(vlCustoMedio))
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(CDec(locMaterial(locIndice).qtdePedida), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                ' The supplied quantity, its value (cost × quantity, two decimals) and qtdeSaida
                ' are filled only for a requisition that is not pending. A pending requisition
                ' delivered immediately gets zeros here, and the delivery row inserted below
                ' carries the supply.
                If glbinRequisicaoPendente = 0 Then
                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(CDec(locMaterial(locIndice).qtdePedida), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(vlCustoMedio * CDec(locMaterial(locIndice).qtdePedida), "0.00", 0, 0))
                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(CDec(locMaterial(locIndice).qtdePedida), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                Else
                    glbSQL = glbSQL & ", " & 0
                    glbSQL = glbSQL & ", " & 0
                    glbSQL = glbSQL & ", " & 0
                End If
                'Se for entrega imediata coloca o sldQuantidade da requisição original
                If chkEntregaImediata.Value = System.Windows.Forms.CheckState.Checked Then
                    ' With immediate delivery, this row stores the balance before the exit and the
                    ' delivery row stores the balance after it.
                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(sldQuantidadeAnterior, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(sldValorAnterior, "0.00", 0, 0))
                Else
                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(locSldValor, "0.00", 0, 0))
                End If
                glbSQL = glbSQL & ", #" & VB6Methods.Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                glbSQL = glbSQL & ", " & mskcdLocalReduzido.Text
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                ' vlCustoMedioContabilizado gets the average cost when CP launches are posted, and
                ' 0 otherwise.
                If glfIntegradoCP And (Not glbinRequisicaoPendente Or chkEntregaImediata.Value) Then
                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(CDbl(vlCustoMedio))
                Else
                    glbSQL = glbSQL & ", " & 0
                End If
                glbSQL = glbSQL & ")"
            Else

                ' An existing row keeps its launch number. It is matched by that number, its
                ' original movement date, the document, the receipt and the material.
                lngNrLancamentoMaterial = snpMovimento("nrLancamento").Value
                glbSQL = "UPDATE Movimento SET "
                glbSQL = glbSQL & "vlCustoMedio = " & supConverteNumeroFormatoAmericano(CDbl(vlCustoMedio))
                glbSQL = glbSQL & ", vlCustoItem = " & supConverteNumeroFormatoAmericano(CDbl(vlCustoMedio))
                glbSQL = glbSQL & ", cdMotivo = " & 0
                glbSQL = glbSQL & ", qtdeRequisitada = " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(CDec(locMaterial(locIndice).qtdePedida), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                If glbinRequisicaoPendente = 0 Or chkEntregaImediata.Value = System.Windows.Forms.CheckState.Checked Then
                    glbSQL = glbSQL & ", qtdeFornecida = " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(CDec(locMaterial(locIndice).qtdePedida), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                    glbSQL = glbSQL & ", vlFornecido = " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(vlCustoMedio * CDec(locMaterial(locIndice).qtdePedida), "0.00", 0, 0))
                    glbSQL = glbSQL & ", qtdeSaida = " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(CDec(locMaterial(locIndice).qtdePedida), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                Else
                    glbSQL = glbSQL & ", qtdeFornecida = " & 0
                    glbSQL = glbSQL & ", vlFornecido = " & 0
                    glbSQL = glbSQL & ", qtdeSaida = " & 0
                End If
                glbSQL = glbSQL & ", sldQuantidade = " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                glbSQL = glbSQL & ", sldValor = " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(locSldValor, "0.00", 0, 0))
                glbSQL = glbSQL & ", dtEmissao = #" & VB6Methods.Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                glbSQL = glbSQL & ", cdOrgaoReduzido = " & mskcdLocalReduzido.Text
                glbSQL = glbSQL & ", qtdeEntrada = " & 0
                glbSQL = glbSQL & " WHERE nrLancamento = " & snpMovimento("nrLancamento").Value
                glbSQL = glbSQL & " AND dtMovimento = #" & VB6Methods.Format6(snpMovimento("dtMovimento").Value, "mm/dd/yyyy", 0, 0) & "#"
                glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND cdOperacao = 1 "
                glbSQL = glbSQL & " AND nrDocumento = " & Chr(34) & modSULIB.supDuplicaAspas(txtnrRequisicao.Text) & Chr(34)
                If chkEntregaImediata.Value = System.Windows.Forms.CheckState.Checked Then
                    glbSQL = glbSQL & " AND nrRecibo = '" & locRecibo & "'"
                Else
                    glbSQL = glbSQL & " AND nrRecibo = ' '"
                End If
                glbSQL = glbSQL & " AND nrRecibo = ' '"
                glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
            End If
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpExecutaSQL, glbPlataforma) Then
                supRollback()
                GoTo ROLLBACK
            End If

            If chkEntregaImediata.Value = System.Windows.Forms.CheckState.Checked Then
                ' Immediate delivery adds a second exit row with the next reserved number. It has
                ' requested quantity 0 and supplied quantity equal to the request, and it carries
                ' the receipt and requisition numbers. lngNrLancamentoMaterial now points to it,
                ' so lots and locations attach to the delivery row.
                locnrLancamento = locnrLancamento + 1
                lngNrLancamentoMaterial = locnrLancamento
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
                glbSQL = glbSQL & "cdtqCombustivel, "
                glbSQL = glbSQL & "vlCustoMedioContabilizado "
                glbSQL = glbSQL & " ) VALUES ( "
                ' As in the first insert, values must stay in the order of the column list.
                glbSQL = glbSQL & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & ", " & 1
                glbSQL = glbSQL & ", " & Chr(34) & modSULIB.supDuplicaAspas(txtnrRequisicao.Text) & Chr(34)
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & CInt(locMaterial(locIndice).cdMaterial)
                glbSQL = glbSQL & ", #" & VB6Methods.Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                glbSQL = glbSQL & ", " & locnrLancamento
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(CDbl(vlCustoMedio))
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(CDbl(vlCustoMedio))
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(CDec(locMaterial(locIndice).qtdePedida), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                glbSQL = glbSQL & ", " & Chr(34) & modSULIB.supDuplicaAspas(locRecibo) & Chr(34)
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & Chr(34) & modSULIB.supDuplicaAspas(" ") & Chr(34)
                glbSQL = glbSQL & ", " & Chr(34) & modSULIB.supDuplicaAspas(" ") & Chr(34)
                glbSQL = glbSQL & ", " & Chr(34) & modSULIB.supDuplicaAspas(txtnrRequisicao.Text) & Chr(34)
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & mskcdLocalReduzido.Text
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(locSldValor, "0.00", 0, 0))
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(vlCustoMedio * CDec(locMaterial(locIndice).qtdePedida), "0.00", 0, 0))
                glbSQL = glbSQL & ", #" & VB6Methods.Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(CDec(locMaterial(locIndice).qtdePedida), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                If glfIntegradoCP And (Not glbinRequisicaoPendente Or chkEntregaImediata.Value) Then
                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(CDbl(vlCustoMedio))
                Else
                    glbSQL = glbSQL & ", " & 0
                End If
                glbSQL = glbSQL & ")"
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpExecutaSQL, glbPlataforma) Then
                    supRollback()
                    GoTo ROLLBACK
                End If
            End If

            '-------------------------------------------------------------------------------------------
            ' Monta lançamento para integração COM CP - Requisição - 2
            If glfIntegradoCP Then
                ' CP launch of type 1 in GRAVA mode, tied to locnrLancamento. Its value is average
                ' cost × quantity rounded to two decimals, so 2.50 × 4 gives 10.00. The history
                ' joins its lines with CR LF. subPreencheNumeroLancamentoMaterial stores the
                ' number on the material row, and the adjustment launches after recalculation read
                ' it from there.
                If (Not glbinRequisicaoPendente Or chkEntregaImediata.Value) Then

                    glfHistorico = "Requisição de Material - CM" & Chr(13) & Chr(10) '1
                    glfHistorico = glfHistorico & "Número da Requisição: " & txtnrRequisicao.Text & Chr(13) & Chr(10) '2
                    glfHistorico = glfHistorico & "Data da Emissão: " & VB6Methods.Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy", 0, 0) & Chr(13) & Chr(10) '3
                    glfHistorico = glfHistorico & "Órgão Requisitante: " & mskcdLocalReduzido.Text & " - " & mskcdLocalReduzido.Description & Chr(13) & Chr(10) '4
                    glfHistorico = glfHistorico & "Projeto: " & mskcdProjeto.Text & " - " & mskcdProjeto.Description

                    ' Requisição Faturada para a Entrega Futura de Material em Consumo

                    glfEngrenagemCM.InsereLancamento(1, CShort(mskcdAlmoxarifado.Text), funProcuraClassificacaoMaterial(CInt(locMaterial(locIndice).cdMaterial)), CDec(VB6Methods.Format6(vlCustoMedio * CDec(locMaterial(locIndice).qtdePedida), "0.00", 0, 0)), CDate(mskdtMovimento.Text), intUGAlmoxarifado, glfHistorico, "0", locnrLancamento, 0, enumTipoExecucao_DLL.GRAVA, 0)

                    ' Gera número do lançamento no locMaterial(locIndice).nrLancamento para exclusão do lançamento
                    Call subPreencheNumeroLancamentoMaterial(locMaterial, CInt(locMaterial(locIndice).cdMaterial), locnrLancamento)

                End If

            End If
            '-------------------------------------------------------------------------------------------

            strMotivo = strMotivo & "Mat:" & locMaterial(locIndice).cdMaterial & " Qtd:" & locMaterial(locIndice).qtdePedida & ";"


            ' Grava a tabela MovimentoLoteLocal
            ' Preenche públicas variáveis
            With vLoteLocal
                ' Fills the record that funGravaMovimentoLoteLocal uses to write the
                ' lot-per-location records from locLoteLocal under lngNrLancamentoMaterial.
                ' inAlteracao is True only when altering without CP integration.
                .inAlteracao = Not glfIntegradoCP And sbbButtonBar.Buttons.Item("Estorna").Enabled
                .cdAlmoxarifado = mskcdAlmoxarifado.Text
                .cdMaterial = locMaterial(locIndice).cdMaterial
                .nrLancamento = lngNrLancamentoMaterial
                .dtMovimento = mskdtMovimento.FormattedText
            End With

            ' Grava o Movimento de Lote Local
            If Not funGravaMovimentoLoteLocal(vLoteLocal, locLoteLocal) Then
                supRollback()
                GoTo ROLLBACK
            End If

            Call snpMovimento.Close()
            ' snpMaterial may not be open, so an error on closing it is ignored.
            On Error Resume Next
            Call snpMaterial.Close()
            On Error GoTo Trata_Erro
            '------------------------------------------------------------------------------------------

            If glbinRequisicaoPendente = 0 And Not glfIntegradoCP And sbbButtonBar.Buttons.Item("Estorna").Enabled Or (chkEntregaImediata.Value = System.Windows.Forms.CheckState.Checked And Not glfIntegradoCP And sbbButtonBar.Buttons.Item("Estorna").Enabled) Then
                ' Movimento Vencimento Saida
                glbSQL = "SELECT * FROM MovimentoVencimento WHERE cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
                ' When altering without CP and the requisition moves stock, the lot and location
                ' exits saved earlier under this launch number are undone before new ones are
                ' written. Balances get their quantities back and the old rows are deleted. And
                ' binds tighter than Or, so the condition reads as alteration without CP together
                ' with (not pending, or immediate delivery).
                glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND nrLancamento = " & lngNrLancamentoMaterial
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpSomenteLeitura, glbPlataforma, snpMovimentoVencimento) Then
                    supRollback()
                    GoTo ROLLBACK
                End If

                While Not snpMovimentoVencimento.EOF
                    If Not objMaterialVencimento.Inicializa(CShort(snpMovimentoVencimento("cdAlmoxarifado").Value), CInt(snpMovimentoVencimento("cdMaterial").Value), CStr(snpMovimentoVencimento("nrLote").Value)) Then
                        supRollback()
                        GoTo ROLLBACK
                    End If

                    ' Here a lot that Inicializa loads with ID 0 is passed over without a message.
                    If objMaterialVencimento.ID > 0 Then
                        objMaterialVencimento.sldQuantidade = objMaterialVencimento.sldQuantidade + snpMovimentoVencimento("qtdeMovimentada").Value
                        If Not objMaterialVencimento.Grava() Then
                            supRollback()
                            GoTo ROLLBACK
                        End If
                    End If
                    snpMovimentoVencimento.MoveNext()
                End While

                snpMovimentoVencimento.Close()

                glbSQL = "DELETE FROM MovimentoVencimento WHERE cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
                glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND nrLancamento = " & lngNrLancamentoMaterial
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpExecutaSQL, glbPlataforma) Then
                    supRollback()
                    GoTo ROLLBACK
                End If


                ' Movimento Local Fisico
                glbSQL = "SELECT * FROM MovimentoLocalFisico WHERE cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
                glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND nrLancamento = " & lngNrLancamentoMaterial
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpSomenteLeitura, glbPlataforma, snpMovimentoLocalFisico) Then
                    supRollback()
                    GoTo ROLLBACK
                End If
                While Not snpMovimentoLocalFisico.EOF

                    glbSQL = "SELECT * FROM SaldoLocalFisico "
                    glbSQL = glbSQL & " WHERE cdMaterial = " & snpMovimentoLocalFisico("cdMaterial").Value
                    glbSQL = glbSQL & " AND cdAlmoxarifado = " & snpMovimentoLocalFisico("cdAlmoxarifado").Value
                    glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpSomenteLeitura, glbPlataforma, snpSaldoLocalFisico) Then
                        supRollback()
                        GoTo ROLLBACK
                    End If

                    If Not snpSaldoLocalFisico.EOF Then
                        locsldQuantidade = 0
                        ' Example: a location balance of 7 plus an earlier exit of 3 becomes 10,
                        ' valued at 10 × the movement's vlCusto.
                        locsldQuantidade = VB6Methods.Format6(snpSaldoLocalFisico("sldQuantidade").Value + snpMovimentoLocalFisico("qtdeSaida").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0)
                        glbSQL = "UPDATE SaldoLocalFisico SET "
                        glbSQL = glbSQL & "sldQuantidade = " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                        glbSQL = glbSQL & ", sldValor = " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(locsldQuantidade * snpMovimentoLocalFisico("vlCusto").Value, "0.00", 0, 0))
                        glbSQL = glbSQL & " WHERE cdMaterial = " & snpMovimentoLocalFisico("cdMaterial").Value
                        glbSQL = glbSQL & " AND cdAlmoxarifado = " & snpMovimentoLocalFisico("cdAlmoxarifado").Value
                        glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value
                    Else
                        ' Without a balance row, one is created holding the quantity of that exit.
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
                        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(snpMovimentoLocalFisico("qtdeSaida").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(snpMovimentoLocalFisico("qtdeSaida").Value * snpMovimentoLocalFisico("vlCusto").Value, "0.00", 0, 0))
                        glbSQL = glbSQL & ")"
                    End If
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpExecutaSQL, glbPlataforma) Then
                        supRollback()
                        GoTo ROLLBACK
                    End If

                    snpSaldoLocalFisico.Close()

                    snpMovimentoLocalFisico.MoveNext()
                End While

                snpMovimentoLocalFisico.Close()
                glbSQL = "DELETE FROM MovimentoLocalFisico WHERE cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
                glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND nrLancamento = " & lngNrLancamentoMaterial
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpExecutaSQL, glbPlataforma) Then
                    supRollback()
                    GoTo ROLLBACK
                End If

            End If

            ' MovimentoVencimento
            If glbinRequisicaoPendente = 0 Or chkEntregaImediata.Value = System.Windows.Forms.CheckState.Checked Then
                ' Lot exits of this material reduce each lot's balance and add a
                ' MovimentoVencimento row (operation 1) with the quantity and the balance after
                ' it. Example: lot balance 20 with 5 taken records 15. Entries whose material code
                ' is zero are skipped.
                If VB6ArrayMethods.UBound6(locMaterialVencimento, 1) > 0 Then
                    For locContador = 1 To VB6ArrayMethods.UBound6(locMaterialVencimento, 1)
                        If locMaterialVencimento(locContador).cdMaterial Then

                            If locMaterialVencimento(locContador).cdMaterial = CInt(locMaterial(locIndice).cdMaterial) Then

                                If Not objMaterialVencimento.Inicializa(CShort(locMaterialVencimento(locContador).cdAlmoxarifado), CInt(locMaterialVencimento(locContador).cdMaterial), locMaterialVencimento(locContador).lote) Then
                                    supRollback()
                                    GoTo ROLLBACK
                                End If

                                If objMaterialVencimento.ID > 0 Then
                                    ' EfetivaMaterialVencimento

                                    locsldQuantidade = 0
                                    locsldQuantidade = objMaterialVencimento.sldQuantidade - CDec(locMaterialVencimento(locContador).qtdeMaterial)

                                    ' update vencimento
                                    objMaterialVencimento.sldQuantidade = locsldQuantidade
                                    If Not objMaterialVencimento.Grava() Then
                                        supRollback()
                                        GoTo ROLLBACK
                                    End If

                                Else
                                    supRollback()
                                    modSULIB.supSMsgBox("Erro de Leitura na tabela Material Vencimento.", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
                                    GoTo ROLLBACK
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
                                glbSQL = glbSQL & "cdOperacao)"
                                glbSQL = glbSQL & "VALUES ("
                                glbSQL = glbSQL & locMaterialVencimento(locContador).cdAlmoxarifado
                                glbSQL = glbSQL & ", " & locMaterialVencimento(locContador).cdMaterial
                                glbSQL = glbSQL & ", " & Chr(34) & modSULIB.supDuplicaAspas(locMaterialVencimento(locContador).lote) & Chr(34)
                                ' funRetornaDataValidadeLote supplies the expiry date text placed
                                ' into the SQL for this lot.
                                glbSQL = glbSQL & ", " & funRetornaDataValidadeLote(locMaterialVencimento(locContador).cdMaterial, locMaterialVencimento(locContador).lote, VB6Methods.CDate6(locMaterialVencimento(locContador).dtValidade), False)
                                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                                glbSQL = glbSQL & ", " & lngNrLancamentoMaterial
                                glbSQL = glbSQL & ", #" & VB6Methods.Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(CDec(locMaterialVencimento(locContador).qtdeMaterial), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                                glbSQL = glbSQL & ", " & 1
                                glbSQL = glbSQL & ")"
                                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpExecutaSQL, glbPlataforma) Then
                                    supRollback()
                                    GoTo ROLLBACK
                                End If

                                ' Materials without physical-location control
                                ' (funProcurainLocalFisico = 0) also get a per-lot movement
                                ' through funGravaMovimentoLote.
                                If funProcurainLocalFisico(locMaterialVencimento(locContador).cdMaterial) = 0 Then
                                    ' Grava o Movimento por Lote
                                    If funGravaMovimentoLote(locMaterialVencimento(locContador).cdAlmoxarifado, locMaterialVencimento(locContador).cdMaterial, lngNrLancamentoMaterial, locMaterialVencimento(locContador).lote, locMaterialVencimento(locContador).dtValidade, locMaterialVencimento(locContador).qtdeMaterial, False) = False Then
                                        supRollback()
                                        GoTo ROLLBACK
                                    End If
                                End If ' If funProcurainLocalFisico(locMaterialVencimento(locContador).cdMaterial) = 0 Then
                            End If
                        End If
                    Next locContador ' For locContador = 1 To UBound(locMaterialVencimento)
                End If ' If UBound(locMaterialVencimento) > 0 Then

                ' MovimentoLocalFisico Saida
                If VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1) > 0 Then
                    ' Physical-location exits. Each nonzero entry of this material lowers its
                    ' location balance, whose row must already exist. A MovimentoLocalFisico row
                    ' is then inserted with entry 0, the exit, the balance after it and the
                    ' average cost to four decimals. Example: 10 − 3 = 7, and at cost 2.00 the
                    ' value is 14.00.
                    For locContador = 1 To VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1)
                        If locMaterialLocalFisico(locContador).cdMaterial Then

                            If CDec(locMaterialLocalFisico(locContador).qtdeMaterial) <> 0 Then
                                If locMaterialLocalFisico(locContador).cdMaterial = CInt(locMaterial(locIndice).cdMaterial) Then

                                    ' Recupera o saldo do Local Fisico
                                    glbSQL = "SELECT sldQuantidade FROM SaldoLocalFisico "
                                    glbSQL = glbSQL & " WHERE cdMaterial = " & locMaterialLocalFisico(locContador).cdMaterial
                                    glbSQL = glbSQL & " AND cdAlmoxarifado = " & locMaterialLocalFisico(locContador).cdAlmoxarifado
                                    glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & locMaterialLocalFisico(locContador).cdLocalFisicoReduzido
                                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpSomenteLeitura, glbPlataforma, snpSaldoLocalFisico) Then
                                        supRollback()
                                        GoTo ROLLBACK
                                    End If

                                    If snpSaldoLocalFisico.EOF Then
                                        supRollback()
                                        modSULIB.supSMsgBox("Erro de Leitura na tabela Saldo Local Físico.", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
                                        GoTo ROLLBACK
                                    Else
                                        locsldQuantidade = 0
                                        locsldQuantidade = VB6Methods.Format6(snpSaldoLocalFisico("sldQuantidade").Value - CDec(locMaterialLocalFisico(locContador).qtdeMaterial), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0)

                                        ' UPDATE SALDO LOCAL FISICO
                                        glbSQL = "UPDATE SaldoLocalFisico SET "
                                        glbSQL = glbSQL & "sldQuantidade = " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                                        glbSQL = glbSQL & ", sldValor = " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(locsldQuantidade * vlCustoMedio, "0.00", 0, 0))
                                        glbSQL = glbSQL & " WHERE cdMaterial = " & locMaterialLocalFisico(locContador).cdMaterial
                                        glbSQL = glbSQL & " AND cdAlmoxarifado = " & locMaterialLocalFisico(locContador).cdAlmoxarifado
                                        glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & locMaterialLocalFisico(locContador).cdLocalFisicoReduzido
                                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpExecutaSQL, glbPlataforma) Then
                                            supRollback()
                                            GoTo ROLLBACK
                                        End If

                                        snpSaldoLocalFisico.Close()

                                        ' Insere o Movimento Local Fisico ( Saida )
                                        glbSQL = "INSERT INTO MovimentoLocalFisico ("
                                        glbSQL = glbSQL & "cdAlmoxarifado, "
                                        glbSQL = glbSQL & "cdMaterial, "
                                        glbSQL = glbSQL & "cdLocalFisicoReduzido, "
                                        glbSQL = glbSQL & "dtMovimento, "
                                        glbSQL = glbSQL & "qtdeEntrada, "
                                        glbSQL = glbSQL & "qtdeSaida, "
                                        glbSQL = glbSQL & "sldQuantidade, "
                                        glbSQL = glbSQL & "nrLancamento, "
                                        glbSQL = glbSQL & "vlCusto) "
                                        glbSQL = glbSQL & "VALUES ("
                                        glbSQL = glbSQL & locMaterialLocalFisico(locContador).cdAlmoxarifado
                                        glbSQL = glbSQL & ", " & locMaterialLocalFisico(locContador).cdMaterial
                                        glbSQL = glbSQL & ", " & locMaterialLocalFisico(locContador).cdLocalFisicoReduzido
                                        glbSQL = glbSQL & ", #" & VB6Methods.Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                                        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(0, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                                        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(locMaterialLocalFisico(locContador).qtdeMaterial, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                                        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                                        glbSQL = glbSQL & ", " & lngNrLancamentoMaterial
                                        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(vlCustoMedio, "0.0000", 0, 0))
                                        glbSQL = glbSQL & ")"
                                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpExecutaSQL, glbPlataforma) Then
                                            supRollback()
                                            GoTo ROLLBACK
                                        End If

                                    End If ' If snpSaldoLocalFisico.EOF Then
                                End If ' If locMaterialLocalFisico(locContador).cdMaterial = CInt(locMaterial(locIndice).cdMaterial) Then
                            End If ' If locMaterialLocalFisico(locContador).qtdeMaterial <> 0 Then
                        End If ' If locMaterialLocalFisico(locContador).cdMaterial Then
                    Next locContador ' For locContador = 1 To UBound(locMaterialLocalFisico)

                End If ' If UBound(locMaterialLocalFisico) > 0 Then
            End If
        Next locIndice

        ' One log entry covers the whole save. It holds ALT or INC, the store room, the date, the
        ' last launch number reached, the document, the Mat/Qtd list built per material and the CP
        ' flag. A failed log write rolls everything back.
        If Not modSULIB.supLogAtualizacao(My.Forms.mdiPrincipal.mnuDReqMaterial, _
                If(sbbButtonBar.Buttons("Estorna").Enabled, "ALT ", "INC ") & _
                "MOVIMENTO REQUISIÇÃO-cdAlmoxarifado:" & mskcdAlmoxarifado.Text & _
                ";dtMovimento:" & mskdtMovimento.FormattedText & _
                ";nrLancamento:" & locnrLancamento & _
                ";nrDocumento:" & txtnrRequisicao.Text & ";" & _
                strMotivo & ";nrVersao:" & clsVersaoSistema.CompletaFormatada & ";Integrado-CP:" & If(glfIntegradoCP, "SIM", "NAO")) Then
            supRollback()
            GoTo ROLLBACK
        End If

        ' recalculo do movimento dia a dia
        Dim objProgress As clsProgresso

        ' Recalculation pass, with a progress window sized to the number of materials.
        objProgress = subCriaJanelaProgresso()
        objProgress.ValorMaximo = VB6ArrayMethods.UBound6(locMaterial, 1)
        objProgress.MostraJanela()
        For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)

            If locMaterial(locIndice).Refazer = -1 Then
                ' funRecalculaMovimento reprocesses the material from the movement date onward,
                ' still inside the transaction. Success sets addMovimentoSemHistorico.
                If Not funRecalculaMovimento(mskcdAlmoxarifado.Text, CInt(locMaterial(locIndice).cdMaterial), VB6Methods.CDate6(mskdtMovimento.FormattedText), glfStrMensagem, glfIntegradoCP, Form.Text) Then
                    supRollback()
                    objProgress.EscondeJanela()
                    If glfStrMensagem <> "" Then
                        modSULIB.supSMsgBox(glfStrMensagem, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
                        GoTo ROLLBACK
                    Else
                        GoTo ROLLBACK
                    End If
                Else
                    addMovimentoSemHistorico = True
                End If

                If glbinRequisicaoPendente = 0 Or chkEntregaImediata.Value = System.Windows.Forms.CheckState.Checked Then
                    ' After recalculation, the financial value of the exit is checked when the
                    ' requisition moves stock.
                    If Not funValidaValorFinanceiroMaterial_MovimentoSaida(CInt(mskcdAlmoxarifado.Text), CInt(locMaterial(locIndice).cdMaterial), CDate(mskdtMovimento.Text), CDec(locMaterial(locIndice).qtdePedida), glfStrMensagem) Then
                        supRollback()
                        objProgress.EscondeJanela()
                        If glfStrMensagem <> "" Then
                            modSULIB.supSMsgBox(glfStrMensagem, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
                            GoTo ROLLBACK
                        Else
                            GoTo ROLLBACK
                        End If
                    End If
                End If

                If glfIntegradoCP Then
                    If Not glbinRequisicaoPendente Or chkEntregaImediata.Value = System.Windows.Forms.CheckState.Checked Then
                        ' Adjustment launches use the launch number stored on the material row
                        ' when its CP launch was added.
                        Call glfEngrenagemCM.InsereLancamentosAcerto(CInt(locMaterial(locIndice).cdMaterial), locMaterial(locIndice).nrLancamento)
                    End If
                End If
            End If
            objProgress.Valor = locIndice
        Next

        objProgress.EscondeJanela()

        ' Every removed material is recalculated, backdated or not, because its exit rows were
        ' deleted. The progress window is reused with a new maximum.
        If VB6ArrayMethods.UBound6(locMaterialDeletado, 1) > 0 Then
            objProgress.ValorMaximo = VB6ArrayMethods.UBound6(locMaterialDeletado, 1)
            objProgress.MostraJanela()
            For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterialDeletado, 1)
                If Not funRecalculaMovimento(mskcdAlmoxarifado.Text, CInt(locMaterialDeletado(locIndice).cdMaterial), VB6Methods.CDate6(mskdtMovimento.FormattedText), glfStrMensagem, glfIntegradoCP, "Requisição") Then
                    supRollback()
                    objProgress.EscondeJanela()
                    If glfStrMensagem <> "" Then
                        modSULIB.supSMsgBox(glfStrMensagem, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
                        GoTo ROLLBACK
                    Else
                        GoTo ROLLBACK
                    End If
                Else
                    addMovimentoSemHistorico = True
                End If

                If glfIntegradoCP Then
                    If Not glbinRequisicaoPendente Or chkEntregaImediata.Value = System.Windows.Forms.CheckState.Checked Then
                        Call glfEngrenagemCM.InsereLancamentosAcerto(CInt(locMaterialDeletado(locIndice).cdMaterial), locMaterialDeletado(locIndice).nrLancamento)
                    End If
                End If

                objProgress.Valor = locIndice
            Next
            objProgress.EscondeJanela()
        End If

        ' CP launches are posted inside the open transaction, and a failure disconnects and rolls
        ' back. When nothing is posted but a recalculation ran, ExcluiLancamentosAcerto removes
        ' the adjustment launches.
        If glfIntegradoCP AndAlso (glbinRequisicaoPendente = 0 OrElse chkEntregaImediata.Value = System.Windows.Forms.CheckState.Checked) Then

            glfEngrenagemCM.Conectar(Year(mskdtMovimento.Text))

            If Not glfEngrenagemCM.GravaLancamentos(glfMensagem, False, "", #12/30/1899#) Then
                glfEngrenagemCM.Desconectar()
                supRollback()
                modSULIB.supSMsgBox(glfEngrenagemCM.MsgRetorno, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
                GoTo ROLLBACK
            Else
                glfEngrenagemCM.Desconectar()
            End If

        ElseIf addMovimentoSemHistorico Then
            ' Exclui lançamentos de acerto
            Call glfEngrenagemCM.ExcluiLancamentosAcerto()
        End If

        ' The save is now permanent. The steps below only inform, print and verify.
        supCommitTrans()

        ' The assigned number, and the receipt with immediate delivery, is announced only when the
        ' number field was empty before saving.
        If chkEntregaImediata.Value = System.Windows.Forms.CheckState.Checked Then
            If exisReq = -1 Then
                modSULIB.supSMsgBox("Requisição cadastrada sob número " & txtnrRequisicao.Text & ". Recibo de entrega gravado sob número " & locRecibo & ".", MsgBoxStyle.Information + MsgBoxStyle.OKOnly)
            End If
        Else
            If exisReq = -1 Then
                modSULIB.supSMsgBox("Requisição cadastrada sob número " & txtnrRequisicao.Text & ".", MsgBoxStyle.Information + MsgBoxStyle.OKOnly)
            End If
        End If

        ' Rotina de verificaçao de estoque minimo/maximo
        If glbinRequisicaoPendente = 0 Or (chkEntregaImediata.Value = System.Windows.Forms.CheckState.Checked) Then
            ' Minimum and maximum stock check for the exit ("S") over all materials, run only when
            ' stock moved.
            Call subEstoqueMaximoMinimo(locMaterial, "S", 0, mskcdAlmoxarifado.Text)
        End If

        ' Values for printing are copied before the prompt, because the form may be cleared before
        ' subImprime runs.
        cdAlmoxarifado = CShort(mskcdAlmoxarifado.Text)
        strNrDocumento = txtnrRequisicao.Text
        intAnoMovimento = Year(CDate(mskdtMovimento.Text))
        blnEntregaImediata = chkEntregaImediata.Value = System.Windows.Forms.CheckState.Checked
        blnOrdena = chkOrdena.Value = System.Windows.Forms.CheckState.Checked
        blnClasse = chkClasse.Value = System.Windows.Forms.CheckState.Checked
        blnLocal = chkLocal.Value = System.Windows.Forms.CheckState.Checked

        ' Pergunta se Deseja Imprimir Requisição / Recibo
        If chkEntregaImediata.Value = System.Windows.Forms.CheckState.Checked Then
            ' The question is asked only when the print setting is Pergunta or
            ' PerguntaRespostaNao. locManterDigitacao records the keep-typing choice so that
            ' sbbButtonBar_Limpa, which reads it, respects it after clearing.
            If (glbinImprimeRecibo = TipoImpressaoMovimento.PerguntaRespostaNao Or glbinImprimeRecibo = TipoImpressaoMovimento.Pergunta) Then
                locManterDigitacao = chkManterDigitacao.Value <> vbUnchecked
                If modSULIB.supFMsgBox("Deseja imprimir o Recibo de Entrega?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, 0) = MsgBoxResult.Yes Then
                    ' On a desktop environment the form is cleared before printing, which is why
                    ' the values were copied first.
                    If modSULIB.supAmbienteDesktop() Then
                        modSULIB.supLimpaForm(Form)
                    End If
                    Call subImprime(cdAlmoxarifado, strNrDocumento, intAnoMovimento, blnEntregaImediata, blnOrdena, blnClasse, blnLocal)
                End If
            End If

        Else
            If (glbinImprimeRequisicao = TipoImpressaoMovimento.Pergunta Or glbinImprimeRequisicao = TipoImpressaoMovimento.PerguntaRespostaNao) Then
                locManterDigitacao = chkManterDigitacao.Value <> vbUnchecked
                If modSULIB.supFMsgBox("Deseja imprimir a Requisição?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, 0) = MsgBoxResult.Yes Then
                    If modSULIB.supAmbienteDesktop() Then
                        modSULIB.supLimpaForm(Form)
                    End If
                    Call subImprime(cdAlmoxarifado, strNrDocumento, intAnoMovimento, blnEntregaImediata, blnOrdena, blnClasse, blnLocal)
                End If
            End If
        End If

        ' After the commit, checks that at least one exit row with this document exists for the
        ' store room. When none is found, a critical message is shown and written to the log.
        glbSQL = "select nrDocumento"
        glbSQL = glbSQL & " from Movimento"
        glbSQL = glbSQL & " where cdAlmoxarifado = " & cdAlmoxarifado
        glbSQL = glbSQL & "   and cdOperacao = 1"
        glbSQL = glbSQL & "   and nrDocumento = " & Chr(34) & modSULIB.supDuplicaAspas(strNrDocumento) & Chr(34)

        ' A failed query leaves the method without clearing the form.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpSomenteLeitura, glbPlataforma, snpxRef) Then
            Exit Sub
        Else

            If snpxRef.EOF Then

                modSULIB.supSMsgBox("Ocorreu um erro ao gravar a Requisição de Nº " & txtnrRequisicao.Text & " do Almoxarifado: " & mskcdAlmoxarifado.Text & "." & vbLf & vbCr & "Entre em contato com o suporte técnico.", MsgBoxStyle.Critical)

                If Not modSULIB.supLogAtualizacao(sbbButtonBar.Menu, "Ocorreu um erro ao gravar a Requisição de Nº " & txtnrRequisicao.Text & " do Almoxarifado: " & mskcdAlmoxarifado.Text & ".") Then
                    Exit Sub
                End If
            End If
        End If

        snpxRef.Close()

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        ' Lets pending screen messages run before the form is cleared.
        VB6Methods.DoEvents6()

        ' Limpa o Formulário da tela.
        modSULIB.supLimpaForm(Form)
        Exit Sub


' Undoes the transaction, records the keep-typing choice and calls sbbButtonBar_Limpa. With the
' checkbox on, the store room, date and project stay for the next entry.
ROLLBACK:

        supRollback()
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        ' recupera estado do check box para efetuar a rotina manter digitação
        locManterDigitacao = chkManterDigitacao.Value <> vbUnchecked

        VB6Methods.DoEvents6()

        ' Limapa o formulário da tela
        Call sbbButtonBar_Limpa()

        Exit Sub

' Rolls back without clearing, so the entered rows stay on screen for correction.
FECHA:
        supRollback()
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub

' Tratada resumes the statement that failed. Desabilitada rolls back, clears the form and leaves.
' Any other result matches no case, so execution continues into Bloqueia.
Trata_Erro:

		Select Case modSULIB.supVerificaErro(Err)
			Case MSGError.Tratada
				Resume

			Case MSGError.Desabilitada

                supRollback()
                VB6Methods.DoEvents6()
                modSULIB.supLimpaForm(Form)
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub
		End Select

' Rolls back with errors ignored, restores the pointer and clears the form.
Bloqueia:
		On Error Resume Next

        supRollback()
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        VB6Methods.DoEvents6()

        ' Limpa o formulário da tela
        modSULIB.supLimpaForm(Form)

        Exit Sub

' Reached only by errors before the transaction part, so it shows the message and restores the
' pointer without a rollback.
Trata_Erro_Geral:
        modSULIB.supSMsgBox(modSULIB.supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
	End Sub
End Class
