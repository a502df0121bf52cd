' Drives a form that prints a stock report for the user's permitted storerooms, as of a chosen
' final date, through an embedded Stimulsoft template. The Leave and ButtonClick handlers validate
' the management unit and storeroom filters and fill their descriptions. On print, the first day
' of the final date's month becomes the initial date. A recalculation procedure is rebuilt, then
' run once per matching storeroom, and each run's nonzero rows are copied into a per-storeroom
' global temp table. The temp tables are joined with UNION ALL, totalled per material and unit
' with a unit price, and passed to the report together with signer fields that are saved as
' parameters and reloaded by Form_Load.
Imports SULibrary
Imports SUControls
Imports VBLibrary
Imports VisualBasic6_Support
Imports [AS].Comum.modXLIB
Imports CM.Comum
Imports CM.Comum.modRECALC

Public Class clrRelatorioTCEROCM

    ' Estende a funcionalidade da classe SUCONTROLADOR
    Inherits SUControlador

    ''' <summary>
    ''' Receives the management unit text at print time.
    ''' </summary>
    Private locdsUnidadeGestora As String = ""
    Dim snpUnidadeGestora As DAORecordset

    ''' <summary>
    ''' Template file name, passed to clsRelatorioStimulsoftCM together with the embedded
    ''' CMANEXOTC13 resource.
    ''' </summary>
    Const cARQUIVOMRT = "CMANEXOTC13.MRT"

    ' Construtor da classe
    ' ********************
    Public Sub New(ByVal parForm As ISUForm)

        ' Construtor padrão da superclasse
        ' --------------------------------
        MyBase.New(parForm)

    End Sub

#Region "Propriedades dos Controles"

    Public Property mskcdAlmoxarifado As ISUMask
    Public Property mskUnidadeGestora As ISUMask
    Public Property mskDtInicial As ISUMask
    Public Property mskDtFinal As ISUMask
    ''' <summary>
    ''' optOrdenar0 sorts the printed rows by daMaterial and optOrdenar1 by VlAtual;
    ''' subConfiguraFiltros selects optOrdenar0.
    ''' </summary>
    Public Property optOrdenar0 As ISUOptionButton
    Public Property optOrdenar1 As ISUOptionButton
    ''' <summary>
    ''' optListarDescricao0 prints the full dsMaterial and optListarDescricao1 prints daMaterial
    ''' under the dsMaterial alias; the reset selects optListarDescricao1.
    ''' </summary>
    Public Property optListarDescricao1 As ISUOptionButton
    Public Property sbbButtonBar As ISUButtonBar
    Public Property optListarDescricao0 As ISUOptionButton
    ''' <summary>
    ''' The four signer fields are written to the TCERO* parameters on print and read back in
    ''' Form_Load, so their values carry over between sessions.
    ''' </summary>
    Public Property mskTitularUn As ISUMask
    Public Property mskCargoTitular As ISUMask
    Public Property mskContador As ISUMask
    Public Property mskCRC As ISUMask

#End Region

#Region "Controles Acionados por Evento"

    ''' <summary>
    ''' Lookup 16 gets its condition through the shared global glbCondicaoSQL, which here holds the
    ''' current management unit text.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_ButtonClick()
        Try

            ' Consulta os almoxarifados da Unidade Gestora
            '---------------------------------------------
            glbCondicaoSQL = mskUnidadeGestora.Text
            funConsultaTabela(16, "", False)
            ' An empty glbItemSelect means no row was picked, and the field is left unchanged.
            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = glbItemSelect
                ' Sending TAB moves focus off the field, so mskcdAlmoxarifado_Leave validates the
                ' chosen code.
                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Checks run in this order: basic field validation, an empty code meaning all storerooms,
    ''' membership in the informed management unit, existence, then user permission; each failure
    ''' shows a message and returns focus to the field.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_Leave()
        Dim locscrMessage As String = ""


        Try
            ' Verifica se o campo Unidade Almoxarifado foi preenchido
            ' -------------------------------------------------------
            If Not supValidaCampo(mskcdAlmoxarifado) Then Exit Sub
            If String.IsNullOrEmpty(mskcdAlmoxarifado.Text) Then
                mskcdAlmoxarifado.Description = "Todos"
                Exit Sub
            End If

            ' Verifica se o almoxarifado pertence à Unidade Gestora informada
            ' ----------------------------------------------------------------
            If mskUnidadeGestora.Text <> "" Then
                ' The unit check is skipped when no management unit is filled. CInt on non-numeric
                ' text raises an error that the Catch below reports.
                If Not fugValidaAlmoxarifadoPorUGInformada(CInt(mskcdAlmoxarifado.Text), CInt(mskUnidadeGestora.Text), locscrMessage) Then
                    supSMsgBox(locscrMessage, vbExclamation)
                    supVoltaCampo(mskcdAlmoxarifado)
                    Exit Sub
                End If
            End If

            ' Recupera a descrição do almoxarifado
            ' -------------------------------------
            mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(CShort(mskcdAlmoxarifado.Text))
            ' An empty description is the signal that the code is not registered.
            If (mskcdAlmoxarifado.Description = "") Then
                supSMsgBox("Almoxarifado não cadastrado .", vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If

            ' Verifica se o usuário tem permissão de acesso ao Almoxarifado
            ' --------------------------------------------------------------
            If Not funPermissaoAlmoxarifado(CShort(mskcdAlmoxarifado.Text)) Then
                supSMsgBox("M0002 - Acesso não permitido a este almoxarifado!", vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If


        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' The extra OR clause lets lookup 78 also list codes 9990 and up; the print routine applies no
    ''' unit filter for such codes.
    ''' </summary>
    Public Sub mskUnidadeGestora_ButtonClick()
        Try

            ' Consulta as Unidades Gestoras
            ' -----------------------------
            glbCondicaoSQL = "OR cdUnidadeGestora >= 9990"
            funConsultaTabela(78, "", False)

            If glbItemSelect <> "" Then
                ' The value is taken from supRetiraRetorno, not directly from glbItemSelect, and
                ' its description is filled at once.
                mskUnidadeGestora.Text = supRetiraRetorno()
                mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(CInt(mskUnidadeGestora.Text))

                SendKeys("{TAB}", False)

            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' An empty unit means all units. When the permission check fails, the text is cleared, so
    ''' later steps see an empty unit.
    ''' </summary>
    Public Sub mskUnidadeGestora_Leave()

        If supValidaCampo(mskUnidadeGestora) Then


            If String.IsNullOrEmpty(mskUnidadeGestora.Text) Then
                mskUnidadeGestora.Description = "Todos"
                Exit Sub
            End If

            If Not fugValidaPermissaoUG(CInt(glbCdUsuario), CInt(mskUnidadeGestora.Text), True) Then
                mskUnidadeGestora.Clear()
                supVoltaCampo(mskUnidadeGestora)
                Exit Sub
            End If

            mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(CInt(mskUnidadeGestora.Text))

        End If


    End Sub

#End Region

#Region "Configura"

    ''' <summary>
    ''' Restores the default filters. mskDtInicial stays hidden because printing derives it from the
    ''' final date.
    ''' </summary>
    Private Sub subConfiguraFiltros()

        mskDtInicial.Clear()
        mskDtFinal.Clear()
        mskUnidadeGestora.Clear()
        mskcdAlmoxarifado.Clear()

        mskUnidadeGestora.Enabled = True
        mskDtInicial.Visible = False

        supVoltaCampo(mskUnidadeGestora)
        optOrdenar0.Value = True
        optOrdenar1.Value = False
        optListarDescricao0.Value = False
        optListarDescricao1.Value = True

    End Sub
#End Region

#Region "Controles de Navegação"

    Public Sub sbbButtonBar_Imprime()

        Dim snpResultado As New clsContainer
        Dim snpMateriais As DAORecordset = Nothing
        Dim strSQL As String = ""
        Dim snpAlmoxarifados As New clsContainer
        Dim strTabela As String = ""
        Dim locdsMunicipio As String = ""
        Dim locdsEndereco As String = ""

        Try
            ' The report object is built before any validation, so it exists on every later exit
            ' path.
            Dim Rel As clsRelatorioStimulsoftCM = New clsRelatorioStimulsoftCM(cARQUIVOMRT, My.Resources.CMANEXOTC13)

            ' Verifica se os campos estão preenchidos
            ' ----------------------------------------
            If Not supCampoPreenchido(mskDtFinal) Then Exit Sub

            ' A final date in month M of year Y gives an initial date of 01/M/Y, so the period
            ' always starts on the first day of the final date's month.
            mskDtInicial.Text = VB6Methods.Format6(VB6Methods.CDate6("01" & "/" & Month(mskDtFinal.FormattedText) & "/" & Year(mskDtFinal.FormattedText)), "DD/MM/YYYY", 0, 0)

            locdsMunicipio = funLeParametro("Municipio")
            locdsEndereco = funLeParametro("Endereco")

            ' Impede a emissão do relatório caso o módulo de Parãmetros Gerais não estejam preenchidos
            ' -----------------------------------------------------------------------------------------
            If locdsMunicipio = vbNullString Then
                supSMsgBox(String.Format("Nome do Município não informado nos Parâmetros Gerais do {0}.", "GOVBR CM"), vbExclamation)
                Exit Sub
            End If
            If locdsEndereco = vbNullString Then
                supSMsgBox(String.Format("Endereço da Entidade não informado nos Parâmetros Gerais do {0}.", "GOVBR CM"), vbExclamation)
                Exit Sub
            End If

            ' Guarda a Unidade Gestora
            ' ------------------------
            locdsUnidadeGestora = mskUnidadeGestora.Text

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

            ' Remove a SP de Recalculo
            glbSQL = "DROP PROCEDURE SP_CMR00002"
            supCreateRecordset(glbSQL, 640, _
                               glbDatabase, glbDataBaseODBC, 4, glbPlataforma)

            ' Cria a SP de Recalculo, caso não exista
            glbSQL = "SELECT name FROM sysobjects WHERE name = 'SP_CMR00002' AND type = 'P'"
            ' After the drop, this existence check normally finds nothing, so FunCria_SP_CMR00002
            ' rebuilds the procedure from its current definition on each print.
            If Not supCreateRecordset(glbSQL, 512, _
                               glbDatabase, glbDataBaseODBC, 2, glbPlataforma, _
                               snpMateriais) Then Exit Sub

            If snpMateriais.EOF Then
                If Not FunCria_SP_CMR00002() Then
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                    Exit Sub
                End If
            End If
            snpMateriais.Close()

            ' Selects distinct storeroom and unit pairs joined to UNIDADEGESTORAxALMOXARIFADO and
            ' limited to storerooms the current user is permitted to use.
            glbSQL = "SELECT DISTINCT Almoxarifado.cdAlmoxarifado, Almoxarifado.cdUnidadeGestora "
            glbSQL = glbSQL & " FROM Almoxarifado"

            glbSQL = glbSQL & " INNER JOIN UNIDADEGESTORAxALMOXARIFADO UGxA "
            glbSQL = glbSQL & "       ON UGxA.cdAlmoxarifado = Almoxarifado.cdAlmoxarifado"


            glbSQL = glbSQL & " WHERE Almoxarifado.cdAlmoxarifado IN"
            glbSQL = glbSQL & "    (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado"
            glbSQL = glbSQL & "     WHERE cdUsuario = " & CInt(glbCdUsuario) & ")"


            If mskUnidadeGestora.Text <> "" Then
                ' Codes of 9990 and above add no unit filter, matching the extra entries the unit
                ' lookup admits.
                If Convert.ToInt32(mskUnidadeGestora.Text) < 9990 Then
                    glbSQL = glbSQL & "   AND Almoxarifado.cdUnidadeGestora = " & mskUnidadeGestora.Text
                End If
            End If

            If mskcdAlmoxarifado.Text <> "" Then
                glbSQL = glbSQL & " AND Almoxarifado.cdAlmoxarifado = " & CInt(mskcdAlmoxarifado.Text)
            End If


            glbSQL = glbSQL & " AND UGxA.cdAlmoxarifado IN (SELECT cdAlmoxarifado FROM PERMISSAOALMOXARIFADO WHERE CdUsuario = " & CInt(glbCdUsuario) & ")"

            If Not snpAlmoxarifados.LoadFromSQL(glbSQL, glbDataBaseODBC, 0, False) Then Exit Sub

            ' With no matching storeroom, nothing is run and the user is told there is nothing to
            ' print.
            If snpAlmoxarifados.EOF Then
                supSMsgBox("Não existem itens a serem impressos!", vbExclamation)
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub
            Else
                strSQL = vbNullString
                ' For each storeroom, the procedure runs over the whole period with the class,
                ' classification and material filters set to zero or empty. Its CMR00002 rows are
                ' then copied into this storeroom's own temp table before the next run.
                Do While Not snpAlmoxarifados.EOF

                    ' Insere os registros completos 
                    ' ------------------------------
                    glbSQL = "EXECUTE SP_CMR00002" & " @locdtInicio = '" & VB6Methods.Format6(mskDtInicial.FormattedText, "mm/dd/yyyy", 0, 0) & "'"
                    glbSQL = glbSQL & ", @locdtFim = '" & VB6Methods.Format6(mskDtFinal.FormattedText, "mm/dd/yyyy", 0, 0) & "'"
                    glbSQL = glbSQL & ", @parcdAlmoxarifado = " & snpAlmoxarifados.FieldByName("cdAlmoxarifado").AsString
                    glbSQL = glbSQL & ", @parcdClasseReduzido = 0"
                    glbSQL = glbSQL & ", @parcdClassificacao = ''"
                    glbSQL = glbSQL & ", @parcdMaterial = 0"
                    glbSQL = glbSQL & ", @optAlfabetica = 0"
                    glbSQL = glbSQL & ", @parPorAno = 0"

                    ' If the procedure call fails, the report is not printed.
                    If Not supCreateRecordset(glbSQL, 512, _
                               glbDatabase, glbDataBaseODBC, 4, glbPlataforma) Then Exit Sub

                    ' The name joins the storeroom and user codes, each padded to four digits:
                    ' storeroom 7 and user 15 give ##CMR0000200070015. Each user and storeroom
                    ' pair therefore gets a separate global temp table.
                    strTabela = "##CMR00002" & VB6Methods.Format6(snpAlmoxarifados.FieldByName("cdAlmoxarifado").AsString, "0000", 0, 0) & VB6Methods.Format6(glbCdUsuario, "0000", 0, 0)

                    ' SELECT INTO fails when the target already exists, so a leftover table with
                    ' this name in tempdb is dropped first.
                    glbSQL = "IF OBJECT_ID('TEMPDB.." & strTabela & "') IS NOT NULL"
                    glbSQL = glbSQL & " BEGIN "
                    glbSQL = glbSQL & "   DROP TABLE " & strTabela
                    glbSQL = glbSQL & " END"

                    If Not supCreateRecordset(glbSQL, 512, _
                               glbDatabase, glbDataBaseODBC, 4, glbPlataforma) Then
                        Exit Sub
                    Else
                        glbSQL = "SELECT cdAlmoxarifado, "
                        glbSQL = glbSQL & "cdMaterial, "
                        glbSQL = glbSQL & "cdUnidadeMedida,"
                        glbSQL = glbSQL & "QuantidadeAtual,"
                        glbSQL = glbSQL & "ValorAtual,"
                        glbSQL = glbSQL & "ValorEntrada,"
                        glbSQL = glbSQL & "ValorSaida,"
                        ' vlUnitario is created as a zero money column. The real unit price is
                        ' computed later over the combined totals.
                        glbSQL = glbSQL & "CONVERT(MONEY,0) AS vlUnitario "
                        glbSQL = glbSQL & " INTO " & strTabela & " FROM CMR00002 "
                        ' Rows whose ValorAtual is null or zero are left out of the copy.
                        glbSQL = glbSQL & " WHERE COALESCE(ValorAtual,0) <> 0 "

                        If Not supCreateRecordset(glbSQL, 512, _
                               glbDatabase, glbDataBaseODBC, 4, glbPlataforma) Then
                            Exit Sub
                        End If
                    End If


                    ' Index above 1 marks each storeroom after the first, so UNION ALL goes only
                    ' between the SELECT blocks.
                    If snpAlmoxarifados.Index > 1 Then
                        strSQL = strSQL & " UNION ALL "
                    End If
                    strSQL = strSQL & " SELECT cdAlmoxarifado, cdMaterial, cdUnidadeMedida, "
                    strSQL = strSQL & "        COALESCE(QuantidadeAtual,0) AS QuantidadeAtual, "
                    strSQL = strSQL & "        COALESCE(ValorAtual,0) AS ValorAtual, "
                    strSQL = strSQL & "        COALESCE(vlUnitario,0) AS vlUnitario"
                    strSQL = strSQL & " FROM " & strTabela

                    snpAlmoxarifados.MoveNext()
                Loop
                snpAlmoxarifados = Nothing

                'Cálculo do preço unitário
                glbSQL = "SELECT REL.cdMaterial "
                glbSQL = glbSQL & " ,REL.cdUnidadeMedida "
                glbSQL = glbSQL & " ,REL.QtdTotal "
                glbSQL = glbSQL & " ,REL.VlAtual "
                glbSQL = glbSQL & " ,daMaterial "
                glbSQL = glbSQL & " ,dsUnidadeMedida "
                ' Both options output the column as dsMaterial, so the template reads one field
                ' name whichever description is chosen.
                If optListarDescricao0.Value = True Then
                    glbSQL = glbSQL & ",dsMaterial as dsMaterial "
                Else
                    glbSQL = glbSQL & ",daMaterial as dsMaterial "
                End If
                glbSQL = glbSQL & " ,sgUnidadeMedida "
                glbSQL = glbSQL & " ,CASE WHEN QTDTOTAL <> 0 THEN CONVERT(MONEY, (VlAtual / QtdTotal)) ELSE 0 END AS VlUnitario "
                glbSQL = glbSQL & "FROM ( "
                glbSQL = glbSQL & "  SELECT T.cdMaterial, T.cdUnidadeMedida, "
                glbSQL = glbSQL & "          SUM(QuantidadeAtual) As QtdTotal, SUM(ValorAtual) as VlAtual "
                glbSQL = glbSQL & "  FROM (" & strSQL & ") AS T "
                glbSQL = glbSQL & "  GROUP BY T.cdmaterial, T.cdUnidadeMedida "
                glbSQL = glbSQL & " ) AS REL"
                glbSQL = glbSQL & " INNER JOIN Produto on Produto.cdMaterial = REL.cdMaterial "
                glbSQL = glbSQL & " INNER JOIN UnidadeMedida on UnidadeMedida.cdUnidadeMedida = REL.cdUnidadeMedida "
                If optOrdenar0.Value = True Then
                    glbSQL = glbSQL & "ORDER BY daMaterial"
                Else
                    glbSQL = glbSQL & "ORDER BY VlAtual"
                End If

                If Not snpResultado.LoadFromSQL(glbSQL, glbDataBaseODBC, 512, False) Then Exit Sub

                ' Grava parâmetros
                funGravaParametro("TCEROTITULAR", Mid(mskTitularUn.Text, 1, 150))
                funGravaParametro("TCEROCARGO", Mid(mskCargoTitular.Text, 1, 100))
                funGravaParametro("TCEROCONTADOR", Mid(mskContador.Text, 1, 150))
                funGravaParametro("TCERONRCRC", Mid(mskCRC.Text, 1, 20))

                ' Passa as cláusulas para o relatório
                '-----------------------------------------------
                Rel.ConfiguraVariavel("AnoReferencia", Year(mskDtFinal.FormattedText))
                Rel.ConfiguraVariavel("Titular", mskTitularUn.Text)
                Rel.ConfiguraVariavel("Cargo", mskCargoTitular.Text)
                Rel.ConfiguraVariavel("Contador", mskContador.Text)
                Rel.ConfiguraVariavel("nrCRC", mskCRC.Text)
                Rel.ConfiguraVariavel("Municipio", locdsMunicipio)
                Rel.ConfiguraVariavel("Endereco", locdsEndereco)

                Rel.ConfiguraVariavel("dtInicial", VB6Methods.Format6(mskDtInicial.FormattedText, "YYYY-MM-DD", 0, 0) & " 00:00")
                Rel.ConfiguraVariavel("dtFinal", VB6Methods.Format6(mskDtFinal.FormattedText, "YYYY-MM-DD", 0, 0) & " 00:00")

                ' The container is named and rewound to its first row before it is handed to the
                ' report as the XML data source.
                snpResultado.Name = "CMANX13"
                snpResultado.MoveFirst()

                Rel.AdicionaContainer("XML", snpResultado)

                Rel.MostraRelatorio()

                Rel = Nothing

                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Finally
            ' Finally restores the normal pointer on every exit, including the early Exit Sub
            ' paths taken after the hourglass was set.
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        End Try
    End Sub

    ''' <summary>
    ''' Clearing returns the form to the state set at load, apart from the signer fields, which keep
    ''' their values.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()

        ' Procedimento padrão de limpeza
        ' ------------------------------
        Try
            subConfiguraFiltros()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try


    End Sub

#End Region

#Region "Data Base Engine"

    ''' <summary>
    ''' Form setup runs first, then the saved signer parameters are loaded, then the filters are
    ''' reset, so the focus ends on the management unit.
    ''' </summary>
    Public Sub Form_Load()
        Try
            subInicializaForm(Form)

            mskTitularUn.Text = funLeParametro("TCEROTITULAR")
            mskCargoTitular.Text = funLeParametro("TCEROCARGO")
            mskContador.Text = funLeParametro("TCEROCONTADOR")
            mskCRC.Text = funLeParametro("TCERONRCRC")

            subConfiguraFiltros()
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try


    End Sub


#End Region

    ''' <summary>
    ''' A date that fails supValidaData sends focus back to the field. Printing derives both the
    ''' period and the reference year from this date.
    ''' </summary>
    Public Sub mskdtFinal_Leave()
        Dim locdsRetorno As String = ""

        Try
            If supValidaCampo(mskDtFinal) Then
                If Not supValidaData(mskDtFinal, locdsRetorno) Then
                    supVoltaCampo(mskDtFinal)
                End If
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
End Class
