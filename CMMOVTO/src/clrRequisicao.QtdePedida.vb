' Validates the requested quantity of a material on a requisition and records the line in the
' form's material grid. Control runs top to bottom and stops at the first failed check (quota,
' stock balance, lot window, physical-location balance), which returns focus to the quantity field
' through supVoltaCampoComSSTab. Lot and physical-location allocations move between the form-level
' arrays locMaterialVencimento and locMaterialLocalFisico and the globals glbLoteMaterial and
' glbLocalFisico, which the lot and location windows work on. When glfIntegradoCP is False and the
' Estorna button is enabled, the code also reads stored Movimento rows with the same requisition
' number so that earlier quantities, lots and locations are taken into account. The flag
' glfExecutouLeaveMaterial links this handler to the material field's leave logic: the handler
' runs that logic if the flag is False and clears the flag when it finishes.
Option Explicit On
Imports SULibrary
Imports VBLibrary.VB6Methods
Imports [AS].Comum
Imports CM.Comum.modCMLIB
Imports CM.Comum.modCOTAS
Imports [AS].Comum.modSEFAZ

Partial Public Class clrRequisicao
    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' Runs when focus leaves txtqtdePedida. On success it updates or appends the grid line, clears
    ''' the entry fields and moves focus back to the material code so the next item can be typed.
    ''' </summary>
    Public Sub txtqtdePedida_Leave()
        ' Any runtime error goes to trata, which only shows the translated message. A CDate on a
        ' malformed date or a CInt/CLng on an empty code would land there, and the entry fields
        ' stay as they are.
        On Error GoTo trata
        Dim locQtdePedido As Decimal
        Dim locQtdeS As Decimal
        If Not supValidaCampo(txtqtdePedida) Then
            Exit Sub
        End If
        ' With both the material code and the quantity empty there is nothing to record, so the
        ' handler leaves quietly.
        If String.IsNullOrEmpty(mskcdMaterial.Text) And String.IsNullOrEmpty(txtqtdePedida.Text) Then
            Exit Sub
        End If
        If Not supCampoPreenchidoTab(mskcdMaterial, ocxTab) Then Exit Sub
        ' If the material field's own leave handling has not run for this entry, it is run here
        ' first, and a failure there stops this handler too.
        If glfExecutouLeaveMaterial = False Then
            If Not LeaveMaterial(True) Then Exit Sub
        End If
        ' When focus is moving to the observation field, the quantity is not validated or
        ' recorded.
        If Me.Form.ActiveControl6 Is txtObservacao Then Exit Sub
        If Not supNumericoPreenchido(txtqtdePedida) Then
            Call supVoltaCampoComSSTab(ocxTab, txtqtdePedida)
            Exit Sub
        End If
        glbdtMovimento = CDate(mskdtMovimento.FormattedText)
        ' Val reads the leading numeric part of the text. locQtdeS starts as the typed quantity
        ' and may be reduced below to the net change only.
        locQtdeS = Val(txtqtdePedida.Text)
        '    *** Chama a função de controle de cotas ***
        If (glfIntegradoCP = False) And (sbbButtonBar.Buttons.Item("Estorna").Enabled = True) And (UBound(glbLoteMaterial) = 0) Then
            glbSQL = "" _
            & "SELECT qtdeRequisitada " _
            & "FROM Movimento " _
            & "WHERE cdAlmoxarifado = " & CInt(mskcdAlmoxarifado.Text)
            glbSQL = glbSQL & " AND cdOperacao = 1 "
            glbSQL = glbSQL _
            & " AND nrDocumento = """ & Replace(txtnrRequisicao.Text, """", """""") & """"
            glbSQL = glbSQL _
            & " AND cdMaterial = " & CLng(mskcdMaterial.Text)
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, _
                            TipoRecordset.RsOpenForwardOnly, glbPlataforma, _
                            snpMovimento) Then
                Call supVoltaCampoComSSTab(ocxTab, txtqtdePedida)
                Exit Sub
            End If
            If Not snpMovimento.EOF Then
                ' Only the first returned row is subtracted.
                locQtdeS = locQtdeS - snpMovimento("qtdeRequisitada").Value
            End If
            snpMovimento.Close()
        End If

        ' A zero or negative net change, for example lowering a stored 6 to 4 (giving -2), skips
        ' quota control entirely.
        If locQtdeS > 0 Then
            pCota.tpOperacao = "V"
            If glbInControlaOrgaoAno Then
                ' The year is the last four characters of the date text when glbInControlaOrgaoAno
                ' is set. Otherwise 0 is passed.
                pCota.pAno = Microsoft.VisualBasic.Right(mskdtMovimento.Text, 4) ' Ano
            Else
                pCota.pAno = 0 ' Ano
            End If
            pCota.pMes = Format6(Month(mskdtMovimento.Text), "00") ' Mes
            pCota.pcdLocalReduzido = Val(mskcdLocalReduzido.Text)  ' Local
            pCota.pcdMaterial = Val(mskcdMaterial.Text)            ' Material
            pCota.pqtdePedida = Val(locQtdeS)                      ' Quantidade
            pCota.pcdAlmoxarifado = Val(mskcdAlmoxarifado.Text)    ' Almoxarifado
            pCota.pdtMovimento = mskdtMovimento.Text
            ' A quota refusal from funControleCotas sends focus back to the quantity field. No
            ' grid change is made.
            If Not funControleCotas(pCota, tmpControle) Then
                Call supVoltaCampoComSSTab(ocxTab, txtqtdePedida)
                Exit Sub
            End If
        End If
        '    *** fim da funcao controle de cotas ***
        If (glbinRequisicaoPendente = 0) Or (chkEntregaImediata.Value = vbChecked) Then
            ' locQtdePedido is the quantity already on the grid for this material, counted only in
            ' the stored-requisition branch. It is added to the available balance. Example: grid 5
            ' and balance 3 accept a typed 8 but reject 9. If the material appears more than once,
            ' the last match wins.
            locQtdePedido = 0
            If (glfIntegradoCP = False) And (sbbButtonBar.Buttons.Item("Estorna").Enabled = True) Then
                For locIndice = 1 To UBound(locMaterial)
                    If locMaterial(locIndice).cdMaterial = mskcdMaterial.Text Then
                        locQtdePedido = locMaterial(locIndice).qtdePedida
                    End If
                Next locIndice
            End If
            ' glbDtAnterior selects the balance as of the movement date instead of the current
            ' balance.
            If glbDtAnterior Then
                If CDec(txtqtdePedida.Text) > locQtdePedido + funProcuraQtdeSaldoData(CInt(mskcdAlmoxarifado.Text), CLng(mskcdMaterial.Text), CStr(CDate6(mskdtMovimento.FormattedText))) Then
                    Call supSMsgBox("Não há saldo suficiente para a entrega.", vbExclamation)
                    Call supVoltaCampoComSSTab(ocxTab, txtqtdePedida)
                    Exit Sub
                End If
            Else
                If CDec(txtqtdePedida.Text) > locQtdePedido + funProcuraQtdeSaldo(CInt(mskcdAlmoxarifado.Text), CLng(mskcdMaterial.Text)) Then
                    Call supSMsgBox("Não há saldo suficiente para a entrega.", vbExclamation)
                    Call supVoltaCampoComSSTab(ocxTab, txtqtdePedida)
                    Exit Sub
                End If
            End If
            If glfMaterial.inControleVencimento Then
                ' funOperacaoMatrizLoteLocal is called with 1 before the lot list is rebuilt and
                ' with 0 afterwards. Each call works on locLoteLocal for this material, and a
                ' failure ends the handler.
                If Not funOperacaoMatrizLoteLocal(1, CLng(mskcdMaterial.Text), locLoteLocal) Then Exit Sub
                ' Index 0 of glbLoteMaterial is never filled; entries start at 1. This material's
                ' saved lots are moved here and their source entries are blanked (cdMaterial 0)
                ' rather than removed. This keeps them from being duplicated when the lots are
                ' appended back near the end of this block.
                ReDim glbLoteMaterial(0)
                For locIndice = 1 To UBound(locMaterialVencimento)
                    If locMaterialVencimento(locIndice).cdMaterial = mskcdMaterial.Text Then
                        ReDim Preserve glbLoteMaterial(UBound(glbLoteMaterial) + 1)
                        glbLoteMaterial(UBound(glbLoteMaterial)).lote = locMaterialVencimento(locIndice).lote
                        glbLoteMaterial(UBound(glbLoteMaterial)).dtValidade = locMaterialVencimento(locIndice).dtValidade
                        glbLoteMaterial(UBound(glbLoteMaterial)).qtdeMaterial = locMaterialVencimento(locIndice).qtdeMaterial
                        glbLoteMaterial(UBound(glbLoteMaterial)).sldMaterial = locMaterialVencimento(locIndice).sldMaterial
                        locMaterialVencimento(locIndice).cdMaterial = 0
                        locMaterialVencimento(locIndice).lote = ""
                        locMaterialVencimento(locIndice).dtValidade = ""
                        locMaterialVencimento(locIndice).qtdeMaterial = ""
                        locMaterialVencimento(locIndice).sldMaterial = ""
                    End If
                Next locIndice
                ' ** Trazer os lotes de acordo com o observado na requisicao de compra
                ' ** que originou a requisicao
                If (glfIntegradoCP = False) And (sbbButtonBar.Buttons.Item("Estorna").Enabled = True) And (UBound(glbLoteMaterial) = 0) Then
                    glbSQL = "" _
                    & "SELECT nrLancamento " _
                    & "FROM Movimento " _
                    & "WHERE cdAlmoxarifado = " & CInt(mskcdAlmoxarifado.Text)
                    glbSQL = glbSQL & " AND (cdOperacao = 1 or cdOperacao = 2)"
                    glbSQL = glbSQL _
                    & " AND nrDocumento = """ & Replace(txtnrRequisicao.Text, """", """""") & """"
                    glbSQL = glbSQL _
                    & " AND cdMaterial = " & CLng(mskcdMaterial.Text)
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, _
                                    TipoRecordset.RsOpenForwardOnly, glbPlataforma, _
                                    snpMovimento) Then
                        Call supVoltaCampoComSSTab(ocxTab, txtqtdePedida)
                        Exit Sub
                    End If
                    If Not snpMovimento.EOF Then
                        locnrLancamento = snpMovimento("nrLancamento").Value
                        glbSQL = "" _
                            & "SELECT * " _
                            & "FROM MovimentoVencimento " _
                            & "WHERE cdAlmoxarifado = " & CInt(mskcdAlmoxarifado.Text)
                        glbSQL = glbSQL _
                                & " AND cdMaterial = " & CLng(mskcdMaterial.Text)
                        glbSQL = glbSQL _
                                & " AND nrLancamento = " & locnrLancamento
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, _
                                        TipoRecordset.RsOpenForwardOnly, glbPlataforma, _
                                        snpMovimentoVencimento) Then
                            snpMovimento.Close()
                            Call supVoltaCampoComSSTab(ocxTab, txtqtdePedida)
                            Exit Sub
                        End If
                        If Not snpMovimentoVencimento.EOF Then
                            ' glbLoteMaterial is rebuilt from the stored rows. locIndice always
                            ' equals the new upper bound after each ReDim Preserve, so each row
                            ' fills the slot just added.
                            ReDim glbLoteMaterial(0)
                            locIndice = 0
                            Do Until snpMovimentoVencimento.EOF
                                locIndice += 1
                                ReDim Preserve glbLoteMaterial(UBound(glbLoteMaterial) + 1)
                                glbLoteMaterial(locIndice).lote = snpMovimentoVencimento("nrLote").Value
                                glbLoteMaterial(locIndice).dtValidade = snpMovimentoVencimento("dtValidade").Value
                                glbLoteMaterial(locIndice).qtdeMaterial = snpMovimentoVencimento("qtdeMovimentada").Value
                                glbLoteMaterial(locIndice).sldMaterial = snpMovimentoVencimento("sldQuantidade").Value
                                snpMovimentoVencimento.MoveNext()
                            Loop
                        End If
                        snpMovimentoVencimento.Close()

                        ' Lots loaded from the database mark the grid line with Refazer = -1 (True
                        ' in VB).
                        For locIndice = 1 To UBound(locMaterial)
                            If locMaterial(locIndice).cdMaterial = mskcdMaterial.Text Then
                                locMaterial(locIndice).Refazer = -1
                            End If
                        Next locIndice
                    End If
                    ' snpMovimento is closed here whether or not a row was found, and the batch
                    ' recordset is closed after its EOF check.
                    snpMovimento.Close()
                    If Not funOperacaoMatrizLoteLocal(0, CLng(mskcdMaterial.Text), locLoteLocal) Then Exit Sub
                End If
                ' Three cases pick how the lot window opens. With both location and expiry control
                ' it opens in SAIDA mode with glbInControleVenc 0. In the stored-requisition
                ' branch it opens in ALTERAMATERIAL mode, with the requisition number inside the
                ' @-separated glbParametro and the material's own expiry flag. In all other cases
                ' it opens in SAIDA mode as in the first case.
                If (glfMaterial.inControleLocalFisico And glfMaterial.inControleVencimento) Then
                    glbParametro = mskcdAlmoxarifado.Text & "@" & mskcdMaterial.Text & "@0@0@0@0@0"
                    glbdtMovimento = CDate(mskdtMovimento.FormattedText)
                    glbInControleVenc = 0
                    If Not funChamaJanelaVencimento("", "SAIDA", mskdtMovimento.FormattedText, txtqtdePedida.Text, glfMaterial.inControleLocalFisico) Then
                        Call supVoltaCampoComSSTab(ocxTab, txtqtdePedida)
                        Exit Sub
                    End If
                ElseIf (glfIntegradoCP = False) And (sbbButtonBar.Buttons.Item("Estorna").Enabled = True) Then
                    glbParametro = mskcdAlmoxarifado.Text & "@" & mskcdMaterial.Text & "@1@0@0@" & txtnrRequisicao.Text & "@0"
                    glbdtMovimento = CDate(mskdtMovimento.FormattedText)
                    glbInControleVenc = glfMaterial.inControleVencimento
                    If Not funChamaJanelaVencimento("", "ALTERAMATERIAL", mskdtMovimento.FormattedText, txtqtdePedida.Text, glfMaterial.inControleLocalFisico, False) Then
                        Call supVoltaCampoComSSTab(ocxTab, txtqtdePedida)
                        Exit Sub
                    End If
                Else
                    glbParametro = mskcdAlmoxarifado.Text & "@" & mskcdMaterial.Text & "@0@0@0@0@0"
                    glbdtMovimento = CDate(mskdtMovimento.FormattedText)
                    glbInControleVenc = 0
                    If Not funChamaJanelaVencimento("", "SAIDA", mskdtMovimento.FormattedText, txtqtdePedida.Text, glfMaterial.inControleLocalFisico) Then
                        Call supVoltaCampoComSSTab(ocxTab, txtqtdePedida)
                        Exit Sub
                    End If
                End If
                ' After the lot window, every entry in glbLoteMaterial is appended to
                ' locMaterialVencimento with the warehouse and material codes. This replaces the
                ' entries blanked at the start of this block.
                If Not funOperacaoMatrizLoteLocal(0, CLng(mskcdMaterial.Text), locLoteLocal) Then Exit Sub
                For locIndice = 1 To UBound(glbLoteMaterial)
                    ReDim Preserve locMaterialVencimento(UBound(locMaterialVencimento) + 1)
                    locMaterialVencimento(UBound(locMaterialVencimento)).cdAlmoxarifado = CInt(mskcdAlmoxarifado.Text)
                    locMaterialVencimento(UBound(locMaterialVencimento)).cdMaterial = CLng(mskcdMaterial.Text)
                    locMaterialVencimento(UBound(locMaterialVencimento)).lote = glbLoteMaterial(locIndice).lote
                    locMaterialVencimento(UBound(locMaterialVencimento)).dtValidade = glbLoteMaterial(locIndice).dtValidade
                    locMaterialVencimento(UBound(locMaterialVencimento)).qtdeMaterial = glbLoteMaterial(locIndice).qtdeMaterial
                    locMaterialVencimento(UBound(locMaterialVencimento)).sldMaterial = glbLoteMaterial(locIndice).sldMaterial
                Next locIndice
            End If
            ' Physical-location entries for this material follow the same move-and-blank pattern
            ' as the lots. glbLocalFisico is filled from index 1, and the source entries in
            ' locMaterialLocalFisico are blanked.
            If glfMaterial.inControleLocalFisico Then
                ReDim glbLocalFisico(0)
                For locIndice = 1 To UBound(locMaterialLocalFisico)
                    If locMaterialLocalFisico(locIndice).cdMaterial = mskcdMaterial.Text Then
                        ReDim Preserve glbLocalFisico(UBound(glbLocalFisico) + 1)
                        glbLocalFisico(UBound(glbLocalFisico)).cdLocalFisicoReduzido = locMaterialLocalFisico(locIndice).cdLocalFisicoReduzido
                        glbLocalFisico(UBound(glbLocalFisico)).dsLocalFisico = locMaterialLocalFisico(locIndice).dsLocalFisico
                        glbLocalFisico(UBound(glbLocalFisico)).qtdeMaterial = locMaterialLocalFisico(locIndice).qtdeMaterial
                        glbLocalFisico(UBound(glbLocalFisico)).sldQuantidade = locMaterialLocalFisico(locIndice).sldQuantidade
                        glbLocalFisico(UBound(glbLocalFisico)).qtdeMaterialAnterior = locMaterialLocalFisico(locIndice).qtdeMaterialAnterior
                        locMaterialLocalFisico(locIndice).cdMaterial = 0
                        locMaterialLocalFisico(locIndice).cdLocalFisicoReduzido = ""
                        locMaterialLocalFisico(locIndice).dsLocalFisico = ""
                        locMaterialLocalFisico(locIndice).qtdeMaterial = ""
                        locMaterialLocalFisico(locIndice).sldQuantidade = ""
                        locMaterialLocalFisico(locIndice).qtdeMaterialAnterior = ""
                    End If
                Next locIndice
                ' With both controls on, the locations are built from the chosen lots through
                ' glbLoteLocal. Otherwise the user distributes the quantity in the modal location
                ' window.
                If (glfMaterial.inControleLocalFisico And glfMaterial.inControleVencimento) Then
                    If Not funMontaMatrizLocalFisico(CInt(mskcdAlmoxarifado.Text), CLng(mskcdMaterial.Text), glbLoteLocal, glbLocalFisico) Then Exit Sub
                Else
                    Dim FormLocFisico As clrDigitacaoLocalFisico
                    '*** Inicializa a janela modal.
                    FormLocFisico = supInicializaFormModal(Of frmDigitacaoLocalFisico, clrDigitacaoLocalFisico)()
                    With FormLocFisico
                        glbParametro = mskcdAlmoxarifado.Text & "@" & mskcdMaterial.Text & "@0@0@0@0@0"
                        ' txtTipo tells the window whether it is altering a stored requisition
                        ' line or making a plain outflow. QtdeMaterial is the total to distribute.
                        If (glfIntegradoCP = False) And (sbbButtonBar.Buttons.Item("Estorna").Enabled = True) Then
                            .txtTipo.Text = "ALTERAMATERIAL"
                        Else
                            .txtTipo.Text = "SAIDA"
                        End If
                        .QtdeMaterial = CDec(txtqtdePedida.Text)
                        ' For a stored requisition with no locations in memory, the locations are
                        ' preloaded from MovimentoLocalFisico. qtdeMaterialAnterior is set to the
                        ' stored qtdeSaida so the balance check below sees only the change.
                        If (glfIntegradoCP = False) And (sbbButtonBar.Buttons.Item("Estorna").Enabled = True) And (UBound(glbLocalFisico) = 0) Then
                            glbSQL = "" _
                            & "SELECT nrLancamento " _
                            & "FROM Movimento " _
                            & "WHERE cdAlmoxarifado = " & CInt(mskcdAlmoxarifado.Text)
                            glbSQL = glbSQL & " AND (cdOperacao = 1 or cdOperacao = 2)"
                            glbSQL = glbSQL _
                            & " AND nrDocumento = """ & Replace(txtnrRequisicao.Text, """", """""") & """"
                            glbSQL = glbSQL _
                            & " AND cdMaterial = " & CLng(mskcdMaterial.Text)
                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, _
                                            TipoRecordset.RsOpenForwardOnly, glbPlataforma, _
                                            snpMovimento) Then
                                Call supVoltaCampoComSSTab(ocxTab, txtqtdePedida)
                                Exit Sub
                            End If
                            If Not snpMovimento.EOF Then
                                locnrLancamento = snpMovimento("nrLancamento").Value
                                glbSQL = "" _
                                    & "SELECT * " _
                                    & "FROM MovimentoLocalFisico " _
                                    & "WHERE cdAlmoxarifado = " & CInt(mskcdAlmoxarifado.Text)
                                glbSQL = glbSQL _
                                        & " AND cdMaterial = " & CLng(mskcdMaterial.Text)
                                glbSQL = glbSQL _
                                        & " AND nrLancamento = " & locnrLancamento
                                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, _
                                                TipoRecordset.RsOpenForwardOnly, glbPlataforma, _
                                                snpMovimentoLocalFisico) Then
                                    snpMovimento.Close()
                                    Call supVoltaCampoComSSTab(ocxTab, txtqtdePedida)
                                    Exit Sub
                                End If
                                If Not snpMovimentoLocalFisico.EOF Then
                                    ReDim glbLocalFisico(0)
                                    locIndice = 0
                                    Dim objMatriz As New clsLocalFisico
                                    Do Until snpMovimentoLocalFisico.EOF
                                        locIndice += 1
                                        ReDim Preserve glbLocalFisico(UBound(glbLocalFisico) + 1)
                                        glbLocalFisico(locIndice).cdLocalFisicoReduzido = snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value
                                        With objMatriz
                                            .Inicializa(snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value)
                                            glbLocalFisico(locIndice).dsLocalFisico = .dsLocalFisico
                                        End With
                                        glbLocalFisico(locIndice).qtdeMaterial = snpMovimentoLocalFisico("qtdeSaida").Value
                                        glbLocalFisico(locIndice).sldQuantidade = snpMovimentoLocalFisico("sldQuantidade").Value
                                        glbLocalFisico(locIndice).qtdeMaterialAnterior = snpMovimentoLocalFisico("qtdeSaida").Value
                                        snpMovimentoLocalFisico.MoveNext()
                                    Loop
                                    objMatriz = Nothing
                                End If
                                snpMovimentoLocalFisico.Close()
                            End If
                            snpMovimento.Close()
                        End If
                        ' The window is opened modally, and glbParametro is cleared once it
                        ' returns.
                        modSULIB.supAbreFormModal(FormLocFisico)
                        glbParametro = ""
                    End With
                End If
                ' For each location, the code looks for any later movement on that location whose
                ' balance would go below zero after the change. The change is qtdeMaterial minus
                ' qtdeMaterialAnterior, with empty strings taken as 0. Example: new 10 and
                ' previous 4 give a change of 6, so a later row with sldQuantidade 5 yields -1 and
                ' is found. The date goes into the SQL as a #mm/dd/yyyy# literal.
                For locIndice = 1 To UBound(glbLocalFisico)
                    glbSQL = "" _
                        & "SELECT cdLocalFisicoReduzido, dtMovimento " _
                        & "FROM MovimentoLocalFisico " _
                        & "WHERE cdAlmoxarifado = " & CInt(mskcdAlmoxarifado.Text)
                    glbSQL = glbSQL _
                            & " AND cdMaterial = " & CLng(mskcdMaterial.Text)
                    glbSQL = glbSQL _
                            & " AND cdLocalFisicoReduzido = " & CInt(glbLocalFisico(locIndice).cdLocalFisicoReduzido)
                    glbSQL = glbSQL _
                            & " AND dtMovimento >#" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy") & "#"
                    glbSQL = glbSQL _
                            & " AND (qtdeEntrada > 0 OR qtdeSaida > 0)"
                    glbSQL = glbSQL _
                            & " AND (sldQuantidade - (" & funConvNumAmericano(CDec(If(glbLocalFisico(locIndice).qtdeMaterial = "", 0, glbLocalFisico(locIndice).qtdeMaterial)) - CDec(If(glbLocalFisico(locIndice).qtdeMaterialAnterior = "", 0, glbLocalFisico(locIndice).qtdeMaterialAnterior))) & ")) < 0"
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, _
                                          TipoRecordset.RsOpenForwardOnly, glbPlataforma, _
                                          snpxRef) Then
                        Call supVoltaCampoComSSTab(ocxTab, txtqtdePedida)
                        Exit Sub
                    End If
                    ' The message names the first offending location and the date on which its
                    ' balance would turn negative. Focus returns to the material field, not the
                    ' quantity field.
                    If Not snpxRef.EOF Then
                        Dim objMatriz As New clsLocalFisico
                        objMatriz.Inicializa(snpxRef("cdLocalFisicoReduzido").Value)
                        Call supSMsgBox("Não é possível a gravação, pois o saldo do Material " & vbCr _
                                      & mskcdMaterial.Text & " - " & glfMaterial.daMaterial & vbCr _
                                      & "no local físico " & snpxRef("cdLocalFisicoReduzido").Value & " - " & objMatriz.dsLocalFisico & vbCr _
                                      & "ficaria negativo em " & Format6(snpxRef("dtMovimento").Value, "dd/mm/yyyy") & ".", vbExclamation)
                        snpxRef.Close()
                        Call supVoltaCampoComSSTab(ocxTab, mskcdMaterial)
                        objMatriz = Nothing
                        Exit Sub
                    End If
                    snpxRef.Close()
                    ' An accepted location is appended right after its own check passes. So
                    ' locations already appended remain in locMaterialLocalFisico if a later
                    ' location fails.
                    ReDim Preserve locMaterialLocalFisico(UBound(locMaterialLocalFisico) + 1)
                    locMaterialLocalFisico(UBound(locMaterialLocalFisico)).cdAlmoxarifado = mskcdAlmoxarifado.Text
                    locMaterialLocalFisico(UBound(locMaterialLocalFisico)).cdMaterial = mskcdMaterial.Text
                    locMaterialLocalFisico(UBound(locMaterialLocalFisico)).cdLocalFisicoReduzido = glbLocalFisico(locIndice).cdLocalFisicoReduzido
                    locMaterialLocalFisico(UBound(locMaterialLocalFisico)).dsLocalFisico = glbLocalFisico(locIndice).dsLocalFisico
                    locMaterialLocalFisico(UBound(locMaterialLocalFisico)).qtdeMaterial = glbLocalFisico(locIndice).qtdeMaterial
                    locMaterialLocalFisico(UBound(locMaterialLocalFisico)).sldQuantidade = glbLocalFisico(locIndice).sldQuantidade
                    locMaterialLocalFisico(UBound(locMaterialLocalFisico)).qtdeMaterialAnterior = glbLocalFisico(locIndice).qtdeMaterialAnterior
                Next locIndice
            Else
                ' Without location control, the whole quantity goes to the material's single
                ' location, glfMaterial.cdLocalFisico. An existing entry for this material is
                ' updated in place and the loop exits at the first match. Otherwise a new entry is
                ' appended.
                For locIndice = 1 To UBound(locMaterialLocalFisico)
                    If locMaterialLocalFisico(locIndice).cdMaterial = mskcdMaterial.Text Then
                        Dim objMatriz As New clsLocalFisico
                        objMatriz.Inicializa(locMaterialLocalFisico(locIndice).cdLocalFisicoReduzido)
                        locMaterialLocalFisico(locIndice).cdAlmoxarifado = mskcdAlmoxarifado.Text
                        locMaterialLocalFisico(locIndice).cdMaterial = mskcdMaterial.Text
                        locMaterialLocalFisico(locIndice).cdLocalFisicoReduzido = glfMaterial.cdLocalFisico
                        locMaterialLocalFisico(locIndice).dsLocalFisico = objMatriz.dsLocalFisico
                        ' qtdeMaterial and qtdeMaterialAnterior both take the typed quantity
                        ' formatted with the quantity mask. The balance is the current one for
                        ' that location.
                        locMaterialLocalFisico(locIndice).qtdeMaterial = Format6(txtqtdePedida.Text, glbMascaraQtdeMaterial.Mascara)
                        locMaterialLocalFisico(locIndice).sldQuantidade = Format6(funProcuraQtdeSaldoLocalFisico(CInt(mskcdAlmoxarifado.Text), CLng(mskcdMaterial.Text), CInt(locMaterialLocalFisico(locIndice).cdLocalFisicoReduzido)), glbMascaraQtdeMaterial.Mascara)
                        locMaterialLocalFisico(locIndice).qtdeMaterialAnterior = Format6(txtqtdePedida.Text, glbMascaraQtdeMaterial.Mascara)
                        objMatriz = Nothing
                        GoTo Fora
                    End If
                Next locIndice
                ReDim Preserve locMaterialLocalFisico(UBound(locMaterialLocalFisico) + 1)
                locMaterialLocalFisico(UBound(locMaterialLocalFisico)).cdAlmoxarifado = mskcdAlmoxarifado.Text
                locMaterialLocalFisico(UBound(locMaterialLocalFisico)).cdMaterial = mskcdMaterial.Text
                locMaterialLocalFisico(UBound(locMaterialLocalFisico)).cdLocalFisicoReduzido = glfMaterial.cdLocalFisico
                ' For a new entry, the description is looked up from the location code just
                ' assigned.
                locMaterialLocalFisico(UBound(locMaterialLocalFisico)).dsLocalFisico = funProcuraDsLocalFisico(CInt(locMaterialLocalFisico(UBound(locMaterialLocalFisico)).cdLocalFisicoReduzido))
                locMaterialLocalFisico(UBound(locMaterialLocalFisico)).qtdeMaterial = Format6(txtqtdePedida.Text, glbMascaraQtdeMaterial.Mascara)
                locMaterialLocalFisico(UBound(locMaterialLocalFisico)).sldQuantidade = Format6(funProcuraQtdeSaldoLocalFisico(CInt(mskcdAlmoxarifado.Text), CLng(mskcdMaterial.Text), CInt(locMaterialLocalFisico(UBound(locMaterialLocalFisico)).cdLocalFisicoReduzido)), glbMascaraQtdeMaterial.Mascara)
                locMaterialLocalFisico(UBound(locMaterialLocalFisico)).qtdeMaterialAnterior = Format6(txtqtdePedida.Text, glbMascaraQtdeMaterial.Mascara)
            End If
        End If

