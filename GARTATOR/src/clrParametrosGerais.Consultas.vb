' Event handlers and one loader for the general-parameters screen: lookup buttons fill masked code
' fields, and the receipt-note section loads a per-warehouse sequence grid for a chosen year. Most
' lookups leave a query in glbSQL, call funConsultaTabela, copy glbItemSelect into the field,
' clear it and send Tab to move focus on. The receipt-note path runs from chkNotaRecebimento_Click
' or mskAno_Leave into funCarregaNotaRecebimento, which refills the class array
' locNotaRecebimento; the grid row count is then taken from that array. Every method catches its
' own exceptions and shows a translated message through supSMsgBox instead of passing the error
' on.
Imports CM.Comum
Imports SULibrary
Imports [AS].Comum
Imports VBLibrary

Partial Public Class clrParametrosGerais
    Inherits SUControlador

    ''' <summary>
    ''' Control references that the handlers below read and set; the masked fields receive codes
    ''' picked in the lookups.
    ''' </summary>
    Public WithEvents mskcdPais As SUControls.ISUMask
    Public WithEvents mskcdUF As SUControls.ISUMask
    Public WithEvents mskcdMunicipio As SUControls.ISUMask
    Public WithEvents mskcdRequisicao As SUControls.ISUMask
    Public WithEvents mskcdRecibo As SUControls.ISUMask
    Public WithEvents mskcdDevRequisicao As SUControls.ISUMask
    Public WithEvents mskcdDevNota As SUControls.ISUMask
    Public WithEvents mskcdTransferencia As SUControls.ISUMask
    Public WithEvents mskcdAcerto As SUControls.ISUMask
    Public WithEvents mskcdPedido As SUControls.ISUMask
    Public WithEvents mskcdEtiquetaMaterial As SUControls.ISUMask
    ''' <summary>
    ''' chkNotaRecebimento turns the year field, the grid and the three print options on or off
    ''' together; see chkNotaRecebimento_Click.
    ''' </summary>
    Public WithEvents chkNotaRecebimento As SUControls.ISUCheckBox
    Public WithEvents mskAno As SUControls.ISUMask
    Public WithEvents trgNotaRecebimento As SUControls.ISUGrid
    Public WithEvents optImprimeNotaRecebimento As SUControls.ISUOptionButton
    Public WithEvents optFormataNotaRecebimento As SUControls.ISUOptionButton
    Public WithEvents optNaoImprimeNotaRecebimento As SUControls.ISUOptionButton
    Public WithEvents SSTab As SUControls.ISUSSTab
    Public WithEvents chkValidaNFe As SUControls.ISUCheckBox
    Public WithEvents mskcdPedidoBens As SUControls.ISUMask
    Public WithEvents mskcdPedidoObras As SUControls.ISUMask
    Public WithEvents mskcdRequisicaoBens As SUControls.ISUMask
    Public WithEvents mskcdRequisicaoObras As SUControls.ISUMask
    Public WithEvents mskcdAlmoxarifado As SUControls.ISUMask
    Public WithEvents mskcdOrgao As SUControls.ISUMask
    Public WithEvents mskcdProjeto As SUControls.ISUMask

    '----------------------------------------------INÍCIO - FUNÇÕES--------------------------------------------------------------------

    Function funCarregaNotaRecebimento(ByVal pDtAno As Short) As Boolean
        ' Rebuilds locNotaRecebimento for year pDtAno and returns True only when the recordset
        ' opens. Element 0 stays empty and rows start at index 1, so the upper bound equals the
        ' number of warehouses loaded. If the recordset does not open, or an exception occurs, the
        ' result stays False and the array keeps whatever was filled before that point.
        Dim tabNotaRecebimento As DAORecordset
        Try
            ' Resetting to one empty slot makes each call replace the previous year's rows instead
            ' of adding to them.
            ReDim locNotaRecebimento(0)
            funCarregaNotaRecebimento = False

            ' The year test sits in the JOIN condition, not in WHERE, so every warehouse with
            ' INTRANSFERENCIA = 0 is listed even without a row for that year, and ISNULL then
            ' gives it order number 0. Example: a warehouse that only has rows for other years
            ' comes back with NRORDEMNOTA 0 for pDtAno.
            glbSQL = "SELECT ALMOXARIFADO.CDALMOXARIFADO, DSALMOXARIFADO,  ISNULL(NRORDEMNOTA, 0) AS NRORDEMNOTA" &
                     " FROM ALMOXARIFADO LEFT JOIN ALMOXARIFaDONRORDEMNOTA" &
                     " ON ALMOXARIFADO.CDALMOXARIFADO = ALMOXARIFaDONRORDEMNOTA.CDALMOXARIFADO " &
                     " AND DTANO = " & pDtAno &
                     " WHERE INTRANSFERENCIA = 0"
            If supCreateRecordset(glbSQL, OpenForwardOnlyUltimoRegistro + OpenForwardOnlyCarregaTodosRegistros, glbDatabase, glbDataBaseODBC, TableTypeDynaset, glbPlataforma, tabNotaRecebimento) Then
                Do While Not tabNotaRecebimento.EOF
                    ' Grow by one and write into the new last slot; with three warehouses the
                    ' array ends with indexes 0 to 3, and slots 1 to 3 hold data.
                    ReDim Preserve locNotaRecebimento(VB6ArrayMethods.UBound6(locNotaRecebimento, 1) + 1)
                    locNotaRecebimento(VB6ArrayMethods.UBound6(locNotaRecebimento, 1)).cdAlmoxarifado = CStr(tabNotaRecebimento("cdAlmoxarifado").Value)
                    ' The description comes from funProcuraDsAlmoxarifado, called with the code
                    ' converted to Short, and not from the DSALMOXARIFADO column of the query; a
                    ' code outside the Short range raises and ends the load in the Catch.
                    locNotaRecebimento(VB6ArrayMethods.UBound6(locNotaRecebimento, 1)).dsAlmoxarifado = funProcuraDsAlmoxarifado(CShort(tabNotaRecebimento("cdAlmoxarifado").Value))
                    ' Val before CInt turns the column value into a number; nulls were already
                    ' mapped to 0 by ISNULL in the query.
                    locNotaRecebimento(VB6ArrayMethods.UBound6(locNotaRecebimento, 1)).nrOrdemNota = CInt(Val(tabNotaRecebimento("nrOrdemNota").Value))
                    Call tabNotaRecebimento.MoveNext()
                Loop
                Call tabNotaRecebimento.Close()
                ' Reached only after every row is read and the recordset closed; an empty result
                ' still returns True, with an upper bound of 0.
                funCarregaNotaRecebimento = True
            End If

            Exit Function
        Catch excSystem As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Function

    ''' <summary>
    ''' Checking the box sets the year to the current one and loads the grid for it. Unchecking
    ''' empties the array, shrinks the grid to zero rows and selects the do-not-print option before
    ''' disabling all three options.
    ''' </summary>
    Public Sub chkNotaRecebimento_Click()
        Try
            If chkNotaRecebimento.Value Then
                mskAno.Enabled = True
                mskAno.Text = CStr(Year(Now))

                trgNotaRecebimento.Enabled = True
                ' mskAno.Text is converted to Short for the call. The grid row count below is set
                ' even when the load fails, from whatever the array then holds.
                If Not funCarregaNotaRecebimento(mskAno.Text) Then
                    Call supSMsgBox("Sequência da Ordem de Recebimento de Nota não localizado.", vbExclamation)
                End If
                ' Rows equals the upper bound because slot 0 is unused: four loaded warehouses
                ' give UBound 4 and four grid rows.
                trgNotaRecebimento.Rows = VB6ArrayMethods.UBound6(locNotaRecebimento, 1)
                trgNotaRecebimento.Refresh(0)
                optImprimeNotaRecebimento.Enabled = True
                optFormataNotaRecebimento.Enabled = True
                optNaoImprimeNotaRecebimento.Enabled = True
            Else
                mskAno.Clear()
                mskAno.Enabled = False

                ReDim locNotaRecebimento(0)
                trgNotaRecebimento.Rows = VB6ArrayMethods.UBound6(locNotaRecebimento, 1)
                trgNotaRecebimento.Refresh(0)
                trgNotaRecebimento.Enabled = False
                ' The do-not-print option is selected before the options are disabled, so the
                ' saved choice matches the unchecked state.
                optNaoImprimeNotaRecebimento.Value = True
                optImprimeNotaRecebimento.Enabled = False
                optFormataNotaRecebimento.Enabled = False
                optNaoImprimeNotaRecebimento.Enabled = False
            End If
        Catch excSystem As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Runs the common field validation first and stops if it fails. When the handle of the form's
    ''' active control equals the handle passed for chkControlaUsuarioOrgao, the tab strip switches
    ''' to tab 7.
    ''' </summary>
    Public Sub chkValidaNFe_Leave(ByVal FormActiveControlhWnd As Integer, ByVal chkControlaUsuarioOrgaohWnd As Integer)
        Try
            If Not supValidaCampo(chkValidaNFe) Then Exit Sub

            If FormActiveControlhWnd = chkControlaUsuarioOrgaohWnd Then
                SSTab.Tab = 7
            End If
        Catch excSystem As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Val returns 0 for empty or non-numeric text, so entering a blank year field fills in the
    ''' current year and selects it for overtyping.
    ''' </summary>
    Public Sub mskAno_Enter()
        Try
            If Val(mskAno.Text) = 0 Then
                mskAno.Text = CStr(Year(Today))
                Call supSelecionaCampo(mskAno)
            End If
        Catch excSystem As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Validates the year and then reloads the grid for it. An empty field is refilled with the
    ''' current year and focus goes back to it. A year below 1900 is rejected with a message. In
    ''' both cases the tab strip shows tab 2 and no reload happens.
    ''' </summary>
    Public Sub mskAno_Leave()
        Try
            If Not supValidaCampo(mskAno) Then Exit Sub

            If Not supCampoPreenchido(mskAno) Then
                SSTab.Tab = 2
                mskAno.Text = CStr(Year(Today))
                Call supSelecionaCampo(mskAno)
                supVoltaCampo(mskAno)
                Exit Sub
            End If

            ' Example: 1899 is rejected here, while 1900 goes on to the reload.
            If Val(mskAno.Text) < 1900 Then
                supVoltaCampo(mskAno)
                SSTab.Tab = 2
                supSMsgBox("Data inválida!", vbExclamation)
                supVoltaCampo(mskAno)
                Exit Sub
            End If

            If Not funCarregaNotaRecebimento(mskAno.Text) Then
                Call supSMsgBox("Sequência da Ordem de Recebimento de Nota não localizado.", vbExclamation)
            End If
            ' The row count follows the array even when the load reported failure.
            trgNotaRecebimento.Rows = VB6ArrayMethods.UBound6(locNotaRecebimento, 1)
            trgNotaRecebimento.Refresh(0)
            ' The tab strip moves on to tab 3 after the reload only when supAmbienteDesktop
            ' returns False.
            If Not supAmbienteDesktop() Then SSTab.Tab = 3
        Catch excSystem As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Pedido, PedidoBens and PedidoObras all filter on tpRelatorio 'P', so the three buttons offer
    ''' the same list of report parameters.
    ''' </summary>
    Public Sub mskcdPedidoBens_ButtonClick()
        Try
            Call VB6Methods.DoEvents6()
            glbSQL = "SELECT * FROM ParametroRelatorioVariavel " _
                   & "WHERE tpRelatorio = 'P'"

            ' The report query is left in glbSQL for funConsultaTabela. The chosen value comes
            ' back in glbItemSelect, and an empty string means nothing was chosen.
            Call funConsultaTabela(28, "", False)
            If glbItemSelect <> "" Then
                mskcdPedidoBens.Text = glbItemSelect
                ' Clearing glbItemSelect keeps this pick out of the next lookup's empty check; the
                ' Tab keystroke then moves focus past the filled field.
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If
            Exit Sub
        Catch excSystem As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as mskcdPedidoBens_ButtonClick, writing into mskcdPedidoObras.
    ''' </summary>
    Public Sub mskcdPedidoObras_ButtonClick()
        Try
            Call VB6Methods.DoEvents6()
            glbSQL = "SELECT * FROM ParametroRelatorioVariavel " _
                   & "WHERE tpRelatorio = 'P'"

            Call funConsultaTabela(28, "", False)
            If glbItemSelect <> "" Then
                mskcdPedidoObras.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If
            Exit Sub
        Catch excSystem As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' RequisicaoBens, RequisicaoObras and Requisicao share the 'R' filter and so list the same
    ''' entries.
    ''' </summary>
    Public Sub mskcdRequisicaoBens_ButtonClick()
        Try
            Call VB6Methods.DoEvents6()
            glbSQL = "SELECT * FROM ParametroRelatorioVariavel " _
                   & "WHERE tpRelatorio = 'R'"

            Call funConsultaTabela(28, "", False)
            If glbItemSelect <> "" Then
                mskcdRequisicaoBens.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If
            Exit Sub
        Catch excSystem As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as mskcdRequisicaoBens_ButtonClick, writing into mskcdRequisicaoObras.
    ''' </summary>
    Public Sub mskcdRequisicaoObras_ButtonClick()
        Try
            Call VB6Methods.DoEvents6()
            glbSQL = "SELECT * FROM ParametroRelatorioVariavel " _
                   & "WHERE tpRelatorio = 'R'"

            Call funConsultaTabela(28, "", False)
            If glbItemSelect <> "" Then
                mskcdRequisicaoObras.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If
            Exit Sub
        Catch excSystem As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Lists only report parameters whose tpRelatorio is 'A'.
    ''' </summary>
    Public Sub mskcdAcerto_ButtonClick()
        Try
            Call VB6Methods.DoEvents6()
            glbSQL = "SELECT * FROM ParametroRelatorioVariavel " _
                   & "WHERE tpRelatorio = 'A'"

            Call funConsultaTabela(28, "", False)
            If glbItemSelect <> "" Then
                mskcdAcerto.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If
            Exit Sub
        Catch excSystem As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the report lookups, this one sets up the generic lookup through globals: the title,
    ''' the displayed fields with their headers, and glbRetorno set to the code column before
    ''' supConsultaTabela2 runs.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_ButtonClick()
        Try
            glbTituloConsulta = "Almoxarifado"
            glbNomeTabela = ""
            glbCampo = "cdAlmoxarifado dsAlmoxarifado"
            glbNomeColunas = "[Código] [Descrição]"
            glbTamanhoColunas = ""

            glbRetorno = "cdAlmoxarifado"

            glbSQL = "SELECT * FROM Almoxarifado "
            glbSQL = glbSQL & " ORDER BY dsAlmoxarifado "

            ' Platform 1 gets an empty connect string; any other platform passes the connect
            ' string of the ODBC database to the lookup.
            If glbPlataforma = 1 Then
                glbConnect = ""
            Else
                glbConnect = glbDataBaseODBC.Connect
            End If

            ' The query is passed as an argument and also left in glbSQL; the picked code is then
            ' read from glbItemSelect.
            Call supConsultaTabela2("", glbSQL, 0, Nothing)
            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If

            Exit Sub
        Catch excSystem As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Lists only report parameters whose tpRelatorio is 'N'.
    ''' </summary>
    Public Sub mskcdDevNota_ButtonClick()
        Try
            Call VB6Methods.DoEvents6()
            glbSQL = "SELECT * FROM ParametroRelatorioVariavel " _
                   & "WHERE tpRelatorio = 'N'"

            Call funConsultaTabela(28, "", False)
            If glbItemSelect <> "" Then
                mskcdDevNota.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If
            Exit Sub
        Catch excSystem As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Lists only report parameters whose tpRelatorio is 'D'.
    ''' </summary>
    Public Sub mskcdDevRequisicao_ButtonClick()
        Try
            Call VB6Methods.DoEvents6()
            glbSQL = "SELECT * FROM ParametroRelatorioVariavel " _
                   & "WHERE tpRelatorio = 'D'"

            Call funConsultaTabela(28, "", False)
            If glbItemSelect <> "" Then
                mskcdDevRequisicao.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If
            Exit Sub
        Catch excSystem As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Lists every row of ParametroEtiqueta, with no filter.
    ''' </summary>
    Public Sub mskcdEtiquetaMaterial_ButtonClick()
        Try
            Call VB6Methods.DoEvents6()
            glbSQL = "SELECT * FROM ParametroEtiqueta"

            Call funConsultaTabela(28, "", False)
            If glbItemSelect <> "" Then
                mskcdEtiquetaMaterial.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If
            Exit Sub
        Catch excSystem As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub

    'Chama a Tela de Municipio
    Public Sub mskcdMunicipio_ButtonClick()
        ' The country must exist and the UF must be valid for it before the city lookup opens.
        ' Each failure shows a message, sends focus back to the failing field and stops.
        Try
            If Not funConsistePais(mskcdPais.Text) Then
                Call supSMsgBox("País não cadastrado ou inválido.", vbExclamation)
                supVoltaCampo(mskcdPais)
                Exit Sub
            ElseIf Not funConsisteUF(mskcdPais.Text, mskcdUF.Text) Then
                Call supSMsgBox("Unidade Federativa não informada ou inválida.", vbExclamation)
                supVoltaCampo(mskcdUF)
                Exit Sub
            End If

            glbSQL = "SELECT cdPais, cdUF, cdMunicipio, nmMunicipio, sgMunicipio FROM Municipio"
            ' Val turns the field texts into numbers for the filter, so the list holds only cities
            ' of the chosen country and state, ordered by name.
            glbSQL = glbSQL & " WHERE cdPais = " & Val(mskcdPais.Text)
            glbSQL = glbSQL & " AND cdUF = " & Val(mskcdUF.Text)
            glbSQL = glbSQL & " ORDER BY nmMunicipio"
            glbMensagemConsulta = "Não há Municípios cadastrados para esta Unidade da Federação."

            Call funConsultaTabela(14, "", False)
            If glbItemSelect <> "" Then
                ' The results of the supRetiraRetorno calls go to País, UF and Município in this
                ' order. Reordering these three lines changes which field receives which value.
                mskcdPais.Text = supRetiraRetorno()
                mskcdUF.Text = supRetiraRetorno()
                mskcdMunicipio.Text = supRetiraRetorno()
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If
            Exit Sub
        Catch excSystem As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' No glbSQL is set before this lookup, unlike the report lookups.
    ''' </summary>
    Public Sub mskcdOrgao_ButtonClick()
        Try
            Call VB6Methods.DoEvents6()

            Call funConsultaTabela(7, "", False)
            If glbItemSelect <> "" Then
                mskcdOrgao.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If
            Exit Sub
        Catch excSystem As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub

    'Chama a Tela de País
    Public Sub mskcdPais_ButtonClick()
        Try
            ' The chosen country is taken through supRetiraRetorno rather than read directly from
            ' glbItemSelect.
            Call funConsultaTabela(10, "", False)
            If glbItemSelect <> "" Then
                mskcdPais.Text = supRetiraRetorno()
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If
            Exit Sub
        Catch excSystem As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Same 'P' filter as the PedidoBens and PedidoObras lookups.
    ''' </summary>
    Public Sub mskcdPedido_ButtonClick()
        Try
            Call VB6Methods.DoEvents6()
            glbSQL = "SELECT * FROM ParametroRelatorioVariavel " _
                   & "WHERE tpRelatorio = 'P'"

            Call funConsultaTabela(28, "", False)
            If glbItemSelect <> "" Then
                mskcdPedido.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If
            Exit Sub
        Catch excSystem As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub

    'Chama a Tela de Projeto
    Public Sub mskcdProjeto_ButtonClick()
        Try
            ' No query is prepared here; the code is copied directly from glbItemSelect.
            Call funConsultaTabela(19, "", False)
            If glbItemSelect <> "" Then
                mskcdProjeto.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If
            Exit Sub
        Catch excSystem As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Lists only report parameters whose tpRelatorio is 'E'.
    ''' </summary>
    Public Sub mskcdRecibo_ButtonClick()
        Try
            Call VB6Methods.DoEvents6()
            glbSQL = "SELECT * FROM ParametroRelatorioVariavel " _
                   & "WHERE tpRelatorio = 'E'"

            Call funConsultaTabela(28, "", False)
            If glbItemSelect <> "" Then
                mskcdRecibo.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If
            Exit Sub
        Catch excSystem As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Same 'R' filter as the RequisicaoBens and RequisicaoObras lookups.
    ''' </summary>
    Public Sub mskcdRequisicao_ButtonClick()
        Try
            Call VB6Methods.DoEvents6()
            glbSQL = "SELECT * FROM ParametroRelatorioVariavel " _
                   & "WHERE tpRelatorio = 'R'"

            Call funConsultaTabela(28, "", False)
            If glbItemSelect <> "" Then
                mskcdRequisicao.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If
            Exit Sub
        Catch excSystem As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Lists only report parameters whose tpRelatorio is 'T'.
    ''' </summary>
    Public Sub mskcdTransferencia_ButtonClick()
        Try
            Call VB6Methods.DoEvents6()
            glbSQL = "SELECT * FROM ParametroRelatorioVariavel " _
                   & "WHERE tpRelatorio = 'T'"

            Call funConsultaTabela(28, "", False)
            If glbItemSelect <> "" Then
                mskcdTransferencia.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If
            Exit Sub
        Catch excSystem As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub

End Class
