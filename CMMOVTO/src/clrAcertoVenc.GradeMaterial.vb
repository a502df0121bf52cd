' Drives an editable grid, trgMaterial, that lists the lots, validity and fabrication dates,
' physical locations and quantities of one material for an expiry adjustment, all held in the
' shared array locLoteLocal. The grid does not keep the data itself. Fetch reads each cell from
' locLoteLocal by row and column, and CellValidate checks typed values and writes them back.
' RowInsert and RowDelete grow or shrink the array and reset Rows to its upper bound, so grid row
' numbers double as array indexes. The mode in glfControle (1, 3, 5 or 7) decides which columns
' may be edited, and habilitaDesabilitaColunas applies it per row whenever the row changes, a cell
' is clicked, or rows are inserted or deleted; quantity entry compares the typed balance with the
' current one to derive the moved quantity and the row's operation type.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports CM.Comum
Imports [AS].Comum
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUGRID
Imports SULibrary.modSUSQL
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6VariantMethods

Partial Public Class clrAcertoVenc
    Inherits SULibrary.SUControlador

    ' Grade de edicao do acerto

    Public WithEvents txtfoco As SUControls.ISUTextBox

    ''' <summary>
    ''' Forwards each cell edit to the shared grid helper supTGCellChange; any error is translated
    ''' and shown instead of propagating.
    ''' </summary>
    Public Sub trgMaterial_CellChange()
        On Error GoTo trgMaterial_CellChange_Error

        supTGCellChange(trgMaterial)

        Exit Sub

trgMaterial_CellChange_Error:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub

    ''' <summary>
    ''' Handles the help button of column 4 (physical location) by opening the lookup for table 18,
    ''' whose choice comes back through glbItemSelect.
    ''' </summary>
    Public Sub trgMaterial_ButtonClickExt(ByVal Col As Short)
        Try
            If Col = 4 Then
                Call [AS].Comum.modXLIB.funConsultaTabela(18, "", False)

                ' Only a non-empty selection is copied into the cell; the TAB keystroke then moves
                ' focus out of it as if the value had been typed.
                If glbItemSelect <> "" Then
                    trgMaterial.ColumnText(Col) = glbItemSelect
                    Call modRotinas.SendKeys("{TAB}", False)
                End If
            End If
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the column states for the clicked row and cancels the click when the clicked
    ''' column is not editable there.
    ''' </summary>
    Public Sub trgMaterial_ClickOnPoint(ByVal Row As Integer, ByVal col As Short, ByVal Botao As Short, ByRef Cancel As Boolean)
        On Error GoTo trgMaterial_ClickOnPoint_Error

        ' Case de Colunas
        Select Case col
            Case 4
                With trgMaterial

                    ' Trata o ajuda do campo Local Físico
                    If Not String.IsNullOrEmpty(locLoteLocal(Row).cdLocalFisico) Then
                        ' A row that already holds a physical location loses the lookup button, so
                        ' its location cannot be picked again.
                        .Column(4).HelpButton = False
                    Else
                        If glfControle = 5 And glfControle = 3 Then
                            .Column(4).HelpButton = True
                        End If
                    End If

                    .RefreshColumn = 4
                End With
        End Select

        ' Must run before Cancel is computed, otherwise Editable would still hold the state set
        ' for the previously handled row.
        Call trgMaterial_habilitaDesabilitaColunas(Row)
        Cancel = Not trgMaterial.Column(col).Editable
        Exit Sub

