' Finds the AUTORIZACAOCOMPRA instruments that match a given supplier, year, type and exact total
' value. It lists them in one virtual grid and lists the items of the selected instrument in a
' second grid. Form_Load defines the container fields once and runs the search through
' FunSugereAutorizacaoOrdem, which then calls subCarregaItens for the first row. Both grids read
' cells through Fetch events that move the shared container Index, so any handler that reads
' fields must set Index first. The "Retorna" button passes the selected row's year and number back
' to the calling screen.
Option Strict Off
Option Explicit On

Imports SULibrary
Imports VBLibrary
Imports VBLibrary.VBRUN
Imports VisualBasic6_Support
Imports [AS].Comum

Public Class clrConsultaAutorizacao
    Inherits SUControlador

    ''' <summary>
    ''' Holds one record per grouped instrument from the search. Its Index acts as the cursor that
    ''' the Fetch, click and return handlers set before reading fields.
    ''' </summary>
    Private glfAutotizacao As clsContainer
    Private glfItens As clsContainer
    ''' <summary>
    ''' Sum of vlTotalUnitario over the items that subCarregaItens last loaded.
    ''' </summary>
    Private glfvlTotal As Decimal
    ''' <summary>
    ''' Set in Form_Load so that Form_Paint calls supLimpaForm only on the first paint.
    ''' </summary>
    Private locPrimeiraVez As Boolean
    Private snpXRef As DAORecordset
    ''' <summary>
    ''' Appended verbatim after ORDER BY. It holds ordinal positions in the outer select list,
    ''' optionally followed by " desc".
    ''' </summary>
    Private glfOrderByColum As String
    ''' <summary>
    ''' Stops the fields from being added twice and the search from running again when Form_Load is
    ''' repeated.
    ''' </summary>
    Private glfCarregouContainers As Boolean

    Public WithEvents trgAutorizacao As SUControls.ISUGrid
    Public WithEvents trgItens As SUControls.ISUGrid
    Public WithEvents lblTotalAutorizacao As SUControls.ISULabel
    Public WithEvents Label1 As SUControls.ISULabel
    Public WithEvents lblnmFornecedor As SUControls.ISULabel
    Public WithEvents lblnrNota As SUControls.ISULabel
    Public WithEvents lblnrSerie As SUControls.ISULabel
    Public WithEvents sbbButtonBar As SUControls.ISUButtonBar

    ''' <summary>
    ''' The caller sets glfcdForncedor, glfTipo, glfAno and glfValor before Form_Load, because the
    ''' search uses them. glfRetorno then tells the caller whether any instrument matched.
    ''' </summary>
    Public Property glfUG As Short
    Public Property glfcdForncedor As Integer
    Public Property glfAno As Short
    Public Property glfTipo As Short
    Public Property glfValor As Decimal
    Public Property glfRetorno As Boolean
    Public Property glfNrNota As String = ""
    Public Property glfNrSerie As String = ""

    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)

        glfAutotizacao = New clsContainer()
        glfItens = New clsContainer
        glfOrderByColum = ""
        glfCarregouContainers = False

    End Sub

    Public Sub FunSugereAutorizacaoOrdem(ByVal parcdFornecedor As Integer, ByVal parTipoAutorizacao As Short, ByVal parAnoInstrumento As Short,
                                         ByVal parValor As Decimal)

        On Error GoTo trata

        Screen6.MousePointer = MousePointerConstants.vbHourglass

        Dim snpBusca As DAORecordset

        ' The container and grid are cleared first, so an empty result leaves both empty rather
        ' than showing stale rows.
        glfAutotizacao.DeleteAll()

        trgAutorizacao.Rows = 0
        trgAutorizacao.Refresh(0)

        glbSQL = "SELECT X.* ,P.dsObjeto, P.cdUnidadeGestora as cdUG, "
        glbSQL &= vbCrLf & "  TP.dsTpProcesso as TipoProcesso"
        glbSQL &= vbCrLf & " FROM ("
        glbSQL &= vbCrLf & "     SELECT dtAnoInstrumentoContratual,nrInstrumentoContratual , cdFornecedor, dtAnoProcesso, nrProcesso, cdTipoProcesso,"
        glbSQL &= vbCrLf & "     CASE WHEN SUM(vlItem) > 0 THEN SUM(vlItem)"
        glbSQL &= vbCrLf & "     ELSE ISNULL(SUM(vlCotacaoProposta * qtItem), 0) END AS VALOR_AUTORIZACAO"
        glbSQL &= vbCrLf & "     FROM AUTORIZACAOCOMPRA "
        glbSQL &= vbCrLf & "     WHERE dtAnoInstrumentoContratual = " & parAnoInstrumento
        glbSQL &= vbCrLf & "     AND cdFornecedor = " & parcdFornecedor
        glbSQL &= vbCrLf & "     AND tpInstrumentoContratual = " & parTipoAutorizacao
        glbSQL &= vbCrLf & "     GROUP BY dtAnoInstrumentoContratual, nrInstrumentoContratual, cdFornecedor, dtAnoProcesso, nrProcesso, cdTipoProcesso"
        glbSQL &= vbCrLf & ") as X INNER JOIN PROCESSOLICITATORIO AS P"
        glbSQL &= vbCrLf & "     ON P.dtAnoProcesso = X.dtAnoProcesso"
        glbSQL &= vbCrLf & "     AND P.nrProcesso = X.nrProcesso"
        glbSQL &= vbCrLf & "     AND P.cdTipoProcesso = X.cdTipoProcesso"
        glbSQL &= vbCrLf & "     LEFT JOIN TIPOPROCESSO TP"
        glbSQL &= vbCrLf & "     ON TP.cdTpProcesso = P.cdTipoProcesso"
        glbSQL &= vbCrLf & "     AND TP.cdTpModalidade = P.cdTipoModalidade"
        ' The value is embedded as a literal, so the match is an exact equality on the computed
        ' total.
        glbSQL &= vbCrLf & " WHERE VALOR_AUTORIZACAO = " & supConverteNumeroFormatoAmericano(parValor)
        glbSQL &= vbCrLf & " AND NOT EXISTS (SELECT dtAnoInstrumentoContratual FROM ITEMENTREGUE AS E"
        glbSQL &= vbCrLf & "                 WHERE E.DTANOInstrumentoContratual = X.DTANOInstrumentoContratual"
        glbSQL &= vbCrLf & "                 AND E.nrInstrumentoContratual = X.nrInstrumentoContratual)"

        ' Ordinals count the outer select list: X.* gives 1 year, 2 number, 3 supplier, 4 process
        ' year, 5 process number, 6 process type code, 7 value; then 8 dsObjeto, 9 cdUG and 10
        ' TipoProcesso.
        glbSQL &= vbCrLf & " ORDER BY " & glfOrderByColum

        ' On failure the method returns early, and glfRetorno keeps its previous value.
        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.snpForwardOnly, glbPlataforma, snpBusca) Then
            Screen6.MousePointer = MousePointerConstants.vbDefault
            Exit Sub
        End If

        If Not snpBusca.EOF Then
            glfAutotizacao.LoadFromRecordset(snpBusca, False)
        End If

        snpBusca.Close()

        ' glfRetorno is True only when at least one row was found. Loading row 1's items keeps the
        ' item grid in step with the first listed instrument.
        glfRetorno = False

        If glfAutotizacao.Count > 0 Then

            trgAutorizacao.Rows = glfAutotizacao.Count
            trgAutorizacao.Refresh(0)

            subCarregaItens(1)
            glfRetorno = True

        End If

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Exit Sub

