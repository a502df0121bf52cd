Imports [AS].Comum
Imports CM.Comum
Imports SULibrary
Imports SUControls
Imports VBLibrary
Imports VisualBasic6_Support

#Region " ClrConferencia "

''' <summary>
''' Controller for a conference screen built on SUControlador. The user composes filters in
''' trgFiltros, and sbbButtonBar_Consulta loads the invoices and their item rows into containers.
''' The user then marks invoices with "Sim" in the Liquidar column, and sbbButtonBar_Grava registers
''' liquidations through glfEngrenagemCM and updates the invoice, item and conference tables inside
''' one transaction.
''' </summary>
Public Class clrConferencia
    Inherits SUControlador

#Region "Variaveis"

    ''' <summary>
    ''' First-paint flag: set in Form_Load and cleared by the first Form_Paint, so supLimpaForm runs
    ''' once and later repaints keep the loaded data.
    ''' </summary>
    Private glfPriVez As Boolean
    ''' <summary>
    ''' User-defined filter rows with string fields Campo, Operador and Conteudo; the fields are
    ''' created lazily by trgFiltros_RowInsert and read by sbbButtonBar_Consulta to build SubWhere.
    ''' </summary>
    Private glfFiltros As New clsContainer
    ''' <summary>
    ''' Invoice rows from the first query plus an added Liquidar column holding "Sim" or "Não";
    ''' backs trgNotaFiscal, and its row Index matches the grid row.
    ''' </summary>
    Private glfNotasCompra As New clsContainer
    ''' <summary>
    ''' Every item row of every listed invoice, one row per item, empenho and movement match; Grava
    ''' scans it once per selected invoice by the four key columns.
    ''' </summary>
    Private glfItensNota As New clsContainer
    ''' <summary>
    ''' Subset of glfItensNota for the invoice currently selected, rebuilt by subFiltraItens; backs
    ''' trgItemsNota.
    ''' </summary>
    Private glfItensNotaAtual As New clsContainer
    Private snfNotasFiscais As DAORecordset
    Private snfItensNota As DAORecordset
    ''' <summary>
    ''' Validates whether the conference year is integrated, accumulates liquidation entries between
    ''' InicializaLancamentos and GravaLiquidacao, and is shut down with Destroi_Servico on unload.
    ''' </summary>
    Private glfEngrenagemCM As New clsEngrenagemCM
    ''' <summary>
    ''' Checks each empenho before liquidation and returns its available balance; MsgRetorno carries
    ''' the reason when validation fails.
    ''' </summary>
    Private glfConsultaEmp As New clsConsultaEmpenhos
    ''' <summary>
    ''' Set only by mskdtConferencia_Leave; Grava refuses to run while it is False, so the date
    ''' field must have been left with a valid, integrated year first.
    ''' </summary>
    Private glfIntegradoCP As Boolean
    ''' <summary>
    ''' Passed to supValidaData both when the date field is left and before saving.
    ''' </summary>
    Private locData As String

#End Region

#Region " Form_Controls "


    ''' <summary>
    ''' The form passed here becomes the base class Form used by every sup* helper in this
    ''' controller.
    ''' </summary>
    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub


    ''' <summary>
    ''' Only arms the first-paint flag and prepares the form; no data is loaded until the user runs
    ''' a query.
    ''' </summary>
    Public Sub Form_Load()
        Try
            glfPriVez = True
            supAtribuiPermissaoBotoes(Form)
            supTornaLabelTransparente(Form)
            supCentralizaForm(Form)
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' The flag makes the form clear happen once, on the first paint after loading, and never on
    ''' later repaints.
    ''' </summary>
    Public Sub Form_Paint()
        Try
            If glfPriVez = True Then
                glfPriVez = False
                supLimpaForm(Form)
            End If
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Destroi_Servico is called before the reference is dropped, so the integration service is
    ''' shut down explicitly rather than just released.
    ''' </summary>
    Public Sub Form_Unload(ByRef Cancel As Short)
        glfFiltros = Nothing
        glfNotasCompra = Nothing
        glfItensNota = Nothing
        glfItensNotaAtual = Nothing
        glfEngrenagemCM.Destroi_Servico()
        glfEngrenagemCM = Nothing
        glfConsultaEmp = Nothing
    End Sub

#End Region

#Region " MasktDt_Leave "

    ''' <summary>
    ''' Runs the checks in order: the field passes validation, is filled, holds a valid date, and is
    ''' not rejected by funDataMaior. Only then is the integration status looked up for the date's
    ''' year, e.g. 15/03/2024 gives 2024 as a Short. An empty or invalid date leaves glfIntegradoCP
    ''' at its previous value; a non-integrated year warns and returns focus to the field.
    ''' </summary>
    Public Sub mskdtConferencia_Leave()
        Try
            If supValidaCampo(mskdtConferencia) Then
                If supCampoPreenchido(mskdtConferencia) Then
                    If supValidaData(mskdtConferencia, locData) Then
                        If Not funDataMaior(mskdtConferencia) Then
                            glfIntegradoCP = glfEngrenagemCM.funNBCaspAtivo(CShort(Year(VB6Methods.CDate6(mskdtConferencia.FormattedText))))
                            If Not glfIntegradoCP Then
                                supSMsgBox(String.Format("Ano não possui integração com o {0} ativa.", "GARMETIX CP"), vbExclamation)
                                supVoltaCampo(mskdtConferencia)
                            End If
                        End If
                    End If
                End If
            End If
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

#End Region

