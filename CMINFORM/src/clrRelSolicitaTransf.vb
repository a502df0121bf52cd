' Drives a report form that lists warehouse transfer requests, stored as Movimento rows with
' cdOperacao 14, and shows how much of each requested quantity is still pending. Field handlers
' check the managing unit, the requesting and requested warehouses, the request number, the
' material and the date range as focus leaves each control. Lookup buttons fill those fields
' through shared globals such as glbSQL, glbCondicaoSQL and glbItemSelect. sbbButtonBar_Imprime
' turns the filters into one query and passes the recordset to subMontaRelatorioSolicitacao, which
' prints one fixed-column line per row and calls funCalcPendente for the pending quantity; the
' form is then reset. The managing unit is meant to be settled first: leaving it locks the field,
' and entering it while it is empty clears any warehouses already chosen.
#Region "Option(s)"
Option Strict Off
Option Explicit On
#End Region

#Region "Imports(s)"

Imports CM.Comum.modCMUG
Imports CM.Comum.modCMLIB
Imports System.Text
Imports VBLibrary
Imports VBLibrary.VB6Variants
Imports VBLibrary.VBRUN
Imports VisualBasic6_Support

Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SULibrary.modSUPRINT

Imports [AS].Comum.modPROCURA
Imports [AS].Comum.modXLIB

Imports SUControls

#End Region

Public Class clrRelSolicitaTransf

    Inherits SULibrary.SUControlador