trata:

        ' The pointer is restored before the message box so the user is not left with an
        ' hourglass.
        Screen6.MousePointer = MousePointerConstants.vbDefault
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        Exit Sub

        Resume

    End Sub

    ''' <summary>
    ''' Positions the instrument container on parLinha (1-based) and loads that instrument's items.
    ''' Each item's unit value is vlItem when positive, otherwise vlCotacaoProposta, with 0 if null.
    ''' The item total is unit × quantity: quantity 3 with vlItem 0 and quote 12.5 gives 37.50.
    ''' </summary>
    Public Sub subCarregaItens(parLinha As Short)

        Try
            Screen6.MousePointer = MousePointerConstants.vbHourglass

            glfAutotizacao.Index = parLinha

            glfItens.DeleteAll()

            glbSQL = "SELECT RESULTADO.*, (vlUnitario * QTITEM) AS vlTotalUnitario "
            glbSQL &= vbCrLf & " FROM ("
            glbSQL &= vbCrLf & "      SELECT A.cdMaterial, P.dsMaterial, U.sgUnidadeMedida, A.QTITEM,"
            glbSQL &= vbCrLf & "      ISNULL(CASE WHEN A.VLITEM > 0 THEN A.VLITEM"
            glbSQL &= vbCrLf & "      ELSE A.vlCotacaoProposta "
            glbSQL &= vbCrLf & "      END, 0) AS vlUnitario"
            glbSQL &= vbCrLf & "      FROM AUTORIZACAOCOMPRA as A INNER JOIN Produto as P"
            glbSQL &= vbCrLf & "          ON A.cdMaterial = P.cdMaterial"
            glbSQL &= vbCrLf & "      INNER JOIN UNIDADEMEDIDA AS U"
            glbSQL &= vbCrLf & "          ON P.cdUnidadeMedida = U.cdUnidadeMedida"
            ' These filters sit in the ON clause of an inner join, so they restrict rows exactly
            ' as a WHERE clause would.
            glbSQL &= vbCrLf & "      AND A.cdUnidadeGestora = " & glfAutotizacao.FieldByName("cdUG").AsInteger
            glbSQL &= vbCrLf & "      AND A.dtAnoInstrumentoContratual = " & glfAutotizacao.FieldByName("dtAnoInstrumentoContratual").AsInteger
            glbSQL &= vbCrLf & "      AND A.NRINSTRUMENTOCONTRATUAL = " & glfAutotizacao.FieldByName("nrInstrumentoContratual").AsInteger
            glbSQL &= vbCrLf & " ) AS RESULTADO"

            If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.snpForwardOnly, glbPlataforma, snpXRef) Then
                Screen6.MousePointer = MousePointerConstants.vbDefault
                Exit Sub
            End If

            If Not snpXRef.EOF Then
                glfItens.LoadFromRecordset(snpXRef, False)
            End If

            snpXRef.Close()

            ' The grid row count is set from the container before the totals loop, because the
            ' loop moves glfItens.Index.
            trgItens.Rows = glfItens.Count
            trgItens.Refresh(0)

            glfvlTotal = 0
            ' Each item total is read as a string and converted with CDbl before it is added.
            For locLinha As Integer = 1 To glfItens.Count
                glfItens.Index = locLinha
                glfvlTotal += CDbl(glfItens.FieldByName("vlTotalUnitario").AsString)
            Next

            ' The label shows the sum of the totals of all items.
            lblTotalAutorizacao.Caption = VB6Methods.Format6(glfvlTotal, "###,###,##0.00", 0, 0)

            Screen6.MousePointer = MousePointerConstants.vbDefault

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Applies permissions and layout first. Type 4 switches every caption to the
    ''' service-execution-order wording before the data loads, then the supplier name and the note
    ''' number and series are shown.
    ''' </summary>
    Public Sub Form_Load()

        Try

            locPrimeiraVez = True

            supAtribuiPermissaoBotoes(Form)

            supTornaLabelTransparente(Form)
            supBackColorSSPanel(Form)
            funMudaHelp(Form)

            supCentralizaForm(Form)

            If glfTipo = 4 Then
                Form.Text = "Consulta de Ordem de Execução de Serviços"
                trgAutorizacao.Header = "Ordem de Execução de Serviços"
                trgAutorizacao.Column(3).Header = "Ordem"
                trgItens.Header = "Itens da Ordem de Execução"
                Label1.Caption = "Valor Total da Ordem:"
            End If

            If Not glfCarregouContainers Then
                sugConfiguraContainersESugereAutorizacaoOrdem()
            End If

            lblnmFornecedor.Caption = funRetornoDescricao(CStr(glfcdForncedor), "Fornecedor", "cdFornecedor", "nmFornecedor")
            lblnrNota.Caption = glfNrNota
            lblnrSerie.Caption = glfNrSerie

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Fields must exist before FunSugereAutorizacaoOrdem loads records into the containers. The
    ''' default sort is set here, so the first query never runs without an ORDER BY column.
    ''' </summary>
    Public Sub sugConfiguraContainersESugereAutorizacaoOrdem()

        glfAutotizacao.AddField("cdUG", enuContainerDataType.ctnString)
        glfAutotizacao.AddField("dtAnoInstrumentoContratual", enuContainerDataType.ctnNumber)
        glfAutotizacao.AddField("nrInstrumentoContratual", enuContainerDataType.ctnNumber)
        glfAutotizacao.AddField("cdFornecedor", enuContainerDataType.ctnNumber)
        glfAutotizacao.AddField("dtAnoProcesso", enuContainerDataType.ctnNumber)
        glfAutotizacao.AddField("nrProcesso", enuContainerDataType.ctnNumber)
        glfAutotizacao.AddField("TipoProcesso", enuContainerDataType.ctnString)
        glfAutotizacao.AddField("Valor", enuContainerDataType.ctnString)
        glfAutotizacao.AddField("dsObjeto", enuContainerDataType.ctnString)

        glfItens.AddField("cdMaterial", enuContainerDataType.ctnNumber)
        glfItens.AddField("dsMaterial", enuContainerDataType.ctnString)
        glfItens.AddField("sgUnidadeMedida", enuContainerDataType.ctnString)
        glfItens.AddField("qtItem", enuContainerDataType.ctnCurrency)
        glfItens.AddField("vlUnitario", enuContainerDataType.ctnString)
        glfItens.AddField("vlTotalUnitario", enuContainerDataType.ctnCurrency)

        ' Sorts by instrument year and then number, both descending, so the newest instruments
        ' come first.
        glfOrderByColum = " 1 desc, 2 desc"

        FunSugereAutorizacaoOrdem(glfcdForncedor, glfTipo, glfAno, glfValor)

        glfCarregouContainers = True

    End Sub

    Public Sub Form_Paint()

        Try
            If locPrimeiraVez Then
                locPrimeiraVez = False
                supLimpaForm(Form)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub Form_Unload(ByRef Cancel As Short)

        On Error GoTo trata

        ' Only the instrument container is emptied and released here.
        glfAutotizacao.DeleteAll()
        glfAutotizacao = Nothing

        Exit Sub