#Region " ButtonBar_Consulta "

    ''' <summary>
    ''' Builds two queries that share the same filter text (SubWhere): one for invoices, then one
    ''' for their items. The conference date is overwritten with the current date and all data
    ''' containers are emptied before querying.
    ''' </summary>
    Public Sub sbbButtonBar_Consulta()
        On Error GoTo TrataErro
        ' Template for an EXISTS subquery on ITEMNOTAEMPENHO. Each Empenho filter replaces the
        ' @NREMPENHO@ placeholder with its condition; the closing parenthesis is already part of
        ' the template.
        Dim locWHERE As String = "  EXISTS (SELECT NrEmpenho FROM ITEMNOTAEMPENHO "
        Dim SubWhere As String = ""
        Dim WhereNE As String = ""
        mskdtConferencia.Text = Now
        InicializaContainer()

        locWHERE &= " WHERE ITEMNOTAEMPENHO.CdAlmoxarifado = NOTAFISCAL.cdAlmoxarifado "
        locWHERE &= "   AND ITEMNOTAEMPENHO.CdFornecedor = NOTAFISCAL.cdFornecedor "
        locWHERE &= "   AND ITEMNOTAEMPENHO.NrNota = NOTAFISCAL.NrNota "
        locWHERE &= "   AND ITEMNOTAEMPENHO.NrSerie = NOTAFISCAL.NrSerie "
        locWHERE &= "   AND @NREMPENHO@) "

        ' DISTINCT collapses the duplicates produced by joining an invoice to its several empenho
        ' items and movements. The joins keep only invoices that have a movement with operation
        ' code 7 and a liquidation row whose InConferencia is nonzero.
        glbSQL = "SELECT DISTINCT NOTAFISCAL.*, FORNECEDOR.NmFornecedor FROM NOTAFISCAL "
        glbSQL &= " INNER JOIN FORNECEDOR "
        glbSQL &= "         ON FORNECEDOR.CdFornecedor = NOTAFISCAL.CdFornecedor "
        glbSQL &= "INNER JOIN ITEMNOTAEMPENHO"
        glbSQL &= "        ON NOTAFISCAL.cdAlmoxarifado = ITEMNOTAEMPENHO.cdAlmoxarifado "
        glbSQL &= "       AND NOTAFISCAL.cdFornecedor   = ITEMNOTAEMPENHO.cdFornecedor "
        glbSQL &= "       AND NOTAFISCAL.NrNota         = ITEMNOTAEMPENHO.NrNota "
        glbSQL &= "       AND NOTAFISCAL.NrSerie        = ITEMNOTAEMPENHO.NrSerie "
        glbSQL &= "INNER JOIN MOVIMENTO"
        glbSQL &= "        ON MOVIMENTO.cdAlmoxarifado = ITEMNOTAEMPENHO.cdAlmoxarifado "
        glbSQL &= "       AND MOVIMENTO.cdFornecedor   = ITEMNOTAEMPENHO.cdFornecedor "
        glbSQL &= "       AND MOVIMENTO.NrNota         = ITEMNOTAEMPENHO.NrNota "
        glbSQL &= "       AND MOVIMENTO.NrSerie        = ITEMNOTAEMPENHO.NrSerie "
        glbSQL &= "       AND MOVIMENTO.cdMaterial     = ITEMNOTAEMPENHO.cdMaterial "
        glbSQL &= "       AND MOVIMENTO.cdOperacao     = 7 "
        glbSQL &= "INNER JOIN MOVIMENTOLIQUIDACAOEMP"
        glbSQL &= "        ON MOVIMENTOLIQUIDACAOEMP.nrLancamento = MOVIMENTO.nrLancamento "
        glbSQL &= "       AND MOVIMENTOLIQUIDACAOEMP.InConferencia <> 0 "

        ' The invoice must also have at least one item flagged InNecessitaConferencia = -1, the
        ' stored form of Visual Basic True.
        glbSQL &= " WHERE EXISTS (SELECT NrNota FROM ITEMNOTA "
        glbSQL &= "               WHERE ITEMNOTA.CdAlmoxarifado = NOTAFISCAL.cdAlmoxarifado "
        glbSQL &= "                 AND ITEMNOTA.CdFornecedor = NOTAFISCAL.cdFornecedor "
        glbSQL &= "                 AND ITEMNOTA.NrNota = NOTAFISCAL.NrNota "
        glbSQL &= "                 AND ITEMNOTA.NrSerie = NOTAFISCAL.NrSerie "
        glbSQL &= "                 AND ITEMNOTA.InNecessitaConferencia = -1) "

        ' Filter rows missing any of the three values are skipped. Each remaining row appends one
        ' ANDed condition, with the operator text inserted as typed. For example, Campo
        ' Almoxarifado, Operador "=" and Conteudo "12" add " AND NOTAFISCAL.CdAlmoxarifado = 12".
        If glfFiltros.Count > 0 Then
            glfFiltros.MoveFirst()
            Do While Not glfFiltros.EOF
                If glfFiltros.FieldByName("Campo").AsString <> "" And _
                    glfFiltros.FieldByName("Operador").AsString <> "" And _
                    glfFiltros.FieldByName("Conteudo").AsString <> "" Then

                    Select Case glfFiltros.FieldByName("Campo").AsString
                        Case "Almoxarifado"
                            SubWhere &= " AND "
                            SubWhere &= "NOTAFISCAL.CdAlmoxarifado " & _
                                      glfFiltros.FieldByName("Operador").AsString & _
                                      " " & CStr(glfFiltros.FieldByName("Conteudo").AsInteger)
                        ' Empenho is matched through the EXISTS template, not the joined columns.
                        ' For example, "=" and "123/2024" add " AND EXISTS (... AND
                        ' ITEMNOTAEMPENHO.NREMPENHO = '123/2024')". Single quotes are doubled, and
                        ' several Empenho rows each add their own EXISTS.
                        Case "Empenho"
                            WhereNE = "ITEMNOTAEMPENHO.NREMPENHO " & _
                                      glfFiltros.FieldByName("Operador").AsString & _
                                      " '" & Replace(Trim(glfFiltros.FieldByName("Conteudo").AsString), "'", "''") & "'"
                            SubWhere &= " AND " & Replace(locWHERE, "@NREMPENHO@", WhereNE)
                        Case "Fornecedor"
                            SubWhere &= " AND "
                            SubWhere &= "NOTAFISCAL.CdFornecedor " & _
                                      glfFiltros.FieldByName("Operador").AsString & _
                                      " " & CStr(glfFiltros.FieldByName("Conteudo").AsInteger)
                        ' The note number is compared as a quoted string, with embedded single
                        ' quotes doubled.
                        Case "Número da Nota"
                            SubWhere &= " AND "
                            SubWhere &= "NOTAFISCAL.NrNota " & _
                                      glfFiltros.FieldByName("Operador").AsString & _
                                      " '" & Replace(glfFiltros.FieldByName("Conteudo").AsString, "'", "''") & "'"
                    End Select

                End If
                glfFiltros.MoveNext()
            Loop
        End If

        ' Every SubWhere fragment starts with " AND ", so it chains directly after the WHERE
        ' EXISTS clause above.
        If SubWhere <> "" Then
            glbSQL &= SubWhere
        End If

        ' The body runs only when supCreateRecordset reports success. Otherwise the sub falls
        ' through to Exit Sub, leaving the containers emptied by InicializaContainer.
        If (Not supCreateRecordset(glbSQL, 0, glbDatabase, _
                                  glbDataBaseODBC, _
                                  TipoRecordset.iOpenDynamic, _
                                  glbPlataforma, snfNotasFiscais)) = 0 Then
            glfNotasCompra.LoadFromRecordset(snfNotasFiscais, False)
            ' Liquidar is not a database column. It is added after loading and set to "Não" on
            ' every row, so nothing is liquidated until the user changes column 7 of the invoice
            ' grid to "Sim".
            glfNotasCompra.AddField("Liquidar", enuContainerDataType.ADT_STRING)
            glfNotasCompra.MoveFirst()
            Do While Not glfNotasCompra.EOF
                glfNotasCompra.FieldByName("Liquidar").AsString = "Não"
                glfNotasCompra.MoveNext()
            Loop
            ' The grid is virtual: setting Rows and calling Refresh makes it pull cell text
            ' through trgNotaFiscal_Fetch.
            trgNotaFiscal.Rows = glfNotasCompra.Count
            trgNotaFiscal.RowIndex = 1
            trgNotaFiscal.Refresh(0)

            ' The item query repeats the invoice joins, adding cdMaterial to the ITEMNOTAEMPENHO
            ' and MOVIMENTO matches, so each row is one item per empenho and movement. It returns
            ' the quantities, cost, NrLancamento and chMovimentoCP that Grava uses. There is no
            ' WHERE here, so the appended SubWhere extends the last ON clause, which on an inner
            ' join filters the same way.
            glbSQL = "SELECT ITEMNOTA.*, PRODUTO.dsMaterial,ITEMNOTAEMPENHO.NrEmpenho,"
            glbSQL &= " ITEMNOTAEMPENHO.qtdeEmpenho, MOVIMENTO.NrLancamento, "
            glbSQL &= " MOVIMENTO.InAplicacaoImediata, MOVIMENTOLIQUIDACAOEMP.chMovimentoCP "
            glbSQL &= " ,MOVIMENTO.VlCustoItem "
            glbSQL &= "FROM NOTAFISCAL "
            glbSQL &= "INNER JOIN ITEMNOTA"
            glbSQL &= "        ON ITEMNOTA.CdAlmoxarifado = NOTAFISCAL.cdAlmoxarifado "
            glbSQL &= "       AND ITEMNOTA.CdFornecedor   = NOTAFISCAL.cdFornecedor "
            glbSQL &= "       AND ITEMNOTA.NrNota         = NOTAFISCAL.NrNota "
            glbSQL &= "       AND ITEMNOTA.NrSerie        = NOTAFISCAL.NrSerie "
            glbSQL &= "       AND ITEMNOTA.InNecessitaConferencia = -1 "
            glbSQL &= "INNER JOIN PRODUTO"
            glbSQL &= "        ON ITEMNOTA.cdMaterial = Produto.cdMaterial "
            glbSQL &= "INNER JOIN ITEMNOTAEMPENHO"
            glbSQL &= "        ON ITEMNOTA.cdAlmoxarifado = ITEMNOTAEMPENHO.cdAlmoxarifado "
            glbSQL &= "       AND ITEMNOTA.cdFornecedor   = ITEMNOTAEMPENHO.cdFornecedor "
            glbSQL &= "       AND ITEMNOTA.NrNota         = ITEMNOTAEMPENHO.NrNota "
            glbSQL &= "       AND ITEMNOTA.NrSerie        = ITEMNOTAEMPENHO.NrSerie "
            glbSQL &= "       AND ITEMNOTA.cdMaterial     = ITEMNOTAEMPENHO.cdMaterial "
            glbSQL &= "INNER JOIN MOVIMENTO"
            glbSQL &= "        ON MOVIMENTO.cdAlmoxarifado = ITEMNOTA.cdAlmoxarifado "
            glbSQL &= "       AND MOVIMENTO.cdFornecedor   = ITEMNOTA.cdFornecedor "
            glbSQL &= "       AND MOVIMENTO.NrNota         = ITEMNOTA.NrNota "
            glbSQL &= "       AND MOVIMENTO.NrSerie        = ITEMNOTA.NrSerie "
            glbSQL &= "       AND MOVIMENTO.cdMaterial     = ITEMNOTA.CdMaterial "
            glbSQL &= "       AND MOVIMENTO.cdOperacao     = 7 "
            glbSQL &= "INNER JOIN MOVIMENTOLIQUIDACAOEMP"
            glbSQL &= "        ON MOVIMENTOLIQUIDACAOEMP.nrLancamento = MOVIMENTO.nrLancamento "
            glbSQL &= "       AND MOVIMENTOLIQUIDACAOEMP.InConferencia <> 0 "

            If SubWhere <> "" Then
                glbSQL &= SubWhere
            End If

            If (Not supCreateRecordset(glbSQL, 0, glbDatabase, _
                                      glbDataBaseODBC, _
                                      TipoRecordset.iOpenDynamic, _
                                      glbPlataforma, snfItensNota)) = 0 Then
                ' glfItensNotaAtual takes only the field layout from glfItensNota. The first
                ' invoice is then selected and its items are copied into it, so the item grid
                ' starts on the first invoice. Grava is enabled only when at least one invoice was
                ' returned.
                glfItensNota.LoadFromRecordset(snfItensNota, False)
                glfItensNotaAtual.LoadFieldsFromContainer(glfItensNota)
                glfNotasCompra.MoveFirst()
                subFiltraItens(glfNotasCompra)
                trgItemsNota.Rows = glfItensNotaAtual.Count
                trgItemsNota.RowIndex = 1
                trgItemsNota.Refresh(0)
                supVoltaCampo(mskdtConferencia)
                sbbButtonBar.Buttons("Grava").Enabled = glfNotasCompra.Count > 0
                Exit Sub
            End If
        End If
        Exit Sub
TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

#Region "SubRotina Filtra Item"
    ''' <summary>
    ''' Rebuilds glfItensNotaAtual from the current row of the given container with a linear scan
    ''' over glfItensNota, matching almoxarifado, fornecedor, note number and series. Each match is
    ''' appended with Insert and then filled with LoadRecordFromContainer. This relies on the field
    ''' layout copied in sbbButtonBar_Consulta and leaves the subset on its first row.
    ''' </summary>
    Private Sub subFiltraItens(ByVal parDadosNotaFiscal As clsContainer)
        glfItensNotaAtual.DeleteAll()
        glfItensNota.MoveFirst()
        Do While Not glfItensNota.EOF
            If glfItensNota.FieldByName("CdAlmoxarifado").AsInteger = parDadosNotaFiscal.FieldByName("cdAlmoxarifado").AsInteger And _
                glfItensNota.FieldByName("CdFornecedor").AsInteger = parDadosNotaFiscal.FieldByName("CdFornecedor").AsInteger And _
                glfItensNota.FieldByName("nrNota").AsString = parDadosNotaFiscal.FieldByName("nrNota").AsString And _
                glfItensNota.FieldByName("NrSerie").AsString = parDadosNotaFiscal.FieldByName("NrSerie").AsString Then
                glfItensNotaAtual.Insert()
                glfItensNotaAtual.LoadRecordFromContainer(glfItensNota)
            End If
            glfItensNota.MoveNext()
        Loop
        glfItensNotaAtual.MoveFirst()
    End Sub
#End Region

#End Region

#Region " ButtonBar_Grava "

    ''' <summary>
    ''' Runs in three stages. First it validates outside any transaction under TrataErroGeral.
    ''' Inside the transaction it queues a liquidation for each item of each selected invoice and
    ''' persists the queue with GravaLiquidacao. Finally it runs per-invoice updates to ITEMNOTA,
    ''' NOTAFISCAL and MOVIMENTOCONFERENCIA. Any handled failure in the later stages rolls back and
    ''' clears the form.
    ''' </summary>
    Public Sub sbbButtonBar_Grava()
        On Error GoTo TrataErroGeral

        Dim locNrNota As Boolean
        Dim locProcesso As String = ""
        Dim locCodUG As Integer
        Dim locIdentificacao As String = ""
        Dim locInM152 As New VB6FixedString(1)
        Dim locVlLiquidar As Decimal
        Dim locVlSaldoEmp As Decimal
        Dim locNotaI As String = ""


        ' Permission, date and integration checks come before any loop, so a rejected save changes
        ' nothing.
        If supPermiteGravacao(Form, False, True) = False Then
            Exit Sub
        End If

        If Not supValidaData(mskdtConferencia, locData) Then
            Exit Sub
        End If

        If Not glfIntegradoCP Then
            supSMsgBox(String.Format("Não existe integração com o sistema {0} ativa.", "GARMETIX CP"), vbExclamation)
            Exit Sub
        End If

        ' Confirms that at least one invoice is marked "Sim" and that no marked invoice was issued
        ' after the conference date. For example, emission 10/05 against conference 09/05 is
        ' rejected, and the invoice grid is moved to the offending row.
        glfNotasCompra.MoveFirst()
        locNrNota = False
        Do While Not glfNotasCompra.EOF
            If glfNotasCompra.FieldByName("Liquidar").AsString = "Sim" Then
                locNrNota = True
                If glfNotasCompra.FieldByName("DtEmissao").AsDate > VB6Methods.CDate6(mskdtConferencia.Text) Then
                    supSMsgBox("A data de conferência (" & _
                                mskdtConferencia.Text & _
                               ") deve ser maior ou igual " & _
                               "a data de emissão da Nota de Compra (" & _
                               glfNotasCompra.FieldByName("DtEmissao").AsString & _
                               ").", vbExclamation)
                    trgNotaFiscal.RowIndex = glfNotasCompra.Index
                    Exit Sub
                End If
            End If
            glfNotasCompra.MoveNext()
        Loop
        glfNotasCompra.MoveFirst()

        If Not locNrNota Then
            supSMsgBox("Não existe(em) Nota(s) de Compra selecionada para Integração.", vbExclamation)
            Exit Sub
        End If

        If supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") = False Then
            Exit Sub
        End If

        ' From here a transaction is open, so unexpected errors go to TrataErro, which can roll
        ' back.
        On Error GoTo TrataErro

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
        supBeginTrans()
        ' Clears any previously queued liquidations so only entries from this run reach
        ' GravaLiquidacao.
        glfEngrenagemCM.InicializaLancamentos()
        glfNotasCompra.MoveFirst()
        Do While Not glfNotasCompra.EOF
            If glfNotasCompra.FieldByName("Liquidar").AsString = "Sim" Then
                glfItensNota.MoveFirst()
                Do While Not glfItensNota.EOF
                    If glfItensNota.FieldByName("CdAlmoxarifado").AsInteger = glfNotasCompra.FieldByName("cdAlmoxarifado").AsInteger And _
                        glfItensNota.FieldByName("CdFornecedor").AsInteger = glfNotasCompra.FieldByName("CdFornecedor").AsInteger And _
                        glfItensNota.FieldByName("nrNota").AsString = glfNotasCompra.FieldByName("nrNota").AsString And _
                        glfItensNota.FieldByName("NrSerie").AsString = glfNotasCompra.FieldByName("NrSerie").AsString Then
                        ' The UG code is resolved from the invoice's almoxarifado for every
                        ' matching item and is used in both the empenho checks and the
                        ' liquidation.
                        locCodUG = funProcuraUGAlmoxarifado(CShort(glfNotasCompra.FieldByName("cdAlmoxarifado").AsInteger), locProcesso)
                        locIdentificacao = "Nota de Compra CM: " & _
                                   glfNotasCompra.FieldByName("nrNota").AsString & _
                                   " Série: " & _
                                   glfNotasCompra.FieldByName("NrSerie").AsString & _
                                   " Fornecedor: " & CStr(glfNotasCompra.FieldByName("CdFornecedor").AsInteger)

                        ' A rejected empenho aborts the whole save: the transaction is rolled back
                        ' and control jumps to TrataErroGrava, which clears the form.
                        If Not glfConsultaEmp.ValidaEmissaoEmpenhoIntegrado(CShort(Year(CDate(mskdtConferencia.Text))),
                                                                            CShort(locCodUG),
                                                                            glfNotasCompra.FieldByName("CdFornecedor").AsInteger,
                                                                            glfItensNota.FieldByName("NrEmpenho").AsString,
                                                                            VB6Methods.CDate6(mskdtConferencia.Text)) Then
                            supSMsgBox(glfConsultaEmp.MsgRetorno, vbExclamation)
                            supRollback()
                            GoTo TrataErroGrava
                        Else

                            ' The amount is unit cost times empenho quantity, e.g. 12.50 × 4 =
                            ' 50.00. With a balance of 30.00 the user is warned and 30.00 is
                            ' liquidated. With a balance of 0 the item is skipped with a message.
                            locVlLiquidar = glfItensNota.FieldByName("vlCustoItem").AsCurrency * glfItensNota.FieldByName("qtdeEmpenho").AsCurrency
                            locVlSaldoEmp = glfConsultaEmp.BuscaSaldoEmpenho(CShort(Year(CDate(mskdtConferencia.Text))),
                                                                             CShort(locCodUG),
                                                                             glfNotasCompra.FieldByName("CdFornecedor").AsInteger,
                                                                             glfItensNota.FieldByName("NrEmpenho").AsString)

                            If locVlSaldoEmp = 0 Then
                                supSMsgBox("A " & locIdentificacao & " possui Empenho Orçamentário relacionado e este não possui saldo para liquidação. Empenho: " & glfItensNota.FieldByName("NrEmpenho").AsString, vbExclamation)
                                glfItensNota.MoveNext()
                                ' MoveNext is called manually before Continue Do because the
                                ' loop's own MoveNext at the bottom is bypassed.
                                Continue Do
                            ElseIf locVlLiquidar > locVlSaldoEmp Then
                                supSMsgBox("A " & locIdentificacao & " possui Empenho Orçamentário relacionado e este possui saldo parcial para liquidação. Empenho: " & glfItensNota.FieldByName("NrEmpenho").AsString, vbExclamation)
                                locVlLiquidar = locVlSaldoEmp
                            End If

                            ' The empenho year is the up-to-four characters after the slash:
                            ' "123/2024" gives InStr 4, so Mid starts at 5 and yields 2024.
                            ' InAplicacaoImediata -1 is sent as "1", anything else as "0".
                            glfEngrenagemCM.InsereLiquidacao(CShort(glfNotasCompra.FieldByName("cdAlmoxarifado").AsInteger),
                                                            glfItensNota.FieldByName("NrEmpenho").AsString,
                                                            CShort(Mid(glfItensNota.FieldByName("NrEmpenho").AsString, InStr(glfItensNota.FieldByName("NrEmpenho").AsString, "/") + 1, 4)),
                                                            glfItensNota.FieldByName("CdMaterial").AsInteger,
                                                            locVlLiquidar,
                                                            VB6Methods.CDate6(mskdtConferencia.FormattedText),
                                                            locCodUG, locIdentificacao, "0",
                                                            If(glfItensNota.FieldByName("InAplicacaoImediata").AsInteger = -1, "1", "0"),
                                                            glfItensNota.FieldByName("NrLancamento").AsInteger,
                                                            0,
                                                            "", glfItensNota.FieldByName("ChMovimentoCP").AsInteger)

                        End If

                    End If
                    glfItensNota.MoveNext()
                Loop

            End If

            glfNotasCompra.MoveNext()
        Loop

        ' All queued liquidations are written in one call for the conference year. On failure the
        ' rollback happens before the message is shown.
        If Not glfEngrenagemCM.GravaLiquidacao(CShort(Year(CDate(mskdtConferencia.Text)))) Then
            supRollback()
            supSMsgBox(glfEngrenagemCM.MsgRetorno, vbExclamation)
            GoTo TrataErroGrava
        End If

        'MOVIMENTOCONFERENCIA
        Dim locNrLancamento As String = ""
        ' For each selected invoice, this pass totals unit price times empenho quantity over its
        ' matching items and collects their NrLancamento values. For example, 10.00×3 plus 5.00×2
        ' gives 40.00, and lancamentos 101 and 102 give "101,102,".
        glfNotasCompra.MoveFirst()
        Do While Not glfNotasCompra.EOF
            If glfNotasCompra.FieldByName("Liquidar").AsString = "Sim" Then
                glfItensNota.MoveFirst()
                locNrLancamento = ""
                Dim ValorTotalNotaFiscal As Decimal = 0
                Do While Not glfItensNota.EOF
                    If glfItensNota.FieldByName("CdAlmoxarifado").AsInteger = glfNotasCompra.FieldByName("cdAlmoxarifado").AsInteger And _
                        glfItensNota.FieldByName("CdFornecedor").AsInteger = glfNotasCompra.FieldByName("CdFornecedor").AsInteger And _
                        glfItensNota.FieldByName("nrNota").AsString = glfNotasCompra.FieldByName("nrNota").AsString And _
                        glfItensNota.FieldByName("NrSerie").AsString = glfNotasCompra.FieldByName("NrSerie").AsString Then
                        ValorTotalNotaFiscal += glfItensNota.FieldByName("vlPrecoUnitario").AsCurrency * glfItensNota.FieldByName("qtdeEmpenho").AsCurrency
                        locNrLancamento &= CStr(glfItensNota.FieldByName("NrLancamento").AsInteger) & ","
                    End If
                    glfItensNota.MoveNext()
                Loop

                ' Clearing InNecessitaConferencia removes the invoice from later queries, which
                ' require at least one item flagged -1. An empty series is written as a single
                ' space, and double quotes are doubled inside the double-quoted literals.
                glbSQL = "UPDATE ITEMNOTA SET InNecessitaConferencia = 0"
                glbSQL &= " WHERE "
                glbSQL &= " cdAlmoxarifado = " & CStr(glfNotasCompra.FieldByName("cdAlmoxarifado").AsInteger)
                glbSQL &= " AND cdFornecedor = " & CStr(glfNotasCompra.FieldByName("CdFornecedor").AsInteger)
                glbSQL &= " AND nrNota = """ & Replace(glfNotasCompra.FieldByName("nrNota").AsString, """", """""") & """"
                glbSQL &= " AND nrSerie = """ & Replace(If(glfNotasCompra.FieldByName("NrSerie").AsString = "", " ", glfNotasCompra.FieldByName("NrSerie").AsString), """", """""") & """"

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, _
                                      glbDataBaseODBC, _
                                      TipoRecordset.iExecuteSQL, _
                                      glbPlataforma) Then

                    supRollback()
                    GoTo TrataErroGrava

                End If

                ' vlLiquidado is replaced, not incremented, and only when the total is nonzero.
                ' supConverteNumeroFormatoAmericano writes the value with a decimal point for SQL.
                If ValorTotalNotaFiscal <> 0 Then

                    glbSQL = "UPDATE NOTAFISCAL SET vlLiquidado = " & supConverteNumeroFormatoAmericano(CDbl(ValorTotalNotaFiscal))
                    glbSQL &= " WHERE "
                    glbSQL &= " cdAlmoxarifado = " & CStr(glfNotasCompra.FieldByName("cdAlmoxarifado").AsInteger)
                    glbSQL &= " AND cdFornecedor = " & CStr(glfNotasCompra.FieldByName("CdFornecedor").AsInteger)
                    glbSQL &= " AND nrNota = """ & Replace(glfNotasCompra.FieldByName("nrNota").AsString, """", """""") & """"
                    glbSQL &= " AND nrSerie = """ & Replace(If(glfNotasCompra.FieldByName("NrSerie").AsString = "", " ", glfNotasCompra.FieldByName("NrSerie").AsString), """", """""") & """"

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, _
                                          glbDataBaseODBC, _
                                          TipoRecordset.iExecuteSQL, _
                                          glbPlataforma) Then

                        supRollback()
                        GoTo TrataErroGrava

                    End If

                End If

                ' The trailing comma is cut off before building the IN list: "101,102," has length
                ' 8, so Mid(1, 7) gives "101,102". Every listed movement gets the conference date
                ' and the current user.
                If locNrLancamento <> "" Then

                    glbSQL = "UPDATE MOVIMENTOCONFERENCIA SET "
                    glbSQL &= " dtConferencia = " & supRetornaDataSQL(CStr(VB6Methods.CDate6(mskdtConferencia.FormattedText)))
                    glbSQL &= ",cdUsuarioResponsavel = " & CStr(glbCdUsuario)
                    glbSQL &= " WHERE "
                    glbSQL &= " nrLancamento IN (" & Mid(locNrLancamento, 1, VB6Methods.Len6(locNrLancamento) - 1) & ")"

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, _
                                          glbDataBaseODBC, _
                                          TipoRecordset.iExecuteSQL, _
                                          glbPlataforma) Then

                        supRollback()
                        GoTo TrataErroGrava

                    End If

                End If

            End If
            glfNotasCompra.MoveNext()
        Loop

        ' After committing, execution falls into TrataErroGrava, so success and handled failures
        ' share the same form clear and pointer reset.
        supCommitTrans()
TrataErroGrava:
        supLimpaForm(Form)
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbArrow
        Exit Sub
' supVerificaErro chooses the reaction. Resume retries the failing statement; tudoOKMsg clears the
' form and leaves; any other error rolls back, restores the pointer and shows the translated
' error.
TrataErro:
        Select Case supVerificaErro(Err)
            Case Erro.Resume
                Resume
            Case Erro.tudoOKMsg
                supLimpaForm(Form)
                Exit Sub
            Case Else
                supRollback()
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbArrow
                supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
                Exit Sub
        End Select
' Reached only from the validation stage, before supBeginTrans, so there is nothing to roll back.
TrataErroGeral:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbArrow
        Exit Sub
        Resume
    End Sub


#End Region

#Region " ButtonBar_Limpa "

    ''' <summary>
    ''' Resets the screen completely. DeleteFields on the filters makes the next
    ''' trgFiltros_RowInsert recreate the three filter fields, and Grava stays disabled until a new
    ''' query returns invoices.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        mskdtConferencia.Clear()
        txtdsResponsavel.Text = glbnmUsuario
        InicializaContainer()
        glfFiltros.DeleteAll()
        glfFiltros.DeleteFields()
        trgNotaFiscal.Clear()
        trgNotaFiscal.Rows = 0
        trgNotaFiscal.Refresh(0)
        trgFiltros.Clear()
        trgFiltros.Rows = 0
        trgFiltros.Refresh(0)
        trgItemsNota.Clear()
        trgItemsNota.Rows = 0
        trgItemsNota.Refresh(0)
        glfConsultaEmp.Limpar()
        supVoltaCampo(trgFiltros)
        sbbButtonBar.Buttons("Grava").Enabled = False
    End Sub

#End Region

#Region "Inicializa_Container"
    ''' <summary>
    ''' Removes rows and fields as well, so the next LoadFromRecordset rebuilds each layout from the
    ''' query. The filters container is left alone so a new query reuses them.
    ''' </summary>
    Private Sub InicializaContainer()

        glfNotasCompra.DeleteAll()
        glfNotasCompra.DeleteFields()
        glfItensNota.DeleteAll()
        glfItensNota.DeleteFields()
        glfItensNotaAtual.DeleteAll()
        glfItensNotaAtual.DeleteFields()

    End Sub
#End Region

#Region " trgFiltros "

    ''' <summary>
    ''' Grid rows are 1-based like the container Index, so row 0 is ignored. After the delete, the
    ''' grid follows whatever row the container lands on.
    ''' </summary>
    Public Sub trgFiltros_RowDelete(ByVal Row As Integer)
        Try
            If Row > 0 Then
                glfFiltros.Index = Row
                glfFiltros.Delete()
                trgFiltros.Rows = glfFiltros.Count
                trgFiltros.RowIndex = glfFiltros.Index
                trgFiltros.Refresh(0)
            End If
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Container Index and grid row share the same numbering, so positioning by Row reads the
    ''' matching filter.
    ''' </summary>
    Public Sub trgFiltros_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgFiltros.Fetch
        Try
            glfFiltros.Index = Row
            Select Case col
                Case 1
                    Value = glfFiltros.FieldByName("Campo").AsString
                Case 2
                    Value = glfFiltros.FieldByName("Operador").AsString
                Case 3
                    Value = glfFiltros.FieldByName("Conteudo").AsString
            End Select
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' The three fields are declared only when the container is empty, so the first inserted row,
    ''' including the first after Limpa, has a layout to fill.
    ''' </summary>
    Public Sub trgFiltros_RowInsert(ByVal Row As Integer)
        Try
            If glfFiltros.Count = 0 Then
                glfFiltros.AddField("Campo", enuContainerDataType.ADT_STRING)
                glfFiltros.AddField("Operador", enuContainerDataType.ADT_STRING)
                glfFiltros.AddField("Conteudo", enuContainerDataType.ADT_STRING)
            End If
            glfFiltros.Insert()
            trgFiltros.Rows = glfFiltros.Count
            trgFiltros.Refresh(0)
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Writes each validated cell into glfFiltros so sbbButtonBar_Consulta can read it; setting
    ''' Cancel rejects the edit. Choosing a different Campo on a row already set clears its operator
    ''' and content, since they may not fit the new field. Column 3 then switches between free text
    ''' for Empenho and a 15-digit integer mask for the other fields.
    ''' </summary>
    Public Sub trgFiltros_CellValidate(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean)
        Try
            Dim locEmp As Short, locAno As Short
            locEmp = CShort(Row)
            glfFiltros.Index = Row
            Select Case col
                Case 1
                    If Value = "" Then
                        supSMsgBox("O campo a ser filtrado é obrigatório.", vbExclamation)
                        Cancel = True
                        Exit Sub
                    ElseIf glfFiltros.FieldByName("Campo").AsString <> "" Then
                        If glfFiltros.FieldByName("Campo").AsString <> Value Then
                            glfFiltros.FieldByName("Operador").AsString = ""
                            glfFiltros.FieldByName("Conteudo").AsString = ""
                        End If
                    End If

                    glfFiltros.FieldByName("Campo").AsString = Value
                    If glfFiltros.FieldByName("Campo").AsString = "Empenho" Then
                        trgFiltros.Column(3).DataType = SUGridColumnDataType.iSUGridColumnDataTypeChar
                        trgFiltros.Column(3).Width = 15
                        trgFiltros.Column(3).Mask = ""
                    Else
                        trgFiltros.Column(3).DataType = SUGridColumnDataType.iSUGridColumnDataTypeInteger
                        trgFiltros.Column(3).Width = 15
                        trgFiltros.Column(3).Mask = "###############"
                    End If
                Case 2
                    If Value = "" Then
                        supSMsgBox("O operador para campo a ser filtrado é obrigatório.", vbExclamation)
                        Cancel = True
                        Exit Sub
                    End If

                    glfFiltros.FieldByName("Operador").AsString = Value
                Case 3
                    If Value = "" Then
                        supSMsgBox("O conteúdo para campo a ser filtrado é obrigatório.", vbExclamation)
                        Cancel = True
                        Exit Sub
                    End If

                    ' An Empenho value must be at least 4 characters, contain "/", and have a year
                    ' between 1900 and 2500 after the slash. For example, "15/2024" passes and
                    ' "15/99" is rejected. The text goes through the txtnrEmpenho control before
                    ' checking.
                    Select Case glfFiltros.FieldByName("Campo").AsString
                        Case "Empenho"
                            txtnrEmpenho.Text = Value
                            If Trim(txtnrEmpenho.Text) <> "" Then
                                If VB6Methods.Len6(txtnrEmpenho.Text) < 4 Then
                                    supSMsgBox("Número de empenho inválido." & _
                                               vbCr & "Deverá ser utilizado NNNNNN/AAAA, onde" & _
                                               vbCr & "N=Número do Empenho e" & _
                                               vbCr & "A=Ano do Empenho!", vbExclamation)
                                    Cancel = True
                                    Exit Sub
                                Else
                                    If InStr(1, txtnrEmpenho.Text, "/") = 0 Then
                                        supSMsgBox("Número de empenho inválido." & _
                                                   vbCr & "Deverá ser utilizado NNNNNN/AAAA, onde" & _
                                                   vbCr & "N=Número do Empenho e" & _
                                                   vbCr & "A=Ano do Empenho!", vbExclamation)
                                        Cancel = True
                                        Exit Sub
                                    Else
                                        locAno = CShort(Mid(txtnrEmpenho.Text, InStr(1, txtnrEmpenho.Text, "/") + 1))
                                        If locAno < 1900 Or locAno > 2500 Then
                                            supSMsgBox("Número de empenho inválido." & _
                                                   vbCr & "Deverá ser utilizado NNNNNN/AAAA, onde" & _
                                                   vbCr & "N=Número do Empenho e" & _
                                                   vbCr & "A=Ano do Empenho!", vbExclamation)
                                            Cancel = True
                                            Exit Sub
                                        End If
                                    End If
                                End If
                            End If
                        ' Val returns 0 for "0" and for text that does not start with a number,
                        ' such as "abc", so both are rejected.
                        Case Else
                            If Val(Value) = 0 Then
                                supSMsgBox("Este campo tem conteúdo obrigatório.", vbExclamation)
                                Cancel = True
                                Exit Sub
                            End If
                    End Select
                    ' Content is stored only after passing its checks; every rejection exits
                    ' before this assignment.
                    glfFiltros.FieldByName("Conteudo").AsString = Value
            End Select
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

#End Region

#Region " trgItemsNota "

    ''' <summary>
    ''' Reads from the current invoice's subset. Column 6 shows empenho quantity times item cost,
    ''' the same amount Grava starts from before capping it at the empenho balance.
    ''' </summary>
    Public Sub trgItemsNota_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgItemsNota.Fetch
        Try
            glfItensNotaAtual.Index = Row
            Select Case col
                Case 1
                    Value = CStr(glfItensNotaAtual.FieldByName("CdMaterial").AsInteger)
                Case 2
                    Value = glfItensNotaAtual.FieldByName("dsMaterial").AsString
                Case 3
                    Value = glfItensNotaAtual.FieldByName("NrEmpenho").AsString
                Case 4
                    Value = VB6Methods.Format6(glfItensNotaAtual.FieldByName("qtdeMaterial").AsCurrency, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.iQuantidadeMaterial), 0, 0)
                Case 5
                    Value = VB6Methods.Format6(glfItensNotaAtual.FieldByName("qtdeEmpenho").AsCurrency, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.iQuantidadeMaterial), 0, 0)
                Case 6
                    Value = VB6Methods.Format6(glfItensNotaAtual.FieldByName("qtdeEmpenho").AsCurrency * glfItensNotaAtual.FieldByName("VlCustoItem").AsCurrency, "0.00", 0, 0)
            End Select
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

