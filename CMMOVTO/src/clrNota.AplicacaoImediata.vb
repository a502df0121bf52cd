' Runs the immediate-application part of the clrNota invoice screen, plus a few checkbox handlers
' that copy their state into shared flags. Checking chkAplicacaoImediata builds
' locAplicacaoImediata from the orders in locPedido and fills requisition data from the database.
' It then locks the order inputs and calls subLocConfiguraAplicacaoImediata. That method reads
' locTemPedidoComRequisicao, set just before the call, to choose a compact layout or a full layout
' with the grid. SubTestaIntegracaoContabil checks that each matching movement of the current
' invoice has a liquidation record, and logs and warns about any gaps. Most routines catch errors
' and show them in a translated critical message box instead of passing them on.
Imports SULibrary
Imports [AS].Comum

Partial Public Class clrNota
    Inherits SULibrary.SUControlador

#Region "Agrupamento Global"
#End Region

#Region "Controles no contexto"
#End Region

    ''' <summary>
    ''' Clears the five inputs and both descriptions in either branch, so each reconfiguration
    ''' starts empty. Control positions are applied through subFazSeForTipo with SUMask as the type
    ''' argument. The caller must set locTemPedidoComRequisicao before calling.
    ''' </summary>
    Sub subLocConfiguraAplicacaoImediata()

        Try

            ' Compact layout for when no order carries a requisition. The order-number field and
            ' the grid are hidden. Requisition and receipt move to top 50, local to 430 and
            ' project to 800, and only Top is changed here.
            If locTemPedidoComRequisicao = False Then

                txtnrPedidoAplicacao.Visible = False
                trgAplicacaoImediata.Visible = False

                subFazSeForTipo(Of SUControls.SUMask)(txtnrRequisicao, Sub(x)
                                                                           x.Top = 50
                                                                       End Sub)

                subFazSeForTipo(Of SUControls.SUMask)(txtnrRecibo, Sub(x)
                                                                       x.Top = 50
                                                                   End Sub)

                subFazSeForTipo(Of SUControls.SUMask)(mskcdLocalReduzido, Sub(x)
                                                                              x.Top = 430
                                                                          End Sub)

                subFazSeForTipo(Of SUControls.SUMask)(mskcdProjeto, Sub(x)
                                                                        x.Top = 800
                                                                    End Sub)
                txtnrPedidoAplicacao.Clear()
                txtnrRequisicao.Clear()
                txtnrRecibo.Clear()
                mskcdLocalReduzido.Clear()
                mskcdLocalReduzido.Description = ""
                mskcdProjeto.Clear()
                mskcdProjeto.Description = ""

                txtnrRequisicao.HelpButton = False

            Else

                ' Full layout. All five inputs are made visible because the compact branch hides
                ' the order-number field and never re-shows it. The order number goes on the top
                ' row, requisition and receipt share the row at 360, local goes to 720 and project
                ' to 1080.
                txtnrPedidoAplicacao.Visible = True
                txtnrRequisicao.Visible = True
                txtnrRecibo.Visible = True
                mskcdLocalReduzido.Visible = True
                mskcdProjeto.Visible = True

                subFazSeForTipo(Of SUControls.SUMask)(txtnrPedidoAplicacao, Sub(x)
                                                                                x.Left = 300
                                                                                x.Top = 0
                                                                            End Sub)

                subFazSeForTipo(Of SUControls.SUMask)(txtnrRequisicao, Sub(x)
                                                                           x.Left = 0
                                                                           x.Top = 360
                                                                       End Sub)

                subFazSeForTipo(Of SUControls.SUMask)(txtnrRecibo, Sub(x)
                                                                       x.Left = 6090
                                                                       x.Top = 360
                                                                   End Sub)


                subFazSeForTipo(Of SUControls.SUMask)(mskcdLocalReduzido, Sub(x)
                                                                              x.Left = 240
                                                                              x.Top = 720
                                                                          End Sub)

                subFazSeForTipo(Of SUControls.SUMask)(mskcdProjeto, Sub(x)
                                                                        x.Left = 1140
                                                                        x.Top = 1080
                                                                    End Sub)

                txtnrPedidoAplicacao.Clear()
                txtnrRequisicao.Clear()
                txtnrRecibo.Clear()
                mskcdLocalReduzido.Clear()
                mskcdLocalReduzido.Description = ""
                mskcdProjeto.Clear()
                mskcdProjeto.Description = ""

                txtnrRequisicao.HelpButton = True

                trgAplicacaoImediata.Visible = True

            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), SMSG_PREDEFINIDO.supVbCritical Or SMSG_PREDEFINIDO.supVbOKOnly)
        End Try

    End Sub

    ''' <summary>
    ''' Runs only when glfIntegradoCP is set and locEmpenhoMaterial holds at least one item. Each
    ''' movement of this invoice with operation 7 is checked for a MovimentoLiquidacaoEmp row with
    ''' the same NrLancamento. One warning is shown after the loop, however many gaps were logged.
    ''' If a recordset cannot be opened or a log write fails, the method closes what it opened and
    ''' exits with no warning.
    ''' </summary>
    Private Sub SubTestaIntegracaoContabil()

        Try

            If glfIntegradoCP And locEmpenhoMaterial.Count > 0 Then

                Dim snpxProcuraMovimento As VBLibrary.DAORecordset
                Dim snpxProcuraLiquidacaoEmp As VBLibrary.DAORecordset
                Dim locErroContabil As Boolean = False

                glbSQL = "Select CdAlmoxarifado,NrLancamento,CdMaterial,NrNota,NrSerie from Movimento Where "
                glbSQL = glbSQL & "CdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text) & " and "
                glbSQL = glbSQL & "CdFornecedor = " & Val(mskcdFornecedor.Text) & " and "
                glbSQL = glbSQL & "NrNota = '" & supDuplicaAspas(msknrNota.Text) & "' and "
                ' An empty series is compared as a single space in the filter.
                glbSQL = glbSQL & "NrSerie = '" & (supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text))) & "'"
                glbSQL = glbSQL & " AND cdOperacao = " & 7

                If Not supCreateRecordset(glbSQL, supForwardOnly, glbDatabase, glbDataBaseODBC, supOpenStatic, glbPlataforma, snpxProcuraMovimento) Then Exit Sub

                If Not snpxProcuraMovimento.EOF Then
                    ' This post-tested loop is entered only after the EOF test above, so the first
                    ' row exists.
                    Do
                        glbSQL = "Select * from MovimentoLiquidacaoEmp Where "
                        glbSQL = glbSQL & "NrLancamento = " & snpxProcuraMovimento("nrLancamento").Value

                        If Not supCreateRecordset(glbSQL, supForwardOnly, glbDatabase, glbDataBaseODBC, supOpenStatic, glbPlataforma, snpxProcuraLiquidacaoEmp) Then snpxProcuraMovimento.Close() : Exit Sub

                        If snpxProcuraLiquidacaoEmp.EOF Then

                            If locErroContabil = False Then
                                locErroContabil = True
                            End If

                            ' Each missing liquidation logs the invoice, series, warehouse,
                            ' material, launch number and system version.
                            If Not supLogAtualizacao(mdiPrincipal.mnuDigNota, String.Format("Erro Integração {0} x {1} - Informações: nrNota:", clsSetup.supMSG_GOVBR_CM, clsSetup.supMSG_GOVBR_CP) & (snpxProcuraMovimento("nrnota").Value) & ";nrSerie:" & (snpxProcuraMovimento("nrSerie").Value) & ";cdAlmoxarifado:" & (mskcdAlmoxarifado.Text) & ";cdMaterial:" & (snpxProcuraMovimento("cdMaterial").Value) & ";nrLancamento:" & (snpxProcuraMovimento("nrLancamento").Value) & ";nrVersao:" & clsVersaoSistema.CompletaFormatada) Then snpxProcuraLiquidacaoEmp.Close() : snpxProcuraMovimento.Close() : Exit Sub

                        End If

                        ' The liquidation recordset is closed on every pass because the same
                        ' variable is reopened for the next movement.
                        snpxProcuraLiquidacaoEmp.Close()
                        snpxProcuraMovimento.MoveNext()

                    Loop Until snpxProcuraMovimento.EOF
                End If
                snpxProcuraMovimento.Close()

                If locErroContabil = True Then
                    supSMsgBox(String.Format("Ocorreu um erro no processo de integração de informações do {0} com o {1}. Não será possível efetuar a liquidação dos empenho(s) informado(s) no {2} pela opção de integração com o {3}.", clsSetup.supMSG_GOVBR_CM, clsSetup.supMSG_GOVBR_CP, clsSetup.supMSG_GOVBR_CP, clsSetup.supMSG_GOVBR_CM), SMSG_PREDEFINIDO.supVbOKOnly Or SMSG_PREDEFINIDO.supVbExclamation)
                End If

            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), SMSG_PREDEFINIDO.supVbCritical Or SMSG_PREDEFINIDO.supVbOKOnly)
        End Try

    End Sub

    Public Sub chkAplicacaoImediata_Click() Handles chkAplicacaoImediata.Click

        Try

            ' Reset first, so unchecking, or a failed validation, leaves the flag false.
            locTemPedidoComRequisicao = False

            If chkAplicacaoImediata.Value = vbChecked Then

                ' On failure the box is unchecked and the method exits before the panel-visibility
                ' line at the end.
                If Not funValidaNaturezaDespesaEmpenho() Then

                    chkAplicacaoImediata.Value = vbUnchecked

                    Exit Sub

                Else

                    ' Index 0 stays unused and entries run from 1 to UBound, so UBound equals the
                    ' entry count and later becomes the grid row count.
                    ReDim locAplicacaoImediata(0)

                    For Each ePedido In locPedido

                        ' Linear search for the same requisition and order pair. With no match the
                        ' For ends with locIndice = UBound + 1. For example, with UBound 2 it ends
                        ' at 3, and 3 > 2 lets the order be appended. For the first order UBound
                        ' is 0, the body never runs, and 1 > 0 appends it.
                        For locIndice = 1 To UBound(locAplicacaoImediata)

                            If locAplicacaoImediata(locIndice).nrRequisicao = ePedido.nrRequisicao And locAplicacaoImediata(locIndice).nrPedido = ePedido.nrPedido Then Exit For

                        Next

                        If locIndice <= UBound(locAplicacaoImediata) Then Continue For

                        ReDim Preserve locAplicacaoImediata(UBound(locAplicacaoImediata) + 1)

                        locAplicacaoImediata(UBound(locAplicacaoImediata)).nrPedido = ePedido.nrPedido
                        locAplicacaoImediata(UBound(locAplicacaoImediata)).nrRequisicao = ePedido.nrRequisicao
                        ' Both dates default to the movement date shown on the form, as formatted
                        ' text.
                        locAplicacaoImediata(UBound(locAplicacaoImediata)).dtRequisicao = mskdtMovimento.FormattedText
                        locAplicacaoImediata(UBound(locAplicacaoImediata)).dtRecibo = mskdtMovimento.FormattedText

                        locAplicacaoImediata(UBound(locAplicacaoImediata)).inRequisicaoInformada = Not String.IsNullOrWhiteSpace(ePedido.nrRequisicao)

                        ' Only orders with a requisition number query Requisicao, and the rest
                        ' keep local and project empty. For example, orders (10,"A"), (10,"A") and
                        ' (11,"") give entries 1 and 2, and only entry 1 is looked up.
                        If locAplicacaoImediata(UBound(locAplicacaoImediata)).inRequisicaoInformada <> 0 Then

                            glbSQL = "SELECT cdLocalReduzido, cdProjeto, dtMovimento FROM Requisicao "
                            glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
                            ' The requisition number goes in a single-quoted literal, with any
                            ' embedded quote doubled.
                            glbSQL = glbSQL & " AND nrRequisicao = '" & Replace(ePedido.nrRequisicao, "'", "''") & "'"

                            ' On a query failure focus returns to txtnrPedido. Entries already
                            ' added stay in the array, and the grid, the input locks and the
                            ' layout are not updated.
                            If Not supCreateRecordset(glbSQL, supForwardOnly, glbDatabase, glbDataBaseODBC, supOpenStatic, glbPlataforma, snpxRef) Then Call supVoltaCampo(txtnrPedido) : Exit Sub

                            If Not snpxRef.EOF Then
                                locAplicacaoImediata(UBound(locAplicacaoImediata)).cdLocalReduzido = snpxRef("cdLocalReduzido").Value
                                locAplicacaoImediata(UBound(locAplicacaoImediata)).cdProjeto = snpxRef("cdProjeto").Value
                                ' The local description uses the year of the requisition's own
                                ' movement date, not the invoice date.
                                locAplicacaoImediata(UBound(locAplicacaoImediata)).dsLocal = funProcuraDsLocal(snpxRef("cdLocalReduzido").Value, Year(snpxRef("dtMovimento").Value))
                                locAplicacaoImediata(UBound(locAplicacaoImediata)).dsProjeto = funProcuraDsProjeto(snpxRef("cdProjeto").Value)
                            End If
                            snpxRef.Close()

                        End If

                    Next

                    trgAplicacaoImediata.Rows = UBound(locAplicacaoImediata)
                    trgAplicacaoImediata.Refresh()

                    mskNrAutorizacao.Enabled = False
                    txtnrPedido.Enabled = False
                    trgPedido.Enabled = False

                    ' Computed after the loop and before subLocConfiguraAplicacaoImediata, which
                    ' depends on it.
                    locTemPedidoComRequisicao = locPedido.Exists(Function(x) Not String.IsNullOrWhiteSpace(x.nrRequisicao))

                    Call subLocConfiguraAplicacaoImediata()

                End If

            Else

                mskNrAutorizacao.Enabled = True

                txtnrPedido.Enabled = True
                trgPedido.Enabled = True

            End If

            ' The panel follows the checkbox in both branches, but the early exits above never
            ' reach this line.
            picDadosAplicacaoImediata.Visible = (chkAplicacaoImediata.Value = vbChecked)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), SMSG_PREDEFINIDO.supVbCritical Or SMSG_PREDEFINIDO.supVbOKOnly)
        End Try

    End Sub

    ''' <summary>
    ''' A validation failure stops before any navigation. Shift+Tab returns to txtvlTotalProduto on
    ''' tab 3 of SSTabNota. Tab with the box unchecked skips the hidden panel and goes to the button
    ''' bar. With the box checked, no focus change is made.
    ''' </summary>
    Public Sub chkAplicacaoImediata_Leave()

        Try

            If Not supValidaCampo(chkAplicacaoImediata) Then Exit Sub

            If funPressionadoShiftTab() Then

                supVoltaCampoComSSTab(SSTabNota, txtvlTotalProduto, 3)

            ElseIf chkAplicacaoImediata.Value = vbUnchecked Then

                If funPressionadoTab() Then Call supVoltaCampo(sbbButtonBar)

            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), SMSG_PREDEFINIDO.supVbCritical Or SMSG_PREDEFINIDO.supVbOKOnly)
        End Try

    End Sub

    ''' <summary>
    ''' Copies the checkbox state into glfQuestionaMaterial, with no error handling.
    ''' </summary>
    Public Sub chkCarregaItens_Click()

        If chkCarregaItens.Value = vbChecked Then
            glfQuestionaMaterial = True
        Else
            glfQuestionaMaterial = False
        End If

    End Sub

    Public Sub chkCarregaItens_Leave()

        ' Only glfFormaCarregamento = 1 validates the checkbox and moves focus to
        ' mskAnoAutorizacao. For 0 or any other value nothing happens.
        Select Case glfFormaCarregamento
            Case 0

            Case 1

                If supValidaCampo(chkCarregaItens) Then
                    supVoltaCampo(mskAnoAutorizacao)
                End If

        End Select

    End Sub

    Public Sub chkConferenciaNota_Click()

        Try

            ' glfNotaEmConferencia copies the checkbox state.
            glfNotaEmConferencia = (If(chkConferenciaNota.Value = vbChecked, True, False))

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), SMSG_PREDEFINIDO.supVbCritical Or SMSG_PREDEFINIDO.supVbOKOnly)
        End Try

    End Sub

    Public Sub chkConferenciaNota_Leave()

        Try

            ' The validation result is ignored and focus is not moved.
            supValidaCampo(chkConferenciaNota)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), SMSG_PREDEFINIDO.supVbCritical Or SMSG_PREDEFINIDO.supVbOKOnly)
        End Try

    End Sub

End Class
