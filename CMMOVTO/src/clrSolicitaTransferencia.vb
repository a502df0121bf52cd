' Records and reverses requests for material to be moved between two storerooms, stored as
' Movimento rows with cdOperacao 14 that carry the requesting storeroom in cdAlmoxarifado and the
' requested one in cdAlmoxarifadoDestino. The user first gives the requesting storeroom. They then
' either pick an existing request number, which loads its rows into locTransferencia and the grid,
' or give a requested storeroom and type items into the grid. The grid reads and writes only
' through locTransferencia, whose element 0 is a placeholder, so grid row n is element n. Saving
' rewrites every item row inside one transaction, and the reversal copies the rows into
' MovimentoEstorno before deleting them. After a save or a reversal, sbbButtonBar_Limpa returns
' the form to its starting state.
Imports SULibrary
Imports SUControls
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6SpecialMethods
Imports VBLibrary.VB6VariantMethods
Imports VisualBasic6_Support
Imports [AS].Comum
Imports CM.Comum

Public Class clrSolicitaTransferencia
    Inherits SUControlador

    ''' <summary>
    ''' Grid column indexes, starting at 1; Fetch, CellValidate and the required-field messages pick
    ''' cells by these values.
    ''' </summary>
    Friend Enum enuColuna As Short
        Codigo = 1
        Descricao
        UnidadeMedida
        Quantidade
    End Enum

    ''' <summary>
    ''' Items of the request, one per grid row from index 1 to UBound; element 0 is never shown.
    ''' ReDim to 0 means the request has no items, and the grid's Rows is kept equal to UBound after
    ''' each change.
    ''' </summary>
    Private locTransferencia() As typSolicitaTranferencia
    ''' <summary>
    ''' True once an existing request has been loaded and no transfer exists for it yet. Saving then
    ''' deletes and reinserts rows under the same document number instead of asking for a new
    ''' number.
    ''' </summary>
    Private locAltera As Boolean
    ''' <summary>
    ''' Lets Form_Paint clear the form on the first paint only, so later repaints keep what the user
    ''' typed.
    ''' </summary>
    Private locPrimeiraVez As Boolean = True

    Public WithEvents mskSolicitante As ISUMask
    Public WithEvents mskDtSolicitacao As ISUMask
    Public WithEvents trgMaterial As ISUGrid
    Public WithEvents sbbButtonBar As ISUButtonBar
    Public WithEvents mskNrSolicitacao As ISUMask
    Public WithEvents mskSolicitado As ISUMask

    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' Normalises a numeric code typed in a field before it goes into SQL, using invariant
    ''' formatting. For example, " 007 " becomes "7". Text that CLng cannot convert throws, and the
    ''' calling handler's Catch shows the error.
    ''' </summary>
    Private Function funCodigoNumerico(ByVal parTexto As String) As String
        Return CLng(Trim(parTexto)).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Works out the next request number for the requesting storeroom from the highest numeric
    ''' prefix already used. It returns "" when the query cannot be opened or an error is caught.
    ''' </summary>
    Public Function funProximoNrSolicitacao() As String

        Dim rst As DAORecordset

        funProximoNrSolicitacao = ""

        Try

            ' Appending '/' before CHARINDEX makes the search always succeed. A number stored as
            ' "12/..." yields 12, and a bare "7" yields 7, because CHARINDEX finds the added slash
            ' at position 2.
            If Not supCreateRecordset("SELECT MAX(CONVERT(NUMERIC, LEFT(nrDocumento, CHARINDEX('/', nrDocumento + '/') - 1))) AS Proxima FROM Movimento WHERE cdOperacao = 14 and cdAlmoxarifado = " & funCodigoNumerico(mskSolicitante.Text), 512, glbDatabase, glbDataBaseODBC, TipoRecordset.ForwardOnly, glbPlataforma, rst) Then Exit Function

            ' MAX over no matching rows gives NULL, so the first request of a storeroom is
            ' numbered 1. If the highest prefix found is 12, the result is "13", with "/" and the
            ' year of the request date appended when glbinTransferenciaGeral is 0.
            If Not IsNull(rst.Item("Proxima")) Then
                If glbinTransferenciaGeral = 0 Then
                    funProximoNrSolicitacao = CStr(Val(rst.Item("Proxima").Value) + 1) & "/" & Format6(mskDtSolicitacao.FormattedText, "yyyy")
                Else
                    funProximoNrSolicitacao = CStr(Val(rst.Item("Proxima").Value) + 1)
                End If
            Else
                If glbinTransferenciaGeral = 0 Then
                    funProximoNrSolicitacao = CStr(1) & "/" & Format6(mskDtSolicitacao.FormattedText, "yyyy")
                Else
                    funProximoNrSolicitacao = CStr(1)
                End If
            End If

            rst.Close()

        Catch error_Renamed As System.Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Function

    ''' <summary>
    ''' Prepares the form. The item array is reduced to the placeholder, and the grid and print
    ''' button stay disabled until a request is loaded or a requested storeroom passes validation.
    ''' </summary>
    Public Sub Form_Load()

        Try

            supCentralizaForm(Me.Form)

            supAtribuiPermissaoBotoes(Me.Form)

            Call supTornaLabelTransparente(Me.Form)

            ReDim locTransferencia(0)

            trgMaterial.Enabled = False
            sbbButtonBar.Buttons("Imprime").Enabled = False

            ' Pre-fills the requesting storeroom with the default code when one is set;
            ' sbbButtonBar_Limpa repeats this.
            If glbcdAlmoxarifadoPadrao <> 0 Then
                Me.mskSolicitante.Text = glbcdAlmoxarifadoPadrao
            End If

            ' The quantity column takes its input mask from the same material-quantity format that
            ' saving later uses to format qtdeRequisitada.
            Me.trgMaterial.Column(enuColuna.Quantidade).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.FormatoQuantidadeMaterial)

        Catch error_Renamed As System.Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Clears the form only on the first paint, because locPrimeiraVez is switched off before
    ''' supLimpaForm runs.
    ''' </summary>
    Public Sub Form_Paint()

        Try

            If locPrimeiraVez Then
                locPrimeiraVez = False
                supLimpaForm(Me.Form)
            End If

        Catch error_Renamed As System.Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub


    ''' <summary>
    ''' Returns True only when supValidaData accepts the date and funDataMaior returns False. Any
    ''' other outcome, including a caught error, leaves the default False.
    ''' </summary>
    Private Function ValidaDtSolicitacao() As Boolean
        Try
            If supValidaData(mskDtSolicitacao, ByVal6(Null6)) Then
                If Not funDataMaior(Me.mskDtSolicitacao) Then
                    ValidaDtSolicitacao = True
                End If
            End If

        Catch error_Renamed As System.Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Function

    ''' <summary>
    ''' Checks the date when focus leaves the field. The result is not used here; ValidaCampos runs
    ''' the same check again before saving.
    ''' </summary>
    Public Sub mskDtSolicitacao_Leave()
        With Me.mskDtSolicitacao

            Try

                If Not supValidaCampo(Me.mskDtSolicitacao) Then Exit Sub

                ValidaDtSolicitacao()

            Catch error_Renamed As System.Exception

                supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

            End Try
        End With
    End Sub

    ''' <summary>
    ''' Opens a lookup of request numbers for the requesting storeroom, and does nothing when that
    ''' field is empty. The query is built in the shared glbSQL before funConsultaTabela is called.
    ''' </summary>
    Public Sub mskNrSolicitacao_ButtonClick()
        With Me.mskNrSolicitacao

            Try

                If Len(Me.mskSolicitante.Text) > 0 Then

                    glbSQL = "
                    Select distinct 
                     Movimento.cdAlmoxarifadoDestino    as cdAlmoxarifadoDestino
                    ,Movimento.nrDocumento              as nrDocumento
                    ,Almoxarifado.dsAlmoxarifado        as dsAlmoxarifado
                    from Movimento,Almoxarifado"

                    glbSQL &= " WHERE Movimento.cdAlmoxarifadoDestino = Almoxarifado.cdAlmoxarifado"

                    glbSQL &= " and Movimento.cdOperacao = 14" & _
                              " and Movimento.cdAlmoxarifado = " & funCodigoNumerico(Me.mskSolicitante.Text)

                    glbSQL &= " order by Movimento.cdAlmoxarifadoDestino, nrDocumento"

                    funConsultaTabela(69, "", False)

                    ' A non-empty glbItemSelect is taken as the chosen number. Tabbing out fires
                    ' mskNrSolicitacao_Leave, which loads the request.
                    If glbItemSelect <> "" Then
                        mskNrSolicitacao.Text = glbItemSelect
                        SendKeys("{TAB}")
                    End If

                End If

            Catch error_Renamed As System.Exception

                supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

            End Try
        End With
    End Sub

    ''' <summary>
    ''' Loads an existing request. The first row supplies the date and requested storeroom, each row
    ''' becomes one item, and then a lookup in SolicitacaoTransferencia decides whether the request
    ''' may still be changed.
    ''' </summary>
    Public Sub mskNrSolicitacao_Leave()
        With Me.mskNrSolicitacao

            Dim rst As DAORecordset, Contador As Short
            Dim rstVerifica As DAORecordset
            Dim SQL As String = ""

            Try

                If Not supValidaCampo(Me.mskNrSolicitacao) Then Exit Sub

                If Trim(Me.mskNrSolicitacao.Text) <> "" Then
                    SQL = " SELECT M.dtMovimento, "
                    SQL &= "       M.cdAlmoxarifadoDestino, "
                    SQL &= "       M.cdMaterial, "
                    SQL &= "       M.qtdeRequisitada,"
                    SQL &= "       P.daMaterial,"
                    SQL &= "       UM.dsUnidadeMedida"
                    SQL &= "  FROM MOVIMENTO M "
                    SQL &= " INNER JOIN PRODUTO P "
                    SQL &= "    ON P.cdMaterial = M.cdMaterial "
                    SQL &= " INNER JOIN UNIDADEMEDIDA UM"
                    SQL &= "    ON UM.cdunidadeMedida = P.cdUnidadeMedida "
                    SQL &= " WHERE M.cdOperacao = 14"
                    SQL &= "   And M.cdAlmoxarifado = " & funCodigoNumerico(Me.mskSolicitante.Text)

                    ' Text starting with a double quote is wrapped in single quotes with single
                    ' quotes doubled. Any other text is wrapped in double quotes after
                    ' supDuplicaAspas.
                    If Mid(Me.mskNrSolicitacao.Text, 1, 1) = Chr(34) Then
                        SQL &= " And M.nrDocumento = " & "'" & Replace(Me.mskNrSolicitacao.Text, "'", "''") & "'"
                    Else
                        SQL &= " And M.nrDocumento = " & Chr(34) & supDuplicaAspas(Me.mskNrSolicitacao.Text) & Chr(34)
                    End If

                    ' Ordering by date and then nrLancamento lists the items in the order they
                    ' were recorded.
                    SQL &= " order by M.dtMovimento, M.nrLancamento"

                    If Not supCreateRecordset(SQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.ForwardOnly, glbPlataforma, rst) Then Exit Sub

                    ' An unknown number clears the field and sends focus back to it, leaving the
                    ' rest of the form untouched.
                    If rst.EOF Then
                        supSMsgBox("Solicitação inexistente!", vbExclamation)
                        Me.mskNrSolicitacao.Clear()
                        supVoltaCampo(Me.mskNrSolicitacao)
                        Exit Sub
                    End If

                    Me.mskDtSolicitacao.Text = rst.Item("dtMovimento").Value
                    Me.mskSolicitado.Text = rst.Item("cdAlmoxarifadoDestino").Value

                    Me.mskSolicitado.Description = funProcuraDsAlmoxarifado(Me.mskSolicitado.Text)

                    ' Contador starts at 0, so the first row goes into element 1. Contador matches
                    ' UBound only while the array starts at the placeholder alone, which is how
                    ' Form_Load and sbbButtonBar_Limpa leave it.
                    While Not rst.EOF
                        Contador = Contador + 1
                        ReDim Preserve locTransferencia(UBound(locTransferencia) + 1)
                        locTransferencia(Contador).cdMaterial = rst.Item("cdMaterial").Value
                        locTransferencia(Contador).dsMaterial = rst.Item("daMaterial").Value
                        locTransferencia(Contador).Unidade = rst.Item("dsUnidadeMedida").Value
                        locTransferencia(Contador).QdteTransf = rst.Item("qtdeRequisitada").Value
                        rst.MoveNext()
                    End While
                    Me.sbbButtonBar.Buttons("Imprime").Enabled = True

                    ' Sizing the grid to UBound makes grid row n fetch element n, and the cursor
                    ' is placed on the last loaded item.
                    trgMaterial.Rows = UBound(locTransferencia)
                    trgMaterial.Refresh()
                    trgMaterial.RowIndex = UBound(locTransferencia)
                    rst.Close()

                    ' Any row here means a transfer already exists for this request. The form then
                    ' becomes read-only, with save, reversal, the key fields and grid editing all
                    ' disabled.
                    SQL = "select 1 from SolicitacaoTransferencia"
                    SQL &= " where cdAlmoxarifadoSolicitante = " & funCodigoNumerico(mskSolicitante.Text)
                    SQL &= " and cdAlmoxarifadoSolicitado = " & funCodigoNumerico(mskSolicitado.Text)
                    SQL &= " and nrSolicitacao = " & Chr(34) & supDuplicaAspas(Me.mskNrSolicitacao.Text) & Chr(34)
                    If Not supCreateRecordset(SQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.ForwardOnly, glbPlataforma, rstVerifica) Then Exit Sub
                    If Not rstVerifica.EOF Then
                        sbbButtonBar.Buttons("Grava").Enabled = False
                        sbbButtonBar.Buttons("Estorna").Enabled = False
                        mskSolicitante.Enabled = False
                        mskDtSolicitacao.Enabled = False
                        mskNrSolicitacao.Enabled = False
                        mskSolicitado.Enabled = False
                        supSMsgBox("Alteração e Exclusão não permitidas. Já existe transferência para esta solicitação.", vbExclamation)
                        trgMaterial.Editable = False
                    Else
                        ' Alteration mode enables save and reversal. It locks the requesting
                        ' storeroom and the number so the delete-and-reinsert in
                        ' sbbButtonBar_Grava targets this same document, while the date and
                        ' requested storeroom stay editable.
                        locAltera = True
                        sbbButtonBar.Buttons("Grava").Enabled = True
                        sbbButtonBar.Buttons("Estorna").Enabled = True
                        mskSolicitante.Enabled = False
                        mskNrSolicitacao.Enabled = False
                        trgMaterial.Enabled = True
                    End If
                    rstVerifica.Close()

                End If

            Catch error_Renamed As System.Exception

                supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

            End Try
        End With
    End Sub

    ''' <summary>
    ''' Lookup for the requested storeroom; a selection is written to the field and Tab fires its
    ''' Leave validation.
    ''' </summary>
    Public Sub mskSolicitado_ButtonClick()
        With Me.mskSolicitado

            Try

                funConsultaTabela(80, "", False)

                If glbItemSelect <> "" Then
                    mskSolicitado.Text = glbItemSelect
                    SendKeys("{TAB}")
                End If

            Catch error_Renamed As System.Exception

                supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

            End Try
        End With
    End Sub


    ''' <summary>
    ''' Returns True only when the requested storeroom is filled and passes each check in turn. An
    ''' empty field returns False with no message, and each failure shows its own message or
    ''' refocuses the field.
    ''' </summary>
    Private Function ValidaSolicitado() As Boolean

        Dim strMsg As String = String.Empty
        ValidaSolicitado = False

        With Me.mskSolicitado

            Try

                If supCampoPreenchido(Me.mskSolicitado) Then

                    strMsg = String.Empty
                    ' strMsg is passed in empty so the message shown on failure is the one this
                    ' call fills in.
                    If fugValidaAlmoxarifadoPorUGInformada(.Text, 9999, strMsg) = False Then
                        supSMsgBox(strMsg, vbExclamation)
                        supVoltaCampo(Me.mskSolicitado)
                        Exit Function
                    End If

                    ' Compares the raw field texts, so the codes count as equal only when typed
                    ' the same way.
                    If .Text = mskSolicitante.Text Then
                        supSMsgBox("O Almoxarifado Solicitado não pode ser igual ao Almoxarifado Solicitante.", vbExclamation)
                        supVoltaCampo(Me.mskSolicitado)
                        Exit Function
                    End If

                    mskSolicitado.Description = funProcuraDsAlmoxarifado(mskSolicitado.Text)

                    If String.IsNullOrEmpty(mskSolicitado.Description) Then
                        supSMsgBox("Almoxarifado não cadastrado.", vbExclamation)
                        supVoltaCampo(Me.mskSolicitado)
                        Exit Function
                    End If

                    ' A True result here rejects the storeroom: the field gets focus back and this
                    ' method shows no message of its own.
                    If funAlmoxarifadoTransferencia(mskSolicitado.Text, True) Then
                        supVoltaCampo(Me.mskSolicitado)
                        Exit Function
                    End If

                    ValidaSolicitado = True

                End If

            Catch error_Renamed As System.Exception

                supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

            End Try

        End With

    End Function

    ''' <summary>
    ''' On a valid requested storeroom, enables the grid and moves focus into it. This is how a new
    ''' request reaches item entry.
    ''' </summary>
    Public Sub mskSolicitado_Leave()
        With Me.mskSolicitado

            Try

                If Not supValidaCampo(Me.mskSolicitado) Then Exit Sub

                If Not ValidaSolicitado() Then Exit Sub

                trgMaterial.Enabled = True
                supVoltaCampo(Me.trgMaterial)

            Catch error_Renamed As System.Exception

                supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

            End Try
        End With
    End Sub

    ''' <summary>
    ''' Lookup for the requesting storeroom; a selection is written to the field and Tab fires
    ''' mskSolicitante_Leave.
    ''' </summary>
    Public Sub mskSolicitante_ButtonClick()
        With Me.mskSolicitante

            Try

                funConsultaTabela(62, "", False)

                If glbItemSelect <> "" Then
                    mskSolicitante.Text = glbItemSelect
                    SendKeys("{TAB}")
                End If

            Catch error_Renamed As System.Exception

                supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

            End Try
        End With
    End Sub


    ''' <summary>
    ''' Runs the header checks and then the item checks, stopping at the first failure. Each check
    ''' moves focus to its own field, so the user lands on the first problem.
    ''' </summary>
    Private Function ValidaCampos() As Boolean
        Try
            If ValidaSolicitante() Then
                If ValidaDtSolicitacao() Then
                    If ValidaSolicitado() Then
                        If ValidaCamposMaterial() Then
                            ValidaCampos = True
                        End If
                    End If
                End If
            End If

        Catch error_Renamed As System.Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Function

    ''' <summary>
    ''' Puts the grid cursor on the offending cell and names the column header and row in the
    ''' message. For example, row 2, column 1 reports the code header with "Linha: 2".
    ''' </summary>
    Private Sub subCampoObrigatorioMaterial(ByVal parLinha As Short, ByVal parColuna As Short)
        trgMaterial.RowIndex = parLinha
        trgMaterial.ColumnIndex = parColuna
        supSMsgBox(String.Format("A coluna '{0}' tem conteúdo obrigatório (Linha: {1}).", trgMaterial.Column(parColuna).Header, parLinha), vbExclamation)
        supVoltaCampo(Me.trgMaterial)
    End Sub


    ''' <summary>
    ''' Requires at least one item. Every item needs a non-zero material code and a quantity that
    ''' TryParseDecimal does not turn into 0, and the scan stops at the first offending row.
    ''' </summary>
    Private Function ValidaCamposMaterial() As Boolean
        Dim I As Integer
        Try

            If UBound(locTransferencia) = 0 Then
                supSMsgBox("Material não informado.", vbExclamation)
                supVoltaCampo(Me.trgMaterial)
                Exit Function
            End If

            For I = 1 To UBound(locTransferencia)
                If locTransferencia(I).cdMaterial = 0 Then
                    subCampoObrigatorioMaterial(I, enuColuna.Codigo)
                    Exit Function
                End If

                If TryParseDecimal(locTransferencia(I).QdteTransf, 0) = 0 Then
                    subCampoObrigatorioMaterial(I, enuColuna.Quantidade)
                    supVoltaCampo(Me.trgMaterial)
                    Exit Function
                End If
            Next
            ValidaCamposMaterial = True

        Catch error_Renamed As System.Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Function


    ''' <summary>
    ''' Same pattern as ValidaSolicitado, plus a check that the user may access this storeroom. An
    ''' empty field returns False without a message.
    ''' </summary>
    Private Function ValidaSolicitante() As Boolean
        Dim msg As String = String.Empty
        ValidaSolicitante = False
        With Me.mskSolicitante

            Try

                If Not supCampoPreenchido(Me.mskSolicitante) Then Exit Function

                msg = String.Empty
                If Not fugValidaAlmoxarifadoPorUGInformada(.Text, 9999, msg) Then
                    supSMsgBox(msg, vbExclamation)
                    supVoltaCampo(mskSolicitante)
                    Exit Function
                End If

                mskSolicitante.Description = funProcuraDsAlmoxarifado(mskSolicitante.Text)

                If String.IsNullOrEmpty(mskSolicitante.Description) Then
                    supSMsgBox("Almoxarifado não cadastrado.", vbExclamation)
                    supVoltaCampo(mskSolicitante)
                    Exit Function
                End If

                If Not funPermissaoAlmoxarifado(mskSolicitante.Text) Then
                    supSMsgBox("Acesso não permitido a este almoxarifado.", vbExclamation)
                    supVoltaCampo(mskSolicitante)
                    Exit Function
                End If

                If funAlmoxarifadoTransferencia(mskSolicitante.Text, True) Then
                    supVoltaCampo(Me.mskSolicitante)
                    Exit Function
                End If

                ValidaSolicitante = True

            Catch error_Renamed As System.Exception

                supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

            End Try

        End With

    End Function

    ''' <summary>
    ''' After a valid requesting storeroom, fills the date from funProcuraDtMovimento only when the
    ''' date is still empty, so a typed or loaded date is kept.
    ''' </summary>
    Public Sub mskSolicitante_Leave()
        With Me.mskSolicitante

            Try

                If Not supValidaCampo(Me.mskSolicitante) Then Exit Sub

                If Not ValidaSolicitante() Then Exit Sub

                If String.IsNullOrEmpty(mskDtSolicitacao.Text) Then
                    mskDtSolicitacao.Text = funProcuraDtMovimento(Me.mskSolicitante.Text)
                End If

            Catch error_Renamed As System.Exception

                supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

            End Try
        End With
    End Sub

    ''' <summary>
    ''' Saves the request. It validates, reserves movement numbers in a separate transaction, and
    ''' then, inside one locked transaction, writes one Movimento row per item and logs each row.
    ''' </summary>
    Public Sub sbbButtonBar_Grava()
        With Me.sbbButtonBar
            Dim NrLancamento As Double
            Dim rst As DAORecordset
            Dim rstAux As DAORecordset
            Dim I As Short
            Dim nrSolTransf As String = ""

            Try

                If Not supPermiteGravacao(Me.Form, False, True) Then Exit Sub
                If Not ValidaCampos() Then Exit Sub

                ' In Visual Basic, comparing a string with Nothing treats Nothing as "", so this
                ' catches a blank number in alteration mode.
                If locAltera And Trim(mskNrSolicitacao.Text) = Nothing Then
                    supSMsgBox("O campo Número da Solicitação não está com valor informado corretamente. Gravação Cancelada.", vbExclamation)
                    mskNrSolicitacao.Enabled = True
                    supVoltaCampo(Me.mskNrSolicitacao)
                    Exit Sub
                End If

                Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

                ' The hourglass is set before the authorisation check, so a refusal has to restore
                ' the pointer itself.
                If Not supVerificaAutorizacao(.Menu, "Grava") Then
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                    Exit Sub
                End If

                ' Counts the movement numbers the save will use: one for each item's insert, plus
                ' one more for each item with no Saldo row, which needs a zero-balance movement
                ' first. For example, three items with one lacking a Saldo row give 4.
                Dim CodigoQualquerSaldo As Integer = 0

                For I = 1 To UBound(locTransferencia)

                    glbSQL = "select cdMaterial from Saldo"
                    glbSQL &= " where cdAlmoxarifado = " & funCodigoNumerico(mskSolicitante.Text)
                    glbSQL &= "   and cdMaterial = " & locTransferencia(I).cdMaterial
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.ForwardOnly, glbPlataforma, rst) Then Exit Sub
                    If rst.EOF Then
                        CodigoQualquerSaldo = CodigoQualquerSaldo + 1
                    Else
                        If IsNull(rst.Item("cdMaterial")) Then
                            CodigoQualquerSaldo = CodigoQualquerSaldo + 1
                        End If
                    End If
                    rst.Close()
                    CodigoQualquerSaldo = CodigoQualquerSaldo + 1

                Next

                ' The reservation is committed in its own transaction, so it stays in place even
                ' if the main transaction below is rolled back.
                supBeginTrans()

                ' The save loop increments NrLancamento before each use, so the rows written take
                ' the values just above the one returned.
                NrLancamento = funAtualizanrLancamento(CodigoQualquerSaldo)

                supCommitTrans()

                supBeginTrans()

                ' Locks a control entry named after the requesting storeroom before any rows
                ' change; failure rolls back.
                If Not supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO" & mskSolicitante.Text, glbPlataforma) Then
                    supRollback()
                    Exit Sub
                End If

                ' Builds a comma-separated list of the item codes and drops the trailing ", ". For
                ' example, codes 10 and 25 give "10, 25". ValidaCamposMaterial guarantees at least
                ' one item, so the Left cut never sees an empty string.
                Dim cdMat As String = ""

                For I = 1 To UBound(locTransferencia)
                    cdMat = cdMat & locTransferencia(I).cdMaterial & ", "
                Next

                cdMat = Left(cdMat, Len(cdMat) - 2)

                If Not funBloqueioWith(mskSolicitante.Text, cdMat, False) Then
                    supRollback()
                    sbbButtonBar_Limpa()
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                    Exit Sub
                End If

                ' When altering, every row of this document is deleted first. The current grid
                ' content then becomes the whole request, so items removed from the grid
                ' disappear.
                If locAltera Then

                    glbSQL = "Delete from Movimento where cdOperacao = 14"
                    glbSQL &= " and cdAlmoxarifado = " & funCodigoNumerico(mskSolicitante.Text)
                    glbSQL &= " and nrDocumento = " & Chr(34) & supDuplicaAspas(mskNrSolicitacao.Text) & Chr(34)

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.ActionQuery, glbPlataforma) Then
                        supRollback()
                        sbbButtonBar_Limpa()
                        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                        Exit Sub
                    End If
                Else
                    ' A new request takes its number from funProximaSolicitacao, with "/" and the
                    ' year appended when glbinTransferenciaGeral is 0.
                    nrSolTransf = funProximaSolicitacao(mskSolicitante.Text, Format6(mskDtSolicitacao.Text, "dd/mm/yyyy"))
                    If glbinTransferenciaGeral = 0 Then
                        nrSolTransf = nrSolTransf & "/" & Format6(mskDtSolicitacao.Text, "yyyy")
                    End If
                End If

                For I = 1 To UBound(locTransferencia)

                    ' Balance values copied into the new row; they stay 0 when the material has no
                    ' earlier movement in this storeroom.
                    Dim SaldoPosterior, ValorPosterior, CMPosterior, ValorItemPosterior As Decimal

                    SaldoPosterior = 0
                    ValorPosterior = 0
                    CMPosterior = 0
                    ValorItemPosterior = 0

                    glbSQL = "SELECT cdMaterial FROM Saldo "
                    glbSQL &= " WHERE cdAlmoxarifado = " & funCodigoNumerico(mskSolicitante.Text)
                    glbSQL &= "   AND cdMaterial = " & locTransferencia(I).cdMaterial
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.ForwardOnly, glbPlataforma, rst) Then
                        supRollback()
                        Exit Sub
                    End If
                    ' With a Saldo row present, the latest movement on or before the request date
                    ' supplies the balances. The descending sort on date and then nrLancamento
                    ' puts that movement first.
                    If Not rst.EOF Then

                        glbSQL = "select top 1 vlCustoMedio, vlCustoItem, sldQuantidade, sldValor "
                        glbSQL &= " from Movimento "
                        glbSQL &= " where cdAlmoxarifado = " & funCodigoNumerico(mskSolicitante.Text)
                        glbSQL &= "   and cdMaterial = " & locTransferencia(I).cdMaterial
                        glbSQL &= "   and dtMovimento <= " & supRetornaDataSQL(Me.mskDtSolicitacao.Text)
                        glbSQL &= " order by dtMovimento desc, nrLancamento desc "

                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.ForwardOnly, glbPlataforma, rstAux) Then
                            supRollback() : Exit Sub
                        End If
                        If Not rstAux.EOF Then
                            SaldoPosterior = rstAux.Item("sldQuantidade").Value
                            ValorPosterior = rstAux.Item("sldValor").Value
                            CMPosterior = rstAux.Item("vlCustoMedio").Value
                            ValorItemPosterior = rstAux.Item("vlCustoItem").Value
                        End If
                        rstAux.Close()
                    Else

                        ' With no Saldo row, one reserved number goes to the zero-balance movement
                        ' that funImplantaMovtoSaldoZero writes for this material.
                        NrLancamento += 1

                        If Not funImplantaMovtoSaldoZero(mskSolicitante.Text, locTransferencia(I).cdMaterial, mskDtSolicitacao.Text, False, NrLancamento) Then
                            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                            rst.Close()
                            supRollback() : Exit Sub
                        End If
                    End If
                    rst.Close()

                    ' Runs for every item before its insert; a failure restores the pointer and
                    ' rolls back everything written so far.
                    If Not funRegravaDtMovimento(mskSolicitante.Text, locTransferencia(I).cdMaterial, mskDtSolicitacao.Text, Me.Form.Name) Then : Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault : supRollback() : Exit Sub : End If

                    ' Each item's row takes the next reserved number.
                    NrLancamento = NrLancamento + 1

                    ' The new row keeps the requested quantity in qtdeRequisitada and leaves the
                    ' other quantity and price columns at 0. It stores the requested storeroom in
                    ' cdAlmoxarifadoDestino, which the load and lookup queries join on.
                    glbSQL = "INSERT INTO Movimento ("
                    glbSQL &= "cdAlmoxarifado, "
                    glbSQL &= "cdOperacao, "
                    glbSQL &= "nrDocumento, "
                    glbSQL &= "cdFornecedor, "
                    glbSQL &= "cdMaterial, "
                    glbSQL &= "nrLancamento, "
                    glbSQL &= "dtMovimento, "
                    glbSQL &= "vlCustoMedio, "
                    glbSQL &= "vlCustoItem, "
                    glbSQL &= "cdMotivo, "
                    glbSQL &= "qtdeRequisitada, "
                    glbSQL &= "qtdeFornecida, "
                    glbSQL &= "qtdeDevolvida, "
                    glbSQL &= "qtdeTransferida, "
                    glbSQL &= "qtdeComprada, "
                    glbSQL &= "vlFornecido, "
                    glbSQL &= "sldQuantidade, "
                    glbSQL &= "sldValor, "
                    glbSQL &= "vlPrecoUnitario, "
                    glbSQL &= "nrNota, "
                    glbSQL &= "nrSerie, "
                    glbSQL &= "nrRequisicao, "
                    glbSQL &= "nrRecibo, "
                    glbSQL &= "dtEmissao, "
                    glbSQL &= "cdOrgaoReduzido, "
                    glbSQL &= "cdAlmoxarifadoOrigem, "
                    glbSQL &= "cdAlmoxarifadoDestino, "
                    glbSQL &= "inIncideDesconto, "
                    glbSQL &= "inAplicacaoImediata, "
                    glbSQL &= "qtdeEntrada, "
                    glbSQL &= "qtdeSaida, "
                    glbSQL &= "inIncideIPI, "
                    glbSQL &= "perIPI, "
                    glbSQL &= "vlCustoMedioContabilizado, "
                    glbSQL &= "cdtqCombustivel) "
                    glbSQL &= "VALUES ("
                    glbSQL &= funCodigoNumerico(mskSolicitante.Text)
                    glbSQL &= ", " & 14
                    ' The document number is the loaded one when altering and the newly generated
                    ' one otherwise.
                    glbSQL &= If(locAltera, ", " & Chr(34) & supDuplicaAspas(mskNrSolicitacao.Text) & Chr(34), ", " & Chr(34) & supDuplicaAspas(nrSolTransf) & Chr(34))

                    glbSQL &= ", " & 0
                    glbSQL &= ", " & locTransferencia(I).cdMaterial
                    glbSQL &= ", " & NrLancamento
                    ' Dates go in as #mm/dd/yyyy# literals, and numbers are formatted with the
                    ' quantity mask and then passed through supConverteNumeroFormatoAmericano.
                    glbSQL &= ", #" & Format6(Me.mskDtSolicitacao.Text, "mm/dd/yyyy") & "#"
                    glbSQL &= ", " & supConverteNumeroFormatoAmericano(CMPosterior)
                    glbSQL &= ", " & supConverteNumeroFormatoAmericano(ValorItemPosterior)
                    glbSQL &= ", " & 0
                    glbSQL &= ", " & supConverteNumeroFormatoAmericano(Format6(CDec(locTransferencia(I).QdteTransf), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.FormatoQuantidadeMaterial)))
                    glbSQL &= ", " & 0
                    glbSQL &= ", " & 0
                    glbSQL &= ", " & 0
                    glbSQL &= ", " & 0
                    glbSQL &= ", " & 0
                    glbSQL &= ", " & supConverteNumeroFormatoAmericano(Format6(SaldoPosterior, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.FormatoQuantidadeMaterial)))
                    glbSQL &= ", " & supConverteNumeroFormatoAmericano(Format6(ValorPosterior, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.FormatoQuantidadeMaterial)))
                    glbSQL &= ", " & 0
                    ' nrNota, nrSerie, nrRequisicao and nrRecibo are each stored as a single
                    ' space.
                    glbSQL &= ", " & """" & supDuplicaAspas(" ") & """"
                    glbSQL &= ", " & """" & supDuplicaAspas(" ") & """"
                    glbSQL &= ", " & """" & supDuplicaAspas(" ") & """"
                    glbSQL &= ", " & """" & supDuplicaAspas(" ") & """"
                    ' dtEmissao is the day of saving, whereas dtMovimento is the request date.
                    glbSQL &= ", #" & Format6(Today, "mm/dd/yyyy") & "#"
                    glbSQL &= ", " & 0
                    glbSQL &= ", " & 0
                    glbSQL &= ", " & funCodigoNumerico(mskSolicitado.Text)
                    glbSQL &= ", " & 0
                    glbSQL &= ", " & 0
                    glbSQL &= ", " & 0
                    glbSQL &= ", " & 0
                    glbSQL &= ", " & 0
                    glbSQL &= ", " & 0
                    glbSQL &= ", " & 0
                    glbSQL &= ", " & 0
                    glbSQL &= ")"

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.ActionQuery, glbPlataforma) Then
                        supRollback() : Exit Sub
                    End If

                    ' Logs each item as ALT or INC with its storeroom, material, quantity, date,
                    ' movement number and document; a failed log rolls back and clears the form.
                    If Not supLogAtualizacao(mdiPrincipal.mnuSolicitaTransf, IIf(locAltera, "ALT ", "INC ") & "MOVIMENTO SOLICITAÇÃO TRANSFERÊNCIA-cdAlmoxarifado:" & mskSolicitante.Text & ";cdMaterial:" & locTransferencia(I).cdMaterial & ";QtdeOperacao:" & Format6(CDec(locTransferencia(I).QdteTransf), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.FormatoQuantidadeMaterial)) & ";dtMovimento:" & mskDtSolicitacao.Text & ";nrLancamento:" & NrLancamento & ";nrDocumento: " & IIf(locAltera, mskNrSolicitacao.Text, nrSolTransf)) Then
                        supRollback()
                        sbbButtonBar_Limpa()
                        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                        Exit Sub
                    End If

                Next I

                ' Commits only after every item has been inserted and logged, so a request is
                ' saved whole or not at all.
                supCommitTrans()

                ' Only a new request announces its number; in alteration mode the number is
                ' already on screen.
                If Not locAltera Then
                    supSMsgBox("Solicitação de transferência gravada sob número " & nrSolTransf, vbInformation + vbOKOnly)
                End If

                If supFMsgBox("Deseja imprimir a Solicitação de Transferência?", vbQuestion + vbYesNo, 0) = vbYes Then
                    Call funFDImprimeSolicitacaoTransferencia(Me.mskSolicitante.Text, If(locAltera, Me.mskNrSolicitacao.Text, nrSolTransf), False)
                End If

                Call sbbButtonBar_Limpa()

                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

            Catch error_Renamed As System.Exception

                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

            End Try
        End With
    End Sub

    ''' <summary>
    ''' Prints the request currently shown. The button is enabled only after mskNrSolicitacao_Leave
    ''' has loaded one.
    ''' </summary>
    Public Sub sbbButtonBar_Imprime()
        With Me.sbbButtonBar

            Try

                funFDImprimeSolicitacaoTransferencia(Me.mskSolicitante.Text, Me.mskNrSolicitacao.Text, False)

            Catch error_Renamed As System.Exception

                supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

            End Try
        End With
    End Sub

    ''' <summary>
    ''' Returns the form to its starting state. It re-enables and clears the fields, restores the
    ''' default storeroom, empties the items and disables the buttons. It also undoes the read-only
    ''' lock and alteration mode.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        Try

            mskSolicitante.Enabled = True
            mskDtSolicitacao.Enabled = True
            mskNrSolicitacao.Enabled = True
            mskSolicitado.Enabled = True
            mskNrSolicitacao.Clear()
            mskSolicitante.Clear()
            mskSolicitado.Clear()
            If glbcdAlmoxarifadoPadrao <> 0 Then
                mskSolicitante.Text = glbcdAlmoxarifadoPadrao
            End If
            Me.mskDtSolicitacao.Clear()
            ReDim locTransferencia(0)
            trgMaterial.Enabled = False
            trgMaterial.Rows = 0
            trgMaterial.Refresh()
            trgMaterial.Editable = True
            sbbButtonBar.Buttons("Grava").Enabled = False
            sbbButtonBar.Buttons("Estorna").Enabled = False
            sbbButtonBar.Buttons("Imprime").Enabled = False
            locAltera = False
            Call supVoltaCampo(Me.mskSolicitante)

        Catch error_Renamed As System.Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub

    ''' <summary>
    ''' Reverses the loaded request after confirmation and authorisation. Its rows are copied into
    ''' MovimentoEstorno and deleted from Movimento in one transaction.
    ''' </summary>
    Public Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String)
        With Me.sbbButtonBar

            Try

                If supFMsgBox("Confirma o estorno desta Transferência?", vbQuestion + vbYesNo, 0) = vbYes Then

                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

                    If Not supVerificaAutorizacao(.Menu, "Estorna") Then
                        Exit Sub
                    End If

                    ' funCarregaTelaDadosEstorno receives the request date; the copy below reads
                    ' the justification and reversal date from glbJustificativaEstorno and
                    ' glbDtEstorno.
                    If Not funCarregaTelaDadosEstorno(CDate(mskDtSolicitacao.Text)) Then
                        Exit Sub
                    End If

                    ' Everything before this point exits without rollback because no transaction
                    ' has begun yet.
                    supBeginTrans()

                    glbSQL = "INSERT INTO MovimentoEstorno ("
                    glbSQL &= "cdAlmoxarifado, "
                    glbSQL &= "cdOperacao, "
                    glbSQL &= "nrDocumento, "
                    glbSQL &= "cdFornecedor, "
                    glbSQL &= "cdMaterial, "
                    glbSQL &= "nrLancamento, "
                    glbSQL &= "dtMovimento, "
                    glbSQL &= "vlCustoMedio, "
                    glbSQL &= "vlCustoItem, "
                    glbSQL &= "cdMotivo, "
                    glbSQL &= "qtdeRequisitada, "
                    glbSQL &= "qtdeFornecida, "
                    glbSQL &= "qtdeDevolvida, "
                    glbSQL &= "qtdeTransferida, "
                    glbSQL &= "qtdeComprada, "
                    glbSQL &= "vlFornecido, "
                    glbSQL &= "sldQuantidade, "
                    glbSQL &= "sldValor, "
                    glbSQL &= "vlPrecoUnitario, "
                    glbSQL &= "nrNota, "
                    glbSQL &= "nrSerie, "
                    glbSQL &= "nrRequisicao, "
                    glbSQL &= "nrRecibo, "
                    glbSQL &= "dtEmissao, "
                    glbSQL &= "cdOrgaoReduzido, "
                    glbSQL &= "cdAlmoxarifadoOrigem, "
                    glbSQL &= "cdAlmoxarifadoDestino, "
                    glbSQL &= "inIncideDesconto, "
                    glbSQL &= "inAplicacaoImediata, "
                    glbSQL &= "qtdeEntrada, "
                    glbSQL &= "qtdeSaida, "
                    glbSQL &= "inIncideIPI, "
                    glbSQL &= "perIPI, "
                    glbSQL &= "cdtqCombustivel,"
                    glbSQL &= "dsJustificativaEstorno,"
                    glbSQL &= "dtEstorno) "
                    glbSQL &= " SELECT cdAlmoxarifado , "
                    glbSQL &= " cdOperacao, "
                    glbSQL &= " nrDocumento, "
                    glbSQL &= " cdFornecedor, "
                    glbSQL &= " cdMaterial, "
                    glbSQL &= " nrLancamento, "
                    glbSQL &= " dtMovimento, "
                    glbSQL &= " vlCustoMedio, "
                    glbSQL &= " vlCustoItem, "
                    glbSQL &= " cdMotivo, "
                    glbSQL &= " qtdeRequisitada, "
                    glbSQL &= " qtdeFornecida, "
                    glbSQL &= " qtdeDevolvida, "
                    glbSQL &= " qtdeTransferida, "
                    glbSQL &= " qtdeComprada, "
                    glbSQL &= " vlFornecido, "
                    glbSQL &= " sldQuantidade, "
                    glbSQL &= " sldValor, "
                    glbSQL &= " vlPrecoUnitario, "
                    glbSQL &= " nrNota, "
                    glbSQL &= " nrSerie, "
                    glbSQL &= " nrRequisicao, "
                    glbSQL &= " nrRecibo, "
                    glbSQL &= " dtEmissao, "
                    glbSQL &= " cdOrgaoReduzido, "
                    glbSQL &= " cdAlmoxarifadoOrigem, "
                    glbSQL &= " cdAlmoxarifadoDestino, "
                    glbSQL &= " inIncideDesconto, "
                    glbSQL &= " inAplicacaoImediata, "
                    glbSQL &= " qtdeEntrada, "
                    glbSQL &= " qtdeSaida, "
                    glbSQL &= " inIncideIPI, "
                    glbSQL &= " perIPI, "
                    glbSQL &= " cdtqCombustivel,"

                    ' The justification is quoted with single quotes doubled, and the reversal
                    ' date is formatted through fugAjustaCampoSQL.
                    glbSQL &= "'" & Replace(glbJustificativaEstorno, "'", "''") & "',"
                    glbSQL &= fugAjustaCampoSQL(glbDtEstorno, enuContainerDataType.dtFlat, True)

                    glbSQL &= " FROM Movimento WHERE "
                    glbSQL &= " cdOperacao = 14"
                    glbSQL &= " and cdAlmoxarifado = " & funCodigoNumerico(Me.mskSolicitante.Text)
                    glbSQL &= " and nrDocumento = '" & Replace(Me.mskNrSolicitacao.Text, "'", "''") & "'"

                    If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.ActionQuery, glbPlataforma) Then
                        supRollback()
                        Exit Sub
                    End If

                    ' The delete uses the same storeroom and document as the copy, so the rows
                    ' removed are the ones just archived.
                    glbSQL = "Delete from Movimento where cdOperacao = 14"
                    glbSQL &= " and cdAlmoxarifado = " & funCodigoNumerico(Me.mskSolicitante.Text)
                    glbSQL &= " and nrDocumento like '" & Replace(Me.mskNrSolicitacao.Text, "'", "''") & "'"

                    If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.ActionQuery, glbPlataforma) Then
                        supSMsgBox("Erro ao estornar Solicitação!", vbCritical)
                        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                        supRollback()
                        Exit Sub
                    End If

                    If Not supLogAtualizacao(mdiPrincipal.mnuSolicitaTransf, "EST MOVIMENTO SOLICITAÇÃO TRANSFERÊNCIA-cdAlmoxarifado:" & Me.mskSolicitante.Text & ";dtMovimento:" & glbDtEstorno & ";nrDocumento:" & Me.mskNrSolicitacao.Text) Then
                        supRollback()
                        Exit Sub
                    End If

                    supCommitTrans()

                    supSMsgBox("Estorno realizado.", vbInformation)
                End If

            Catch error_Renamed As System.Exception
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Finally
                Call sbbButtonBar_Limpa()
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            End Try
        End With
    End Sub


    ''' <summary>
    ''' Opens the paged material lookup only from the code column. The selection goes into the grid,
    ''' Tab is sent only on desktop, and glbItemSelect is reset so a later lookup does not reuse it.
    ''' </summary>
    Public Sub trgMaterial_ButtonClick()
        With Me.trgMaterial
            Try
                If .ColumnIndex = enuColuna.Codigo Then
                    sugConsultaTabelaPaginada(Me.Form, 58, False)
                    If glbItemSelect <> "" Then
                        supTGItemSelect(trgMaterial)
                        If supAmbienteDesktop() Then SendKeys("{TAB}")
                        glbItemSelect = Null6
                    End If
                End If
            Catch error_Renamed As System.Exception

                supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

            End Try
        End With
    End Sub

    ''' <summary>
    ''' Removes the item at the grid's current RowIndex, not at the Row argument, by shifting each
    ''' later element down one place and then shrinking the array. For example, deleting row 2 of 3
    ''' copies element 3 into 2 and leaves UBound 2.
    ''' </summary>
    Public Sub trgMaterial_RowDelete(ByVal Row As Integer)
        With Me.trgMaterial

            Try

                If .RowIndex > 0 Then
                    Dim linItem As Short
                    ' The loop runs to Rows, which equals UBound, so the last element read is
                    ' always inside the array.
                    For linItem = Me.trgMaterial.RowIndex + 1 To Me.trgMaterial.Rows
                        locTransferencia(linItem - 1).cdMaterial = locTransferencia(linItem).cdMaterial
                        locTransferencia(linItem - 1).dsMaterial = locTransferencia(linItem).dsMaterial
                        locTransferencia(linItem - 1).QdteTransf = locTransferencia(linItem).QdteTransf
                        locTransferencia(linItem - 1).Unidade = locTransferencia(linItem).Unidade
                    Next linItem

                    ReDim Preserve locTransferencia(UBound(locTransferencia) - 1)

                    trgMaterial.Rows = UBound(locTransferencia)
                    trgMaterial.Refresh()
                End If

            Catch error_Renamed As System.Exception

                supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

            End Try
        End With
    End Sub

    ''' <summary>
    ''' Supplies each grid cell from locTransferencia, with grid row n reading element n.
    ''' </summary>
    Public Sub trgMaterial_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgMaterial.Fetch

        Try


            Select Case col
                ' ** Preenchimento do Grid de Itens da transferência
            Case enuColuna.Codigo
                ' Trim turns the numeric code into text for the cell.
                Value = Trim(locTransferencia(Row).cdMaterial)
            Case enuColuna.Descricao
                Value = locTransferencia(Row).dsMaterial
            Case enuColuna.UnidadeMedida
                Value = locTransferencia(Row).Unidade
            Case enuColuna.Quantidade
                Value = locTransferencia(Row).QdteTransf
                ' ** Fim de preenchimento do Grid de Itens da Transferência
            End Select


        Catch error_Renamed As System.Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub

    ''' <summary>
    ''' Adds an element only when the last one already has a material code or the grid is empty, so
    ''' a blank trailing row is reused. For example, UBound 2 with element 2 still at code 0 keeps 2
    ''' rows.
    ''' </summary>
    Public Sub trgMaterial_RowInsert(ByVal Row As Integer)
        With Me.trgMaterial

            Try

                If locTransferencia(UBound(locTransferencia)).cdMaterial <> 0 Or trgMaterial.Rows = 0 Then
                    ReDim Preserve locTransferencia(UBound(locTransferencia) + 1)
                End If

                trgMaterial.Rows = UBound(locTransferencia)
                trgMaterial.Refresh()

            Catch error_Renamed As System.Exception

                supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

            End Try
        End With
    End Sub

    ''' <summary>
    ''' Validates an edited cell and stores it into the matching element. Setting Cancel keeps the
    ''' cell in edit, and only a valid quantity enables saving.
    ''' </summary>
    Public Sub trgMaterial_CellValidate(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgMaterial.CellValidate
        Dim rst As DAORecordset, rstMov As DAORecordset, I As Short
        With Me.trgMaterial

            Try

                Select Case col
                    ' ** Informações da tabela Item
                Case enuColuna.Codigo
                    ' An empty code cancels the edit; on desktop, focus returns to the requesting
                    ' storeroom.
                    If String.IsNullOrEmpty(Value) Then
                        If supAmbienteDesktop() Then
                            supVoltaCampo(Me.mskSolicitante)
                        End If
                        Cancel = True
                        Exit Sub
                    End If

                    glbSQL = "SELECT cdMaterial, daMaterial"
                    glbSQL &= " FROM Produto"
                    glbSQL &= " WHERE cdMaterial = " & funCodigoNumerico(Value)
                    ' Only products with tpMaterial 1 whose inBloqueio is 0 or NULL are accepted.
                    glbSQL &= " AND tpMaterial = 1 AND (inBloqueio = 0 OR inBloqueio IS NULL)"

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.ForwardOnly, glbPlataforma, rstMov) Then Exit Sub

                    If rstMov.EOF Then
                        rstMov.Close()
                        supSMsgBox("Material não encontrado!", vbExclamation)
                        SendKeys("{SCROLLLOCK}")
                        Cancel = True
                        Exit Sub
                    Else
                        rstMov.Close()
                        ' Rejects a code already used on another row. Both sides are compared as
                        ' normalised text, so "0042" typed here matches an existing 42.
                        For I = 1 To UBound(locTransferencia)
                            If I <> Row Then
                                If Trim(locTransferencia(I).cdMaterial) = funCodigoNumerico(Value) Then
                                    supSMsgBox("Este item já foi solicitado acima!", vbExclamation)
                                    SendKeys("{HOME}")
                                    Cancel = True
                                    Exit Sub
                                End If
                            End If
                        Next
                    End If

                    ' The code is stored before the description and unit are looked up, so a
                    ' failed lookup still leaves the code in place.
                    locTransferencia(Row).cdMaterial = CInt(Value)

                    ' Fills the description and unit abbreviation; if no row is found they keep
                    ' their previous values.
                    glbSQL = "Select Produto.dsMaterial, UnidadeMedida.sgUnidadeMedida from Produto, UnidadeMedida where Produto.cdunidadeMedida = UnidadeMedida.cdUnidadeMedida and cdMaterial = " & locTransferencia(Row).cdMaterial

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.ForwardOnly, glbPlataforma, rst) Then Exit Sub
                    If Not rst.EOF Then
                        locTransferencia(Row).dsMaterial = rst.Item("dsMaterial").Value
                        locTransferencia(Row).Unidade = rst.Item("sgUnidadeMedida").Value
                    End If
                    rst.Close()
                    Call Me.trgMaterial.Refresh()

                Case enuColuna.UnidadeMedida
                    locTransferencia(Row).Unidade = Value

                Case enuColuna.Quantidade

                    ' The quantity is stored first, so a rejected value stays in the element until
                    ' it is edited again.
                    locTransferencia(Row).QdteTransf = Value

                    If TryParseDecimal(locTransferencia(Row).QdteTransf, 0) = 0 Then
                        supSMsgBox("Campo de preenchimento Obrigatório!", vbExclamation)
                        SendKeys("{HOME}")
                        Cancel = True
                        Exit Sub
                    End If

                    ' Saving becomes available once any quantity passes this check; this is how a
                    ' new request's save button gets enabled.
                    sbbButtonBar.Buttons("Grava").Enabled = True
                End Select
            Catch error_Renamed As System.Exception

                supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
                ' An error also cancels the edit, so the cell stays open for correction.
                Cancel = True

            End Try
        End With
    End Sub

End Class