' Fora updates the grid line for this material if one exists; otherwise it appends a new one.
Fora:
        For locIndice = 1 To UBound(locMaterial)
            If locMaterial(locIndice).cdMaterial = mskcdMaterial.Text Then
                If (glfIntegradoCP = False) And (sbbButtonBar.Buttons.Item("Estorna").Enabled = True) Then
                    ' In the stored-requisition branch, a quantity that differs from the grid
                    ' value marks the line with Refazer.
                    If CDec(txtqtdePedida.Text) <> CDec(locMaterial(locIndice).qtdePedida) Then
                        locMaterial(locIndice).Refazer = -1
                    End If
                End If
                locMaterial(locIndice).nmMaterial = lbldaMaterial.Caption
                locMaterial(locIndice).NmUnidade = lblDsUnidade.Caption
                locMaterial(locIndice).qtdePedida = txtqtdePedida.Text
                trgMaterial.RowIndex = locIndice
                trgMaterial.Refresh(locIndice)
                ' Jumping to VoltaCampo skips the append below, so each material has at most one
                ' grid line.
                GoTo VoltaCampo
            End If
        Next locIndice
        ' After the loop finds no match, locIndice holds UBound(locMaterial) + 1, which is exactly
        ' the new slot. Example: with 3 lines the loop ends at 4, and the array grows to 4. With
        ' an empty list (upper bound 0), locIndice is 1.
        ReDim Preserve locMaterial(UBound(locMaterial) + 1)
        If (glfIntegradoCP = False) And (sbbButtonBar.Buttons.Item("Estorna").Enabled = True) Then
            locMaterial(locIndice).Refazer = -1
        End If
        locMaterial(locIndice).cdMaterial = mskcdMaterial.Text
        locMaterial(locIndice).nmMaterial = glfMaterial.daMaterial
        locMaterial(locIndice).NmUnidade = glfMaterial.dsUnidadeMedida
        locMaterial(locIndice).qtdePedida = txtqtdePedida.Text
        locMaterial(locIndice).cdClassificacao = locClasse
        ' Because slot 0 is unused, the grid row count equals the upper bound of locMaterial.
        trgMaterial.Rows = UBound(locMaterial)
        trgMaterial.Refresh(0)
        trgMaterial.RowIndex = UBound(locMaterial)
' The entry fields are reset for the next material.
VoltaCampo:
        mskcdMaterial.Clear()
        lbldaMaterial.Caption = String.Empty
        lblDsUnidade.Caption = String.Empty
        txtqtdePedida.Text = 0
        txtsldQuantidade.Text = 0
        ' Grava is re-enabled only when locNaoGrava is 0 and the record is not blocked. It is
        ' enabled when including or when not integrated with CP.
        If locNaoGrava = 0 Then
            If Not locBloqueado Then
                sbbButtonBar.Buttons.Item("Grava").Enabled = (glfInclusao = True) Or (glfIntegradoCP = False)
            End If
        End If
        ' Clearing the flag makes the next quantity entry run the material leave logic again
        ' unless the material field has done so.
        glfExecutouLeaveMaterial = False
        Call supVoltaCampoComSSTab(ocxTab, mskcdMaterial)
        Exit Sub
' After showing the translated error, focus is not moved, and any arrays already changed before
' the error stay changed.
trata:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub
End Class