#End Region

#Region " trgNotaFiscal "

    ''' <summary>
    ''' Column 7 shows the Liquidar flag that trgNotaFiscal_CellValidate writes and Grava reads.
    ''' </summary>
    Public Sub trgNotaFiscal_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgNotaFiscal.Fetch
        Try
            glfNotasCompra.Index = Row
            Select Case col
                Case 1
                    Value = glfNotasCompra.FieldByName("NrNota").AsString
                Case 2
                    Value = glfNotasCompra.FieldByName("NrSerie").AsString
                Case 3
                    Value = VB6Methods.Format6(glfNotasCompra.FieldByName("DtEmissao").AsDate, "DD/MM/YYYY", 0, 0)
                Case 4
                    Value = glfNotasCompra.FieldByName("NmFornecedor").AsString
                Case 5
                    Value = CStr(glfNotasCompra.FieldByName("CdAlmoxarifado").AsInteger)
                Case 6
                    Value = VB6Methods.Format6(glfNotasCompra.FieldByName("VlTotalNota").AsCurrency, "0.00", 0, 0)
                Case 7
                    Value = glfNotasCompra.FieldByName("Liquidar").AsString
            End Select
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Selecting an invoice refreshes the item grid with its items. A note number that is numeric
    ''' zero, such as "0" or "000", leaves the item grid unchanged, while non-numeric numbers such
    ''' as "A12" still refresh.
    ''' </summary>
    Public Sub trgNotaFiscal_RowChange()
        If trgNotaFiscal.RowIndex > 0 Then
            glfNotasCompra.Index = trgNotaFiscal.RowIndex
            If Not IsNumeric(glfNotasCompra.FieldByName("NrNota").AsString) OrElse CDbl(glfNotasCompra.FieldByName("NrNota").AsString) <> 0 Then
                subFiltraItens(glfNotasCompra)
                trgItemsNota.Rows = glfItensNotaAtual.Count
                trgItemsNota.RowIndex = 0
                trgItemsNota.Refresh(0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Column 7 edits set Liquidar directly; the value "Sim" is what makes Grava process the
    ''' invoice.
    ''' </summary>
    Public Sub trgNotaFiscal_CellValidate(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean)
        Try
            glfNotasCompra.Index = Row
            Select Case col
                Case 7
                    glfNotasCompra.FieldByName("Liquidar").AsString = Value
                Case 8
                    glfNotasCompra.FieldByName("Conferida").AsString = Value
            End Select
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

#End Region

#Region " Componentes e Propriedades "
    ''' <summary>
    ''' The Handles clauses on the Fetch handlers require these control references to be declared
    ''' WithEvents.
    ''' </summary>
    Public WithEvents sbbButtonBar As SUControls.ISUButtonBar
    Public WithEvents trgNotaFiscal As SUControls.ISUGrid
    Public WithEvents mskdtConferencia As SUControls.ISUMask
    Public WithEvents trgItemsNota As SUControls.ISUGrid
    Public WithEvents txtdsResponsavel As SUControls.ISUMask
    Public WithEvents trgFiltros As SUControls.ISUGrid
    Public WithEvents txtnrEmpenho As SUControls.ISUMask
    Public WithEvents mskValidaNumerico As SUControls.ISUMask
#End Region

End Class
#End Region