trata:

        Call supTrataErro(Err, Nothing)

        Exit Sub

        Resume

    End Sub

    ''' <summary>
    ''' On "Retorna", the selected instrument's year and number are handed back and the form is
    ''' closed. On desktop, the values go to frmNota's controller, focus moves to its year mask, and
    ''' two TAB keystrokes move focus on from there. Otherwise, the values go to module variables in
    ''' modCMLIB.
    ''' </summary>
    Public Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String)

        On Error GoTo trata

        If parEvento = "Retorna" Then

            ' Grid RowIndex is used directly as the 1-based container index, matching how Rows was
            ' set from Count.
            glfAutotizacao.Index = trgAutorizacao.RowIndex
            If supAmbienteDesktop() Then
                ' Reads the record of the row selected in the grid.
                frmNota.Controlador.glfAnoAutorizacao = glfAutotizacao.FieldByName("dtAnoInstrumentoContratual").AsInteger
                frmNota.Controlador.glfnrAutorizacao = glfAutotizacao.FieldByName("nrInstrumentoContratual").AsInteger
                frmNota.mskAnoAutorizacao.SetFocus()
                Call SendKeys("{TAB}", False)
                Call SendKeys("{TAB}", False)
            Else
                Global.CM.Comum.modCMLIB.glfNotaAnoAutorizacao = glfAutotizacao.FieldByName("dtAnoInstrumentoContratual").AsInteger
                Global.CM.Comum.modCMLIB.glfNotaNrAutorizacao = glfAutotizacao.FieldByName("nrInstrumentoContratual").AsInteger
            End If

            supFechaForm(Form)

        End If

        Exit Sub