#Region "Viewer Component Events Configuration"

    ''' <summary>
    ''' Validated start date as filled in by supValidaData; the date filter and the report title use
    ''' this value, not the raw mask text.
    ''' </summary>
    Private locdtInicial As String = ""
    ''' <summary>
    ''' Validated end date, filled the same way and used as the inclusive upper bound on
    ''' dtMovimento.
    ''' </summary>
    Private locdtFinal As String = ""
    ''' <summary>
    ''' Report title built in sbbButtonBar_Imprime from &lt;@...@&gt; segments and passed to
    ''' supInicializaRelatorio.
    ''' </summary>
    Private locCabecalho As String = ""
    ''' <summary>
    ''' Row buffer rebuilt for each record: reset to 140 spaces, then each column is written at a
    ''' fixed start position.
    ''' </summary>
    Private locLinha As String = ""
    ''' <summary>
    ''' Receives the explanation from fugValidaAlmoxarifadoPorUGInformada when a warehouse fails the
    ''' managing unit check; it is reset before each call.
    ''' </summary>
    Private locMensagem As String = ""
    ''' <summary>
    ''' Stays True until the first paint, so supLimpaForm runs once per form instance.
    ''' </summary>
    Private glfPrimeiraVez As Boolean = True


#Region "ComponentDeclaration(s)"
    ''' <summary>
    ''' The event handlers below are named after these fields as field_Event; masks are read through
    ''' Text and FormattedText.
    ''' </summary>
    Public WithEvents mskSolicitante As ISUMask
    Public WithEvents mskSolicitado As ISUMask
    Public WithEvents mskNrSolicitacao As ISUMask
    Public WithEvents mskCdMaterial As ISUMask
    Public WithEvents mskdtInicial As ISUMask
    Public WithEvents mskdtFinal As ISUMask
    Public WithEvents lblSolicitante As ISULabel
    Public WithEvents lblSolicitado As ISULabel
    Public WithEvents chkAtendidas As ISUCheckBox
    Public WithEvents chkPendente As ISUCheckBox
    Public WithEvents mskUnidadeGestora As ISUMask
    Public WithEvents sbbButtonBar As ISUButtonBar

#End Region

#Region "Form Window Routine(s)"

    ''' <summary>
    ''' Returns every filter to its default: empty fields and captions, both status boxes ticked,
    ''' the managing unit editable again, and the date range set to the current month.
    ''' </summary>
    Private Sub subInicializaCampos()

        Try

            'Limpar Campos
            mskSolicitante.Clear()
            mskSolicitado.Clear()
            mskNrSolicitacao.Clear()
            mskCdMaterial.Clear()
            mskdtInicial.Clear()
            mskdtFinal.Clear()

            lblSolicitante.Caption = ""
            lblSolicitado.Caption = ""


            'Limpar opções de visualização
            chkAtendidas.Value = 1
            chkPendente.Value = 1

            'Limpar e habilita Unidade Gestora
            mskUnidadeGestora.Clear()
            mskUnidadeGestora.Enabled = True
            'limpar Data
            If String.IsNullOrEmpty(mskdtInicial.Text) Then
                ' The text was just cleared, so this default normally applies: day 01 followed by
                ' the current month and year, which is the first day of this month.
                mskdtInicial.Text = "01/" & Format6(Now, "mm/yyyy", 0, 0)
            End If
            If String.IsNullOrEmpty(mskdtFinal.Text) Then
                ' Finds the last day of the start month by adding one month to the start date and
                ' stepping back one day; a start in a 30-day month gives day 30, and in February
                ' of a leap year gives day 29.
                mskdtFinal.Text = CStr(DateAdd6("d", -1, DateAdd6("m", 1, mskdtInicial.FormattedText)))
            End If

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Writes one report line per record of the recordset it receives, and closes that recordset on
    ''' both the normal and the error exit, so the caller must not use it afterwards.
    ''' sbbButtonBar_Imprime calls it between supInicializaRelatorio and supFinalizaRelatorio.
    ''' </summary>
    Sub subMontaRelatorioSolicitacao(snpParametro As DAORecordset)

        Try

            ' Column titles line up with the start positions used in the supMontaLinha calls
            ' below.
            Const clcCab1 As String = "  UG Alm.Solicitante Alm.Solicitado  Numero     Data       Material                          Unid.      Qtde.Solicitada         Qtd.Pendente"

            snpParametro.MoveFirst()

            Do While Not snpParametro.EOF
                ' Tested on each row so a cancelled run stops early; the recordset is still closed
                ' after the loop.
                If glbRelatorioCancelado Then Exit Do

                ' Starting from 140 blanks keeps unfilled columns, and the gaps between columns,
                ' as spaces.
                locLinha = String6(140, " ")

                ' Each call places a value into locLinha with a width, an alignment letter and a
                ' start column; the managing unit of the requesting warehouse goes first, as four
                ' digits.
                supMontaLinha(locLinha, Format6(funProcuraUGAlmoxarifado(CShort(snpParametro("cdAlmoxarifado").Value), ""), "0000"), 5, "C", 1)
                supMontaLinha(locLinha, CStr(snpParametro("cdAlmoxarifado").Value), 15, "D", 6)

                supMontaLinha(locLinha, CStr(snpParametro("cdAlmoxarifadoDestino").Value), 14, "D", 22)

                supMontaLinha(locLinha, CStr(snpParametro("nrDocumento").Value), 10, "E", 38)
                supMontaLinha(locLinha, Format6(snpParametro("dtMovimento").Value, "DD/MM/YYYY"), 10, "E", 49)
                ' The material code, zero-padded to six digits with a trailing hyphen, fills 7
                ' columns from column 60; the description, cut to 27 characters, follows at column
                ' 67.
                supMontaLinha(locLinha, Format6(snpParametro("cdMaterial").Value, "000000") & "-", 7, "D", 60)
                supMontaLinha(locLinha, Left$(funProcuraDaProduto(CInt(snpParametro("cdMaterial").Value), 1, 0), 27), 27, "E", 67)
                supMontaLinha(locLinha, funProcuraSgUnidadeMedidaMaterial(CInt(snpParametro("cdMaterial").Value)), 3, "E", 94)
                supMontaLinha(locLinha, Format6(snpParametro("qtdeRequisitada").Value, glbMascaraQtdeMaterial.Mascara), 16, "D", 104)
                ' The row's destination (requested) warehouse is passed as parcdAlmoxOrigem and
                ' its own (requesting) warehouse as parcdAlmoxDestino, which matches how
                ' funCalcPendente searches SolicitacaoTransferencia and the shipping movements.
                supMontaLinha(locLinha, Format6(funCalcPendente(CInt(snpParametro("cdMaterial").Value), CStr(snpParametro("nrDocumento").Value), CShort(snpParametro("cdAlmoxarifadoDestino").Value), CShort(snpParametro("cdAlmoxarifado").Value), CInt(snpParametro("qtdeRequisitada").Value)), glbMascaraQtdeMaterial.Mascara), 16, "D", 125)

                ' The column titles are printed before the line whenever the shared
                ' glbSaltouPagina flag is set.
                If glbSaltouPagina Then
                    supImprimeLinha(clcCab1, "<N>")
                End If

                supImprimeLinha(locLinha, "")


                snpParametro.MoveNext()
            Loop

            snpParametro.Close()

            ' Restores the normal cursor; the caller switched to the hourglass before calling.
            Screen6.MousePointer = MousePointerConstants.vbDefault

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            ' Closes the recordset on the error path as well, so it is released either way.
            snpParametro.Close()

        End Try

    End Sub

    ''' <summary>
    ''' Returns the quantity still to be sent for one material of a request: parQtde minus the
    ''' qtdeTransferida of the shipping movements (cdOperacao 5, from parcdAlmoxOrigem) whose
    ''' document numbers appear as nrTransfEnvio in the matching SolicitacaoTransferencia rows. For
    ''' example, 100 requested with two linked transfers of 30 and 50 gives 20. With no matching
    ''' request row nothing has been sent, so parQtde comes back unchanged; if a query cannot be
    ''' opened, or an error occurs, it returns 0.
    ''' </summary>
    Public Function funCalcPendente(parcdMaterial As Int32, parnrSolicitacao As String, parcdAlmoxOrigem As Int16, parcdAlmoxDestino As Int16, parQtde As Int32) As Int32

        Dim snpTemp As DAORecordset
        Dim snpTransf As DAORecordset
        Dim scrSQL As New System.Text.StringBuilder
        Dim intRetorno As Int32
        Dim intTransf As Int32

        Try

            intRetorno = 0
            intTransf = 0
            scrSQL.Clear()
            ' Double quotes inside the request number are doubled so the value stays a single
            ' string literal in the SQL.
            scrSQL.AppendLine("Select * from SolicitacaoTransferencia where nrSolicitacao = """ & Replace(parnrSolicitacao, """", """""") & """")
            scrSQL.AppendLine(" and cdAlmoxarifadoSolicitante = " & parcdAlmoxDestino)
            scrSQL.AppendLine(" and cdAlmoxarifadoSolicitado = " & parcdAlmoxOrigem)

            If Not supCreateRecordset(scrSQL.ToString, 0, glbDatabase, glbDataBaseODBC, RecordsetTypeSnapshot, glbPlataforma, snpTemp) Then
                Return intRetorno
            End If

            If snpTemp.EOF Then
                intRetorno = parQtde
            Else
                Do While Not snpTemp.EOF
                    scrSQL.Clear()
                    scrSQL.AppendLine("Select * from Movimento where cdAlmoxarifado = " & parcdAlmoxOrigem)
                    scrSQL.AppendLine(" and cdOperacao = 5 ")
                    scrSQL.AppendLine(" and nrDocumento =""" & snpTemp("nrTransfEnvio").Value & """")
                    scrSQL.AppendLine(" and cdMaterial = " & parcdMaterial)

                    If Not supCreateRecordset(scrSQL.ToString, 0, glbDatabase, glbDataBaseODBC, RecordsetTypeSnapshot, glbPlataforma, snpTransf) Then
                        snpTemp.Close()
                        Return intRetorno
                    End If

                    ' Only the first matching movement row is read for each linked transfer
                    ' document; when there is no row, nothing is added.
                    If Not snpTransf.EOF Then
                        intTransf = intTransf + snpTransf("qtdeTransferida").Value
                    End If
                    snpTransf.Close()
                    snpTemp.MoveNext()

                Loop
            End If
            snpTemp.Close()

            ' Also covers the empty case: intTransf is still 0 there, so the result equals
            ' parQtde. The result goes negative if more was transferred than requested.
            intRetorno = parQtde - intTransf

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            intRetorno = 0
        End Try

        Return intRetorno

    End Function
#End Region

    ''' <summary>
    ''' Centres the form, applies the user's button permissions, then loads the default filters.
    ''' </summary>
    Sub Form_Load()

        Try

            'Centraliza Form
            supCentralizaForm(Form)

            ' Habilitar permissões para menu de contexto
            supAtribuiPermissaoBotoes(Form)

            ' Inicializar campos
            subInicializaCampos()

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    Sub Form_Paint()

        Try

            ' The flag is cleared before the call, so later paints skip supLimpaForm even if it
            ' raises an error.
            If glfPrimeiraVez Then
                glfPrimeiraVez = False
                supLimpaForm(Form)
            End If

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the paged material lookup; a non-empty glbItemSelect means the user picked an item.
    ''' </summary>
    Sub mskCdMaterial_ButtonClick()

        Try

            sugConsultaTabelaPaginada(Form, CTETabela58, False)

            If glbItemSelect <> "" Then

                mskCdMaterial.Text = CStr(glbItemSelect)
                ' Sends a Tab keystroke so focus moves on as if the user had tabbed out, which
                ' lets the field's Leave checks run on the chosen code.
                SendKeys("{TAB}", False)

            End If

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' An empty code is accepted. Otherwise the code must exist in Produto with tpMaterial 1, and
    ''' its description is shown beside the field.
    ''' </summary>
    Sub mskCdMaterial_Leave()

        Dim snpTemp As DAORecordset

        Try

            If Not supValidaCampo(mskCdMaterial) Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(mskCdMaterial.Text) Then
                Exit Sub
            End If

            ' The typed code goes into the SQL as a bare number, without quotes.
            glbSQL = " SELECT daMaterial FROM Produto WHERE cdMaterial = " & mskCdMaterial.Text
            glbSQL = glbSQL & " AND tpMaterial = 1"


            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, RecordsetTypeSnapshot, glbPlataforma, snpTemp) Then
                Exit Sub
            End If

            If snpTemp.EOF Then
                supSMsgBox("Material não cadastrado.", vbExclamation)
                ' supVoltaCampo hands focus back to the field so the value can be corrected.
                supVoltaCampo(mskCdMaterial)
                snpTemp.Close()
                Exit Sub
            End If

            mskCdMaterial.Description = snpTemp("daMaterial").Value
            snpTemp.Close()

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub

    ''' <summary>
    ''' Both dates must pass supValidaData, which also refreshes locdtFinal and locdtInicial, and
    ''' the end date may not come before the start date.
    ''' </summary>
    Sub mskdtFinal_Leave()

        Try

            If Not supValidaCampo(mskdtFinal) Then
                Exit Sub
            End If

            If Not supValidaData(mskdtFinal, locdtFinal) Then
                Exit Sub
            End If

            If Not supValidaData(mskdtInicial, locdtInicial) Then
                Exit Sub
            End If

            ' DateDiff from end to start is positive only when the start is later. A start on day
            ' 10 and an end on day 5 of the same month gives 5 and is rejected; equal dates give 0
            ' and pass.
            If DateDiff6("d", mskdtFinal.FormattedText, mskdtInicial.FormattedText) > 0 Then
                supSMsgBox("Data final não pode ser menor que a data inicial!", vbExclamation)
                supVoltaCampo(mskdtFinal)
            End If


        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    Sub mskdtInicial_Leave()

        Try

            If Not supValidaCampo(mskdtInicial) Then
                Exit Sub
            End If

            If Not supValidaData(mskdtInicial, locdtInicial) Then
                Exit Sub
            End If

            If mskdtFinal.Text <> "" Then
                ' Runs only once an end date exists. The arguments are swapped compared with
                ' mskdtFinal_Leave, so the sign flips: a start on day 10 and an end on day 5 gives
                ' -5 here.
                If DateDiff6("d", mskdtInicial.FormattedText, mskdtFinal.FormattedText) < 0 Then
                    supSMsgBox("Data final não pode ser menor que a data inicial!", vbExclamation)
                    supVoltaCampo(mskdtInicial)
                End If
            End If

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' funConsultaTabela takes no query text, so this fills the shared glbSQL just before the call,
    ''' narrowed by any warehouses already entered.
    ''' </summary>
    Sub mskNrSolicitacao_ButtonClick()

        Try


            ' Returns distinct pairs of requested warehouse and document number for cdOperacao 14,
            ' with the warehouse description joined from Almoxarifado.
            glbSQL = "
            select distinct 
                 
                Movimento.cdAlmoxarifadoDestino     cdAlmoxarifadoDestino
                ,Movimento.nrDocumento              nrDocumento
                ,Almoxarifado.dsAlmoxarifado        dsAlmoxarifado
                
            from Movimento
            inner join Almoxarifado
            on Movimento.cdAlmoxarifadoDestino = Almoxarifado.cdAlmoxarifado
            WHERE Movimento.cdOperacao = 14 "

            If mskSolicitante.Text <> "" Then
                glbSQL = glbSQL & " and Movimento.cdAlmoxarifado = " & mskSolicitante.Text
            End If

            If mskSolicitado.Text <> "" Then
                glbSQL = glbSQL & " and Movimento.cdAlmoxarifadoDestino = " & mskSolicitado.Text
            End If

            glbSQL = glbSQL & " order by Movimento.cdAlmoxarifadoDestino, nrDocumento"

            funConsultaTabela(CTETabela69, "", False)

            If glbItemSelect <> "" Then

                mskNrSolicitacao.Text = CStr(glbItemSelect)
                SendKeys("{TAB}", False)

            End If

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Checks only that some cdOperacao 14 movement has this document number; the warehouses
    ''' entered play no part. An unknown number is cleared before focus returns to the field.
    ''' </summary>
    Sub mskNrSolicitacao_Leave()

        Dim snpTemp As DAORecordset

        Try

            If Trim(mskNrSolicitacao.Text) <> "" Then


                glbSQL = "Select dtMovimento, cdAlmoxarifadoDestino, cdMaterial, qtdeRequisitada"
                glbSQL = glbSQL & " from Movimento"
                glbSQL = glbSQL & " where cdOperacao = 14"
                glbSQL = glbSQL & " And nrDocumento = """ & Replace(mskNrSolicitacao.Text, """", """""") & """"

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, RecordsetTypeSnapshot, glbPlataforma, snpTemp) Then
                    Exit Sub
                End If

                If snpTemp.EOF Then
                    supSMsgBox("Solicitação inexistente!", vbExclamation)
                    mskNrSolicitacao.Clear()
                    supVoltaCampo(mskNrSolicitacao)
                    snpTemp.Close()
                    Exit Sub
                End If
                snpTemp.Close()

            End If

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub


    ''' <summary>
    ''' The managing unit text is passed to the lookup through glbCondicaoSQL; an empty unit passes
    ''' an empty condition.
    ''' </summary>
    Sub mskSolicitado_ButtonClick()

        Try

            glbCondicaoSQL = Trim(mskUnidadeGestora.Text)
            funConsultaTabela(CTETabela80, "", False)

            If glbItemSelect <> "" Then

                mskSolicitado.Text = CStr(glbItemSelect)
                SendKeys("{TAB}", False)

            End If

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Checks run in this order: rights under the managing unit, existence through the description
    ''' lookup, difference from the requesting warehouse, then the transfer status check. Each
    ''' failure returns focus to the field and stops.
    ''' </summary>
    Sub mskSolicitado_Leave()

        Try

            If Not supValidaCampo(mskSolicitado) Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(mskSolicitado.Text) Then
                lblSolicitado.Caption = ""
                Exit Sub
            End If

            locMensagem = ""

            ' The unit check is skipped when no unit is given or its code is 9990 or above, for
            ' example 9995. And evaluates both sides; Val of an empty text gives 0.
            If mskUnidadeGestora.Text <> "" And Val(mskUnidadeGestora.Text) < 9990 Then
                'Verificar permissão de UG do Almoxarifado
                If Not fugValidaAlmoxarifadoPorUGInformada(CInt(mskSolicitado.Text), CInt(mskUnidadeGestora.Text), locMensagem) Then
                    supSMsgBox(locMensagem, vbExclamation)
                    supVoltaCampo(mskSolicitado)
                    Exit Sub
                End If
                lblSolicitado.Caption = funProcuraDsAlmoxarifado(CShort(mskSolicitado.Text))
            Else
                lblSolicitado.Caption = funProcuraDsAlmoxarifado(CShort(mskSolicitado.Text))
            End If

            ' An empty description is treated as an unregistered warehouse.
            If lblSolicitado.Caption = "" Then
                supSMsgBox("Almoxarifado não cadastrado !", vbExclamation)
                supVoltaCampo(mskSolicitado)
                Exit Sub
            End If

            ' Não permitir que o almoxarifado solicitado seja igual ao solicitante
            If mskSolicitado.Text <> "" Then
                ' This equality test exists only here, so it runs when leaving the
                ' requested-warehouse field and not the requesting one; the two values are
                ' compared as text.
                If mskSolicitado.Text = mskSolicitante.Text Then
                    supSMsgBox("O Almoxarifado Solicitado não pode ser igual ao Almoxarifado Solicitante!", vbExclamation)
                    supVoltaCampo(mskSolicitado)
                    Exit Sub
                End If
            End If

            'Verificar se o Almoxarifado está com o Status de Transferência ATIVO
            If funAlmoxarifadoTransferencia(CShort(mskSolicitado.Text), True) Then
                ' A True result from funAlmoxarifadoTransferencia rejects the warehouse; this
                ' handler shows no message of its own.
                supVoltaCampo(mskSolicitado)
                Exit Sub
            End If

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as mskSolicitado_ButtonClick, using the requesting-warehouse table.
    ''' </summary>
    Sub mskSolicitante_ButtonClick()

        Try

            glbCondicaoSQL = Trim(mskUnidadeGestora.Text)
            funConsultaTabela(CTETabela16, "", False)


            If glbItemSelect <> "" Then

                mskSolicitante.Text = CStr(glbItemSelect)
                SendKeys("{TAB}", False)

            End If

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Same sequence as mskSolicitado_Leave, plus a check that the current user may access this
    ''' warehouse; the comparison with the requested warehouse is left to mskSolicitado_Leave.
    ''' </summary>
    Sub mskSolicitante_Leave()

        Try

            If Not supValidaCampo(mskSolicitante) Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(mskSolicitante.Text) Then
                lblSolicitante.Caption = ""
                Exit Sub
            End If

            locMensagem = ""

            If mskUnidadeGestora.Text <> "" And Val(mskUnidadeGestora.Text) < 9990 Then
                'Verificar permissão de UG do Almoxarifado
                If Not fugValidaAlmoxarifadoPorUGInformada(CInt(mskSolicitante.Text), CInt(mskUnidadeGestora.Text), locMensagem) Then
                    supSMsgBox(locMensagem, vbExclamation)
                    supVoltaCampo(mskSolicitante)
                    Exit Sub
                End If
                lblSolicitante.Caption = funProcuraDsAlmoxarifado(CShort(mskSolicitante.Text))
            Else
                lblSolicitante.Caption = funProcuraDsAlmoxarifado(CShort(mskSolicitante.Text))
            End If

            If lblSolicitante.Caption = "" Then
                supSMsgBox("Almoxarifado não cadastrado !", vbExclamation)
                supVoltaCampo(mskSolicitante)
                Exit Sub
            End If

            If Not funPermissaoAlmoxarifado(CShort(mskSolicitante.Text)) Then
                supSMsgBox("M0002 - Acesso não permitido a este almoxarifado!", vbExclamation)
                supVoltaCampo(mskSolicitante)
                Exit Sub
            End If


            'Verificar se o Almoxarifado está com o Status de Transferência ATIVO
            If funAlmoxarifadoTransferencia(CShort(mskSolicitante.Text), True) Then
                supVoltaCampo(mskSolicitante)
                Exit Sub
            End If


        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Checks the dates and status boxes and builds a cdOperacao 14 Movimento query from every
    ''' filled filter. It then prints the report and resets the form; an empty result also resets
    ''' the form.
    ''' </summary>
    Sub sbbButtonBar_Imprime()

        Dim snpTemp As DAORecordset

        Try

            'verificação do preenchimento das datas
            If Not supValidaData(mskdtInicial, locdtInicial) Then
                Exit Sub
            End If

            If Not supValidaData(mskdtFinal, locdtFinal) Then
                Exit Sub
            End If

            ' At least one status box must be ticked, because with both unticked the NOT EXISTS
            ' and EXISTS conditions together would exclude every row.
            If chkAtendidas.Value = False And chkPendente.Value = False Then
                supSMsgBox("Atenção! Ao menos uma das opções deve ser selecionada (Atendidas/Pendentes)!", vbExclamation)
                supVoltaCampo(chkAtendidas)
                Exit Sub
            End If

            glbSQL = "select Movimento.* from Movimento "
            glbSQL = glbSQL & " Where cdOperacao = 14"

            If mskSolicitante.Text <> "" Then
                glbSQL = glbSQL & " And cdAlmoxarifado = " & mskSolicitante.Text
            End If

            If mskSolicitado.Text <> "" Then
                glbSQL = glbSQL & " And cdAlmoxarifadoDestino = " & mskSolicitado.Text
            End If

            If mskNrSolicitacao.Text <> "" Then
                glbSQL = glbSQL & " And nrDocumento = """ & Replace(mskNrSolicitacao.Text, """", """""") & """"
            End If


            If mskCdMaterial.Text <> "" Then
                glbSQL = glbSQL & " And cdMaterial = " & mskCdMaterial.Text
            End If


            If mskdtInicial.Text <> "" Then
                ' Dates are written as #mm/dd/yyyy# literals whatever the display order, using the
                ' validated locdt values; both bounds are inclusive.
                glbSQL = glbSQL & " And dtMovimento >= #" & Format6(locdtInicial, "mm/dd/yyyy") & "# "
            End If

            If mskdtFinal.Text <> "" Then
                glbSQL = glbSQL & " And dtMovimento <= #" & Format6(locdtFinal, "mm/dd/yyyy") & "# "
            End If

            ' Rows are always limited to warehouses that the current user, glbCdUsuario, holds in
            ' PermissaoAlmoxarifado.
            glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado IN"
            glbSQL = glbSQL & " (SELECT PermissaoAlmoxarifado.cdAlmoxarifado FROM PermissaoAlmoxarifado"
            glbSQL = glbSQL & " WHERE PermissaoAlmoxarifado.cdUsuario = " & glbCdUsuario
            glbSQL = glbSQL & ")"

            ' Uses the same 9990 threshold as the warehouse fields: only a unit below it limits
            ' rows to its warehouses through UNIDADEGESTORAxALMOXARIFADO.
            If mskUnidadeGestora.Text <> "" And Val(mskUnidadeGestora.Text) < 9990 Then
                glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado IN"
                glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM UNIDADEGESTORAxALMOXARIFADO"
                glbSQL = glbSQL & " WHERE UNIDADEGESTORAxALMOXARIFADO.cdUnidadeGestora = " & mskUnidadeGestora.Text
                glbSQL = glbSQL & ")"
            End If

            'Verificar checkBox Pendente e Atendida
            If chkAtendidas.Value = False Then
                ' A request counts as attended when a SolicitacaoTransferencia row has its number
                ' and both of its warehouses. Unticking Atendidas keeps only rows without such a
                ' row, unticking Pendentes keeps only rows with one, and with both ticked no
                ' status filter is added. Because this is an existence test, a request that still
                ' shows a pending quantity can fall in the attended set.
                glbSQL = glbSQL & " AND NOT EXISTS ("
                glbSQL = glbSQL & " Select * from SolicitacaoTransferencia where nrSolicitacao = nrDocumento"
                glbSQL = glbSQL & " and cdAlmoxarifadoSolicitante = cdAlmoxarifado and cdAlmoxarifadoSolicitado = cdAlmoxarifadoDestino)"
            End If

            If chkPendente.Value = False Then
                glbSQL = glbSQL & " AND EXISTS ("
                glbSQL = glbSQL & " Select * from SolicitacaoTransferencia where nrSolicitacao = nrDocumento"
                glbSQL = glbSQL & " and cdAlmoxarifadoSolicitante = cdAlmoxarifado and cdAlmoxarifadoSolicitado = cdAlmoxarifadoDestino)"
            End If

            glbSQL = glbSQL & " Order by cdAlmoxarifado, cdAlmoxarifadoDestino, cdMaterial"

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, RecordsetTypeSnapshot, glbPlataforma, snpTemp) Then
                Exit Sub
            End If

            If snpTemp.EOF Then
                supSMsgBox("Não existem Solicitações de Transferência para a seleção!", vbExclamation)
                snpTemp.Close()
                Screen6.MousePointer = MousePointerConstants.vbDefault
                ' The filters are cleared even when nothing was found.
                sbbButtonBar_Limpa()
                Exit Sub
            End If

            Screen6.MousePointer = MousePointerConstants.vbDefault

            'Montagem dos titulos do relatório

            locCabecalho = "<@" & glbGenericas.NomeCliente & "@>"

            ' The title is a chain of <@...@> segments: the customer name, then a status label
            ' that is blank when both boxes are ticked, then the period built from the validated
            ' dates.
            If chkAtendidas.Value = 1 And chkPendente.Value = 1 Then
                locCabecalho = locCabecalho & "<@ @>"
            ElseIf chkAtendidas.Value = 1 Then
                locCabecalho = locCabecalho & "<@ATENDIDAS@> "
            Else
                locCabecalho = locCabecalho & "<@PENDENTES@> "
            End If

            locCabecalho = locCabecalho & " <@ Período de:  " & locdtInicial & " até " & locdtFinal & "@>"

            ' If the report cannot be started, the recordset is closed here, because
            ' subMontaRelatorioSolicitacao will not run to close it.
            If Not supInicializaRelatorio(CTEReport61, locCabecalho, Nothing) Then
                snpTemp.Close()
                Exit Sub
            End If

            Screen6.MousePointer = MousePointerConstants.vbHourglass
            ' Ownership of the recordset passes here; subMontaRelatorioSolicitacao closes it.
            subMontaRelatorioSolicitacao(snpTemp)
            supFinalizaRelatorio(Nothing)

            Screen6.MousePointer = MousePointerConstants.vbDefault

            sbbButtonBar_Limpa()


        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Resets the filters and moves focus to the managing unit, which subInicializaCampos has just
    ''' enabled again.
    ''' </summary>
    Sub sbbButtonBar_Limpa()

        Try

            subInicializaCampos()
            supVoltaCampo(mskUnidadeGestora)

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Widens the unit lookup through glbCondicaoSQL so codes above 9990 are also offered;
    ''' warehouses picked while the unit is empty are cleared first, as in mskUnidadeGestora_Enter.
    ''' </summary>
    Sub mskUnidadeGestora_ButtonClick()

        Try

            'fica possível consultar unidades gestoras inclusive 
            'aquelas - torravo (maiores que 9990). 
            'E quando vai listar almoxarifados (duplo-clique), 
            'somente serão listados os almoxarifados vinculados a unidade gestora selecionada

            If Not String.IsNullOrEmpty(mskSolicitante.Text) And String.IsNullOrEmpty(mskUnidadeGestora.Text) Then
                mskSolicitante.Clear()
                mskSolicitante.Enabled = True
            End If

            If Not String.IsNullOrEmpty(mskSolicitado.Text) And String.IsNullOrEmpty(mskUnidadeGestora.Text) Then
                mskSolicitado.Clear()
                mskSolicitado.Enabled = True
            End If

            glbCondicaoSQL = "OR UG.cdUnidadeGestora > 9990"
            funConsultaTabela(CTETabela78, "", False) 'tabela auxiliar com as unidades gestoras(9990)

            ' This handler tests for Null rather than empty text, and resets glbItemSelect to
            ' Null6 after use so a stale pick is not read again.
            If Not IsNull(glbItemSelect) Then
                'Separa o item selecionado
                mskUnidadeGestora.Text = CStr(glbItemSelect)
                glbItemSelect = Null6
                SendKeys("{TAB}", False)
            End If

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Entering an empty unit while warehouses are filled clears and re-enables those warehouse
    ''' fields, so warehouses picked without a unit do not carry over once a unit is chosen.
    ''' </summary>
    Sub mskUnidadeGestora_Enter()

        Try

            If Not String.IsNullOrEmpty(mskSolicitante.Text) And String.IsNullOrEmpty(mskUnidadeGestora.Text) Then
                mskSolicitante.Clear()
                mskSolicitante.Enabled = True
            End If

            If Not String.IsNullOrEmpty(mskSolicitado.Text) And String.IsNullOrEmpty(mskUnidadeGestora.Text) Then
                mskSolicitado.Clear()
                mskSolicitado.Enabled = True
            End If


        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Checks the user's right to the unit and shows its description, then disables the field even
    ''' when it was left empty; only subInicializaCampos enables it again.
    ''' </summary>
    Sub mskUnidadeGestora_Leave()

        Try

            If Not supValidaCampo(mskUnidadeGestora) Then
                Exit Sub
            End If


            If mskUnidadeGestora.Text <> "" Then

                If Not fugValidaPermissaoUG(glbCdUsuario, CInt(Trim(mskUnidadeGestora.Text)), True) Then
                    supVoltaCampo(mskUnidadeGestora)
                    Exit Sub
                End If

                mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(CInt(mskUnidadeGestora.Text))

            End If



            mskUnidadeGestora.Enabled = False

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

#End Region


    ''' <summary>
    ''' The form is handed to the SUControlador base, and the handlers reach it through Form.
    ''' </summary>
    Public Sub New(parForm As ISUForm)
        MyBase.New(parForm)
    End Sub
End Class
