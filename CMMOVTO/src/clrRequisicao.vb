' Controller for a material requisition screen. It fills the screen's fields from lookup dialogs,
' enables or disables fields for immediate delivery, and keeps the item grid trgMaterial in step
' with the array locMaterial. Each lookup handler uses the same pattern: it runs a query routine,
' reads the chosen item from glbItemSelect, and if that is not empty, writes it into the field and
' sends TAB to move focus on. Deleting a grid row clears that material's lot entries, records the
' material once in locMaterialDeletado, shifts the later items down and shrinks the array. The
' item arrays are walked from index 1, and the grid row count is set to the array's upper bound.
Imports [AS].Comum
Imports CM.Comum
Imports SULibrary
Imports SUControls
Imports VBLibrary

Partial Public Class clrRequisicao
    Inherits SUControlador

    Private locPrimeiraVez As Short
    ''' <summary>
    ''' Shared loop counter. trgMaterial_RowDelete overwrites it in several loops, so it does not
    ''' keep a value between calls.
    ''' </summary>
    Private locIndice As Short
    Private locContador As Short
    Private locEntrega As Short 'Variavel utilizada para identificar o tipo de Entrega true = imediata e false = futura
    Private locControleLocalFisico As Short
    Private locNaoGrava As Short
    Private locBloqueado As Short
    Private locsldQuantidade As Decimal
    Private locSldValor As Decimal
    Private locString As String = ""
    Private locnrLancamento As Integer
    '
    Private snpxRef As DAORecordset
    Private snpMovto As DAORecordset
    Private snpSaldo As DAORecordset
    Private snpMaterial As DAORecordset
    Private snpMovimento As DAORecordset
    Private SnpRequisicao As DAORecordset
    Private snpSaldoMensal As DAORecordset
    Private snpSaldoLocalFisico As DAORecordset
    Private snpMaterialVencimento As DAORecordset
    Private snpMovimentoVencimento As DAORecordset
    Private snpMovimentoLocalFisico As DAORecordset
    '
    Private locMaterial() As typMaterialRequisicao
    ''' <summary>
    ''' Materials removed from the grid, each stored with its nrLancamento. RowDelete checks this
    ''' list first, so a material code is added at most once per run of that check.
    ''' </summary>
    Private locMaterialDeletado() As typMaterialRequisicao
    ''' <summary>
    ''' Lot and expiry entries per material. When their material's row is deleted, the entries are
    ''' blanked rather than removed, so the array length stays the same.
    ''' </summary>
    Private locMaterialVencimento() As glbTabMaterial
    Private locMaterialLocalFisico() As typMaterialLocalFisico
    Private pCota As typParametrosCota
    Private tmpControle() As typControleCotas
    Private locLoteLocal() As glbTabMaterial
    '
    Private locInAplicacaoImediata As Boolean
    Private locRecibo As String = ""
    Private locPermiteClassificacao As Boolean 'Data: 20/12/2005      Hora: 18:50
    Private locClasse As Short
    Private locManterDigitacao As Boolean
    Private glfIntegradoCP As Boolean
    Private glfEngrenagemCM As New clsEngrenagemCM
    Private glfMensagem As String = ""
    Private glfHistorico As String = ""
    Private glfInclusao As Boolean
    Private locSQL As String = ""
    Private glfDtMovimentoAnoAnterior As Boolean
    Private glfStrMensagem As String = ""
    Private glfMaterial As clsMaterial
    Private glfAlmoxarifado As clsAlmoxarifado
    ''' <summary>
    ''' Selects which lookup the material button opens: the lookup limited to stock with a balance,
    ''' or the general paginated lookup.
    ''' </summary>
    Private glfInExigeMaterialComSaldo As Boolean

    Public Sub New(parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    Private glfExecutouLeaveMaterial As Boolean = False

    Public WithEvents mskcdAlmoxarifado As ISUMask

    Public WithEvents mskdtMovimento As ISUMask

    Public WithEvents txtnrRequisicao As ISUMask

    Public WithEvents mskdtEmissao As ISUMask

    Public WithEvents mskcdLocalReduzido As ISUMask

    Public WithEvents mskcdProjeto As ISUMask

    Public WithEvents mskcdMaterial As ISUMask

    Public WithEvents txtqtdePedida As ISUMask

    Public WithEvents txtsldQuantidade As ISUMask

    Public WithEvents chkManterDigitacao As ISUCheckBox

    'TORRAVO - Inicio
    Public WithEvents trgMaterial As ISUGrid

    Public WithEvents chkClasse As ISUCheckBox

    Public WithEvents chkEntregaImediata As ISUCheckBox

    Public WithEvents picResto As ISUPictureBox

    Public WithEvents ocxTab As ISUSSTab

    Public WithEvents chkLocal As ISUCheckBox

    Public WithEvents lbldaMaterial As ISULabel

    Public WithEvents lblDsUnidade As ISULabel

    Public WithEvents sbbButtonBar As ISUButtonBar

    Public WithEvents txtObservacao As ISUMask

    Public WithEvents chkOrdena As ISUCheckBox

    Public WithEvents picItem As ISUPictureBox

    Public WithEvents picObs As ISUPictureBox

    'TORRAVO - Fim

    Public Sub chkEntregaImediata_Click()
        Try
            ' Checked: the requisition number is disabled, the item area and tabs are enabled, and
            ' the balance field is locked. Unchecked: only the requisition number is re-enabled,
            ' and the other controls keep their current state.
            If chkEntregaImediata.Value = vbChecked Then
                txtnrRequisicao.Enabled = False
                picResto.Enabled = True
                ocxTab.Enabled = True
                txtsldQuantidade.Enabled = False
            Else
                txtnrRequisicao.Enabled = True
            End If

            Exit Sub

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
            Exit Sub
        End Try
    End Sub
    Public Sub mskcdAlmoxarifado_ButtonClick()
        Try
            ' Lookup 62 returns its choice through glbItemSelect. An empty value means nothing was
            ' picked, and the field is left unchanged.
            funConsultaTabela(62, "", False)
            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If

            Exit Sub

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
            Exit Sub
        End Try
    End Sub

    Public Sub mskcdLocalReduzido_ButtonClick()
        Try

            ' Passes the year of the movement date to lookup 53 through glbParametro. If the date
            ' text is not valid, Year raises an error and the Catch below shows the message.
            glbParametro = Year(mskdtMovimento.FormattedText)

            funConsultaTabela(53, "", False)
            If glbItemSelect <> "" Then
                mskcdLocalReduzido.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If

            Exit Sub

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
            Exit Sub
        End Try
    End Sub
    Public Sub mskcdLocalReduzido_Enter()
        Try
            ' The return value is ignored. The call only runs its own check on the warehouse field
            ' when this field gets focus.
            supCampoPreenchido(mskcdAlmoxarifado)

            Exit Sub

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
            Exit Sub
        End Try
    End Sub

    Public Sub mskCdMaterial_ButtonClick()
        Try

            ' A movement date is required before any material lookup. The balance-based lookup
            ' needs it together with the warehouse code, and Val turns an empty code into 0.
            If Not supCampoPreenchido(mskdtMovimento) Then
                Exit Sub
            End If

            If glfInExigeMaterialComSaldo Then
                Dim objMaterial = New clsMaterial

                objMaterial.ConsultaF2_MaterialComSaldo(CInt(Val(mskcdAlmoxarifado.Text)), CDate(mskdtMovimento.Text), True)
            Else
                sugConsultaTabelaPaginada(Me.Form, 58, True)
            End If

            If glbItemSelect <> "" Then
                mskcdMaterial.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If

            Exit Sub

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
            Exit Sub
        End Try
    End Sub

    Public Sub mskcdMaterial_KeyPress(ByRef KeyAscii As Short)
        Try
            'Data: 14/07/2005      Hora: 17:46
            If KeyAscii = vbKeyReturn Then
                SendKeys("{TAB}", False)
            End If
            If VB6Methods.Len6(mskcdMaterial.Text) = 14 Then
                SendKeys("{TAB}", False)
            End If

            Exit Sub

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
            Exit Sub
        End Try
    End Sub

    Public Sub mskcdProjeto_ButtonClick()
        Try
            funConsultaTabela(19, "", False)
            If glbItemSelect <> "" Then
                mskcdProjeto.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If

            Exit Sub

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
            Exit Sub
        End Try
    End Sub
    Public Sub mskcdProjeto_Enter()
        Try
            ' Same warehouse check as when the local field gets focus.
            supCampoPreenchido(mskcdAlmoxarifado)

            Exit Sub

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
            Exit Sub
        End Try
    End Sub

    Public Sub trgMaterial_RowDelete(Row As Integer)
        Try
            'Data: 20/07/2005      Hora: 10:58
            Dim SflMaior As Short

            ' Does nothing unless locMaterial holds at least one item above index 0.
            If (VB6ArrayMethods.UBound6(locMaterial, 1) > 0) Then
                'Data: 01/08/2005      Hora: 10:22
                If (VB6ArrayMethods.UBound6(locMaterialVencimento, 1) > 0) Then
                    SflMaior = VB6ArrayMethods.UBound6(locMaterialVencimento, 1)
                    For locIndice = 1 To SflMaior
                        ' Matches lot entries by the material code of the selected row. Every
                        ' matching entry is blanked.
                        If (locMaterialVencimento(locIndice).cdMaterial = locMaterial(trgMaterial.RowIndex).cdMaterial) Then
                            locMaterialVencimento(locIndice).cdMaterial = 0
                            locMaterialVencimento(locIndice).lote = ""
                            locMaterialVencimento(locIndice).dtValidade = ""
                            locMaterialVencimento(locIndice).qtdeMaterial = ""
                            locMaterialVencimento(locIndice).sldMaterial = ""
                        End If
                    Next locIndice
                End If

                'Data: 10/08/2005      Hora: 10:22
                If (VB6ArrayMethods.UBound6(locMaterialDeletado, 1) > 0) Then
                    SflMaior = VB6ArrayMethods.UBound6(locMaterialDeletado, 1)
                    For locIndice = 1 To SflMaior
                        ' If the material is already in the deleted list, the append is skipped
                        ' and the code jumps straight to clearing and shifting the row.
                        If (locMaterialDeletado(locIndice).cdMaterial = locMaterial(trgMaterial.RowIndex).cdMaterial) Then
                            '20110707
                            GoTo MGrad005
                        End If
                    Next locIndice
                End If

                ' Grows the list by one slot and stores the material code and launch number in the
                ' new last slot.
                VB6ArrayMethods.RedimPreserve6(locMaterialDeletado, 0, VB6ArrayMethods.UBound6(locMaterialDeletado, 1) + 1)
                locMaterialDeletado(VB6ArrayMethods.UBound6(locMaterialDeletado, 1)).cdMaterial = locMaterial(trgMaterial.RowIndex).cdMaterial
                locMaterialDeletado(VB6ArrayMethods.UBound6(locMaterialDeletado, 1)).nrLancamento = locMaterial(trgMaterial.RowIndex).nrLancamento
MGrad005:
                ' Blanks the row, then shifts each later item down by one. Example: with upper
                ' bound 3, deleting row 2 copies item 3 into slot 2, shrinks the bound to 2 and
                ' sets Rows to 2. For any row but the last, the shift overwrites the blanked
                ' values.
                locMaterial(trgMaterial.RowIndex).cdMaterial = ""
                locMaterial(trgMaterial.RowIndex).nmMaterial = ""
                locMaterial(trgMaterial.RowIndex).NmUnidade = ""
                locMaterial(trgMaterial.RowIndex).qtdePedida = ""
                For locIndice = trgMaterial.RowIndex To (VB6ArrayMethods.UBound6(locMaterial, 1) - 1)
                    locMaterial(locIndice) = locMaterial(locIndice + 1).Clone()
                Next locIndice
                '
                VB6ArrayMethods.RedimPreserve6(locMaterial, 0, VB6ArrayMethods.UBound6(locMaterial, 1) - 1)
                ' The grid row count follows the new upper bound, and Refresh redraws the grid
                ' from the shifted array.
                trgMaterial.Rows = VB6ArrayMethods.UBound6(locMaterial, 1)
                trgMaterial.Refresh(0)


                ' Selects the last row, resets the entry fields, and returns focus to the material
                ' code on tab 0, ready for a new item.
                trgMaterial.RowIndex = trgMaterial.Rows
                mskcdMaterial.Clear()
                lbldaMaterial.Caption = String.Empty
                lblDsUnidade.Caption = String.Empty
                txtqtdePedida.Text = 0
                supVoltaCampoComSSTab(ocxTab, mskcdMaterial, 0)
            End If

            Exit Sub

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
            Exit Sub
        End Try
    End Sub
    Public Sub trgMaterial_FetchToolTip(Row As Integer, col As Short, ColumnText As String, ByRef Value As String)
        Try

            ' Column 2 shows the full material name as its tooltip, read from locMaterial at the
            ' hovered row.
            If col = 2 Then
                Value = locMaterial(Row).nmMaterial
            End If

            Exit Sub

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
            Exit Sub
        End Try
    End Sub

End Class