trata:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        Exit Sub

        Resume

    End Sub

    ''' <summary>
    ''' Reloads the item grid and total for the clicked instrument row.
    ''' </summary>
    Public Sub trgAutorizacao_Click()

        On Error GoTo trata

        subCarregaItens(trgAutorizacao.RowIndex)

        Exit Sub

trata:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        Exit Sub

        Resume

    End Sub


    ''' <summary>
    ''' Row 0 is the header row. Choose maps grid columns 1–7 to outer-select ordinals (9, 1, 2, 4,
    ''' 5, 10, 8). A second click on the same column adds " desc", and a third click returns to
    ''' ascending. For example, column 3 gives "2", then "2 desc", then "2" again.
    ''' </summary>
    Public Sub trgAutorizacao_ClickOnPoint(Row As Integer, col As Short, Botao As Short, ByRef Cancel As Boolean)

        On Error GoTo trata

        If Row = 0 Then
            Dim locColuna As String = CStr(Choose(col, 9, 1, 2, 4, 5, 10, 8))
            If glfOrderByColum = locColuna Then
                glfOrderByColum = locColuna & " desc"
            Else
                glfOrderByColum = locColuna
            End If

            ' Re-sorting re-runs the whole search, which also reloads the items of row 1.
            FunSugereAutorizacaoOrdem(glfcdForncedor, glfTipo, glfAno, glfValor)

        End If

        Exit Sub

