' Backs a form where one material movement's quantity is split first across lots (lot number,
' validity and fabrication dates) and then, for each lot, across physical locations. Form_Load
' reads seven positional parameters and QtdeMaterial. sbbButtonBar_Limpa fills the 1-based arrays
' tabMaterial and tabLocalFisico from the database and from the global arrays kept by an earlier
' save. The Leave handlers for the lot and location fields add or update rows in those arrays,
' using locIndiceVencimento as the shared "current lot" index. sbbButtonBar_Grava checks that lot
' and location totals agree, copies everything into glbLoteMaterial, glbLocalFisico and
' glbLoteLocal, sets glbAlteraLote and closes the form.
Imports SULibrary
Imports [AS].Comum
Imports CM.Comum
Imports VBLibrary.VB6ArrayMethods

''' <summary>
''' Form controller for lot and physical-location entry. The controls are exposed as properties and
''' fields that must be set before the handlers run. Data lives in two 1-based arrays whose slot 0
''' is never filled, so UBound6 of each array equals its row count and the grid's Rows value.
''' </summary>
Public Class clrLoteLocal
Inherits SULibrary.SUControlador
'-- DAO
Dim snpMaterialVencimento As VBLibrary.DAORecordset
Dim snpMovimentoVencimento As VBLibrary.DAORecordset
'--
Dim locIndice As Short
''' <summary>
''' Row of tabMaterial that is currently selected; 0 means no lot is selected. It blocks the
''' location tab and the location lookup, and it supplies the lot and validity stamped on new
''' location rows.
''' </summary>
Dim locIndiceVencimento As Short
''' <summary>
''' Row of tabLocalFisico under the cursor; set by the location grid's click and key handlers before
''' they check that the row belongs to the current lot.
''' </summary>
Dim locIndiceLocal As Short
Dim loccdMaterial As Integer
Dim loccdAlmoxarifado As Short
''' <summary>
''' Lets Form_Paint call supLimpaForm on the first paint only.
''' </summary>
Dim locPrimeiraVez As Boolean
''' <summary>
''' locData is only the output target passed to supValidaData. The note, series and receipt strings
''' come from Form_Load parameters and are used to look up the movement in the database.
''' </summary>
Dim locData As Date, loccdOperacao As Short, locnrNota As String = "", locnrSerie As String = "", locnrRecibo As String = ""
''' <summary>
''' Form code passed as the seventh parameter. The values 3 and 4 turn on the check against the
''' quantity already recorded for the lot in txtqtdeMaterial_Leave.
''' </summary>
Dim locForm As Short
''' <summary>
''' Tab captions at indexes 1 and 2, filled in Form_Load.
''' </summary>
Dim loctabitens() As String

''' <summary>
''' Lot rows shown in trgMaterial. Row n is grid row n, and quantities are stored as strings and
''' converted with CDec wherever they are summed.
''' </summary>
Dim tabMaterial() As [AS].Comum.glbTabMaterial
''' <summary>
''' Location rows shown in trgLocalFisico. Each row is identified by location code plus lot plus
''' validity, so one location can appear once for each lot.
''' </summary>
Dim tabLocalFisico() As Global.CM.Comum.typSaldoLocalFisico

''' <summary>
''' Opened only by txtqtdeMaterialL_Leave to read a location's balance for an exit, and closed
''' there.
''' </summary>
Dim snpSaldoLocalFisico As VBLibrary.DAORecordset

Public Property mskdtValidade As SUControls.ISUMask

Public Property txtTipo As SUControls.ISUMask
Public Property mskLote As SUControls.ISUMask
Public Property txtTotalMaterial As SUControls.ISUMask
Public Property txtsldQuantidade As SUControls.ISUMask
Public Property txtTotalLote As SUControls.ISUMask
Public Property txtqtdeMaterial As SUControls.ISUMask
Public WithEvents trgMaterial As SUControls.ISUGrid
Public Property mskcdLocalFisico As SUControls.ISUMask
Public Property mskdtFabricacao As SUControls.ISUMask
Public Property picTabs As SUControls.ISUSSTab
Public Property picVencimento As SUControls.ISUPictureBox
Public Property picLocalFisico As SUControls.ISUPictureBox
Public Property sbbButtonBar As SUControls.ISUButtonBar
Public Property lbldaMaterial As SUControls.ISULabel
Public Property lblTipo As SUControls.ISULabel
Public WithEvents trgLocalFisico As SUControls.ISUGrid
Public Property txtqtdeMaterialL As SUControls.ISUMask
Public Property txtSaldoLocal As SUControls.ISUMask
Public Property lbldsLocalFisico As SUControls.ISULabel
Public Property lbldtMovimento As SUControls.ISULabel
Public Property panTotQuantidade As SUControls.ISUControl
Public Property panTotQuantidadeL As SUControls.ISUControl
Public Property cmdDigitaLocal As SUControls.ISUCommandButton
Public Property PicPrincipal_TabPage0 As SUControls.ISUControl
Public Property PicPrincipal_TabPage1 As SUControls.ISUControl
Public Property label2_000 As SUControls.ISULabel
''' <summary>
''' Expected total for the movement. Form_Load copies it into txtTotalMaterial, and
''' sbbButtonBar_Grava requires the lot quantities to add up to it.
''' </summary>
Public Property QtdeMaterial As Decimal

''' <summary>
''' The form is handed to SUControlador. Controls are attached through the properties afterwards, so
''' no handler may run before they are set.
''' </summary>
Public Sub New(ByVal parForm As SUControls.ISUForm)
    MyBase.New(parForm)
End Sub

''' <summary>
''' Opens a lookup for the location field and, when something is picked, puts the chosen code in the
''' field. For exits the list is limited by a custom query; otherwise lookup 18 is used.
''' </summary>
Sub mskcdLocalFisico_ButtonClick()
    Try

        ' Location choices depend on the selected lot, so nothing is offered until a lot row is
        ' selected.
        If locIndiceVencimento = 0 Then
            Exit Sub
        End If

        If txtTipo.Text = "SAIDA" Then
            ' For an exit, only locations that hold the current lot of this material in this
            ' warehouse are listed. The query is passed to funConsultaTabela through the global
            ' glbSQL.
            glbSQL = "SELECT LocalFisico.cdLocalFisico, LocalFisico.cdLocalFisicoReduzido, LocalFisico.dsLocalFisico"
            glbSQL = glbSQL & " FROM LocalFisico, MovimentoLoteLocal"
            glbSQL = glbSQL & " WHERE LocalFisico.cdLocalFisicoReduzido = MovimentoLoteLocal.cdLocalFisicoReduzido"
            glbSQL = glbSQL & " AND MovimentoLoteLocal.cdAlmoxarifado = " & loccdAlmoxarifado
            glbSQL = glbSQL & " AND MovimentoLoteLocal.cdMaterial = " & loccdMaterial
            ' The lot is placed inside a double-quoted literal, so any embedded double quote is
            ' doubled.
            glbSQL = glbSQL & " AND MovimentoLoteLocal.nrLote = """ & Replace(tabMaterial(locIndiceVencimento).lote, """", """""") & """"
            glbSQL = glbSQL & " AND LocalFisico.dsLocalFisico @"
            glbSQL = glbSQL & " GROUP BY LocalFisico.cdLocalFisico, LocalFisico.cdLocalFisicoReduzido, LocalFisico.dsLocalFisico"
            ' Grouping per location and keeping SUM(qtdeMovimentada) > 0 drops locations whose
            ' movements for the lot net to zero or less, such as +5 in and -5 out.
            glbSQL = glbSQL & " HAVING SUM(qtdeMovimentada)>0"
            glbSQL = glbSQL & " ORDER BY cdLocalFisico"
            funConsultaTabela(56)
        Else
            funConsultaTabela(18)
        End If
        ' An empty glbItemSelect means the lookup was cancelled. The sent Tab moves focus on so
        ' that mskcdLocalFisico_Leave validates the chosen code.
        If glbItemSelect <> "" Then
            mskcdLocalFisico.Text = glbItemSelect
            SendKeys("{TAB}")
        End If

    Catch
        supSMsgBox(supRetornaErroTraduzido(Err, True), VBLibrary.Constants.vbCritical + VBLibrary.Constants.vbOKOnly)
    End Try
End Sub
''' <summary>
''' Lists every lot of this material in this warehouse, ordered by validity and then lot. The picked
''' row comes back as a sequence of values.
''' </summary>
Sub mskLote_ButtonClick()
    Try

        glbSQL = "SELECT * FROM MaterialVencimento WHERE cdMaterial = " & loccdMaterial
        glbSQL = glbSQL & " AND cdAlmoxarifado = " & loccdAlmoxarifado
        glbSQL = glbSQL & " ORDER BY dtValidade, nrLote"
        funConsultaTabela(999)
        If glbItemSelect <> "" Then
            ' Each supRetiraRetorno call takes the next returned value, so the order matters: lot,
            ' fabrication date, validity, balance.
            mskLote.Text = supRetiraRetorno()
            SendKeys("{TAB}")
            mskdtFabricacao.Text = supRetiraRetorno()
            mskdtValidade.Text = supRetiraRetorno()
            txtsldQuantidade.Text = supRetiraRetorno()
        End If

    Catch
        supSMsgBox(supRetornaErroTraduzido(Err, True), VBLibrary.Constants.vbCritical + VBLibrary.Constants.vbOKOnly)
    End Try
End Sub
''' <summary>
''' Switches between the lot panel and the location panel. Moving to the location panel needs a
''' selected lot, which funLoteSelecionado checks and copies into the fields.
''' </summary>
Sub picTabs_Click()
    Select Case picTabs.Tab
        Case 0
            picVencimento.Visible = True
            picLocalFisico.Visible = False
            Call supVoltaCampo(trgMaterial)
        Case 1
            ' With no lot selected, the tab is forced back to 0, so the location panel is never
            ' shown without a current lot.
            If Not funLoteSelecionado() Then
                picTabs.Tab = 0
                Exit Sub
            End If
            picVencimento.Visible = False
            picLocalFisico.Visible = True
            Call supVoltaCampo(mskcdLocalFisico)
    End Select
End Sub
''' <summary>
''' Saves the user's split into global arrays and closes the form. It runs three checks first: the
''' lot quantities must add up to the movement total, each lot must add up to its location rows, and
''' no lot may be fabricated after it expires. The first failure shows a message and stops the save,
''' leaving nothing written to the globals.
''' </summary>
Sub sbbButtonBar_Grava()
    On Error GoTo Erro

    Dim loctotal As Decimal, locVencto As Decimal, locIndiceSt As Short

    loctotal = 0
    ' Lot quantities are summed as Decimal. Example: lots A=6 and B=4 give 10, which must equal
    ' txtTotalMaterial.
    For locIndice = 1 To UBound6(tabMaterial, 1)
        loctotal = loctotal + CDec(tabMaterial(locIndice).qtdeMaterial)
    Next

    ' A blank total field counts as 0, so a form with no expected total can only be saved when
    ' every lot quantity is zero.
    If loctotal <> CDec(If(Trim(txtTotalMaterial.Text) = "", 0, txtTotalMaterial.Text)) Then
        supSMsgBox("Total de Produto digitado não confere com a entrada.", VBLibrary.Constants.vbOKOnly + VBLibrary.Constants.vbExclamation)
        Call supVoltaCampo(mskLote)
        Exit Sub
    End If

    ' Each lot is matched to its location rows by lot and validity together. The same lot number
    ' with two validities is checked as two separate lots.
    For locIndiceVencimento = 1 To UBound6(tabMaterial, 1)

        locVencto = 0
        For locIndiceLocal = 1 To UBound6(tabLocalFisico, 1)

            ' Example: lot A with qty 6 and location rows (L1, A, 4) and (L2, A, 2) gives
            ' locVencto 6 and passes. If L2 held 1 instead, the save would stop on lot A.
            If tabLocalFisico(locIndiceLocal).lote = tabMaterial(locIndiceVencimento).lote And tabLocalFisico(locIndiceLocal).dtValidade = tabMaterial(locIndiceVencimento).dtValidade Then
                locVencto = locVencto + CDec(tabLocalFisico(locIndiceLocal).qtdeMaterial)
            End If

        Next

        If CDec(tabMaterial(locIndiceVencimento).qtdeMaterial) <> locVencto Then
            supSMsgBox("A quantidades de produtos do Lote """ & tabMaterial(locIndiceVencimento).lote & """  não conferem com a soma das quantidades nos locais cadastrados!", VBLibrary.Constants.vbOKOnly + VBLibrary.Constants.vbExclamation)
            Exit Sub
        End If

        ' A lot with no fabrication date skips the date comparison.
        If IsDate(tabMaterial(locIndiceVencimento).dtFabricacao) Then

            If CDate(tabMaterial(locIndiceVencimento).dtFabricacao) > CDate(tabMaterial(locIndiceVencimento).dtValidade) Then
                supSMsgBox(String.Format("A data de Fabricação do Lote: {0}, é maior que a Data de Validade.{1}Altere está informação antes de continuar com a gravação dos dados.", tabMaterial(locIndiceVencimento).lote, Chr(13)), VBLibrary.Constants.vbOKOnly + VBLibrary.Constants.vbExclamation)
                Return
            End If

        End If

    Next

    ' Rebuilt from scratch with slot 0 as a placeholder and grown by one per lot. Lot numbers are
    ' stored uppercase, and blank quantity or balance strings become "0".
    ReDim glbLoteMaterial(0)
    For locIndice = 1 To UBound6(tabMaterial, 1)
        ReDim Preserve glbLoteMaterial(UBound6(glbLoteMaterial, 1) + 1)
        glbLoteMaterial(UBound6(glbLoteMaterial, 1)).cdAlmoxarifado = loccdAlmoxarifado
        glbLoteMaterial(UBound6(glbLoteMaterial, 1)).cdMaterial = loccdMaterial
        glbLoteMaterial(UBound6(glbLoteMaterial, 1)).lote = UCase(tabMaterial(locIndice).lote)
        glbLoteMaterial(UBound6(glbLoteMaterial, 1)).dtValidade = tabMaterial(locIndice).dtValidade
        glbLoteMaterial(UBound6(glbLoteMaterial, 1)).dtFabricacao = tabMaterial(locIndice).dtFabricacao
        glbLoteMaterial(UBound6(glbLoteMaterial, 1)).qtdeMaterial = IIf(Trim(tabMaterial(locIndice).qtdeMaterial) = "", "0", tabMaterial(locIndice).qtdeMaterial)
        glbLoteMaterial(UBound6(glbLoteMaterial, 1)).sldMaterial = IIf(Trim(tabMaterial(locIndice).sldMaterial) = "", "0", tabMaterial(locIndice).sldMaterial)
    Next

    ReDim glbLocalFisico(0)

    ReDim glbLocalFisico(0)

    ' glbLocalFisico holds one entry per location code, whatever the lot. Rows (L1, A, 4), (L1, B,
    ' 3) and (L2, A, 2) produce L1 with 7 and L2 with 2.
    For locIndice = 1 To UBound6(tabLocalFisico, 1)

        locIndiceSt = 0

        ' Linear search for the code. Exit For leaves glbInd on the match, and the next block
        ' relies on that index when locIndiceSt is -1.
        For glbInd = 1 To UBound6(glbLocalFisico, 1)
            locIndiceSt = 0
            If tabLocalFisico(locIndice).cdLocalFisicoReduzido = glbLocalFisico(glbInd).cdLocalFisicoReduzido Then
                locIndiceSt = -1
                Exit For
            End If
        Next

        If locIndiceSt Then
            ' On a repeat location the quantity is added, while the balance and previous quantity
            ' are replaced by the values of the later row.
            glbLocalFisico(glbInd).sldQuantidade = tabLocalFisico(locIndice).sldQuantidade
            glbLocalFisico(glbInd).qtdeMaterial = CDec(glbLocalFisico(glbInd).qtdeMaterial) + CDec(tabLocalFisico(locIndice).qtdeMaterial)
            glbLocalFisico(glbInd).qtdeMaterialAnterior = tabLocalFisico(locIndice).qtdeMaterialAnterior
        Else
            ReDim Preserve glbLocalFisico(UBound6(glbLocalFisico, 1) + 1)
            glbLocalFisico(UBound6(glbLocalFisico, 1)).cdLocalFisicoReduzido = tabLocalFisico(locIndice).cdLocalFisicoReduzido
            glbLocalFisico(UBound6(glbLocalFisico, 1)).dsLocalFisico = tabLocalFisico(locIndice).dsLocalFisico
            glbLocalFisico(UBound6(glbLocalFisico, 1)).sldQuantidade = tabLocalFisico(locIndice).sldQuantidade
            glbLocalFisico(UBound6(glbLocalFisico, 1)).qtdeMaterial = tabLocalFisico(locIndice).qtdeMaterial
            glbLocalFisico(UBound6(glbLocalFisico, 1)).qtdeMaterialAnterior = tabLocalFisico(locIndice).qtdeMaterialAnterior
        End If

    Next

    ' glbLoteLocal keeps one entry per location row with no merging. It is the array that
    ' sbbButtonBar_Limpa reads back to rebuild tabLocalFisico.
    ReDim glbLoteLocal(0)
    For locIndice = 1 To UBound6(tabLocalFisico, 1)
        ReDim Preserve glbLoteLocal(UBound6(glbLoteLocal, 1) + 1)
        glbLoteLocal(UBound6(glbLoteLocal, 1)).cdMaterial = loccdMaterial
        ' Val turns the location code text into a number; text with no leading digits becomes 0.
        glbLoteLocal(UBound6(glbLoteLocal, 1)).cdLocalFisico = Val(tabLocalFisico(locIndice).cdLocalFisicoReduzido)
        glbLoteLocal(UBound6(glbLoteLocal, 1)).lote = tabLocalFisico(locIndice).lote
        glbLoteLocal(UBound6(glbLoteLocal, 1)).dtValidade = tabLocalFisico(locIndice).dtValidade
        glbLoteLocal(UBound6(glbLoteLocal, 1)).dtFabricacao = tabLocalFisico(locIndice).dtFabricacao
        ' Exits are stored negative, so 4 becomes -4. sbbButtonBar_Limpa multiplies by -1 again
        ' for exits, which restores 4 when the form is reopened.
        glbLoteLocal(UBound6(glbLoteLocal, 1)).qtdeMaterial = CDec(tabLocalFisico(locIndice).qtdeMaterial) * If(txtTipo.Text = "SAIDA", -1, 1)
    Next

    sbbButtonBar.Buttons("Grava").Enabled = False

    ' glbAlteraLote tells the code outside this form that new lot data is waiting in the global
    ' arrays. The Save button is disabled first so the save cannot be repeated while the form
    ' closes.
    glbAlteraLote = True
    supFechaForm()

    Exit Sub
Erro:
    supSMsgBox(supRetornaErroTraduzido(Err, True), VBLibrary.Constants.vbCritical + VBLibrary.Constants.vbOKOnly)
End Sub
''' <summary>
''' Resets the form and reloads the lot table. Which query supplies the lots depends on
''' glbInControleVenc, then on lblTipo, and by default on MaterialVencimento. Lots saved earlier in
''' glbLoteMaterial and glbLoteLocal are then laid over the loaded rows, so reopening the form shows
''' the user's previous split.
''' </summary>
Sub sbbButtonBar_Limpa()
    Dim snpMovimentoLancamento As VBLibrary.DAORecordset
    Dim snpAuxiliar As VBLibrary.DAORecordset

    On Error GoTo Erro

    lbldaMaterial.Caption = "Almoxarifado No. " & loccdAlmoxarifado & "  -  "
    lbldaMaterial.Caption = lbldaMaterial.Caption & "Material: " & funProcuraDaProduto(loccdMaterial, 1)
    ' Always returns to the lot tab with an empty location table.
    picTabs.Tab = 0
    picVencimento.Visible = True
    picLocalFisico.Visible = False
    ReDim tabLocalFisico(0)
    mskdtFabricacao.Clear()
    mskdtFabricacao.Enabled = True
    mskdtValidade.Enabled = True
    mskdtFabricacao.Visible = True
    ' The total is labelled by movement type and hidden for other types. Exits also hide the
    ' fabrication date, because lots that go out already exist.
    If txtTipo.Text = "ENTRADA" Then
        txtTotalMaterial.Caption = "Total da Entrada:"
        txtTotalMaterial.Visible = True
    ElseIf txtTipo.Text = "SAIDA" Then
        txtTotalMaterial.Caption = "Total da Saída:"
        txtTotalMaterial.Visible = True
        mskdtFabricacao.Visible = False
    Else
        txtTotalMaterial.Visible = False
    End If
    sbbButtonBar.Buttons("Grava").Enabled = False

    ReDim tabMaterial(0)
    trgMaterial.Rows = 0
    trgMaterial.Refresh()

    ' Runs once only: the flag is reset to 0 at once, so the next call to this method falls
    ' through to the lblTipo branches.
    If glbInControleVenc = -1 Then

        glbInControleVenc = 0
        Select Case loccdOperacao
            Case 1
                'Colocando na clausula de Segurança o numero do Recibo pois na nota fiscal pode ter dois movimento de compra com mesmo nr de nota Fiscal
                'por exemplo 30184022445   e  1-3-0-184-02-2445
                glbSQL = "SELECT nrLancamento FROM MOVIMENTO"
                glbSQL = glbSQL & " WHERE cdMaterial =" & loccdMaterial
                glbSQL = glbSQL & " AND cdAlmoxarifado =" & loccdAlmoxarifado
                glbSQL = glbSQL & " AND cdOperacao =" & loccdOperacao
                ' With a pending requisition the receipt number is matched against nrRecibo,
                ' otherwise against nrDocumento. Both comparisons use locnrRecibo.
                If glbinRequisicaoPendente = -1 Then
                    glbSQL = glbSQL & " AND nrRecibo ='" & Replace(locnrRecibo, "'", "''") & "'"
                Else
                    glbSQL = glbSQL & " AND nrDocumento ='" & Replace(locnrRecibo, "'", "''") & "'"
                End If
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, VBLibrary.Constants.dbOpenSnapshot, glbPlataforma, snpMovimentoLancamento) Then
                    Exit Sub
                End If
            ' Operation 7 finds its movement by note number and series instead of by receipt.
            Case 7
                glbSQL = "SELECT nrLancamento FROM MOVIMENTO"
                glbSQL = glbSQL & " WHERE cdMaterial =" & loccdMaterial
                glbSQL = glbSQL & " AND cdAlmoxarifado =" & loccdAlmoxarifado
                glbSQL = glbSQL & " AND cdOperacao =" & loccdOperacao
                glbSQL = glbSQL & " AND nrNota ='" & Replace(locnrNota, "'", "''") & "'"
                glbSQL = glbSQL & " AND nrSerie ='" & Replace(locnrSerie, "'", "''") & "'"
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, VBLibrary.Constants.dbOpenSnapshot, glbPlataforma, snpMovimentoLancamento) Then
                    Exit Sub
                End If
        End Select

        ' Loads the lots recorded for the first matching lancamento. It joins MaterialVencimento
        ' to get the fabrication date, which MovimentoVencimento lacks.
        glbSQL = "SELECT M.*, V.DATA_FABRICACAO FROM MovimentoVencimento M INNER JOIN MATERIALVENCIMENTO AS V"
        glbSQL = glbSQL & "      ON M.cdAlmoxarifado =V.cdAlmoxarifado"
        glbSQL = glbSQL & "     AND M.cdMaterial = V.cdMaterial"
        glbSQL = glbSQL & "     AND M.nrLote = V.nrLote"
        glbSQL = glbSQL & "     AND M.dtValidade = V.dtValidade"
        glbSQL = glbSQL & " WHERE M.cdMaterial = " & loccdMaterial
        glbSQL = glbSQL & " AND M.cdAlmoxarifado = " & loccdAlmoxarifado
        glbSQL = glbSQL & " AND M.nrLancamento = " & snpMovimentoLancamento("nrLancamento").Value
        glbSQL = glbSQL & " ORDER BY M.dtValidade, M.nrLote"
        ' The lancamento number has already been placed into glbSQL, so the recordset can be
        ' closed before the lot query runs.
        snpMovimentoLancamento.Close()

    ElseIf lblTipo.Caption = "Implantação" Then
        ' For Implantação, lots come from movements with operation 0 for this material and
        ' warehouse.
        glbSQL = "SELECT MOVIMENTOVENCIMENTO.* FROM MOVIMENTO,  MOVIMENTOVENCIMENTO"
        glbSQL = glbSQL & " WHERE MOVIMENTO.NRLANCAMENTO = MOVIMENTOVENCIMENTO.NRLANCAMENTO"
        glbSQL = glbSQL & " AND MOVIMENTO.CDMATERIAL = MOVIMENTOVENCIMENTO.CDMATERIAL"
        glbSQL = glbSQL & " AND MOVIMENTO.CDALMOXARIFADO = MOVIMENTOVENCIMENTO.CDALMOXARIFADO"
        glbSQL = glbSQL & " AND MOVIMENTO.CDOPERACAO = 0"
        glbSQL = glbSQL & " AND MOVIMENTO.cdMaterial = " & loccdMaterial
        glbSQL = glbSQL & " AND MOVIMENTO.cdAlmoxarifado = " & loccdAlmoxarifado
        glbSQL = glbSQL & " ORDER BY dtValidade, nrLote"
    ElseIf lblTipo.Caption = "TRANSFERENCIA" Then

        ' For transfers, lots come from the operation 6 movement whose document equals the receipt
        ' number. A lot with no MaterialVencimento row still appears, with a balance of 0 because
        ' of the IIF(ISNULL(...)).
        glbSQL = "SELECT MovimentoVencimento.cdMaterial, MovimentoVencimento.cdAlmoxarifado, "
        glbSQL = glbSQL & " MovimentoVencimento.dtValidade,"
        glbSQL = glbSQL & " IIF(ISNULL(MaterialVencimento.sldQuantidade),0,MaterialVencimento.sldQuantidade) as sldQuantidade, "
        glbSQL = glbSQL & " MovimentoVencimento.nrLote, MaterialVencimento.DATA_FABRICACAO "
        glbSQL = glbSQL & " FROM Movimento LEFT JOIN MovimentoVencimento "
        glbSQL = glbSQL & "   ON Movimento.nrLancamento = MovimentoVencimento.nrLancamento"
        glbSQL = glbSQL & " LEFT JOIN MaterialVencimento "
        glbSQL = glbSQL & "   ON MaterialVencimento.nrLote = MovimentoVencimento.nrLote"
        glbSQL = glbSQL & "  And MaterialVencimento.dtValidade = MovimentoVencimento.dtValidade"
        glbSQL = glbSQL & "  And MaterialVencimento.cdMaterial = MovimentoVencimento.cdMaterial"
        glbSQL = glbSQL & "  And MaterialVencimento.cdAlmoxarifado = " & loccdOperacao
        glbSQL = glbSQL & " WHERE Movimento.nrDocumento = '" & Replace(locnrRecibo, "'", "''") & "'"
        glbSQL = glbSQL & " AND Movimento.cdMaterial = " & loccdMaterial
        glbSQL = glbSQL & " AND Movimento.cdOperacao = 6" 'Entrada (pré-definida)
        glbSQL = glbSQL & " ORDER BY MovimentoVencimento.dtValidade, MovimentoVencimento.nrLote"

    Else
        ' Default case: the lots this material has in stock in the warehouse. ALTERAMATERIAL also
        ' lists lots whose balance is zero.
        glbSQL = "SELECT * FROM MaterialVencimento"
        glbSQL = glbSQL & " WHERE cdMaterial = " & loccdMaterial
        glbSQL = glbSQL & " AND cdAlmoxarifado = " & loccdAlmoxarifado
        If txtTipo.Text <> "ALTERAMATERIAL" Then
            glbSQL = glbSQL & " AND sldQuantidade <> 0"
        End If
        glbSQL = glbSQL & " ORDER BY dtValidade, nrLote"
    End If

    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, VBLibrary.Constants.dbOpenSnapshot, glbPlataforma, snpAuxiliar) Then
        Exit Sub
    End If
    ' tabMaterial is sized to RecordCount, and row n takes the nth record. The first record also
    ' fills the edit fields. The Save button is enabled only when at least one lot was found.
    If Not snpAuxiliar.EOF Then
        snpAuxiliar.MoveFirst()
        ReDim tabMaterial(snpAuxiliar.RecordCount)
        For locIndice = 1 To snpAuxiliar.RecordCount
            If locIndice = 1 Then
                mskLote.Text = snpAuxiliar("nrLote").Value
                mskdtValidade.Text = snpAuxiliar("dtValidade").Value
                mskdtFabricacao.Text = snpAuxiliar("DATA_FABRICACAO").Value
                txtsldQuantidade.Text = snpAuxiliar("sldQuantidade").Value
            End If
            tabMaterial(locIndice).cdAlmoxarifado = loccdAlmoxarifado
            tabMaterial(locIndice).cdMaterial = loccdMaterial
            tabMaterial(locIndice).lote = snpAuxiliar("nrLote").Value
            tabMaterial(locIndice).dtValidade = snpAuxiliar("dtValidade").Value
            tabMaterial(locIndice).dtFabricacao = snpAuxiliar("DATA_FABRICACAO").Value
            tabMaterial(locIndice).sldMaterial = snpAuxiliar("sldQuantidade").Value
            snpAuxiliar.MoveNext()
        Next
        trgMaterial.Rows = UBound6(tabMaterial, 1)
        trgMaterial.Refresh()
        sbbButtonBar.Buttons("Grava").Enabled = True
    End If

    ' Saved lots are matched to the loaded rows by lot number only. The saved validity,
    ' fabrication date and quantity replace the loaded ones. A saved lot with no loaded
    ' counterpart is not added back.
    If UBound6(glbLoteMaterial, 1) > 0 Then
        For locIndice = 1 To UBound6(glbLoteMaterial, 1)
            For locIndiceVencimento = 1 To UBound6(tabMaterial, 1)
                If tabMaterial(locIndiceVencimento).lote = glbLoteMaterial(locIndice).lote Then
                    ' The edit fields are filled only when the first saved entry finds a match.
                    If locIndice = 1 Then
                        mskLote.Text = glbLoteMaterial(locIndice).lote
                        mskdtValidade.Text = glbLoteMaterial(locIndice).dtValidade
                    End If
                    tabMaterial(locIndiceVencimento).cdAlmoxarifado = loccdAlmoxarifado
                    tabMaterial(locIndiceVencimento).cdMaterial = loccdMaterial
                    tabMaterial(locIndiceVencimento).dtValidade = glbLoteMaterial(locIndice).dtValidade
                    tabMaterial(locIndiceVencimento).dtFabricacao = glbLoteMaterial(locIndice).dtFabricacao
                    tabMaterial(locIndiceVencimento).qtdeMaterial = glbLoteMaterial(locIndice).qtdeMaterial
                End If
            Next
        Next
        trgMaterial.Refresh()
        sbbButtonBar.Buttons("Grava").Enabled = True
    End If

    ' Clears the lot selection and rebuilds the location rows from glbLoteLocal. The exit sign is
    ' reversed again, so a saved -4 shows as 4. Each description is looked up from the code.
    locIndiceVencimento = 0
    locIndiceLocal = 0
    ReDim tabLocalFisico(0)
    For locIndice = 1 To UBound6(glbLoteLocal, 1)
        ReDim Preserve tabLocalFisico(locIndice)
        tabLocalFisico(locIndice).cdLocalFisicoReduzido = glbLoteLocal(locIndice).cdLocalFisico
        tabLocalFisico(locIndice).dsLocalFisico = funProcuraDsLocalFisico(tabLocalFisico(locIndice).cdLocalFisicoReduzido)
        tabLocalFisico(locIndice).lote = glbLoteLocal(locIndice).lote
        tabLocalFisico(locIndice).dtValidade = glbLoteLocal(locIndice).dtValidade
        tabLocalFisico(locIndice).qtdeMaterial = CDec(glbLoteLocal(locIndice).qtdeMaterial) * If(txtTipo.Text = "SAIDA", -1, 1)
    Next
    trgLocalFisico.Rows = UBound6(tabLocalFisico, 1)
    trgLocalFisico.Refresh()

    ' Entries have no balance to show. For ALTERAMATERIAL the balance field is relabelled and
    ' shows the total still to be entered.
    If txtTipo.Text = "ENTRADA" Then
        txtsldQuantidade.Visible = False
    ElseIf txtTipo.Text = "ALTERAMATERIAL" Then
        txtsldQuantidade.Caption = "Qtde a Digitar:"
        txtsldQuantidade.Text = txtTotalMaterial.Text
    End If

    Call TotalizaQuantidade()

    snpAuxiliar.Close()
    Call supVoltaCampo(mskLote)
    Exit Sub
Erro:
    supSMsgBox(supRetornaErroTraduzido(Err, True), VBLibrary.Constants.vbCritical + VBLibrary.Constants.vbOKOnly)
End Sub
''' <summary>
''' Sets up masks and empty arrays, then reads the call parameters in a fixed order: warehouse,
''' material, operation, note, series, receipt, form code.
''' </summary>
Sub Form_Load()
    Try

        txtsldQuantidade.Enabled = False
        txtTotalMaterial.Enabled = False
        txtSaldoLocal.Enabled = False
        txtTotalLote.Enabled = False

        txtTotalMaterial.Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Normal)
        txtqtdeMaterial.Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Normal)
        txtsldQuantidade.Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Normal)
        txtqtdeMaterialL.Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Normal)
        txtSaldoLocal.Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Normal)
        txtTotalLote.Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Normal)

        ReDim tabMaterial(0)
        ReDim tabLocalFisico(0)
        ReDim loctabitens(2)
        loctabitens(1) = "&Vencimento"
        loctabitens(2) = "L&ocal Físico"

        ' In the desktop environment the parameter string is copied into glbItemSelect before the
        ' seven reads below.
        If supAmbienteDesktop() Then
            glbItemSelect = glbParametro
        End If

        loccdAlmoxarifado = supRetiraRetorno()
        loccdMaterial = supRetiraRetorno()
        loccdOperacao = supRetiraRetorno()
        locnrNota = supRetiraRetorno()
        locnrSerie = supRetiraRetorno()
        locnrRecibo = supRetiraRetorno()
        locForm = supRetiraRetorno()
        ' glbParametro is cleared so a later form does not see these values. QtdeMaterial must be
        ' assigned before this method runs, because it becomes the expected total here.
        glbParametro = ""
        txtTotalMaterial.Text = QtdeMaterial

        picVencimento.Visible = True
        picLocalFisico.Visible = False

        supTornaLabelTransparente(Me.Form)
        supAtribuiPermissaoBotoes(Me.Form)
        supCentralizaForm(Me.Form)

        ' Makes the lot column narrow and keeps the fabrication date column (column 2 in
        ' trgMaterial_Fetch) visible.
        trgMaterial.Column(1).Width = 33
        trgMaterial.Column(2).Visible = True

        locPrimeiraVez = True

    Catch
        supSMsgBox(supRetornaErroTraduzido(Err, True), VBLibrary.Constants.vbCritical + VBLibrary.Constants.vbOKOnly)
    End Try
End Sub
''' <summary>
''' The form is cleared once, on its first paint, after Form_Load has set the parameters and the
''' controls.
''' </summary>
Sub Form_Paint()
    Try

        If locPrimeiraVez Then
            locPrimeiraVez = False
            supLimpaForm(Me.Form)
        End If

    Catch
        supSMsgBox(supRetornaErroTraduzido(Err, True), VBLibrary.Constants.vbCritical + VBLibrary.Constants.vbOKOnly)
    End Try
End Sub
''' <summary>
''' Only snpMaterialVencimento can still be open here; the other recordsets are closed in the
''' handlers that open them. Errors go to supTrataErro instead of a message box.
''' </summary>
Sub Form_Unload(ByRef Cancel As Short)
    Try

        If Not snpMaterialVencimento Is Nothing Then
            snpMaterialVencimento.Close()
        End If

    Catch
        supTrataErro(Err, Nothing)
    End Try
End Sub
''' <summary>
''' Returns True after copying the selected lot into the edit fields and refreshing the location
''' grid. It returns False, with a message, when no lot row is selected, and also when an error
''' occurs.
''' </summary>
Private Function funLoteSelecionado() As Boolean
    funLoteSelecionado = False
    Try

        If locIndiceVencimento = 0 Then
            supSMsgBox("Você deve selecionar um lote para digitar o local físico.", VBLibrary.Constants.vbOKOnly + VBLibrary.Constants.vbExclamation)
            supVoltaCampo(trgMaterial)
            Exit Function
        End If

        mskLote.Text = tabMaterial(locIndiceVencimento).lote
        mskdtValidade.Text = tabMaterial(locIndiceVencimento).dtValidade
        mskdtFabricacao.Text = tabMaterial(locIndiceVencimento).dtFabricacao
        txtqtdeMaterial.Text = tabMaterial(locIndiceVencimento).qtdeMaterial
        txtsldQuantidade.Text = tabMaterial(locIndiceVencimento).sldMaterial
        txtTotalLote.Caption = "Total para o Lote " & tabMaterial(locIndiceVencimento).lote & ":"
        ' The lot's quantity becomes the limit that TotalizaQuantidadeLocal checks location
        ' entries against.
        txtTotalLote.Text = tabMaterial(locIndiceVencimento).qtdeMaterial

        trgLocalFisico.Rows = UBound6(tabLocalFisico, 1)
        trgLocalFisico.Refresh()

        funLoteSelecionado = True

    Catch
        supSMsgBox(supRetornaErroTraduzido(Err, True), VBLibrary.Constants.vbCritical + VBLibrary.Constants.vbOKOnly)
    End Try
End Function
''' <summary>
''' Validates the typed location code. The check is skipped while focus moves into the location
''' grid. An empty field with location rows already entered sends Tab to the button bar so the user
''' can save.
''' </summary>
Sub mskcdLocalFisico_Leave()
    Try

        If Me.Form.ActiveControl6 Is trgLocalFisico Then Exit Sub
        If Not supValidaCampo(mskcdLocalFisico) Then Exit Sub
        If String.IsNullOrEmpty(mskcdLocalFisico.Text) And UBound6(tabLocalFisico, 1) > 0 Then
            If funPressionadoTab() Then
                Call supVoltaCampo(sbbButtonBar)
            End If
            Exit Sub
        End If
        If Not supCampoPreenchido(mskcdLocalFisico) Then Exit Sub

        ' A blank description means the code is not registered. Natureza "S" marks a location with
        ' sub-levels, which cannot receive stock. Either case clears the field.
        lbldsLocalFisico.Caption = funProcuraDsLocalFisico(mskcdLocalFisico.Text)
        If lbldsLocalFisico.Caption = "" Then
            supSMsgBox("Local Físico não cadastrado!", VBLibrary.Constants.vbOKOnly + VBLibrary.Constants.vbExclamation)
            mskcdLocalFisico.Clear()
            Call supVoltaCampo(mskcdLocalFisico)
            Exit Sub
        ElseIf funProcuraNaturezaLocalFisico(mskcdLocalFisico.Text) = "S" Then
            supSMsgBox("Local Físico possui subníveis cadastrados, não pode ser utilizado!", VBLibrary.Constants.vbOKOnly + VBLibrary.Constants.vbExclamation)
            mskcdLocalFisico.Clear()
            Call supVoltaCampo(mskcdLocalFisico)
            Exit Sub
        End If

        ' For exits, the lot's balance at this location is loaded. txtqtdeMaterialL_Leave checks
        ' the typed quantity against it.
        If txtTipo.Text = "SAIDA" Then
            txtSaldoLocal.Text = modCMVENLOC.funProcuraSaldoLoteLocal(loccdAlmoxarifado, loccdMaterial, mskcdLocalFisico.Text, _
                                                                     tabMaterial(locIndiceVencimento).lote, _
                                                                     tabMaterial(locIndiceVencimento).dtValidade)

        End If

        Exit Sub
    Catch
        supSMsgBox(supRetornaErroTraduzido(Err, True), VBLibrary.Constants.vbCritical + VBLibrary.Constants.vbOKOnly)
    End Try
End Sub
''' <summary>
''' Validates the validity date. ALTERAMATERIAL shows the material balance, exits need a non-zero
''' balance for the lot and validity, and entries cannot expire before the movement date. If the lot
''' is already in tabMaterial with another validity, the new date is taken as a change and, once
''' confirmed, written to every table that holds the lot in one transaction.
''' </summary>
Sub mskdtValidade_Leave()
    Dim clsMatVenc As New [AS].Comum.clsMaterialVencimento
    Try

        If Not supValidaCampo(mskdtValidade) Then Exit Sub
        If Me.Form.ActiveControl6 Is mskLote Then Exit Sub
        If Not supValidaData(mskdtValidade, locData) Then Exit Sub

        ' ALTERAMATERIAL shows the material's total balance instead of the lot's balance.
        If txtTipo.Text = "ALTERAMATERIAL" Then
            txtsldQuantidade.Text = funProcuraQtdeSaldo(loccdAlmoxarifado, loccdMaterial)
        Else
            If txtTipo.Text = "SAIDA" Then
                txtsldQuantidade.Text = [AS].Comum.modPROCURA.funProcuraSaldoVencimento(loccdAlmoxarifado, loccdMaterial, mskLote.Text, mskdtValidade.Text)
                If txtsldQuantidade.Text = 0 Then
                    supSMsgBox("Lote não cadastrado.", VBLibrary.Constants.vbOKOnly + VBLibrary.Constants.vbExclamation)
                    Call supVoltaCampo(mskdtValidade)
                    Exit Sub
                End If
            ElseIf txtTipo.Text = "ENTRADA" Then
                If CDate(mskdtValidade.FormattedText) < CDate(lbldtMovimento.Caption) Then
                    supSMsgBox("Data de Validade não pode ser menor que a data do movimento.", VBLibrary.Constants.vbOKOnly + VBLibrary.Constants.vbExclamation)
                    supVoltaCampo(mskdtValidade)
                    Exit Sub
                End If
            End If
        End If

        'Uma nota pode ter 2 itens do mesmo matl com validades diferentes
        Dim locLoteSemOutraValidade As Boolean
        locLoteSemOutraValidade = True
        ' Looks for the same lot with a different validity. Exit For leaves locIndice on that row,
        ' and the "No" answer below uses it to restore the old date.
        For locIndice = 1 To UBound6(tabMaterial, 1)
            If tabMaterial(locIndice).lote = mskLote.Text And _
               tabMaterial(locIndice).dtValidade <> mskdtValidade.FormattedText Then
                locLoteSemOutraValidade = False
                Exit For
            End If
        Next

        If locLoteSemOutraValidade Then

            ' Implantação may not reuse a lot and validity that MaterialVencimento already holds.
            ' If it does, the recordset is released and the whole form is cleared.
            If Trim(lblTipo.Caption) = "Implantação" Then
                If Not supCreateRecordset("SELECT * FROM MaterialVencimento WHERE cdMaterial = " & loccdMaterial _
                                      & " AND cdAlmoxarifado = " & loccdAlmoxarifado & " AND nrLote = '" & Replace(Me.mskLote.Text, "'", "''") & "' " _
                                      & " AND dtValidade = #" & VBLibrary.VB6Methods.Format6(mskdtValidade.FormattedText, "mm/dd/yyyy") & "#" _
                                      & "", 0, glbDatabase, glbDataBaseODBC, VBLibrary.Constants.dbOpenSnapshot, glbPlataforma, snpMaterialVencimento) Then
                    supVoltaCampo(txtqtdeMaterial)
                    Exit Sub
                End If
                If Not snpMaterialVencimento.EOF Then
                    supSMsgBox("Esse Lote foi implantado por uma Nota de Compra. Não pode ser alterado ou criado.", VBLibrary.Constants.vbOKOnly + VBLibrary.Constants.vbExclamation)
                    supVoltaCampo(mskLote)
                    snpMaterialVencimento.Close()
                    snpMaterialVencimento = Nothing
                    supLimpaForm(Me.Form)
                    Exit Sub
                End If

            End If
        Else
            ' The default button is the second one, No, so pressing Enter does not change dates
            ' across every stored movement of the lot.
            If supFMsgBox("Esta alteração influênciará em todas as movimentação já cadastradas para este lote." & Chr(13) _
                       & "Confirma a alteração da data de validade para este lote?", vbQuestion + vbYesNo + vbDefaultButton2, 0) = vbYes Then

                ' The warehouse's control table is locked inside the transaction. Any failed step
                ' below rolls back, so the tables never end up holding two different validities
                ' for the lot.
                Call supBeginTrans()
                'BLOQUEIA A TABELA DE CONTROLE
                If Not supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO" & CStr(loccdAlmoxarifado), glbPlataforma) Then
                    Call supRollback()
                    Exit Sub
                End If

                If Not clsMatVenc.AtualizaDataValidade(mskLote.Text, loccdMaterial, CDate(Me.mskdtValidade.Text)) Then
                    Call supRollback()
                    Exit Sub
                End If

                'ATUALIZA A TABELA MOVIMENTO VENCIMENTO
                glbSQL = "" _
                       & " UPDATE MOVIMENTOVENCIMENTO " & vbCrLf _
                       & "    SET DTVALIDADE = " & supRetornaDataSQL(Me.mskdtValidade.Text) & vbCrLf _
                       & "  WHERE NRLOTE = " & fugAjustaCampoSQL(mskLote.Text) & vbCrLf _
                       & "    AND CDMATERIAL = " & loccdMaterial
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, VBLibrary.Constants.dbExecSQL, glbPlataforma) Then
                    Call supRollback()
                    Exit Sub
                End If

                'ATUALIZA A TABELA MOVIMENTO VENCIMENTO INVENTÁRIO
                glbSQL = "" _
                       & " UPDATE MOVIMENTOVENCIMENTOINVENTARIO " & vbCrLf _
                       & "    SET DTVALIDADE= " & supRetornaDataSQL(Me.mskdtValidade.Text) & vbCrLf _
                       & "  WHERE NRLOTE = " & fugAjustaCampoSQL(mskLote.Text) & vbCrLf _
                       & "    AND CDMATERIAL = " & loccdMaterial
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, VBLibrary.Constants.dbExecSQL, glbPlataforma) Then
                    Call supRollback()
                    Exit Sub
                End If

                'ATUALIZA A TABELA MOVIMENTO LOTE LOCAL
                glbSQL = "" _
                       & " UPDATE MOVIMENTOLOTELOCAL " & vbCrLf _
                       & "    SET DTVALIDADE = " & supRetornaDataSQL(Me.mskdtValidade.Text) & vbCrLf _
                       & "  WHERE NRLOTE = " & fugAjustaCampoSQL(mskLote.Text) & vbCrLf _
                       & "    AND CDMATERIAL = " & loccdMaterial
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, VBLibrary.Constants.dbExecSQL, glbPlataforma) Then
                    Call supRollback()
                    Exit Sub
                End If

                Call supCommitTrans()
            Else
                ' When the user answers No, the old validity is restored from the row found above
                ' and nothing is written.
                mskdtValidade.Text = tabMaterial(locIndice).dtValidade
                Exit Sub
            End If
        End If

        ' Gives the matching rows in memory the new validity so they agree with the database. The
        ' row's quantity is loaded into the field for the next step.
        For locIndice = 1 To UBound6(tabMaterial, 1)
            If tabMaterial(locIndice).lote = mskLote.Text And _
               tabMaterial(locIndice).dtValidade <> mskdtValidade.FormattedText Then
                txtqtdeMaterial.Text = tabMaterial(locIndice).qtdeMaterial
                tabMaterial(locIndice).dtValidade = mskdtValidade.FormattedText
            End If
        Next
        trgMaterial.Refresh()

        Exit Sub
    Catch
        supSMsgBox(supRetornaErroTraduzido(Err, True), VBLibrary.Constants.vbCritical + VBLibrary.Constants.vbOKOnly)
    End Try
End Sub
''' <summary>
''' Looks up the typed lot, uppercased. If tabMaterial already has it, that row is loaded for
''' editing. Otherwise MaterialVencimento is searched for this material in any warehouse; a lot
''' found there keeps its dates, and a new lot is allowed only for movements that are not exits.
''' </summary>
Sub mskLote_Leave()
    Dim x As Short, snpLote As VBLibrary.DAORecordset
    Try

        If Not supValidaCampo(mskLote) Then Exit Sub
        ' The check is skipped while focus moves into the lot grid. An empty lot with rows already
        ' entered and Tab pressed jumps to the button bar.
        If Me.Form.ActiveControl6 Is trgMaterial Then Exit Sub

        mskLote.Text = UCase(mskLote.Text)
        If String.IsNullOrEmpty(mskLote.Text) And _
           UBound6(tabMaterial, 1) > 0 Then
            If funPressionadoTab() Then
                supVoltaCampo(sbbButtonBar)
            End If
            Exit Sub
        End If
        If Not supCampoPreenchido(mskLote) Then Exit Sub

        ' x works as a Boolean: -1 when the lot is found in memory, 0 otherwise.
        x = 0
        mskdtValidade.Clear()
        mskdtFabricacao.Clear()
        For glbInd = 1 To UBound6(tabMaterial, 1)
            If mskLote.Text = tabMaterial(glbInd).lote Then
                x = -1

                mskdtValidade.Text = tabMaterial(glbInd).dtValidade
                mskdtFabricacao.Text = tabMaterial(glbInd).dtFabricacao
                txtqtdeMaterial.Text = tabMaterial(glbInd).qtdeMaterial
                txtsldQuantidade.Text = tabMaterial(glbInd).sldMaterial
                supVoltaCampo(txtqtdeMaterial)
                Exit For
            End If
        Next

        If Not x Then

            'Vai proucura se o lote já foi cadastrado para não permitir cadastra-lo duas vezes

            glbSQL = " SELECT dtValidade, DATA_FABRICACAO FROM MaterialVencimento"
            glbSQL = glbSQL & " WHERE nrLote = '" & Replace(mskLote.Text, "'", "''") & "'"
            glbSQL = glbSQL & " AND cdMaterial = " & loccdMaterial

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, VBLibrary.Constants.dbOpenSnapshot, glbPlataforma, snpLote) Then
                supVoltaCampo(mskLote)
                Exit Sub
            End If

            ' A lot already stored keeps its dates: they are filled in and locked, so only the
            ' quantity can be typed.
            If Not snpLote.EOF Then

                mskdtValidade.Text = snpLote("dtValidade").Value
                mskdtFabricacao.Text = snpLote("DATA_FABRICACAO").Value
                supVoltaCampo(txtqtdeMaterial)
                mskdtValidade.Enabled = False
                mskdtFabricacao.Enabled = False

            Else
                ' An exit cannot create a lot. For other movements both date fields are unlocked
                ' and focus goes to validity.
                If txtTipo.Text = "SAIDA" Then
                    supSMsgBox("Lote não cadastrado para este material.", VBLibrary.Constants.vbOKOnly + VBLibrary.Constants.vbExclamation)
                    supVoltaCampo(mskLote)
                    snpLote.Close()
                    Exit Sub
                End If
                mskdtValidade.Enabled = True
                mskdtFabricacao.Enabled = True
                supVoltaCampo(mskdtValidade)
            End If
            snpLote.Close()

        End If

    Catch
        supSMsgBox(supRetornaErroTraduzido(Err, True), VBLibrary.Constants.vbCritical + VBLibrary.Constants.vbOKOnly)
    End Try
End Sub
''' <summary>
''' Sums the lot quantities into the total panel. Blank quantities are rewritten to "0" inside
''' tabMaterial, so this method changes the table as well as reading it.
''' </summary>
Private Sub TotalizaQuantidade()
    Dim totalTab As Decimal

    Try

        totalTab = 0
        For locIndice = 1 To UBound6(tabMaterial, 1)

            If Trim(tabMaterial(locIndice).qtdeMaterial) = "" Then
                tabMaterial(locIndice).qtdeMaterial = "0"
            End If

            totalTab = totalTab + CDec(tabMaterial(locIndice).qtdeMaterial)
        Next
        panTotQuantidade.Text = VBLibrary.VB6Methods.Format6(totalTab, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Normal))

    Catch
        supSMsgBox(supRetornaErroTraduzido(Err, True), VBLibrary.Constants.vbCritical + VBLibrary.Constants.vbOKOnly)
    End Try
End Sub
''' <summary>
''' Checks a typed location quantity against the lot total. It returns -1 when the quantity is
''' accepted and 0 when it is rejected; callers test the result with Not. The typed value replaces
''' any row already held for the same location, lot and validity.
''' </summary>
Private Function TotalizaQuantidadeLocal() As Short
    Dim total As Decimal
    TotalizaQuantidadeLocal = 0
    Try

        ' Adds all rows of the current lot, minus the one being replaced. Lot total 10, rows L1=4
        ' and L2=3, and L1 retyped as 6: 6 - 4 + (4 + 3) = 9, which is accepted; retyping it as 8
        ' gives 11, which is rejected.
        total = txtqtdeMaterialL.Text

        For locIndice = 1 To UBound6(tabLocalFisico, 1)
            ' The lot is taken from the lot grid's current row (trgMaterial.RowIndex), not from
            ' locIndiceVencimento.
            If tabLocalFisico(locIndice).cdLocalFisicoReduzido = mskcdLocalFisico.Text And _
               tabLocalFisico(locIndice).lote = tabMaterial(trgMaterial.RowIndex).lote And _
               tabLocalFisico(locIndice).dtValidade = tabMaterial(trgMaterial.RowIndex).dtValidade Then

                total = total - CDec(tabLocalFisico(locIndice).qtdeMaterial)
            End If

            If tabMaterial(trgMaterial.RowIndex).lote = tabLocalFisico(locIndice).lote And _
               tabMaterial(trgMaterial.RowIndex).dtValidade = tabLocalFisico(locIndice).dtValidade Then
                total = total + CDec(tabLocalFisico(locIndice).qtdeMaterial)
            End If
        Next

        If total > CDec(txtTotalLote.Text) Then
            supSMsgBox("A soma do valor digitado com a quantidade dos Locais Físicos, ultrapassa o total para o Lote " & _
                       tabMaterial(trgMaterial.RowIndex).lote, VBLibrary.Constants.vbOKOnly + VBLibrary.Constants.vbExclamation)
            supVoltaCampo(txtqtdeMaterialL)

            Exit Function
        End If

        panTotQuantidadeL.Text = VBLibrary.VB6Methods.Format6(total, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Normal))
        TotalizaQuantidadeLocal = -1

    Catch
        supSMsgBox(supRetornaErroTraduzido(Err, True), VBLibrary.Constants.vbCritical + VBLibrary.Constants.vbOKOnly)
    End Try
End Function
''' <summary>
''' Deleting a row from the grid goes through the Delete-key path, so both use the same rules.
''' </summary>
Sub trgLocalFisico_OnRowDelete()
    trgLocalFisico_KeyDown(VBLibrary.Constants.vbKeyDelete, 0)
End Sub
''' <summary>
''' Loads a location row into the edit fields, but only when a lot is selected and the row belongs
''' to that lot and validity. Rows of other lots cannot be edited from here.
''' </summary>
Sub trgLocalFisico_DblClick()

    Try

        locIndiceLocal = trgLocalFisico.RowIndex

        If locIndiceLocal = 0 Then
            Exit Sub
        End If

        If locIndiceVencimento = 0 Then
            Exit Sub
        End If

        If tabLocalFisico(locIndiceLocal).lote <> tabMaterial(locIndiceVencimento).lote Or _
           tabLocalFisico(locIndiceLocal).dtValidade <> tabMaterial(locIndiceVencimento).dtValidade Then

            Exit Sub
        End If

        mskcdLocalFisico.Text = tabLocalFisico(locIndiceLocal).cdLocalFisicoReduzido
        lbldsLocalFisico.Caption = tabLocalFisico(locIndiceLocal).dsLocalFisico
        txtqtdeMaterialL.Text = tabLocalFisico(locIndiceLocal).qtdeMaterial
        txtSaldoLocal.Text = tabLocalFisico(locIndiceLocal).sldQuantidade

        supVoltaCampo(mskcdLocalFisico)

        Exit Sub
    Catch
        supSMsgBox(supRetornaErroTraduzido(Err, True), VBLibrary.Constants.vbCritical + VBLibrary.Constants.vbOKOnly)
    End Try
End Sub
''' <summary>
''' Virtual-grid callback: the grid asks for each cell, and the value comes from tabLocalFisico by
''' row. Quantities and balances use the quantity mask; the code is formatted as a whole number.
''' </summary>
Sub trgLocalFisico_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgLocalFisico.Fetch
    Try

        Select Case col
            Case 1 : Value = VBLibrary.VB6Methods.Format6(tabLocalFisico(Row).cdLocalFisicoReduzido, "0")
            Case 2 : Value = tabLocalFisico(Row).dsLocalFisico
            Case 3 : Value = VBLibrary.VB6Methods.Format6(tabLocalFisico(Row).sldQuantidade, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Normal))
            Case 4 : Value = VBLibrary.VB6Methods.Format6(tabLocalFisico(Row).qtdeMaterial, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Normal))
            Case 5 : Value = tabLocalFisico(Row).lote
            Case 6 : Value = tabLocalFisico(Row).dtValidade
        End Select

    Catch
        supSMsgBox(supRetornaErroTraduzido(Err, True), VBLibrary.Constants.vbCritical + VBLibrary.Constants.vbOKOnly)
    End Try

End Sub
''' <summary>
''' Delete removes the location row and closes the gap. Return loads the row for editing. Both act
''' only on rows of the selected lot and validity.
''' </summary>
Sub trgLocalFisico_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
    Try

        locIndiceLocal = trgLocalFisico.RowIndex
        If locIndiceLocal = 0 Then Exit Sub
        If locIndiceVencimento = 0 Then Exit Sub
        If tabLocalFisico(locIndiceLocal).lote <> tabMaterial(locIndiceVencimento).lote Or _
           tabLocalFisico(locIndiceLocal).dtValidade <> tabMaterial(locIndiceVencimento).dtValidade Then
            Exit Sub
        End If

        Select Case KeyCode

            Case VBLibrary.Constants.vbKeyDelete

                tabLocalFisico(locIndiceLocal).cdLocalFisicoReduzido = ""
                tabLocalFisico(locIndiceLocal).dsLocalFisico = ""
                tabLocalFisico(locIndiceLocal).qtdeMaterial = ""
                tabLocalFisico(locIndiceLocal).lote = ""
                tabLocalFisico(locIndiceLocal).dtValidade = ""

                ' Later rows move up one slot, then the array shrinks by one. Rows [L1, L2, L3]
                ' with L2 deleted become [L1, L3].
                For locIndice = locIndiceLocal To UBound6(tabLocalFisico, 1) - 1
                    tabLocalFisico(locIndice) = tabLocalFisico(locIndice + 1)
                Next
                ReDim Preserve tabLocalFisico(UBound6(tabLocalFisico, 1) - 1)

                trgLocalFisico.Rows = UBound6(tabLocalFisico, 1)
                trgLocalFisico.Refresh()


            Case VBLibrary.Constants.vbKeyReturn
                mskcdLocalFisico.Text = tabLocalFisico(locIndiceLocal).cdLocalFisicoReduzido
                lbldsLocalFisico.Caption = tabLocalFisico(locIndiceLocal).dsLocalFisico
                txtqtdeMaterialL.Text = tabLocalFisico(locIndiceLocal).qtdeMaterial
                'Altera o item selecionado
                supVoltaCampo(mskcdLocalFisico)
        End Select

    Catch
        supSMsgBox(supRetornaErroTraduzido(Err, True), VBLibrary.Constants.vbCritical + VBLibrary.Constants.vbOKOnly)
    End Try
End Sub
''' <summary>
''' Grid row deletion uses the same check-then-delete path as the Delete key.
''' </summary>
Sub trgMaterial_OnRowDelete()
    trgMaterial_KeyDown(VBLibrary.Constants.vbKeyDelete, 0)
End Sub
''' <summary>
''' A plain click only changes the current lot; it does not fill the edit fields.
''' </summary>
Sub trgMaterial_Click()
    locIndiceVencimento = trgMaterial.RowIndex
End Sub
''' <summary>
''' Loads the clicked lot into the edit fields. A lot fabricated after it expires sends focus to the
''' fabrication date; otherwise focus goes to the quantity, if that field is enabled.
''' </summary>
Sub trgMaterial_DblClick()

    Try

        locIndiceVencimento = trgMaterial.RowIndex
        If locIndiceVencimento = 0 Then Exit Sub

        mskLote.Text = tabMaterial(locIndiceVencimento).lote
        mskdtValidade.Text = tabMaterial(locIndiceVencimento).dtValidade
        mskdtFabricacao.Text = tabMaterial(locIndiceVencimento).dtFabricacao
        txtqtdeMaterial.Text = tabMaterial(locIndiceVencimento).qtdeMaterial
        txtsldQuantidade.Text = tabMaterial(locIndiceVencimento).sldMaterial

        If IsDate(tabMaterial(locIndiceVencimento).dtFabricacao) Then
            If CDate(tabMaterial(locIndiceVencimento).dtFabricacao) > CDate(tabMaterial(locIndiceVencimento).dtValidade) Then
                supVoltaCampo(mskdtFabricacao)
                Exit Sub
            End If
        End If

        If txtqtdeMaterial.Enabled Then supVoltaCampo(txtqtdeMaterial)

    Catch
        supSMsgBox(supRetornaErroTraduzido(Err, True), VBLibrary.Constants.vbCritical + VBLibrary.Constants.vbOKOnly)
    End Try

End Sub
''' <summary>
''' Virtual-grid callback for the lot grid. IIf evaluates both branches, so the fabrication-date
''' lookup runs even when the row already stores a date; only the displayed value follows the blank
''' test.
''' </summary>
Sub trgMaterial_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgMaterial.Fetch
    Try

        Select Case col
            Case 1
                Value = tabMaterial(Row).lote
            Case 2
                Value = IIf(String.IsNullOrEmpty(tabMaterial(Row).dtFabricacao), [AS].Comum.modXLIB.funRetornaDataFabricacaoLote(loccdMaterial, tabMaterial(Row).lote), tabMaterial(Row).dtFabricacao)
            Case 3
                Value = VBLibrary.VB6Methods.Format6(tabMaterial(Row).dtValidade, "dd/mm/yyyy")
            Case 4
                Value = VBLibrary.VB6Methods.Format6(tabMaterial(Row).qtdeMaterial, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Normal))
            Case 5
                Value = VBLibrary.VB6Methods.Format6(tabMaterial(Row).sldMaterial, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Normal))
        End Select

    Catch
        supSMsgBox(supRetornaErroTraduzido(Err, True), VBLibrary.Constants.vbCritical + VBLibrary.Constants.vbOKOnly)
    End Try
End Sub
''' <summary>
''' Return loads the row into the edit fields, and Tab from column 4 jumps to the location field.
''' Delete removes a lot that has no stored movement of operations 1, 2, 4, 5 or 9 for that lot and
''' validity, and also removes its location rows.
''' </summary>
Sub trgMaterial_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
    On Error GoTo Erro

    If UBound6(tabMaterial, 1) = 0 Then
        Exit Sub
    End If

    Select Case KeyCode
        Case VBLibrary.Constants.vbKeyReturn

            mskLote.Text = tabMaterial(trgMaterial.RowIndex).lote
            mskdtValidade.Text = tabMaterial(trgMaterial.RowIndex).dtValidade
            txtqtdeMaterial.Text = tabMaterial(trgMaterial.RowIndex).qtdeMaterial
            supVoltaCampo(mskLote)

        Case VBLibrary.Constants.vbKeyTab

            If trgMaterial.ColumnIndex = 4 Then
                supVoltaCampo(mskcdLocalFisico)
            End If

        Case VBLibrary.Constants.vbKeyDelete
            'Verifica se o lote tem movimentação antes de apagar
            glbSQL = "SELECT MovimentoVencimento.* FROM MovimentoVencimento, Movimento"
            glbSQL = glbSQL & " WHERE MovimentoVencimento.nrLancamento = Movimento.nrLancamento"
            glbSQL = glbSQL & " AND MovimentoVencimento.cdMaterial = " & loccdMaterial
            glbSQL = glbSQL & " AND MovimentoVencimento.cdAlmoxarifado = " & loccdAlmoxarifado
            glbSQL = glbSQL & " AND MovimentoVencimento.nrLote = '" & Replace(tabMaterial(trgMaterial.RowIndex).lote, "'", "''") & "'"
            glbSQL = glbSQL & " AND MovimentoVencimento.dtValidade = #"
            glbSQL = glbSQL & VBLibrary.VB6Methods.Format6(tabMaterial(trgMaterial.RowIndex).dtValidade, "mm/dd/yyyy") & "#"
            glbSQL = glbSQL & " AND Movimento.cdOperacao IN (1, 2, 4, 5, 9)"
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, VBLibrary.Constants.dbOpenSnapshot, glbPlataforma, snpMovimentoVencimento) Then
                Exit Sub
            End If
            ' Any such movement blocks the deletion. The recordset is closed on both paths.
            If Not snpMovimentoVencimento.EOF Then
                supSMsgBox("Lote possui movimentações, não pode ser eliminado !", VBLibrary.Constants.vbOKOnly + VBLibrary.Constants.vbExclamation)
                snpMovimentoVencimento.Close()
            Else
                snpMovimentoVencimento.Close()
                For glbInd = 1 To UBound6(tabMaterial, 1)
                    For locIndice = 1 To UBound6(tabLocalFisico, 1)
                        If tabLocalFisico(locIndice).lote = tabMaterial(trgMaterial.RowIndex).lote And _
                           tabLocalFisico(locIndice).dtValidade = tabMaterial(trgMaterial.RowIndex).dtValidade Then
                            tabLocalFisico(locIndice).cdLocalFisicoReduzido = ""
                            tabLocalFisico(locIndice).dsLocalFisico = ""
                            tabLocalFisico(locIndice).qtdeMaterial = ""
                            tabLocalFisico(locIndice).lote = ""
                            tabLocalFisico(locIndice).dtValidade = ""
                        End If
                    Next
                Next
                ' The lot row is blanked after its location rows, because the location loop above
                ' compares against the lot's values.
                tabMaterial(trgMaterial.RowIndex).lote = ""
                tabMaterial(trgMaterial.RowIndex).dtValidade = ""
                tabMaterial(trgMaterial.RowIndex).dtFabricacao = ""
                tabMaterial(trgMaterial.RowIndex).qtdeMaterial = ""
                tabMaterial(trgMaterial.RowIndex).sldMaterial = ""

                ' Compaction: rows with a blank code move down to fill the gaps. [L1/A, L2/B,
                ' L3/A] with lot A deleted becomes [L2/B].
                glbInd = 0
                For locIndice = 1 To UBound6(tabLocalFisico, 1)
                    If tabLocalFisico(locIndice).cdLocalFisicoReduzido <> "" Then
                        glbInd = glbInd + 1
                        tabLocalFisico(glbInd) = tabLocalFisico(locIndice)
                    End If
                Next
                ReDim Preserve tabLocalFisico(glbInd)
                trgLocalFisico.Rows = UBound6(tabLocalFisico, 1)
                trgLocalFisico.Refresh()

                ' The lot rows after the deleted one move up, the array shrinks by one, every grid
                ' row is redrawn, and the grid moves to its last row.
                For locIndice = trgMaterial.RowIndex To UBound6(tabMaterial, 1) - 1
                    tabMaterial(locIndice) = tabMaterial(locIndice + 1)
                Next
                ReDim Preserve tabMaterial(UBound6(tabMaterial, 1) - 1)

                trgMaterial.Rows = UBound6(tabMaterial, 1)
                trgMaterial.Refresh()
                For locIndice = 1 To trgMaterial.Rows
                    trgMaterial.Refresh(locIndice)
                Next
                'Ajusta o valor do scroll
                trgMaterial.RowIndex = trgMaterial.Rows
                mskLote.Clear()
                mskdtValidade.Clear()
                mskdtFabricacao.Clear()
                txtqtdeMaterial.Clear()
                txtsldQuantidade.Clear()

            End If

    End Select

    Exit Sub
Erro:
    supSMsgBox(supRetornaErroTraduzido(Err, True), VBLibrary.Constants.vbCritical + VBLibrary.Constants.vbOKOnly)
End Sub
Sub trgMaterial_RowChange() Handles trgMaterial.RowChange
    locIndiceVencimento = trgMaterial.RowIndex
End Sub
''' <summary>
''' Entering the quantity calls supCampoPreenchido on the lot and then the validity, so a quantity
''' is only typed against a filled lot.
''' </summary>
Sub txtqtdeMaterial_Enter()
    Try

        If Not supCampoPreenchido(mskLote) Then Exit Sub
        If Not supCampoPreenchido(mskdtValidade) Then Exit Sub

    Catch
        supSMsgBox(supRetornaErroTraduzido(Err, True), VBLibrary.Constants.vbCritical + VBLibrary.Constants.vbOKOnly)
    End Try
End Sub
''' <summary>
''' Validates the typed lot quantity and then adds or updates the tabMaterial row keyed by lot and
''' validity. Fabrication must not be later than validity. An exit must use a lot that is not
''' expired on the movement date and must stay within the lot's stored balance. Form codes 3 and 4
''' must stay within the quantity already recorded for the lot on the note.
''' </summary>
Sub txtqtdeMaterial_Leave()
    On Error GoTo Erro

    Dim snpMovLocal As VBLibrary.DAORecordset


    If Not supValidaCampo(txtqtdeMaterial) Then Exit Sub
    If Not supNumericoPreenchido(txtqtdeMaterial) Then Exit Sub
    If Not supValidaData(mskdtValidade, locData) Then Exit Sub

    If IsDate(mskdtFabricacao.Text) Then
        If CDate(mskdtFabricacao.Text) > CDate(mskdtValidade.Text) Then
            supSMsgBox(String.Format("A data de Fabricação do Lote: {0}, é maior que a Data de Validade.{1}Altere está informação antes de continuar com a gravação dos dados.", mskLote.Text, Chr(13)), VBLibrary.Constants.vbOKOnly + VBLibrary.Constants.vbExclamation)
            supVoltaCampo(mskdtFabricacao)
            Exit Sub
        End If
    End If

    If String.IsNullOrEmpty(txtqtdeMaterial.Text) Then
        Exit Sub
    Else
        'Verificar o saldo do lote mas considerar a data da requisição, ou seja,
        'se for maior que a data do movimento dar mensagem dizendo que o lote está vencido.
        If txtTipo.Text = "SAIDA" Then
            ' glbSQL is reused here as the text of the message. DateDiff in days is negative when
            ' the validity comes before glbdtMovimento, so a lot that expires on the movement date
            ' itself is still allowed.
            If txtTipo.Text = "SAIDA" And Not glbdtMovimento Is Nothing Then
                If DateDiff("d", glbdtMovimento, mskdtValidade.FormattedText) < 0 Then
                    glbSQL = "Lote << " & mskLote.Text & ">> Vencido! Utilização desse Lote não permitida." & vbCr & vbCr
                    glbSQL = glbSQL & "Data de Movimento: " & glbdtMovimento & vbCr & vbCr
                    glbSQL = glbSQL & "Vencimento: " & VBLibrary.VB6Methods.Format6(Me.mskdtValidade.FormattedText, "dd/mm/yyyy") & vbCr & vbCr

                    supSMsgBox(glbSQL, VBLibrary.Constants.vbOKOnly + VBLibrary.Constants.vbExclamation)
                    supVoltaCampo(Me.mskLote)
                    Exit Sub
                End If
            End If
            glbSQL = "SELECT * FROM MaterialVencimento WHERE cdMaterial = " & loccdMaterial
            glbSQL = glbSQL & " AND cdAlmoxarifado = " & loccdAlmoxarifado
            glbSQL = glbSQL & " AND nrLote = '" & Replace(mskLote.Text, "'", "''") & "' "
            glbSQL = glbSQL & " AND dtValidade = #" & VBLibrary.VB6Methods.Format6(mskdtValidade.FormattedText, "mm/dd/yyyy") & "#"
            ' The shared recordset is closed and reopened for this lot and validity. It stays open
            ' after a successful check and is closed later by Form_Unload or by the next call.
            If Not snpMaterialVencimento Is Nothing Then snpMaterialVencimento.Close()
            snpMaterialVencimento = Nothing
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, VBLibrary.Constants.dbOpenSnapshot, glbPlataforma, snpMaterialVencimento) Then
                supVoltaCampo(txtqtdeMaterial)
                Exit Sub
            End If
            If snpMaterialVencimento.EOF Then
                supSMsgBox("Lote não cadastrado !", VBLibrary.Constants.vbOKOnly + VBLibrary.Constants.vbExclamation)
                supVoltaCampo(mskLote)
                Exit Sub
            Else
                ' The typed quantity may not exceed the lot's balance: with a balance of 5, typing
                ' 6 is rejected.
                If CDec(txtqtdeMaterial.Text) > snpMaterialVencimento("sldQuantidade").Value Then
                    supSMsgBox("Quantidade digitada maior que saldo !", VBLibrary.Constants.vbOKOnly + VBLibrary.Constants.vbExclamation)
                    supVoltaCampo(txtqtdeMaterial)
                    Exit Sub
                End If
            End If
        End If
    End If

    trgMaterial.Enabled = True

    ' For these forms, a quantity above the qtdeMovimentada already recorded for this lot on the
    ' same note and series is rejected. When no record exists, no limit applies.
    If locForm = 3 Or locForm = 4 Then
        glbSQL = "SELECT * FROM Movimento, MovimentoVencimento WHERE MovimentoVencimento.cdMaterial = " & loccdMaterial
        glbSQL = glbSQL & " AND MovimentoVencimento.cdAlmoxarifado = " & loccdAlmoxarifado
        glbSQL = glbSQL & " AND MovimentoVencimento.cdOperacao = " & loccdOperacao
        glbSQL = glbSQL & " AND MovimentoVencimento.nrLote = '" & Replace(Trim(mskLote.Text), "'", "''") & "'"
        glbSQL = glbSQL & " AND Movimento.nrLancamento = MovimentoVencimento.nrLancamento"
        glbSQL = glbSQL & " AND Movimento.nrDocumento = '" & Replace(locnrNota, "'", "''") & "'"
        glbSQL = glbSQL & " AND Movimento.nrSerie = '" & Replace(locnrSerie, "'", "''") & "'"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, VBLibrary.Constants.dbOpenSnapshot, glbPlataforma, snpMovLocal) Then
            Exit Sub
        End If
        If Not snpMovLocal.EOF Then
            If snpMovLocal("qtdeMovimentada").Value < CDec(txtqtdeMaterial.Text) Then
                supSMsgBox("Valor digitado para este lote não corresponde com o valor digitado na entrada.", VBLibrary.Constants.vbOKOnly + VBLibrary.Constants.vbExclamation)
                supVoltaCampo(txtqtdeMaterial)
                snpMovLocal.Close()
                Exit Sub
            End If
        End If
        snpMovLocal.Close()
    End If

    ' Same lot and validity: the row is updated in place and the grid jumps to it. The GoTo skips
    ' the append below.
    For locIndice = 1 To UBound6(tabMaterial, 1)
        If tabMaterial(locIndice).lote = mskLote.Text And tabMaterial(locIndice).dtValidade = mskdtValidade.FormattedText Then

            tabMaterial(locIndice).dtFabricacao = mskdtFabricacao.FormattedText
            tabMaterial(locIndice).qtdeMaterial = txtqtdeMaterial.Text
            trgMaterial.RowIndex = locIndice
            trgMaterial.Refresh(locIndice)
            GoTo LimpaMemVolta
        End If
    Next
    ' A new lot or validity is appended as a new row and becomes the grid's current row.
    ReDim Preserve tabMaterial(UBound6(tabMaterial, 1) + 1)
    tabMaterial(UBound6(tabMaterial, 1)).lote = mskLote.Text
    tabMaterial(UBound6(tabMaterial, 1)).dtValidade = mskdtValidade.FormattedText
    tabMaterial(UBound6(tabMaterial, 1)).dtFabricacao = mskdtFabricacao.FormattedText
    tabMaterial(UBound6(tabMaterial, 1)).qtdeMaterial = txtqtdeMaterial.Text
    tabMaterial(UBound6(tabMaterial, 1)).sldMaterial = txtsldQuantidade.Text
    trgMaterial.Rows = UBound6(tabMaterial, 1)
    trgMaterial.Refresh()
    trgMaterial.RowIndex = UBound6(tabMaterial, 1)

LimpaMemVolta:
    ' Clears the fields for the next lot, enables Save, recomputes the total and unlocks both date
    ' fields, which mskLote_Leave may have locked.
    mskLote.Clear()
    mskdtValidade.Clear()
    mskdtFabricacao.Clear()
    txtqtdeMaterial.Clear()
    txtsldQuantidade.Clear()
    sbbButtonBar.Buttons("Grava").Enabled = True

    Call TotalizaQuantidade()

    mskdtValidade.Enabled = True
    mskdtFabricacao.Enabled = True
    supVoltaCampo(mskLote)

    Exit Sub
Erro:
    supSMsgBox(supRetornaErroTraduzido(Err, True), VBLibrary.Constants.vbCritical + VBLibrary.Constants.vbOKOnly)
End Sub
''' <summary>
''' Validates a location quantity for the current lot and adds or updates the matching
''' tabLocalFisico row. For exits, the quantity is checked against a balance first.
''' TotalizaQuantidadeLocal must then accept the new lot sum before anything is stored.
''' </summary>
Sub txtqtdeMaterialL_Leave()
    Try

        If Not supValidaCampo(txtqtdeMaterialL) Then Exit Sub
        If Not supNumericoPreenchido(txtqtdeMaterialL) Then Exit Sub

        If txtTipo.Text = "SAIDA" Then
            ' The later balance checks run only when this first one passes. With glbDtAnterior
            ' set, the stored balance of rows for the same location is used; otherwise
            ' SaldoLocalFisico is queried.
            If CDec(txtqtdeMaterialL.Text) > CDec(txtSaldoLocal.Text) Then
                supSMsgBox("Quantidade digitada maior que saldo.", VBLibrary.Constants.vbOKOnly + VBLibrary.Constants.vbExclamation)
                supVoltaCampo(txtqtdeMaterialL)
                Exit Sub

            ElseIf glbDtAnterior Then

                For locIndice = 1 To UBound6(tabLocalFisico, 1)
                    If tabLocalFisico(locIndice).cdLocalFisicoReduzido = mskcdLocalFisico.Text Then
                        If CDec(txtqtdeMaterialL.Text) > CDec(tabLocalFisico(locIndice).sldQuantidade) Then
                            supSMsgBox("Quantidade digitada maior que saldo.", VBLibrary.Constants.vbOKOnly + VBLibrary.Constants.vbExclamation)
                            supVoltaCampo(txtqtdeMaterialL)
                            Exit Sub
                        End If
                    End If
                Next

            Else
                glbSQL = "SELECT * FROM SaldoLocalFisico"
                glbSQL = glbSQL & " WHERE cdMaterial = " & loccdMaterial
                glbSQL = glbSQL & " AND cdAlmoxarifado = " & loccdAlmoxarifado
                glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & Val(mskcdLocalFisico.Text)
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, VBLibrary.Constants.dbOpenSnapshot, glbPlataforma, snpSaldoLocalFisico) Then
                    supVoltaCampo(txtqtdeMaterialL)
                    Exit Sub
                End If
                If snpSaldoLocalFisico.EOF Then
                    supSMsgBox("Local Físico não cadastrado.", VBLibrary.Constants.vbOKOnly + VBLibrary.Constants.vbExclamation)
                    supVoltaCampo(mskcdLocalFisico)
                    Exit Sub
                ElseIf CDec(txtqtdeMaterialL.Text) > snpSaldoLocalFisico("sldQuantidade").Value Then
                    supSMsgBox("Quantidade digitada maior que saldo.", VBLibrary.Constants.vbOKOnly + VBLibrary.Constants.vbExclamation)
                    supVoltaCampo(txtqtdeMaterialL)
                    snpSaldoLocalFisico.Close()
                    Exit Sub
                End If
                snpSaldoLocalFisico.Close()
            End If
        End If

        trgLocalFisico.Enabled = True

        ' The result is -1 or 0, so Not turns a rejection into an early exit with the row
        ' unchanged.
        If Not TotalizaQuantidadeLocal() Then Exit Sub

        ' An existing row for this location, lot and validity has only its quantity replaced.
        ' Otherwise a new row is added, stamped with the current lot's lot number and dates and
        ' the displayed balance.
        For locIndice = 1 To UBound6(tabLocalFisico, 1)
            If tabLocalFisico(locIndice).cdLocalFisicoReduzido = mskcdLocalFisico.Text And _
               tabLocalFisico(locIndice).lote = tabMaterial(locIndiceVencimento).lote And _
               tabLocalFisico(locIndice).dtValidade = tabMaterial(locIndiceVencimento).dtValidade Then

                tabLocalFisico(locIndice).qtdeMaterial = txtqtdeMaterialL.Text
                trgLocalFisico.Refresh()
                GoTo LimpaMemVolta
            End If
        Next

        ReDim Preserve tabLocalFisico(UBound6(tabLocalFisico, 1) + 1)
        tabLocalFisico(UBound6(tabLocalFisico, 1)).cdLocalFisicoReduzido = mskcdLocalFisico.Text
        tabLocalFisico(UBound6(tabLocalFisico, 1)).dsLocalFisico = lbldsLocalFisico.Caption
        tabLocalFisico(UBound6(tabLocalFisico, 1)).qtdeMaterial = txtqtdeMaterialL.Text
        tabLocalFisico(UBound6(tabLocalFisico, 1)).lote = tabMaterial(locIndiceVencimento).lote
        tabLocalFisico(UBound6(tabLocalFisico, 1)).dtValidade = tabMaterial(locIndiceVencimento).dtValidade
        tabLocalFisico(UBound6(tabLocalFisico, 1)).dtFabricacao = tabMaterial(locIndiceVencimento).dtFabricacao
        tabLocalFisico(UBound6(tabLocalFisico, 1)).sldQuantidade = txtSaldoLocal.Text
        trgLocalFisico.Rows = UBound6(tabLocalFisico, 1)
        trgLocalFisico.Refresh()
        trgLocalFisico.RowIndex = UBound6(tabLocalFisico, 1)

LimpaMemVolta:
        ' Clears the location fields for the next entry, enables Save and returns focus to the
        ' location code.
        mskcdLocalFisico.Clear()
        lbldsLocalFisico.Caption = ""
        txtqtdeMaterialL.Clear()
        txtsldQuantidade.Clear()
        txtSaldoLocal.Clear()

        sbbButtonBar.Buttons("Grava").Enabled = True

        supVoltaCampo(mskcdLocalFisico)
        Exit Sub
    Catch
        supSMsgBox(supRetornaErroTraduzido(Err, True), VBLibrary.Constants.vbCritical + VBLibrary.Constants.vbOKOnly)
    End Try
End Sub
Sub txtTipo_Change()
    'ATIVA OU DESATIVA OS CAMPOS CONFORME A OPÇÃO DE INCLUSÃO, ALTERAÇÃO, EXCLUSÃO
    'E CADASTRA A LINHA DO HELP NA VARIAVEL GLBHELP, PARA QUE SE USE DE QUALQUER
    'PARTE DESTE CÓDIGO.

    Try

        funMudaHelp(Me.Form)

    Catch
        supSMsgBox(supRetornaErroTraduzido(Err, True), VBLibrary.Constants.vbCritical + VBLibrary.Constants.vbOKOnly)
    End Try
End Sub
''' <summary>
''' The location tab is opened only when at least one lot row exists.
''' </summary>
Sub cmdDigitaLocal_Click()
    If UBound(tabMaterial) > 0 Then supVoltaCampoComSSTab(picTabs, mskcdLocalFisico, 1)
End Sub
''' <summary>
''' Checks the fabrication date against the validity, which must itself be valid first. A later
''' fabrication date shows a warning and refocuses the field. The check is skipped while focus moves
''' back to the lot field, and a blank fabrication date is allowed.
''' </summary>
Sub mskdtFabricacao_Leave()
    If Not supValidaCampo(mskdtFabricacao) Then Exit Sub
    If Not supValidaData(mskdtValidade, locData) Then Exit Sub
    If Me.Form.ActiveControl6 Is mskLote Then Exit Sub

    If String.IsNullOrEmpty(mskdtFabricacao.Text) Then
        Exit Sub
    Else

        If supValidaData(mskdtFabricacao, locData) Then

            If CDate(mskdtFabricacao.Text) > CDate(mskdtValidade.Text) Then
                supSMsgBox("Data de Fabricação não pode ser maior que Data de Validade", VBLibrary.Constants.vbOKOnly + VBLibrary.Constants.vbExclamation)
                supVoltaCampo(mskdtFabricacao)
            End If
        End If
    End If
End Sub
End Class
