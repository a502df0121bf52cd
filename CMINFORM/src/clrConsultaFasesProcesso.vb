' Looks up Pedido rows and shows which phases of each row's linked process have been recorded. The
' Consulta button fills grid trgPedido from the Pedido table. The search can be narrowed to the
' number typed in txtnrPedido. Moving to a row calls carregaAbaProcesso, which reads that
' process's FaseProcesso rows from the LC database by year, number and type, and passes them to
' one of four MontaFasesPagina routines according to the type. Each routine ticks a checkbox and
' fills a date mask for every phase code it recognises. loccdTipoProcesso carries the loaded type
' to picPaginaPrincipal_Click, which shows the matching page. sbbButtonBar_Limpa puts the whole
' form back to its search state.
Imports [AS].Comum
Imports SULibrary
Imports SUControls
Imports VBLibrary
Imports VBLibrary.VBRUN
Public Class clrConsultaFasesProcesso
    Inherits SUControlador

    Public Sub New(parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' Set to True in Form_Load and cleared by the first Form_Paint, so the form clearing and help
    ''' setup in Form_Paint run only once. The field is a Short, so True is held as -1, and the
    ''' comparison with True in Form_Paint converts the same way, which is what makes the check
    ''' succeed.
    ''' </summary>
    Private locPrimeiraVez As Short
    ''' <summary>
    ''' Process type of the row whose phases were last loaded. It starts at zero, and while it is
    ''' zero picPaginaPrincipal_Click does nothing. carregaAbaProcesso updates it only when the
    ''' process has at least one phase row. sbbButtonBar_Limpa sets it to the Dispensa por Limite
    ''' value instead of clearing it.
    ''' </summary>
    Private loccdTipoProcesso As Short
    Private snpPedidoProcesso As DAORecordset
    ''' <summary>
    ''' Tab captions set in Form_Load. ReDim(2) creates indexes 0 to 2, and only 1 and 2 receive
    ''' text, so index 0 stays Nothing.
    ''' </summary>
    Private locTabItens As String()

    ''' <summary>
    ''' Controls of the bound form. Pages picPagina1 to picPagina4 each hold one checkbox and one
    ''' date mask per phase. A numeric suffix in each control name is what the MontaFasesPagina
    ''' routines map phase codes onto.
    ''' </summary>
    Public WithEvents txtnrPedido As ISUMask
    Public WithEvents picPaginaPrincipal As ISUSSTab
    Public WithEvents trgPedido As ISUGrid
    Public WithEvents picPagina1 As ISUPictureBox
    Public WithEvents picPagina2 As ISUPictureBox
    Public WithEvents picPagina3 As ISUPictureBox
    Public WithEvents picPagina4 As ISUPictureBox
    Public WithEvents sbbButtonBar As ISUButtonBar
    Public WithEvents lbldsPedido As ISULabel
    Public WithEvents picPagina0 As ISUPictureBox
    ''' <summary>
    ''' Page 1 (Dispensa por Limite) checkboxes. Suffixes 12, 13, 14, 16, 50 and 22 show the phase
    ''' code of the same number. Suffix 23 shows code 98 and suffix 24 shows code 99.
    ''' </summary>
    Public WithEvents chkDispensavel12 As ISUCheckBox
    Public WithEvents chkDispensavel13 As ISUCheckBox
    Public WithEvents chkDispensavel14 As ISUCheckBox
    Public WithEvents chkDispensavel16 As ISUCheckBox
    Public WithEvents chkDispensavel50 As ISUCheckBox
    Public WithEvents chkDispensavel22 As ISUCheckBox
    Public WithEvents chkDispensavel23 As ISUCheckBox
    Public WithEvents chkDispensavel24 As ISUCheckBox
    Public WithEvents mskdtDispensavel12 As ISUMask
    Public WithEvents mskdtDispensavel13 As ISUMask
    Public WithEvents mskdtDispensavel14 As ISUMask
    Public WithEvents mskdtDispensavel16 As ISUMask
    Public WithEvents mskdtDispensavel50 As ISUMask
    Public WithEvents mskdtDispensavel22 As ISUMask
    Public WithEvents mskdtDispensavel23 As ISUMask
    Public WithEvents mskdtDispensavel24 As ISUMask
    ''' <summary>
    ''' Page 4 date masks. LimpapicPagina1 clears these, while LimpapicPagina4 only unchecks page
    ''' 4's boxes, so both routines must run to reset page 4 fully.
    ''' </summary>
    Public WithEvents mskdtLicitatorio15 As ISUMask
    Public WithEvents mskdtLicitatorio16 As ISUMask
    Public WithEvents mskdtLicitatorio21 As ISUMask
    Public WithEvents mskdtLicitatorio30 As ISUMask
    Public WithEvents mskdtLicitatorio41 As ISUMask
    Public WithEvents mskdtLicitatorio42 As ISUMask
    Public WithEvents mskdtLicitatorio43 As ISUMask
    Public WithEvents mskdtLicitatorio44 As ISUMask
    Public WithEvents mskdtLicitatorio17 As ISUMask
    Public WithEvents mskdtLicitatorio45 As ISUMask
    Public WithEvents mskdtLicitatorio46 As ISUMask
    Public WithEvents mskdtLicitatorio50 As ISUMask
    Public WithEvents mskdtLicitatorio22 As ISUMask
    Public WithEvents mskdtLicitatorio23 As ISUMask
    Public WithEvents mskdtLicitatorio24 As ISUMask
    ''' <summary>
    ''' Page 2 (Dispensa por Necessidade) controls. Suffixes 51 and 52 show phase codes 98 and 99,
    ''' and the other suffixes match their code; this page has no control for code 22.
    ''' </summary>
    Public WithEvents chkDispensa12 As ISUCheckBox
    Public WithEvents chkDispensa13 As ISUCheckBox
    Public WithEvents chkDispensa14 As ISUCheckBox
    Public WithEvents chkDispensa16 As ISUCheckBox
    Public WithEvents chkDispensa50 As ISUCheckBox
    Public WithEvents chkDispensa51 As ISUCheckBox
    Public WithEvents chkDispensa52 As ISUCheckBox
    Public WithEvents mskdtDispensa12 As ISUMask
    Public WithEvents mskdtDispensa13 As ISUMask
    Public WithEvents mskdtDispensa14 As ISUMask
    Public WithEvents mskdtDispensa16 As ISUMask
    Public WithEvents mskdtDispensa50 As ISUMask
    Public WithEvents mskdtDispensa51 As ISUMask
    Public WithEvents mskdtDispensa52 As ISUMask
    ''' <summary>
    ''' Page 3 controls. Suffixes 12 to 50 and 22 match their phase code, while 51 and 52 show codes
    ''' 98 and 99.
    ''' </summary>
    Public WithEvents chkInexigibilidade12 As ISUCheckBox
    Public WithEvents chkInexigibilidade13 As ISUCheckBox
    Public WithEvents chkInexigibilidade14 As ISUCheckBox
    Public WithEvents chkInexigibilidade16 As ISUCheckBox
    Public WithEvents chkInexigibilidade50 As ISUCheckBox
    Public WithEvents chkInexigibilidade22 As ISUCheckBox
    Public WithEvents chkInexigibilidade51 As ISUCheckBox
    Public WithEvents chkInexigibilidade52 As ISUCheckBox
    Public WithEvents mskdtInexigibilidade12 As ISUMask
    Public WithEvents mskdtInexigibilidade13 As ISUMask
    Public WithEvents mskdtInexigibilidade14 As ISUMask
    Public WithEvents mskdtInexigibilidade16 As ISUMask
    Public WithEvents mskdtInexigibilidade50 As ISUMask
    Public WithEvents mskdtInexigibilidade22 As ISUMask
    Public WithEvents mskdtInexigibilidade51 As ISUMask
    Public WithEvents mskdtInexigibilidade52 As ISUMask
    ''' <summary>
    ''' Page 4 checkboxes, one for each enuFaseProcesso member tested in MontaFasesPagina4.
    ''' </summary>
    Public WithEvents chkLicitatorio15 As ISUCheckBox
    Public WithEvents chkLicitatorio16 As ISUCheckBox
    Public WithEvents chkLicitatorio21 As ISUCheckBox
    Public WithEvents chkLicitatorio30 As ISUCheckBox
    Public WithEvents chkLicitatorio41 As ISUCheckBox
    Public WithEvents chkLicitatorio42 As ISUCheckBox
    Public WithEvents chkLicitatorio43 As ISUCheckBox
    Public WithEvents chkLicitatorio44 As ISUCheckBox
    Public WithEvents chkLicitatorio17 As ISUCheckBox
    Public WithEvents chkLicitatorio45 As ISUCheckBox
    Public WithEvents chkLicitatorio46 As ISUCheckBox
    Public WithEvents chkLicitatorio50 As ISUCheckBox
    Public WithEvents chkLicitatorio22 As ISUCheckBox
    Public WithEvents chkLicitatorio23 As ISUCheckBox
    Public WithEvents chkLicitatorio24 As ISUCheckBox
    ''' <summary>
    ''' Header labels for each page, where the suffix is the page number. The matching
    ''' MontaFasesPagina routine fills them from the grid's current row. Only page 4 has a modality
    ''' label.
    ''' </summary>
    Public WithEvents lbldsTipoProcesso1 As ISULabel
    Public WithEvents lblnrPedido1 As ISULabel
    Public WithEvents lbldtPedido1 As ISULabel
    Public WithEvents lblnrPesquisa1 As ISULabel
    Public WithEvents lblnrProcesso1 As ISULabel
    Public WithEvents lbldsTipoProcesso2 As ISULabel
    Public WithEvents lblnrPedido2 As ISULabel
    Public WithEvents lbldtPedido2 As ISULabel
    Public WithEvents lblnrPesquisa2 As ISULabel
    Public WithEvents lblnrProcesso2 As ISULabel
    Public WithEvents lbldsTipoProcesso3 As ISULabel
    Public WithEvents lblnrPedido3 As ISULabel
    Public WithEvents lbldtPedido3 As ISULabel
    Public WithEvents lblnrPesquisa3 As ISULabel
    Public WithEvents lblnrProcesso3 As ISULabel
    Public WithEvents lbldsTipoProcesso4 As ISULabel
    Public WithEvents lblnrPedido4 As ISULabel
    Public WithEvents lbldtPedido4 As ISULabel
    Public WithEvents lblnrPesquisa4 As ISULabel
    Public WithEvents lblnrProcesso4 As ISULabel
    Public WithEvents lblnrModalidade4 As ISULabel

    ''' <summary>
    ''' Runs when the tab changes, but only once a nonzero process type has been loaded. Tab 0
    ''' returns focus to the grid and stops. Tab 1 falls through to the page switch below, and any
    ''' other tab index stops here.
    ''' </summary>
    Public Sub picPaginaPrincipal_Click()

        If loccdTipoProcesso <> 0 Then

            Select Case picPaginaPrincipal.Tab
                Case 0
                    supVoltaCampo(trgPedido)
                    Exit Sub

                Case 1

                Case Else
                    Exit Sub
            End Select

            ' For each of the four known types exactly one of pages 1 to 4 becomes visible. For
            ' any other value the pages keep their current visibility, and picPagina0 is never
            ' changed here.
            Select Case loccdTipoProcesso
                Case modEnuProcessoLC.enuTipoProcesso.tpDispensaporLimite
                    picPagina1.Visible = True
                    picPagina2.Visible = False
                    picPagina3.Visible = False
                    picPagina4.Visible = False

                Case modEnuProcessoLC.enuTipoProcesso.tpDispensaporNecessidade
                    picPagina1.Visible = False
                    picPagina2.Visible = True
                    picPagina3.Visible = False
                    picPagina4.Visible = False

                Case modEnuProcessoLC.enuTipoProcesso.tpInexigibilidade
                    picPagina1.Visible = False
                    picPagina2.Visible = False
                    picPagina3.Visible = True
                    picPagina4.Visible = False

                Case modEnuProcessoLC.enuTipoProcesso.tpLicitatorio
                    picPagina1.Visible = False
                    picPagina2.Visible = False
                    picPagina3.Visible = False
                    picPagina4.Visible = True
            End Select

        End If

    End Sub

    ''' <summary>
    ''' Runs the search, loads the first result's phases and locks the search inputs. Limpa is the
    ''' only routine here that unlocks them again.
    ''' </summary>
    Public Sub sbbButtonBar_Consulta()
        Try

            If String.IsNullOrEmpty(txtnrPedido.Text) Then
                lbldsPedido.Caption = "Todos"
            End If

            ' The base condition drops rows with an empty number. It also gives the optional
            ' filter a WHERE clause to append to with AND.
            glbSQL = "SELECT * FROM Pedido WHERE nrPedido <> '' "

            If txtnrPedido.Text <> "" Then
                ' Single quotes are doubled for the SQL literal, so a typed O'B is sent as 'O''B'.
                glbSQL = glbSQL & " AND nrPedido = '" & Replace(txtnrPedido.Text, "'", "''") & "'"
            End If

            glbSQL = glbSQL & " ORDER BY inAPlicacao, nrPedido"

            ' funDataGridRefresh fills the grid from the query. A False result is reported as no
            ' Pedido found. The form is then cleared and the mouse pointer reset before leaving,
            ' so Consulta and the number field stay enabled for another try.
            If Not modXLIB.funDataGridRefresh(glbSQL, glbDataBaseODBC, trgPedido) Then
                supSMsgBox("Não existem pedidos para a consulta!", vbExclamation + vbOKOnly)
                supLimpaForm(Me.Form)
                VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
                Exit Sub
            End If

            ' Positions on the first row and loads its phases, so the phase tab has data before
            ' any click on the grid.
            If Not trgPedido.Recordset.eof Then
                TryCast(trgPedido.Recordset, DAORecordset).MoveFirst()
                carregaAbaProcesso()
            End If

            ' Disables Consulta and the number field until Limpa, and enables the tab control so
            ' the phase tab can be reached.
            sbbButtonBar.Buttons("Consulta").Enabled = False
            txtnrPedido.Enabled = False
            picPaginaPrincipal.Enabled = True
            supVoltaCampo(trgPedido)

        Catch Exc As Exception
            ' Any error is shown translated. Controls keep whatever state they had reached when it
            ' happened.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the generic lookup over the Pedido table. funConsultaTabela uses the preset glbSQL and
    ''' returns the chosen value in the shared glbItemSelect.
    ''' </summary>
    Public Sub txtnrPedido_ButtonClick()

        Try
            glbSQL = "SELECT * FROM Pedido"
            modXLIB.funConsultaTabela(27, "", False)

            If glbItemSelect <> "" Then
                txtnrPedido.Text = glbItemSelect
                ' Resetting the shared global to Null stops a later lookup from mistaking this
                ' selection for its own.
                glbItemSelect = VB6VariantMethods.Null6

                ' Sends a Tab so focus leaves the number field, which runs txtnrPedido_Leave on
                ' the chosen number.
                modRotinas.SendKeys("{TAB}", False)
            End If

        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the form to its search state: pages hidden and cleared, number field empty and
    ''' enabled, grid empty, tab control disabled on tab 0, and focus on the number field.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()

        Try
            picPagina1.Visible = False
            picPagina2.Visible = False
            picPagina3.Visible = False
            picPagina4.Visible = False

            txtnrPedido.Clear()
            lbldsPedido.Caption = ""

            ' All four clear routines are needed, because page 4's date masks are cleared by
            ' LimpapicPagina1 and not by LimpapicPagina4.
            LimpapicPagina1()
            LimpapicPagina2()
            LimpapicPagina3()
            LimpapicPagina4()
            ' The remembered type is set to the Dispensa por Limite value rather than to zero.
            loccdTipoProcesso = modEnuProcessoLC.enuTipoProcesso.tpDispensaporLimite

            sbbButtonBar.Buttons("Consulta").Enabled = True
            txtnrPedido.Enabled = True
            picPaginaPrincipal.Enabled = False
            ' Resets the row index before clearing, and refreshes so the grid is redrawn with no
            ' rows.
            trgPedido.RowIndex = 0
            trgPedido.Clear()
            trgPedido.Refresh(0)
            picPaginaPrincipal.Tab = 0

            ' Visibility is set again after the tab change, so it holds whatever that change
            ' triggers; page 0 is left as the only visible page.
            picPagina0.Visible = True
            picPagina1.Visible = False
            picPagina2.Visible = False
            picPagina3.Visible = False
            picPagina4.Visible = False

            supVoltaCampo(txtnrPedido)
        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Sub

    ''' <summary>
    ''' Each grid click reloads the phases of the row that is now current.
    ''' </summary>
    Public Sub trgPedido_Click()
        carregaAbaProcesso()

    End Sub

    ''' <summary>
    ''' Loads the phases of the grid's current row into the page for its process type. Tab 1 is
    ''' enabled only when at least one phase row exists.
    ''' </summary>
    Public Sub carregaAbaProcesso()
        Dim snpFaseProcesso As DAORecordset

        Try

            ' Tab 1 starts disabled. This way a row without phases, or a failed read, cannot open
            ' a page left over from the previous row.
            picPaginaPrincipal.TabEnabled(1) = False

            ' All four pages are cleared first, so after loading, an unchecked box means no phase
            ' row exists for that code.
            LimpapicPagina1()
            LimpapicPagina2()
            LimpapicPagina3()
            LimpapicPagina4()

            ' With no current row the pages stay cleared and tab 1 stays disabled.
            If trgPedido.Recordset.EOF Then Exit Sub

            ' The key comes from the row's year, number and type. A null year becomes 0, and Val
            ' turns text that is not numeric into 0, so such rows find no phases instead of
            ' producing an invalid query.
            glbSQL = "SELECT * FROM FaseProcesso WHERE dtAnoProcesso = " & Val(If(IsNull(trgPedido.Recordset("dtAnoProcesso")), 0, trgPedido.Recordset("dtAnoProcesso").Value))
            glbSQL = glbSQL & " AND nrProcesso = " & Val(trgPedido.Recordset("nrProcesso").Value)
            glbSQL = glbSQL & " AND cdTipoProcesso = " & Val(trgPedido.Recordset("cdTipoProcesso").Value)

            ' Reads from the LC database. If the recordset cannot be created the routine leaves
            ' with tab 1 disabled.
            If Not supCreateRecordset(glbSQL, 0, modXLIB.glbDataBaseLC, modXLIB.glbDataBaseODBCLC, TipoRecordset.OpenRecordset, glbPlataformaLC, snpFaseProcesso) Then
                Exit Sub
            End If

            If Not snpFaseProcesso.EOF Then

                picPaginaPrincipal.TabEnabled(1) = True

                ' Updated only inside this branch. When a process has no phases, the type of the
                ' previously loaded row is kept, but tab 1 stays disabled.
                loccdTipoProcesso = trgPedido.Recordset("cdTipoProcesso").Value

                ' A type outside these four cases fills no page, although tab 1 has already been
                ' enabled.
                Select Case trgPedido.Recordset("cdTipoProcesso").Value
                    Case modEnuProcessoLC.enuTipoProcesso.tpDispensaporLimite
                        MontaFasesPagina1(snpFaseProcesso)

                    Case modEnuProcessoLC.enuTipoProcesso.tpDispensaporNecessidade
                        MontaFasesPagina2(snpFaseProcesso)

                    Case modEnuProcessoLC.enuTipoProcesso.tpInexigibilidade
                        MontaFasesPagina3(snpFaseProcesso)

                    Case modEnuProcessoLC.enuTipoProcesso.tpLicitatorio
                        MontaFasesPagina4(snpFaseProcesso)

                End Select

            End If
            ' Closed on both the found and the empty path; the early exits above leave before this
            ' line.
            snpFaseProcesso.Close()
        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Sub

    ''' <summary>
    ''' Sets up the form: hides the phase pages, applies button permissions, label transparency and
    ''' centring, fills the tab captions and arms the first-paint flag. It closes the form when LC
    ''' integration is off.
    ''' </summary>
    Public Sub Form_Load()
        On Error GoTo TrataErro

        picPagina1.Visible = False
        picPagina2.Visible = False
        picPagina3.Visible = False
        picPagina4.Visible = False

        supAtribuiPermissaoBotoes(Me.Form)
        supTornaLabelTransparente(Me.Form)
        supCentralizaForm(Me.Form)

        ' ReDim(2) gives indexes 0 to 2, and only 1 and 2 are filled below.
        ReDim locTabItens(2)

        locTabItens(1) = "&Pedido/Processo"
        locTabItens(2) = "F&ase do Processo"

        locPrimeiraVez = True

        ' Every phase query in this class targets the LC database, so without the integration flag
        ' the form warns and closes itself.
        If Not glbinIntegradoLC Then
            supSMsgBox(String.Format("Não existe a integração com o sistema {0}!", "GARMETIX LC"), vbExclamation + vbOKOnly)
            supFechaForm(Me.Form)
        End If

        Exit Sub

' Error handler for the On Error above: shows the translated error and leaves.
TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Sub
        Resume
    End Sub

    ''' <summary>
    ''' On the first paint only, clears the form and sets its help, using locPrimeiraVez so later
    ''' repaints do nothing.
    ''' </summary>
    Public Sub Form_Paint()

        Try

            If locPrimeiraVez = True Then
                locPrimeiraVez = False
                supLimpaForm(Me.Form)
                funMudaHelp(Me.Form)
            End If
        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the modality code of the process from ProcessoLicitatorio for the given year, number
    ''' and type. It returns 0 when LC integration is off, when the query cannot be created, or when
    ''' no row matches.
    ''' </summary>
    Private Function funProcuracdTipoModalidade(pardtAnoProcesso As Short, parnrProcesso As Integer, parcdTipoProcesso As Short) As Short
        Dim snpProcessoLicitatorio As DAORecordset

        funProcuracdTipoModalidade = 0
        Try

            If Not glbinIntegradoLC Then Exit Function

            glbSQL = "SELECT cdTipoModalidade, inRegistroPreco FROM ProcessoLicitatorio "
            glbSQL = glbSQL & " WHERE dtANoProcesso = " & CStr(pardtAnoProcesso)
            glbSQL = glbSQL & " AND nrProcesso = " & CStr(parnrProcesso)
            glbSQL = glbSQL & " AND cdTipoProcesso = " & CStr(parcdTipoProcesso)

            If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.OpenRecordset, glbPlataformaLC, snpProcessoLicitatorio) Then
                Exit Function
            End If

            If Not snpProcessoLicitatorio.EOF Then
                ' Worked cases for the substitution below: cdTipoModalidade 1 with inRegistroPreco
                ' true returns 8, 1 with false returns 1, and 3 with true stays 3.
                funProcuracdTipoModalidade = snpProcessoLicitatorio.Item("cdTipoModalidade").Value

                ' Caso seja preenchido o pedido como tipo de modalidade Pregão, 
                ' mas marcado o campo Registro de Preço, o tipo de modalidade assume o valor Pregão de Registro de Preço.
                If snpProcessoLicitatorio.Item("cdTipoModalidade").Value = 1 AndAlso
                   snpProcessoLicitatorio.Item("inRegistroPreco").Value Then
                    funProcuracdTipoModalidade = 8
                End If

            End If
            snpProcessoLicitatorio.Close()

        Catch
            ' The bare Catch only shows the error. The function then returns whatever value it
            ' held at the failure, which is 0 if the failure came before the read.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Function


    ''' <summary>
    ''' Unchecks and clears page 1. It also clears page 4's date masks, which LimpapicPagina4 leaves
    ''' alone.
    ''' </summary>
    Private Sub LimpapicPagina1()
        Try

            chkDispensavel12.Value = vbUnchecked
            chkDispensavel13.Value = vbUnchecked
            chkDispensavel14.Value = vbUnchecked
            chkDispensavel16.Value = vbUnchecked
            chkDispensavel50.Value = vbUnchecked
            chkDispensavel22.Value = vbUnchecked
            chkDispensavel23.Value = vbUnchecked
            chkDispensavel24.Value = vbUnchecked

            mskdtDispensavel12.Clear()
            mskdtDispensavel13.Clear()
            mskdtDispensavel14.Clear()
            mskdtDispensavel16.Clear()
            mskdtDispensavel50.Clear()
            mskdtDispensavel22.Clear()
            mskdtDispensavel23.Clear()
            mskdtDispensavel24.Clear()

            ' These masks belong to page 4; clearing them here is what empties page 4's dates
            ' before a new load.
            mskdtLicitatorio15.Clear()
            mskdtLicitatorio16.Clear()
            mskdtLicitatorio21.Clear()
            mskdtLicitatorio30.Clear()
            mskdtLicitatorio41.Clear()
            mskdtLicitatorio42.Clear()
            mskdtLicitatorio43.Clear()
            mskdtLicitatorio44.Clear()
            mskdtLicitatorio17.Clear()
            mskdtLicitatorio45.Clear()
            mskdtLicitatorio46.Clear()
            mskdtLicitatorio50.Clear()
            mskdtLicitatorio22.Clear()
            mskdtLicitatorio23.Clear()
            mskdtLicitatorio24.Clear()
        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Sub

    ''' <summary>
    ''' Unchecks every page 2 box and clears every page 2 date mask, including suffixes 51 and 52
    ''' used for codes 98 and 99.
    ''' </summary>
    Private Sub LimpapicPagina2()
        Try

            chkDispensa12.Value = vbUnchecked
            chkDispensa13.Value = vbUnchecked
            chkDispensa14.Value = vbUnchecked
            chkDispensa16.Value = vbUnchecked
            chkDispensa50.Value = vbUnchecked
            chkDispensa51.Value = vbUnchecked
            chkDispensa52.Value = vbUnchecked

            mskdtDispensa12.Clear()
            mskdtDispensa13.Clear()
            mskdtDispensa14.Clear()
            mskdtDispensa16.Clear()
            mskdtDispensa50.Clear()
            mskdtDispensa51.Clear()
            mskdtDispensa52.Clear()
        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Sub

    ''' <summary>
    ''' Unchecks every page 3 box and clears every page 3 date mask.
    ''' </summary>
    Private Sub LimpapicPagina3()
        Try

            chkInexigibilidade12.Value = vbUnchecked
            chkInexigibilidade13.Value = vbUnchecked
            chkInexigibilidade14.Value = vbUnchecked
            chkInexigibilidade16.Value = vbUnchecked
            chkInexigibilidade50.Value = vbUnchecked
            chkInexigibilidade22.Value = vbUnchecked
            chkInexigibilidade51.Value = vbUnchecked
            chkInexigibilidade52.Value = vbUnchecked

            mskdtInexigibilidade12.Clear()
            mskdtInexigibilidade13.Clear()
            mskdtInexigibilidade14.Clear()
            mskdtInexigibilidade16.Clear()
            mskdtInexigibilidade50.Clear()
            mskdtInexigibilidade22.Clear()
            mskdtInexigibilidade51.Clear()
            mskdtInexigibilidade52.Clear()

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try
    End Sub

    ''' <summary>
    ''' Unchecks page 4's boxes only. Its date masks are cleared by LimpapicPagina1, so both
    ''' routines must run together.
    ''' </summary>
    Private Sub LimpapicPagina4()
        Try

            chkLicitatorio15.Value = vbUnchecked
            chkLicitatorio16.Value = vbUnchecked
            chkLicitatorio21.Value = vbUnchecked
            chkLicitatorio30.Value = vbUnchecked
            chkLicitatorio41.Value = vbUnchecked
            chkLicitatorio42.Value = vbUnchecked
            chkLicitatorio43.Value = vbUnchecked
            chkLicitatorio44.Value = vbUnchecked
            chkLicitatorio17.Value = vbUnchecked
            chkLicitatorio45.Value = vbUnchecked
            chkLicitatorio46.Value = vbUnchecked
            chkLicitatorio50.Value = vbUnchecked
            chkLicitatorio22.Value = vbUnchecked
            chkLicitatorio23.Value = vbUnchecked
            chkLicitatorio24.Value = vbUnchecked

        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Sub

    ''' <summary>
    ''' Fills page 1 from the grid's current row and the phase recordset, which must arrive
    ''' positioned at its first row. The loop consumes the recordset to EOF, and carregaAbaProcesso
    ''' closes it afterwards.
    ''' </summary>
    Private Sub MontaFasesPagina1(ByVal snpFaseProcesso As DAORecordset)

        Try
            lbldsTipoProcesso1.Caption = "Dispensa por Limite"
            ' Header captions come from the grid row; pesquisa and processo are shown as number
            ' and year joined by a slash.
            lblnrPedido1.Caption = Trim(trgPedido.Recordset("nrPedido").Value)
            lbldtPedido1.Caption = VB6Methods.Format6(trgPedido.Recordset("dtPedido").Value, "dd/mm/yyyy", 0, 0)
            lblnrPesquisa1.Caption = trgPedido.Recordset("nrpesquisa").Value & "/" & trgPedido.Recordset("dtAnoPesquisa").Value
            lblnrProcesso1.Caption = trgPedido.Recordset("nrProcesso").Value & "/" & trgPedido.Recordset("dtAnoProcesso").Value

            ' Each row ticks the box for its phase code and copies its date. Codes with no
            ' matching control are skipped. If a code appears twice, the last row's date is the
            ' one left in the mask.
            Do While Not snpFaseProcesso.EOF
                If snpFaseProcesso.Item("cdFaseProcesso").Value = 12 Then
                    chkDispensavel12.Value = vbChecked

                    ' A null date clears the mask, so the phase shows as ticked with no date.
                    If IsNull(snpFaseProcesso.Item("dtFaseProcesso")) Then
                        mskdtDispensavel12.Clear()

                    Else
                        mskdtDispensavel12.Text = snpFaseProcesso.Item("dtFaseProcesso").Value

                    End If

                ElseIf snpFaseProcesso.Item("cdFaseProcesso").Value = 13 Then
                    chkDispensavel13.Value = vbChecked

                    If IsNull(snpFaseProcesso.Item("dtFaseProcesso")) Then
                        mskdtDispensavel13.Clear()

                    Else
                        mskdtDispensavel13.Text = snpFaseProcesso.Item("dtFaseProcesso").Value
                    End If

                ElseIf snpFaseProcesso.Item("cdFaseProcesso").Value = 14 Then
                    chkDispensavel14.Value = vbChecked

                    If IsNull(snpFaseProcesso.Item("dtFaseProcesso")) Then
                        mskdtDispensavel14.Clear()

                    Else
                        mskdtDispensavel14.Text = snpFaseProcesso.Item("dtFaseProcesso").Value
                    End If


                ElseIf snpFaseProcesso.Item("cdFaseProcesso").Value = 16 Then
                    chkDispensavel16.Value = vbChecked

                    If IsNull(snpFaseProcesso.Item("dtFaseProcesso")) Then
                        mskdtDispensavel16.Clear()

                    Else
                        mskdtDispensavel16.Text = snpFaseProcesso.Item("dtFaseProcesso").Value
                    End If


                ElseIf snpFaseProcesso.Item("cdFaseProcesso").Value = 50 Then
                    chkDispensavel50.Value = vbChecked

                    If IsNull(snpFaseProcesso.Item("dtFaseProcesso")) Then
                        mskdtDispensavel50.Clear()

                    Else
                        mskdtDispensavel50.Text = snpFaseProcesso.Item("dtFaseProcesso").Value
                    End If


                ElseIf snpFaseProcesso.Item("cdFaseProcesso").Value = 22 Then
                    chkDispensavel22.Value = vbChecked

                    If IsNull(snpFaseProcesso.Item("dtFaseProcesso")) Then
                        mskdtDispensavel22.Clear()

                    Else
                        mskdtDispensavel22.Text = snpFaseProcesso.Item("dtFaseProcesso").Value
                    End If

                ElseIf snpFaseProcesso.Item("cdFaseProcesso").Value = 98 Then
                    ' Phase code 98 is shown on the control with suffix 23.
                    chkDispensavel23.Value = vbChecked

                    If IsNull(snpFaseProcesso.Item("dtFaseProcesso")) Then
                        mskdtDispensavel23.Clear()

                    Else
                        mskdtDispensavel23.Text = snpFaseProcesso.Item("dtFaseProcesso").Value
                    End If

                ElseIf snpFaseProcesso.Item("cdFaseProcesso").Value = 99 Then
                    ' Phase code 99 is shown on the control with suffix 24.
                    chkDispensavel24.Value = vbChecked

                    If IsNull(snpFaseProcesso.Item("dtFaseProcesso")) Then
                        mskdtDispensavel24.Clear()
                    Else
                        mskdtDispensavel24.Text = snpFaseProcesso.Item("dtFaseProcesso").Value
                    End If
                End If

                ' The move happens after every branch, including unmatched codes, so the loop
                ' always reaches EOF.
                snpFaseProcesso.MoveNext()
            Loop

        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Sub

    ''' <summary>
    ''' Fills page 2 the same way as page 1, reading the same grid columns for the header. This page
    ''' has no control for code 22, so rows with that code are skipped.
    ''' </summary>
    Private Sub MontaFasesPagina2(ByVal snpFaseProcesso As DAORecordset)

        Try
            lbldsTipoProcesso2.Caption = "Dispensa por Necessidade"
            lblnrPedido2.Caption = Trim(trgPedido.Recordset("nrPedido").Value)
            lbldtPedido2.Caption = VB6Methods.Format6(trgPedido.Recordset("dtPedido").Value, "dd/mm/yyyy", 0, 0)
            lblnrPesquisa2.Caption = trgPedido.Recordset("nrpesquisa").Value & "/" & trgPedido.Recordset("dtAnoPesquisa").Value
            lblnrProcesso2.Caption = trgPedido.Recordset("nrProcesso").Value & "/" & trgPedido.Recordset("dtAnoProcesso").Value

            Do While Not snpFaseProcesso.EOF
                If snpFaseProcesso.Item("cdFaseProcesso").Value = 12 Then
                    chkDispensa12.Value = vbChecked

                    If IsNull(snpFaseProcesso.Item("dtFaseProcesso")) Then
                        mskdtDispensa12.Clear()
                    Else
                        mskdtDispensa12.Text = snpFaseProcesso.Item("dtFaseProcesso").Value

                    End If

                ElseIf snpFaseProcesso.Item("cdFaseProcesso").Value = 13 Then
                    chkDispensa13.Value = vbChecked

                    If IsNull(snpFaseProcesso.Item("dtFaseProcesso")) Then
                        mskdtDispensa13.Clear()
                    Else
                        mskdtDispensa13.Text = snpFaseProcesso.Item("dtFaseProcesso").Value
                    End If

                ElseIf snpFaseProcesso.Item("cdFaseProcesso").Value = 14 Then
                    chkDispensa14.Value = vbChecked

                    If IsNull(snpFaseProcesso.Item("dtFaseProcesso")) Then
                        mskdtDispensa14.Clear()
                    Else
                        mskdtDispensa14.Text = snpFaseProcesso.Item("dtFaseProcesso").Value
                    End If

                ElseIf snpFaseProcesso.Item("cdFaseProcesso").Value = 16 Then
                    chkDispensa16.Value = vbChecked

                    If IsNull(snpFaseProcesso.Item("dtFaseProcesso")) Then
                        mskdtDispensa16.Clear()
                    Else
                        mskdtDispensa16.Text = snpFaseProcesso.Item("dtFaseProcesso").Value
                    End If

                ElseIf snpFaseProcesso.Item("cdFaseProcesso").Value = 50 Then
                    chkDispensa50.Value = vbChecked

                    If IsNull(snpFaseProcesso.Item("dtFaseProcesso")) Then
                        mskdtDispensa50.Clear()
                    Else
                        mskdtDispensa50.Text = snpFaseProcesso.Item("dtFaseProcesso").Value
                    End If

                ElseIf snpFaseProcesso.Item("cdFaseProcesso").Value = 98 Then
                    ' Phase code 98 is shown on the control with suffix 51.
                    chkDispensa51.Value = vbChecked

                    If IsNull(snpFaseProcesso.Item("dtFaseProcesso")) Then
                        mskdtDispensa51.Clear()
                    Else
                        mskdtDispensa51.Text = snpFaseProcesso.Item("dtFaseProcesso").Value

                    End If

                ElseIf snpFaseProcesso.Item("cdFaseProcesso").Value = 99 Then
                    ' Phase code 99 is shown on the control with suffix 52.
                    chkDispensa52.Value = vbChecked

                    If IsNull(snpFaseProcesso.Item("dtFaseProcesso")) Then
                        mskdtDispensa52.Clear()
                    Else
                        mskdtDispensa52.Text = snpFaseProcesso.Item("dtFaseProcesso").Value
                    End If

                End If
                ' Advances after every row, matched or not, so the loop ends at EOF.
                snpFaseProcesso.MoveNext()
            Loop

        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Sub

    ''' <summary>
    ''' Fills page 3 the same way, with the same header fields, and maps code 22 to its own control.
    ''' </summary>
    Private Sub MontaFasesPagina3(ByVal snpFaseProcesso As DAORecordset)

        Try
            lbldsTipoProcesso3.Caption = "Dispensa por Inexigibilidade"
            lblnrPedido3.Caption = Trim(trgPedido.Recordset("nrPedido").Value)
            lbldtPedido3.Caption = VB6Methods.Format6(trgPedido.Recordset("dtPedido").Value, "dd/mm/yyyy", 0, 0)
            lblnrPesquisa3.Caption = trgPedido.Recordset("nrpesquisa").Value & "/" & trgPedido.Recordset("dtAnoPesquisa").Value
            lblnrProcesso3.Caption = trgPedido.Recordset("nrProcesso").Value & "/" & trgPedido.Recordset("dtAnoProcesso").Value

            Do While Not snpFaseProcesso.EOF
                If snpFaseProcesso.Item("cdFaseProcesso").Value = 12 Then
                    chkInexigibilidade12.Value = vbChecked

                    If IsNull(snpFaseProcesso.Item("dtFaseProcesso")) Then
                        mskdtInexigibilidade12.Clear()
                    Else
                        mskdtInexigibilidade12.Text = snpFaseProcesso.Item("dtFaseProcesso").Value
                    End If

                ElseIf snpFaseProcesso.Item("cdFaseProcesso").Value = 13 Then
                    chkInexigibilidade13.Value = vbChecked

                    If IsNull(snpFaseProcesso.Item("dtFaseProcesso")) Then
                        mskdtInexigibilidade13.Clear()
                    Else
                        mskdtInexigibilidade13.Text = snpFaseProcesso.Item("dtFaseProcesso").Value

                    End If

                ElseIf snpFaseProcesso.Item("cdFaseProcesso").Value = 14 Then
                    chkInexigibilidade14.Value = vbChecked

                    If IsNull(snpFaseProcesso.Item("dtFaseProcesso")) Then
                        mskdtInexigibilidade14.Clear()
                    Else
                        mskdtInexigibilidade14.Text = snpFaseProcesso.Item("dtFaseProcesso").Value
                    End If

                ElseIf snpFaseProcesso.Item("cdFaseProcesso").Value = 16 Then
                    chkInexigibilidade16.Value = vbChecked

                    If IsNull(snpFaseProcesso.Item("dtFaseProcesso")) Then
                        mskdtInexigibilidade16.Clear()
                    Else
                        mskdtInexigibilidade16.Text = snpFaseProcesso.Item("dtFaseProcesso").Value
                    End If

                ElseIf snpFaseProcesso.Item("cdFaseProcesso").Value = 50 Then
                    chkInexigibilidade50.Value = vbChecked

                    If IsNull(snpFaseProcesso.Item("dtFaseProcesso")) Then
                        mskdtInexigibilidade50.Clear()
                    Else
                        mskdtInexigibilidade50.Text = snpFaseProcesso.Item("dtFaseProcesso").Value
                    End If

                ElseIf snpFaseProcesso.Item("cdFaseProcesso").Value = 22 Then
                    chkInexigibilidade22.Value = vbChecked

                    If IsNull(snpFaseProcesso.Item("dtFaseProcesso")) Then
                        mskdtInexigibilidade22.Clear()
                    Else
                        mskdtInexigibilidade22.Text = snpFaseProcesso.Item("dtFaseProcesso").Value
                    End If

                ElseIf snpFaseProcesso.Item("cdFaseProcesso").Value = 98 Then
                    ' Phase code 98 is shown on the control with suffix 51.
                    chkInexigibilidade51.Value = vbChecked

                    If IsNull(snpFaseProcesso.Item("dtFaseProcesso")) Then
                        mskdtInexigibilidade51.Clear()
                    Else
                        mskdtInexigibilidade51.Text = snpFaseProcesso.Item("dtFaseProcesso").Value
                    End If

                ElseIf snpFaseProcesso.Item("cdFaseProcesso").Value = 99 Then
                    ' Phase code 99 is shown on the control with suffix 52.
                    chkInexigibilidade52.Value = vbChecked

                    If IsNull(snpFaseProcesso.Item("dtFaseProcesso")) Then
                        mskdtInexigibilidade52.Clear()
                    Else
                        mskdtInexigibilidade52.Text = snpFaseProcesso.Item("dtFaseProcesso").Value
                    End If

                End If
                ' Advances after every row so the loop ends at EOF.
                snpFaseProcesso.MoveNext()
            Loop

        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Sub

    ''' <summary>
    ''' Fills page 4 for the licitatório type. It first looks up the modality code and modality
    ''' number for the row's process, because both feed the header.
    ''' </summary>
    Private Sub MontaFasesPagina4(ByVal snpFaseProcesso As DAORecordset)
        Dim intnrModalidade As Integer

        Dim cdTipoModalidade As Short

        Try
            ' The modality code comes back as 8 when a code 1 process is marked as registro de
            ' preço, so that substitution reaches the description below.
            cdTipoModalidade = funProcuracdTipoModalidade(trgPedido.Recordset("dtAnoProcesso").Value, trgPedido.Recordset("nrProcesso").Value, trgPedido.Recordset("cdTipoProcesso").Value)
            intnrModalidade = Global.CM.Comum.modCMLIB.funProcuranrModalidade(trgPedido.Recordset("dtAnoProcesso").Value, trgPedido.Recordset("nrProcesso").Value, trgPedido.Recordset("cdTipoProcesso").Value)

            ' The description uses both the loaded type and the modality code. When the loaded
            ' type is zero or less the label is left empty.
            lbldsTipoProcesso4.Caption = If(loccdTipoProcesso > 0,
                    clsTipoProcessoService.RetornaDescricaoTipoProcesso(loccdTipoProcesso, cdTipoModalidade),
                    String.Empty)
            lblnrPedido4.Caption = Trim(trgPedido.Recordset("nrPedido").Value)
            lbldtPedido4.Caption = VB6Methods.Format6(trgPedido.Recordset("dtPedido").Value, "dd/mm/yyyy", 0, 0)
            lblnrPesquisa4.Caption = trgPedido.Recordset("nrpesquisa").Value & "/" & trgPedido.Recordset("dtAnoPesquisa").Value
            lblnrProcesso4.Caption = trgPedido.Recordset("nrProcesso").Value & "/" & trgPedido.Recordset("dtAnoProcesso").Value

            ' The modality number is shown with the process year, joined by a slash.
            lblnrModalidade4.Caption = intnrModalidade & "/" & trgPedido.Recordset("dtAnoProcesso").Value

            ' Unlike pages 1 to 3, codes are matched against enuFaseProcesso members. Each
            ' member's control suffix is the one paired with it below, and rows with other codes
            ' are skipped.
            Do While Not snpFaseProcesso.EOF
                If snpFaseProcesso.Item("cdFaseProcesso").Value = enuFaseProcesso.fsLeiInstrumentoConvocatorio Then
                    chkLicitatorio15.Value = vbChecked

                    If IsNull(snpFaseProcesso.Item("dtFaseProcesso")) Then
                        mskdtLicitatorio15.Clear()
                    Else
                        mskdtLicitatorio15.Text = snpFaseProcesso.Item("dtFaseProcesso").Value
                    End If

                ElseIf snpFaseProcesso.Item("cdFaseProcesso").Value = enuFaseProcesso.fsMinutaEditalContrato Then
                    chkLicitatorio16.Value = vbChecked

                    If IsNull(snpFaseProcesso.Item("dtFaseProcesso")) Then
                        mskdtLicitatorio16.Clear()
                    Else
                        mskdtLicitatorio16.Text = snpFaseProcesso.Item("dtFaseProcesso").Value
                    End If

                ElseIf snpFaseProcesso.Item("cdFaseProcesso").Value = enuFaseProcesso.fsDivulgacaoDocumento Then
                    chkLicitatorio17.Value = vbChecked

                    If IsNull(snpFaseProcesso.Item("dtFaseProcesso")) Then
                        mskdtLicitatorio17.Clear()
                    Else
                        mskdtLicitatorio17.Text = snpFaseProcesso.Item("dtFaseProcesso").Value
                    End If

                ElseIf snpFaseProcesso.Item("cdFaseProcesso").Value = enuFaseProcesso.fsMapaResumoHabilitacao Then
                    chkLicitatorio21.Value = vbChecked

                    If IsNull(snpFaseProcesso.Item("dtFaseProcesso")) Then
                        mskdtLicitatorio21.Clear()
                    Else
                        mskdtLicitatorio21.Text = snpFaseProcesso.Item("dtFaseProcesso").Value
                    End If

                ElseIf snpFaseProcesso.Item("cdFaseProcesso").Value = enuFaseProcesso.fsPublicacaoClassificacao Then
                    chkLicitatorio30.Value = vbChecked

                    If IsNull(snpFaseProcesso.Item("dtFaseProcesso")) Then
                        mskdtLicitatorio30.Clear()
                    Else
                        mskdtLicitatorio30.Text = snpFaseProcesso.Item("dtFaseProcesso").Value
                    End If

                ElseIf snpFaseProcesso.Item("cdFaseProcesso").Value = enuFaseProcesso.fsRelatorioHabilitacaoInter Then
                    chkLicitatorio41.Value = vbChecked

                    If IsNull(snpFaseProcesso.Item("dtFaseProcesso")) Then
                        mskdtLicitatorio41.Clear()
                    Else
                        mskdtLicitatorio41.Text = snpFaseProcesso.Item("dtFaseProcesso").Value
                    End If

                ElseIf snpFaseProcesso.Item("cdFaseProcesso").Value = enuFaseProcesso.fsRelatorioResultadoJulgamento Then
                    chkLicitatorio42.Value = vbChecked

                    If IsNull(snpFaseProcesso.Item("dtFaseProcesso")) Then
                        mskdtLicitatorio42.Clear()
                    Else
                        mskdtLicitatorio42.Text = snpFaseProcesso.Item("dtFaseProcesso").Value
                    End If

                ElseIf snpFaseProcesso.Item("cdFaseProcesso").Value = enuFaseProcesso.fsParecerJuridicoEditalContrato Then
                    chkLicitatorio43.Value = vbChecked

                    If IsNull(snpFaseProcesso.Item("dtFaseProcesso")) Then
                        mskdtLicitatorio43.Clear()
                    Else
                        mskdtLicitatorio43.Text = snpFaseProcesso.Item("dtFaseProcesso").Value
                    End If

                ElseIf snpFaseProcesso.Item("cdFaseProcesso").Value = enuFaseProcesso.fsPublicacaoEdital Then
                    chkLicitatorio44.Value = vbChecked

                    If IsNull(snpFaseProcesso.Item("dtFaseProcesso")) Then
                        mskdtLicitatorio44.Clear()
                    Else
                        mskdtLicitatorio44.Text = snpFaseProcesso.Item("dtFaseProcesso").Value
                    End If

                ElseIf snpFaseProcesso.Item("cdFaseProcesso").Value = enuFaseProcesso.fsRelatorioAnaliseRecursos Then
                    chkLicitatorio45.Value = vbChecked

                    If IsNull(snpFaseProcesso.Item("dtFaseProcesso")) Then
                        mskdtLicitatorio45.Clear()
                    Else
                        mskdtLicitatorio45.Text = snpFaseProcesso.Item("dtFaseProcesso").Value
                    End If

                ElseIf snpFaseProcesso.Item("cdFaseProcesso").Value = enuFaseProcesso.fsRelatorioDoResultado Then
                    chkLicitatorio46.Value = vbChecked

                    If IsNull(snpFaseProcesso.Item("dtFaseProcesso")) Then
                        mskdtLicitatorio46.Clear()
                    Else
                        mskdtLicitatorio46.Text = snpFaseProcesso.Item("dtFaseProcesso").Value
                    End If

                ElseIf snpFaseProcesso.Item("cdFaseProcesso").Value = enuFaseProcesso.fsParecerJuridico Then
                    chkLicitatorio50.Value = vbChecked

                    If IsNull(snpFaseProcesso.Item("dtFaseProcesso")) Then
                        mskdtLicitatorio50.Clear()
                    Else
                        mskdtLicitatorio50.Text = snpFaseProcesso.Item("dtFaseProcesso").Value
                    End If

                ElseIf snpFaseProcesso.Item("cdFaseProcesso").Value = enuFaseProcesso.fsRatificacaoAutoridade Then
                    chkLicitatorio22.Value = vbChecked

                    If IsNull(snpFaseProcesso.Item("dtFaseProcesso")) Then
                        mskdtLicitatorio22.Clear()
                    Else
                        mskdtLicitatorio22.Text = snpFaseProcesso.Item("dtFaseProcesso").Value
                    End If

                ElseIf snpFaseProcesso.Item("cdFaseProcesso").Value = enuFaseProcesso.fsDispensaSICONV Then
                    chkLicitatorio23.Value = vbChecked

                    If IsNull(snpFaseProcesso.Item("dtFaseProcesso")) Then
                        mskdtLicitatorio23.Clear()
                    Else
                        mskdtLicitatorio23.Text = snpFaseProcesso.Item("dtFaseProcesso").Value
                    End If

                ElseIf snpFaseProcesso.Item("cdFaseProcesso").Value = enuFaseProcesso.fsPublicacaoImprensaOficial Then
                    chkLicitatorio24.Value = vbChecked

                    If IsNull(snpFaseProcesso.Item("dtFaseProcesso")) Then
                        mskdtLicitatorio24.Clear()
                    Else
                        mskdtLicitatorio24.Text = snpFaseProcesso.Item("dtFaseProcesso").Value
                    End If

                End If
                ' Advances after every row so the loop ends at EOF.
                snpFaseProcesso.MoveNext()
            Loop

        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the shared field validation when focus leaves the grid.
    ''' </summary>
    Public Sub trgPedido_Leave()

        Try
            supValidaCampo(trgPedido)
        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Sub

    ''' <summary>
    ''' Supplies text for unbound grid columns 6 and 10 by joining two other columns of the same
    ''' row.
    ''' </summary>
    Public Sub trgPedido_FetchUnBound(ByRef Row As Integer, ByRef col As Short, ByRef Bookmark As Object, ByRef Value As String) Handles trgPedido.FetchUnBound

        Try
            Select Case col

                Case 6  ' Mostra o número do Processo + Ano
                    ' A zero process number shows as blank. Otherwise column 4 holding 37 yields
                    ' "37/" followed by column 5's text.
                    If trgPedido.ColumnText(4) = 0 Then
                        Value = ""
                    Else
                        Value = trgPedido.ColumnText(4) & "/" & trgPedido.ColumnText(5)
                    End If

                Case 10  ' Mostra o número da pesquisa + Ano
                    ' Same rule for the pesquisa number and year in columns 7 and 8.
                    If trgPedido.ColumnText(7) = 0 Then
                        Value = ""
                    Else
                        Value = trgPedido.ColumnText(7) & "/" & trgPedido.ColumnText(8)
                    End If

            End Select
        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Sub

    ''' <summary>
    ''' Checks a typed number when focus leaves the field. An empty field means all rows. A
    ''' non-empty number must exist in Pedido, or focus goes back to the field.
    ''' </summary>
    Public Sub txtnrPedido_Leave()
        Dim rs As DAORecordset

        Try
            ' When the shared validation fails, the lookup below is skipped.
            If Not supValidaCampo(txtnrPedido) Then Exit Sub

            If String.IsNullOrEmpty(txtnrPedido.Text) Then
                lbldsPedido.Caption = "Todos"
            Else

                ' Uses the same quote doubling as Consulta. This query reads the main database
                ' through glbDatabase, not the LC one.
                glbSQL = "SELECT * FROM Pedido WHERE nrPedido = '" & Replace(txtnrPedido.Text, "'", "''") & "'"

                ' If the query cannot be created, focus returns to the field.
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.OpenRecordset, glbPlataforma, rs) Then
                    supVoltaCampo(txtnrPedido)
                    Exit Sub
                End If

                ' An unknown number is warned about, focus returns to the field, and the recordset
                ' is closed before leaving. A number that is found leaves lbldsPedido unchanged.
                If rs.EOF Then
                    supSMsgBox("Pedido inexistente!", vbExclamation + vbOKOnly)
                    supVoltaCampo(txtnrPedido)
                    rs.Close()
                    Exit Sub
                End If

                rs.Close()
            End If
        Catch Exc As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Sub

End Class