trgMaterial_ClickOnPoint_Error:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub

    ''' <summary>
    ''' Re-evaluates the locks of the current row (RowIndex) from its stored values whenever the
    ''' active column moves.
    ''' </summary>
    Public Sub trgMaterial_ColumnChange()
        Try
            Select Case glfControle
                Case 3 ' Local Físico
                    With trgMaterial
                        ' Example: a row whose cdLocalFisico is empty shows the help button; once
                        ' a location is stored the button disappears.
                        .Column(4).HelpButton = String.IsNullOrEmpty(locLoteLocal(.RowIndex).cdLocalFisico)
                        .RefreshColumn = 4
                    End With

                Case 5 ' Lote
                    ' In lot mode the validity and fabrication dates become read-only as soon as
                    ' the row holds them, for instance after CellValidate copied them from
                    ' MaterialVencimento.
                    With trgMaterial
                        ' Trata o bloqueio das colunas Data de Validade e Data de Fabricação por Linha(lote)
                        .Column(2).Locked = Not String.IsNullOrEmpty(locLoteLocal(.RowIndex).dtValidade)
                        .RefreshColumn = 2

                        .Column(3).Locked = Not String.IsNullOrEmpty(locLoteLocal(.RowIndex).dtFabricacao)
                        .Column(3).Editable = String.IsNullOrEmpty(locLoteLocal(.RowIndex).dtFabricacao)
                        .RefreshColumn = 3
                    End With

                Case 7 ' Lote e Local Físico
                    With trgMaterial
                        ' Trata o ajuda do campo Local Físico por linha(local)
                        .Column(4).HelpButton = String.IsNullOrEmpty(locLoteLocal(.RowIndex).cdLocalFisico)
                        .RefreshColumn = 4
                        DoEvents6()
                    End With
            End Select

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Removes a grid row by removing its entry from locLoteLocal, unless the entry is an "Antigo"
    ''' one.
    ''' </summary>
    Public Sub trgMaterial_RowDelete(ByVal Row As Integer)
        ' Processo responsável por verificar as regras de controle do almoxarifado, tratando os dados a serem excluídos
        ' inicialmente com os lote e locais físicos que foram inseridos pelo usuário, devido a montagem da grade, neste caso
        ' somentes os registros que estiverem vindo do banco de dado e que possua movimentação posterior ao processamento da 
        ' ultima movimentação de consumo, o que podera ser excluído somente a quantidade sera zerada.

        ' Ex: Estar sendo criado um Movimentação Não Prevista de Acerto de Vencimento baseada no Movimento, uma vez que com 
        '     o processo Acertar Tudo, pode estar sendo incluído ou informado manualmente algum lote e local físico que
        '     posteriormente pode ser deletado, logo descaracterizando as movimentações efetuadas pelo sistema com base no 
        '     contexto.

        Try
            ' Every operation type set in this file starts with "Novo" or "Antigo", so the
            ' six-character prefix recognises "Antigo" rows whatever suffix CellValidate has
            ' appended.
            If Left(locLoteLocal(Row).tpOperacao, 6) = "Antigo" Then

                ' Only the warning differs by mode; in every mode the array and Rows stay
                ' unchanged here, so the user has to zero the quantity instead.
                If glfControle = 3 Then
                    supSMsgBox("Este local físico não deve ser excluído, pois o mesmo possui movimentação, sua quantidade deve ser zerada.", vbExclamation)

                ElseIf glfControle = 5 Then
                    supSMsgBox("Este lote não deve ser excluído, pois o mesmo possui movimentação, sua quantidade deve ser zerada.", vbExclamation)

                ElseIf glfControle = 7 Then
                    supSMsgBox("Este lote e local físico não devem ser excluídos, pois o mesmos possuem movimentações, suas quantidades devem ser zeradas.", vbExclamation)
                End If

                Call modRotinas.SendKeys("{HOME}", False)
            Else
                Dim lngRow As Short

                ' Shifts each later entry one slot down over the deleted one. Example: with Rows =
                ' 3, deleting row 2 copies entry 3 into 2, then the ReDim drops index 3 and Rows
                ' becomes 2.
                For lngRow = Row + 1 To trgMaterial.Rows
                    With locLoteLocal(lngRow - 1) ' Ajuste para o array começar pela posição zero
                        .lote = locLoteLocal(lngRow).lote
                        .dtValidade = locLoteLocal(lngRow).dtValidade
                        .dtFabricacao = locLoteLocal(lngRow).dtFabricacao
                        .cdLocalFisico = locLoteLocal(lngRow).cdLocalFisico
                        .sldAtual = locLoteLocal(lngRow).sldAtual
                        .qtdeDigitada = locLoteLocal(lngRow).qtdeDigitada
                        .tpOperacao = locLoteLocal(lngRow).tpOperacao
                        .qtdeMovimentada = locLoteLocal(lngRow).qtdeMovimentada
                    End With
                Next

                ' Redimensiona o array com o último registro excluído
                ReDim Preserve locLoteLocal(UBound6(locLoteLocal, 1) - 1)
                ' Rows is reset from the array bound so the grid never asks Fetch for an index
                ' past the end.
                trgMaterial.Rows = UBound6(locLoteLocal, 1)

                ' Column states are reapplied for the row above the deleted one; for Row 0 there
                ' is none.
                If Row > 0 Then
                    Call trgMaterial_habilitaDesabilitaColunas(Row - 1)
                End If

                ' Redraws the grid from the shifted array.
                trgMaterial.Refresh(0)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Supplies the display text for each cell from the entry of locLoteLocal whose index equals
    ''' the grid row. Columns 5 and 8 use the material quantity mask, while column 6 uses the
    ''' conversion mask. Columns outside 1 to 8 leave Value as the grid passed it.
    ''' </summary>
    Public Sub trgMaterial_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgMaterial.Fetch
        On Error GoTo trgMaterial_Fetch_Error

        Select Case col
            Case 1
                ' Lots are shown in upper case even if an entry was stored otherwise; CellValidate
                ' upper-cases lots before storing them.
                Value = VB.UCase(locLoteLocal(Row).lote)

            Case 2
                Value = locLoteLocal(Row).dtValidade

            Case 3
                Value = locLoteLocal(Row).dtFabricacao

            Case 4
                Value = locLoteLocal(Row).cdLocalFisico

            Case 5
                Value = Format6(locLoteLocal(Row).sldAtual, [AS].Comum.modXLIB.glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.tmQuantidadeMaterial), 0, 0)

            Case 6
                Value = Format6(locLoteLocal(Row).qtdeDigitada, [AS].Comum.modXLIB.glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.tmQtdeConverter), 0, 0)

            Case 7
                Value = locLoteLocal(Row).tpOperacao

            Case 8
                Value = Format6(locLoteLocal(Row).qtdeMovimentada, [AS].Comum.modXLIB.glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.tmQuantidadeMaterial), 0, 0)

            Case Else
        End Select

        Exit Sub

trgMaterial_Fetch_Error:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub

    ''' <summary>
    ''' Keeps the column locks in step with the row the cursor moved to.
    ''' </summary>
    Public Sub trgMaterial_RowChange() Handles trgMaterial.RowChange
        Call trgMaterial_habilitaDesabilitaColunas(trgMaterial.RowIndex)
    End Sub

    ''' <summary>
    ''' Sets Locked, Editable and the column 4 help button for the given row according to
    ''' glfControle. A column opens for typing only while the matching stored value of that row is
    ''' empty, so data already recorded for a lot or location is protected; other modes leave the
    ''' columns untouched.
    ''' </summary>
    Private Sub trgMaterial_habilitaDesabilitaColunas(ByVal row As Integer)
        Select Case glfControle
            Case 1 ' Nenhum
                ' Trata o bloqueio das colunas pelo Local ou Lote fisico
                With trgMaterial
                    .Column(1).Locked = True
                    .Column(1).Editable = False

                    .Column(2).Locked = True
                    .Column(2).Editable = False

                    .Column(3).Locked = True
                    .Column(3).Editable = False

                    .Column(4).Locked = True
                    .Column(4).HelpButton = False
                    .Column(4).Editable = False

                    ' In mode 1 the whole grid is read-only, regardless of the row.
                    .Editable = False
                End With

            Case 3 ' Local Físico
                With trgMaterial
                    .Column(1).Locked = True
                    .Column(1).Editable = False
                    .Column(2).Locked = True
                    .Column(2).Editable = False
                    .Column(3).Locked = True
                    .Column(3).Editable = False
                    .RefreshColumn = 1
                    .RefreshColumn = 3
                    .RefreshColumn = 2

                    ' Only the location column depends on the row here: an empty location means
                    ' editable with lookup help, a filled one means locked.
                    Dim flgLinhaVazia As Boolean = String.IsNullOrEmpty(locLoteLocal(row).cdLocalFisico)

                    ' Trata o bloqueio das colunas pelo linha(Local Físico)
                    .Column(4).Locked = Not flgLinhaVazia
                    .Column(4).HelpButton = flgLinhaVazia
                    .Column(4).Editable = flgLinhaVazia
                    .RefreshColumn = 4
                End With

            Case 5 ' Lote
                With trgMaterial
                    Dim flgLinhaVazia As Boolean = String.IsNullOrEmpty(locLoteLocal(row).lote)

                    ' Trata o bloqueio das colunas pelo linha(Lote)
                    .Column(1).Locked = Not flgLinhaVazia
                    .Column(1).Editable = flgLinhaVazia

                    ' Linha Vazia, entao todas as linhas estou inserido podendo então editar
                    ' ou Locked = false
                    ' Ao contrário, por linha vai locked = true ou nao será editado
                    .Column(2).Locked = Not flgLinhaVazia AndAlso Not String.IsNullOrEmpty(locLoteLocal(row).dtValidade)
                    ' Validity stays open for a row whose lot is filled but whose validity is
                    ' empty. Example: lot "A1" with no validity gives Locked = False and Editable
                    ' = True, so the missing date can still be typed; with a validity it gives
                    ' Locked = True and Editable = False.
                    .Column(2).Editable = flgLinhaVazia Or String.IsNullOrEmpty(locLoteLocal(row).dtValidade)

                    .Column(3).Locked = Not flgLinhaVazia
                    .Column(3).Editable = flgLinhaVazia
                    .RefreshColumn = 1
                    .RefreshColumn = 3
                    .RefreshColumn = 2

                    ' Trata o bloqueio das colunas pela linha(local)
                    .Column(4).Locked = True
                    ' Lot-only mode never lets a location be edited.
                    .Column(4).HelpButton = False
                    .Column(4).Editable = False
                    .RefreshColumn = 4
                End With

            Case 7 ' Lote e Local Físico
                ' Lot rules match mode 5; the flag is then reused for the location so column 4
                ' follows the mode 3 rules.
                Dim flgLinhaVazia As Boolean = String.IsNullOrEmpty(locLoteLocal(row).lote)

                With trgMaterial
                    ' Trata o bloqueio das colunas pela linha(Lote)
                    .Column(1).Locked = Not flgLinhaVazia
                    .Column(1).Editable = flgLinhaVazia

                    ' Linha Vazia, entao todas as linhas estou inserido podendo então editar
                    ' ou Locked = false
                    ' Ao contrário, por linha vai locked = true ou nao será editado
                    .Column(2).Locked = Not flgLinhaVazia AndAlso Not String.IsNullOrEmpty(locLoteLocal(row).dtValidade)
                    .Column(2).Editable = flgLinhaVazia Or String.IsNullOrEmpty(locLoteLocal(row).dtValidade)

                    .Column(3).Locked = Not flgLinhaVazia
                    .Column(3).Editable = flgLinhaVazia
                    .RefreshColumn = 1
                    .RefreshColumn = 3
                    .RefreshColumn = 2

                    flgLinhaVazia = String.IsNullOrEmpty(locLoteLocal(row).cdLocalFisico)

                    ' Trata o bloqueio das colunas pela linha(Local Físico)
                    .Column(4).Locked = Not flgLinhaVazia
                    .Column(4).HelpButton = flgLinhaVazia
                    .Column(4).Editable = flgLinhaVazia
                    .RefreshColumn = 4
                End With

            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Appends an empty "Novo" entry to locLoteLocal and grows the grid to match; the entry always
    ''' goes at the end of the array, whatever Row the grid reports, while the column states are
    ''' applied for Row.
    ''' </summary>
    Public Sub trgMaterial_RowInsert(ByVal Row As Integer)
        On Error GoTo trgMaterial_RowInsert_Error

        ' No line can be added until a reason and a material are filled in.
        If String.IsNullOrEmpty(mskcdMotivo.Text) Or String.IsNullOrEmpty(mskcdMaterial.Text) Then Exit Sub

        ReDim Preserve locLoteLocal(UBound6(locLoteLocal, 1) + 1)
        ' Example: with upper bound 2 the ReDim makes it 3 and Rows becomes 3, so the new grid row
        ' 3 reads entry 3.
        trgMaterial.Rows = UBound6(locLoteLocal, 1)

        With locLoteLocal(UBound6(locLoteLocal, 1))
            .cdLocalFisico = ""
            .dtValidade = ""
            .dtFabricacao = ""
            .lote = ""
            ' Quantities are kept as strings and start at "0" so the later CDec conversions in
            ' CellValidate never receive an empty string.
            .qtdeDigitada = "0"
            .qtdeMovimentada = "0"
            .sldAtual = "0"
            ' Any type not starting with "Antigo" lets RowDelete remove the entry.
            .tpOperacao = "Novo"
        End With

        Call trgMaterial_habilitaDesabilitaColunas(Row)
        trgMaterial.Refresh(0)
        Exit Sub

trgMaterial_RowInsert_Error:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub

    ''' <summary>
    ''' Validates a typed cell value; setting Cancel rejects it, and accepted values are written
    ''' into locLoteLocal(Row). Lots and locations are checked against other rows and the database,
    ''' dates against range rules, and quantities against the overall total.
    ''' </summary>
    Public Sub trgMaterial_CellValidate(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgMaterial.CellValidate
        ' One recordset variable is reused by every query below and closed after each use.
        Dim rdcMovimento As VBLibrary.DAORecordset = Nothing

        On Error GoTo trgMaterial_CellValidate_Error

        Dim iLinha As Short

        Select Case col
            Case 1     ' Montagem do Lote
                If Value <> "" Then
                    ' In lot-only mode a lot may appear on one row only.
                    If glfControle = 5 Then
                        ' Verifica se o número do lote já está sendo usado
                        For iLinha = 1 To UBound6(locLoteLocal, 1)
                            ' Stored lots are upper-cased, and the typed value is upper-cased
                            ' before comparing, so "a1" and "A1" clash.
                            If Not iLinha = Row Then
                                If VB.UCase(Value) = locLoteLocal(iLinha).lote Then
                                    supSMsgBox("Lote já existente para este material.", vbExclamation)
                                    Call modRotinas.SendKeys("{HOME}", False)
                                    Cancel = True
                                    Exit Sub
                                End If
                            End If
                        Next

                        ' Finds the earliest movement of this lot in the warehouse for the listed
                        ' operation codes with a positive quantity; ordering by dtMovimento and
                        ' then nrLancamento makes TOP 1 pick a fixed row within a day. Apostrophes
                        ' in the lot are doubled for the SQL literal.
                        glbSQL = "select top 1 dtMovimento"
                        glbSQL = glbSQL & " from MovimentoVencimento"
                        glbSQL = glbSQL & " where cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                        glbSQL = glbSQL & "   and cdMaterial = " & mskcdMaterial.Text
                        glbSQL = glbSQL & "   and nrLote = '" & VB.Replace(Value, "'", "''") & "'"
                        glbSQL = glbSQL & "   and cdoperacao in(0, 3, 6, 7, 8, 98)"

                        ' Verifica apenas movimentações que de fato alterarm o saldo
                        glbSQL = glbSQL & "   and qtdeMovimentada > 0"

                        glbSQL = glbSQL & " order by dtMovimento, nrLancamento"

                        ' A failed query rejects the value.
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.rctForwordReadyOnly, glbPlataforma, rdcMovimento) Then
                            Cancel = True
                            Exit Sub
                        End If

                        If Not rdcMovimento.EOF Then
                            ' DateDiff counts days from the lot's first movement to the entered
                            ' movement date. Example: first movement on the 10th and movement date
                            ' on the 5th of the same month gives -5, so the lot is refused.
                            If DateDiff6("d", rdcMovimento("dtMovimento").Value, mskdtMovimento.Text, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                                supSMsgBox("O Lote informado não poderá ser movimentado na data de movimento " & mskdtMovimento.Text & ".", vbInformation)
                                rdcMovimento.Close()
                                Cancel = True
                                Exit Sub
                            End If
                        End If

                        rdcMovimento.Close()

                        ' Dates are looked up only when the row has no validity yet, so dates
                        ' already present are not overwritten.
                        If locLoteLocal(Row).dtValidade = "" Then
                            ' Pega as datas de validade disponíveis para este lote
                            glbSQL = "select distinct dtValidade, DATA_FABRICACAO"
                            glbSQL = glbSQL & " from MaterialVencimento"
                            glbSQL = glbSQL & " where cdMaterial = " & mskcdMaterial.Text
                            glbSQL = glbSQL & "   and nrLote = '" & VB.Replace(Value, "'", "''") & "'"

                            ' Only the first row of the distinct list is used; with no ORDER BY,
                            ' which validity comes first is left to the database.
                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.rctForwordReadyOnly, glbPlataforma, rdcMovimento) Then
                                Cancel = True
                                Exit Sub
                            End If

                            With trgMaterial
                                ' Both date columns start unlocked so the user can type them when
                                ' no validity is found; they lock only once the dates are copied.
                                .Column(2).Locked = False
                                .Column(3).Locked = False

                                If Not rdcMovimento.EOF Then
                                    If Not modRotinas.IsNull(rdcMovimento("dtValidade")) Then
                                        locLoteLocal(Row).dtValidade = rdcMovimento("dtValidade").Value
                                        locLoteLocal(Row).dtFabricacao = rdcMovimento("DATA_FABRICACAO").Value
                                        .Column(2).Locked = True
                                        .Column(3).Locked = True
                                    End If
                                End If
                            End With

                            rdcMovimento.Close()
                        End If

                        ' Habilita campo Fabricação caso o lote não esteja com Data de Fabricação
                        If String.IsNullOrEmpty(locLoteLocal(Row).dtFabricacao) Then
                            ' A copied validity with an empty fabrication date leaves fabrication
                            ' open for typing.
                            trgMaterial.Column(3).Locked = False
                        End If

                    ElseIf glfControle = 7 Then
                        ' Trata a data de validade do lote
                        If String.IsNullOrEmpty(locLoteLocal(Row).dtValidade) Then
                            ' In lot-and-location mode the same lot may sit on several rows, so a
                            ' repeat is not refused: the dates of the matching row are copied and
                            ' locked, and if several rows match, the last one wins.
                            With trgMaterial
                                .Column(2).Locked = False
                                .Column(3).Locked = False

                                ' Verifica se o número do lote já está sendo usado
                                For iLinha = 1 To UBound6(locLoteLocal, 1)
                                    If Not iLinha = Row Then
                                        If VB.UCase(Value) = locLoteLocal(iLinha).lote Then
                                            locLoteLocal(Row).dtValidade = locLoteLocal(iLinha).dtValidade
                                            locLoteLocal(Row).dtFabricacao = locLoteLocal(iLinha).dtFabricacao

                                            .Column(2).Locked = True
                                            .Column(3).Locked = True
                                        End If
                                    End If
                                Next
                            End With
                        End If
                    End If

                    ' Coloca o lote em maiúsculo.
                    locLoteLocal(Row).lote = VB.UCase(Value)
                    ' Redraws so the upper-case lot and any copied dates appear.
                    trgMaterial.Refresh(0)

                Else ' Volta o foco para a digitação no campo do Lote
                    ' An empty lot is not stored; supVoltaCampo is called with txtfoco instead.
                    supVoltaCampo(txtfoco)
                End If

            ' Validity is mandatory and must not be earlier than 1900.
            Case 2 ' Montagem da Data de Validade do Lote
                If Value = "" Then
                    supSMsgBox("Data inválida.", vbExclamation)
                    Call modRotinas.SendKeys("{HOME}", False)
                    Cancel = True
                    Exit Sub
                Else
                    If CDate6(Value) < CDate("01/01/1900") Then
                        supSMsgBox("Data inválida.", vbExclamation)
                        Call modRotinas.SendKeys("{HOME}", False)
                        Cancel = True
                        Exit Sub
                    End If
                End If

                locLoteLocal(Row).dtValidade = Value

            ' Fabrication is optional: an empty value passes without changing the stored date, and
            ' a filled one must be from 1900 on and not later than the row's validity. Example: a
            ' fabrication date one day after the validity is refused, the same day is accepted.
            Case 3  ' Montagem da Data de Fabricação do Lote
                If Not Value = "" Then
                    If CDate6(Value) < CDate("01/01/1900") Then
                        supSMsgBox("Data inválida.", vbExclamation)
                        Call modRotinas.SendKeys("{HOME}", False)
                        Cancel = True
                        Exit Sub

                    ElseIf locLoteLocal(Row).dtValidade <> "" AndAlso CDate6(Value) > CDate(locLoteLocal(Row).dtValidade) Then
                        supSMsgBox("Data Fabricação não pode ser maior que a data de validade.", vbExclamation)
                        Call modRotinas.SendKeys("{HOME}", False)
                        Cancel = True
                        Exit Sub
                    End If

                    locLoteLocal(Row).dtFabricacao = Value
                End If

            ' Repeats are checked only while the help button is shown, that is while the row's
            ' location was still empty when its columns were set; in mode 3 a location may appear
            ' once in the grid, in mode 7 once per lot.
            Case 4   ' Montagem do Local Físico
                If Value <> "" Then
                    ' Verifica se o local físico já está sendo usado quando for vencimento por local
                    If trgMaterial.Column(4).HelpButton = True Then
                        If glfControle = 3 Then
                            For iLinha = 1 To UBound6(locLoteLocal, 1)
                                If Not iLinha = Row Then
                                    If Value = locLoteLocal(iLinha).cdLocalFisico Then
                                        supSMsgBox("Local Físico já existente.", vbExclamation)
                                        Call modRotinas.SendKeys("{HOME}", False)
                                        Cancel = True
                                        Exit Sub
                                    End If
                                End If
                            Next

                        ElseIf glfControle = 7 Then
                            For iLinha = 1 To UBound6(locLoteLocal, 1)
                                If Not iLinha = Row Then
                                    ' Example: lot A1 at location 12 and lot B2 at location 12 are
                                    ' both allowed, but a second A1 at 12 is refused.
                                    If locLoteLocal(Row).lote = locLoteLocal(iLinha).lote And Value = locLoteLocal(iLinha).cdLocalFisico Then
                                        supSMsgBox("Local Físico já existente para este lote.", vbExclamation)
                                        Call modRotinas.SendKeys("{HOME}", False)
                                        Cancel = True
                                        Exit Sub
                                    End If
                                End If
                            Next
                        End If
                    End If

                    ' Trata o Local Físico
                    glbSQL = "SELECT * FROM LOCALFISICO WHERE cdLocalFisicoReduzido = " & Val(Value)

                    ' Val turns the text into a number, so the lookup matches on the reduced code;
                    ' text with no leading digits becomes 0.
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.rctForwordReadyOnly, glbPlataforma, rdcMovimento) Then
                        Exit Sub
                    End If

                    If rdcMovimento.EOF Then
                        rdcMovimento.Close()
                        supSMsgBox("Local Físico não existente.", vbExclamation)
                        Call modRotinas.SendKeys("{HOME}", False)

                        Cancel = True
                        Exit Sub
                    End If

                    ' The stored value is read from the database record rather than copied from
                    ' the typed text.
                    locLoteLocal(Row).cdLocalFisico = rdcMovimento("cdLocalFisicoReduzido").Value
                    trgMaterial.Refresh(0)
                    rdcMovimento.Close()
                Else
                    ' An empty location goes to supVoltaCampo in mode 3, while in mode 7 it is
                    ' refused as a required field.
                    If glfControle = 3 Then
                        supVoltaCampo(txtfoco)
                    ElseIf glfControle = 7 Then
                        supSMsgBox("Campo de preenchimento obrigatório.", vbExclamation)
                        Call modRotinas.SendKeys("{HOME}", False)
                        Cancel = True
                    End If
                End If

            ' Column 6 holds the real balance the user types for the row.
            Case 6 ' Qtde Digitada
                ' Validações do Coluna de Quantidades
                If (Val(Value) < 0) Or (Value = "") Then
                    ' Empty or negative quantities are refused; zero is allowed, which is how rows
                    ' that RowDelete protects are cleared.
                    supSMsgBox("Valor inválido.", vbInformation)
                    Call modRotinas.SendKeys("{HOME}", False)
                    Cancel = True
                    Exit Sub

                ElseIf Not funSomaQtdeDigitada(CDec(Value) - CDec(locLoteLocal(Row).qtdeDigitada)) Then
                    ' funSomaQtdeDigitada was given only the difference between the new and the
                    ' old typed value, e.g. 6 when a row goes from 4 to 10; a False result rejects
                    ' the value.
                    supSMsgBox("A soma da coluna Saldo Real não pode ser superior a quantidade informada no campo Saldo Real.", vbInformation)
                    Call modRotinas.SendKeys("{HOME}", False)
                    Cancel = True
                    Exit Sub

                Else
                    ' The moved quantity is always the positive gap between the current balance
                    ' and the typed value, and the direction goes into tpOperacao. Example:
                    ' balance 10 typed as 15 gives 5 and "... - Acrescentar"; typed as 7 gives 3
                    ' and, for an "Antigo" row, "Antigo - Baixar".
                    If CDec(locLoteLocal(Row).sldAtual) < CDec(Value) Then
                        locLoteLocal(Row).qtdeMovimentada = CStr((CDec(Value) - CDec(locLoteLocal(Row).sldAtual)))
                        If Left(locLoteLocal(Row).tpOperacao, 4) = "Novo" Then
                            locLoteLocal(Row).tpOperacao = "Novo - Acrescentar"
                        Else
                            locLoteLocal(Row).tpOperacao = "Antigo - Acrescentar"
                        End If
                    ElseIf CDec(locLoteLocal(Row).sldAtual) > CDec(Value) Then
                        locLoteLocal(Row).qtdeMovimentada = CStr((CDec(locLoteLocal(Row).sldAtual) - CDec(Value)))
                        ' Only "Antigo" rows are marked as a reduction; other rows keep their
                        ' current type.
                        If Left(locLoteLocal(Row).tpOperacao, 6) = "Antigo" Then
                            locLoteLocal(Row).tpOperacao = "Antigo - Baixar"
                        End If
                    Else
                        locLoteLocal(Row).qtdeMovimentada = CStr((CDec(locLoteLocal(Row).sldAtual) - CDec(Value)))
                        ' Equal values mean no movement, so the quantity is forced to 0 and any
                        ' suffix is dropped from the type.
                        locLoteLocal(Row).qtdeMovimentada = CStr(0)
                        If Left(locLoteLocal(Row).tpOperacao, 6) = "Antigo" Then
                            locLoteLocal(Row).tpOperacao = "Antigo"
                        Else
                            locLoteLocal(Row).tpOperacao = "Novo"
                        End If
                    End If

                    ' Habilita o botão "Grava" para que o use possa fazer as alterações realizadas.
                    sbbButtonBar.Buttons("Grava").Enabled = locInclusao

                    ' The save button's Enabled is set to locInclusao rather than simply turned
                    ' on; the quantity is then stored through CDec, so "010" is kept as "10".
                    locLoteLocal(Row).qtdeDigitada = CStr(CDec(Value))
                    trgMaterial.Refresh(0)
                End If

            Case Else

        End Select

        Exit Sub

trgMaterial_CellValidate_Error:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub

End Class