trata:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        Exit Sub

        Resume

    End Sub

    ''' <summary>
    ''' The virtual grid asks for one cell at a time, so Index is moved to Row before each read.
    ''' cdUG is zero-padded to four digits, so "12" is shown as "0012".
    ''' </summary>
    Public Sub trgAutorizacao_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgAutorizacao.Fetch

        On Error GoTo trata

        glfAutotizacao.Index = Row

        Select Case col

            Case 1
                Value = VB6Methods.Format6(glfAutotizacao.FieldByName("cdUG").AsString, "0000", 0, 0)

            Case 2
                Value = glfAutotizacao.FieldByName("dtAnoInstrumentoContratual").AsInteger

            Case 3
                Value = glfAutotizacao.FieldByName("nrInstrumentoContratual").AsInteger

            Case 4
                Value = glfAutotizacao.FieldByName("dtAnoProcesso").AsInteger

            Case 5
                Value = glfAutotizacao.FieldByName("nrProcesso").AsInteger

            Case 6
                Value = glfAutotizacao.FieldByName("TipoProcesso").AsString

            Case 7
                Value = glfAutotizacao.FieldByName("dsObjeto").AsString

        End Select

        Exit Sub

trata:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        Exit Sub

        Resume

    End Sub

    ''' <summary>
    ''' Only column 7 gets a tooltip, the full dsObjeto; for other columns Value is left as passed
    ''' in.
    ''' </summary>
    Public Sub trgAutorizacao_FetchToolTip(Row As Integer, col As Short, ColumnText As String, ByRef Value As String)

        Try

            Select Case col
                Case 7

                    glfAutotizacao.Index = Row

                    Value = glfAutotizacao.FieldByName("dsObjeto").AsString

            End Select
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Quantity uses the global material quantity mask, the unit value shows four decimals and the
    ''' item total shows two.
    ''' </summary>
    Public Sub trgItens_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgItens.Fetch

        On Error GoTo trata

        glfItens.Index = Row

        Select Case col

            Case 1
                Value = glfItens.FieldByName("cdMaterial").AsInteger

            Case 2
                Value = glfItens.FieldByName("dsMaterial").AsString

            Case 3
                Value = glfItens.FieldByName("sgUnidadeMedida").AsString

            Case 4
                Value = VB6Methods.Format6(glfItens.FieldByName("qtItem").AsCurrency, glbMascaraQtdeMaterial.Mascara, 0, 0)

            Case 5
                Value = VB6Methods.Format6(glfItens.FieldByName("vlUnitario").AsString, "0.0000", 0, 0)

            Case 6
                Value = VB6Methods.Format6(glfItens.FieldByName("vlTotalUnitario").AsString, "0.00", 0, 0)

        End Select

        Exit Sub

trata:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        Exit Sub

        Resume

    End Sub

    ''' <summary>
    ''' Only column 2 gets a tooltip, the full material description.
    ''' </summary>
    Public Sub trgItens_FetchToolTip(Row As Integer, col As Short, ColumnText As String, ByRef Value As String)

        Try

            Select Case col
                Case 2

                    glfItens.Index = Row

                    Value = glfItens.FieldByName("dsMaterial").AsString

            End Select

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

End Class
