' Handles one data-entry screen's events for issuing materials against a requisition: lookup
' buttons, a material-code key handler, removal of a row from the material grid, and a button-bar
' hook that starts a reversal. Every lookup button calls a numbered table lookup and then reads
' the shared glbItemSelect; an empty value means nothing was chosen, and a non-empty one is copied
' into the field before a TAB moves focus on. Some lookups first build their query in the shared
' glbSQL, from the warehouse and requisition fields. The grid rows are mirrored by the locMaterial
' array, and deleting a row also updates the arrays tied to it.
#Region " Option(es) "

Option Explicit On

#End Region

#Region " Import(s) "

Imports VBLibrary
Imports VBLibrary.ModConst
Imports VBLibrary.ModGeral
Imports VBLibrary.ModRotinas

Imports SULibrary.ModADO
Imports SULibrary.ModSULIB

Imports SUControls.ModMSG
Imports SUControls.ModSTR
Imports SUControls.ModSQL

Imports [AS].Comum.modXLIB

Imports CM.Comum.modCMLib

#End Region

Partial Public Class clrEntregaMaterialAF
    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' Recordset fields shared across the class; none of them is opened or read by the handlers
    ''' shown here.
    ''' </summary>
    Private snpxRef As DAORecordset
    Private snpSaldo As DAORecordset
    Private snpTeste As DAORecordset
    Private snpMovto As DAORecordset
    Private snpRecibo As DAORecordset
    Private snpMaterial As DAORecordset
    Private snpMovimento As DAORecordset
    Private SnpRequisicao As DAORecordset
    Private snpSaldoMensal As DAORecordset
    Private snpSaldoLocalFisico As DAORecordset
    Private snpMaterialVencimento As DAORecordset
    Private snpMovimentoVencimento As DAORecordset
    Private snpMovimentoLocalFisico As DAORecordset
    Private snpAlimentaAF As DAORecordset
    Private snpMaterialAF As DAORecordset
    Private snpMovimentoAF As DAORecordset
    Private snpItemMaterialAF As DAORecordset
    Private snpMovimentoTanqueAF As DAORecordset

    Private locCombustivel As Short
    Private glfControleIndividual As Boolean
    Private snpIntensRequisicao As DAORecordset
    Private locCapacidadeTanque As Integer
    Private locSaldoTanque As Integer
    Private locMaterialTanque As Integer
    Private locBloqueado As Short
    Private locPrimeiraVez As Short
    Private locData As Date
    Private locIndice As Short
    Private locContador As Short
    Private locqtdeEntregar As Decimal
    Private locqtdeRequisitado As Decimal
    Private locqtdeFornecido As Decimal
    Private locnrLancamento As Integer
    ''' <summary>
    ''' Row data behind trgMaterial. Entries are read from index 1, so UBound6 equals the number of
    ''' grid rows, and a UBound of 0 means the grid is empty.
    ''' </summary>
    Private locMaterial() As Global.CM.Comum.typMaterialRequisicao
    Private locMaterialVencimento() As [AS].Comum.glbTabMaterial
    ''' <summary>
    ''' Materials removed from the grid, each keeping its code and nrLancamento; RowDelete adds a
    ''' given code only once.
    ''' </summary>
    Private locMaterialDeletado() As Global.CM.Comum.typMaterialRequisicao
    Private locMaterialLocalFisico() As Global.CM.Comum.typMaterialLocalFisico
    Private locEvento As Integer
    Private locLoteLocal() As [AS].Comum.glbTabMaterial
    Private glfIntegradoCP As Boolean

#Region "mskcdAlmoxarifado"
    Public WithEvents mskcdAlmoxarifado As SUControls.ISUMask
#End Region

#Region "mskdtMovimento"
#End Region

#Region "txtnrRequisicao"
    Public WithEvents txtnrRequisicao As SUControls.ISUMask
#End Region

#Region "mskdtRequisicao"
#End Region

#Region "txtnrRecibo"
    Public WithEvents txtnrRecibo As SUControls.ISUMask
#End Region

#Region "mskdtEmissao"
#End Region

#Region "mskcdMaterial"
    Public WithEvents mskcdMaterial As SUControls.ISUMask
#End Region

#Region "txtqtdeFornecida"
    Public WithEvents txtqtdeFornecida As SUControls.ISUMask
#End Region

#Region "txtqtdeEntregar"
#End Region

#Region "txtsldQuantidade"
#End Region

#Region "txtvlCustoMedio"
#End Region

#Region "trgMaterial"
    Public WithEvents trgMaterial As SUControls.ISUGrid
#End Region

#Region "mskCdTanqueCombustivel"
    Public WithEvents mskCdTanqueCombustivel As SUControls.ISUMask
#End Region

#Region "lbldaMaterial"
    Public WithEvents lbldaMaterial As SUControls.ISULabel
#End Region

#Region "lblDsTanqueCombustivel"
    Public WithEvents lblDsTanqueCombustivel As SUControls.ISULabel
#End Region

#Region "chkCarregaItens"
#End Region
#Region "lbldsAlmoxarifado"
#End Region
#Region "picResto"
#End Region


#Region "mskcdAlmoxarifado_ButtonClick()"
    Public Sub mskcdAlmoxarifado_ButtonClick()
        Try

            ' Unlike the material, receipt and requisition lookups, this one does not set glbSQL
            ' first.
            Call funConsultaTabela(62, "", False)
            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If

        Catch pErro As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
#End Region

#Region "mskcdMaterial_ButtonClick()"
    Public Sub mskcdMaterial_ButtonClick()
        Try
            glbSQL = "SELECT  Produto.cdMaterial, Produto.daMaterial"
            glbSQL += " FROM Movimento, Produto"
            glbSQL += " WHERE Movimento.cdMaterial = Produto.cdMaterial"
            glbSQL += " AND cdOperacao = 1 "
            ' The warehouse code is added without quotes, so the query expects the field to hold a
            ' number.
            glbSQL += " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            ' Double quotes inside the requisition number are doubled, so the value stays inside
            ' one quoted literal.
            glbSQL += " AND nrDocumento = """ & Replace(txtnrRequisicao.Text, """", """""") & """"
            glbSQL += " AND (inBloqueio = 0 OR inBloqueio IS NULL)"
            glbSQL += " GROUP BY Produto.cdMaterial, Produto.daMaterial"

            ' Paginated lookup 22 is called right after glbSQL is built, so it runs with this
            ' query in place. The GROUP BY returns each material of the requisition once, however
            ' many Movimento rows it has.
            Call sugConsultaTabelaPaginada(Me.Form, 22, False)
            If glbItemSelect <> "" Then
                mskcdMaterial.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If
        Catch pErro As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
#End Region

#Region "mskcdMaterial_KeyPress(Keyascii)"
    Public Sub mskcdMaterial_KeyPress(ByRef KeyAscii As Short)
        Try
            ' Enter moves focus on in the same way as the lookup buttons do after a selection.
            If KeyAscii = vbKeyReturn Then
                SendKeys("{TAB}", False)
                ' The text is read before this key is added, so a printable key on 13
                ' characters completes the 14-character code.
            ElseIf KeyAscii >= 32 AndAlso VB6Methods.Len6(mskcdMaterial.Text) = 13 Then
                SendKeys("{TAB}", False)
            End If
        Catch pErro As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
#End Region

#Region "trgMaterial_RowDelete(Row)"
    ''' <summary>
    ''' The row to remove comes from trgMaterial.RowIndex, not from the Row argument. Example with
    ''' three rows and row 2 selected: the due-date entries and the deleted list are updated for row
    ''' 2's material, row 3 is moved into slot 2, the array shrinks to UBound 2, the grid is set to
    ''' 2 rows, and row 2 is selected.
    ''' </summary>
    Public Sub trgMaterial_RowDelete(ByVal Row As Integer)
        Try

            ' With no rows there is nothing to delete, and the whole handler does nothing.
            If VB6ArrayMethods.UBound6(locMaterial, 1) > 0 Then

                ' Matching due-date entries are blanked in place, not removed, so the array keeps
                ' its size. cdMaterial is converted with CInt because this array holds it as a
                ' number.
                If VB6ArrayMethods.UBound6(locMaterialVencimento, 1) > 0 Then
                    For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterialVencimento, 1)
                        If locMaterialVencimento(locIndice).cdMaterial = CInt(locMaterial(trgMaterial.RowIndex).cdMaterial) Then
                            locMaterialVencimento(locIndice).cdMaterial = 0
                            locMaterialVencimento(locIndice).lote = ""
                            locMaterialVencimento(locIndice).dtValidade = ""
                            locMaterialVencimento(locIndice).qtdeMaterial = ""
                        End If
                    Next
                End If

                ' If the material's code is already listed, the append is skipped, so each code
                ' appears in the deleted list only once.
                If VB6ArrayMethods.UBound6(locMaterialDeletado, 1) > 0 Then
                    For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterialDeletado, 1)
                        If locMaterialDeletado(locIndice).cdMaterial = locMaterial(trgMaterial.RowIndex).cdMaterial Then
                            GoTo SaiProcura
                        End If
                    Next locIndice
                End If

                ' The deleted list grows by one slot with lower bound 0, and the new last slot
                ' takes the code and nrLancamento of the row being removed.
                VB6ArrayMethods.RedimPreserve6(locMaterialDeletado, 0, VB6ArrayMethods.UBound6(locMaterialDeletado, 1) + 1)
                locMaterialDeletado(VB6ArrayMethods.UBound6(locMaterialDeletado, 1)).cdMaterial = locMaterial(trgMaterial.RowIndex).cdMaterial
                locMaterialDeletado(VB6ArrayMethods.UBound6(locMaterialDeletado, 1)).nrLancamento = locMaterial(trgMaterial.RowIndex).nrLancamento

SaiProcura:
                ' The row is blanked before the shift. When it is the last row, the loop below
                ' does not run, and this slot is dropped by the resize that follows.
                locMaterial(trgMaterial.RowIndex).cdMaterial = ""
                locMaterial(trgMaterial.RowIndex).nmMaterial = ""
                locMaterial(trgMaterial.RowIndex).qtdePedida = ""
                locMaterial(trgMaterial.RowIndex).qtdeFornecida = ""
                locMaterial(trgMaterial.RowIndex).cdTanqueCombustivel = 0

                ' Each later entry moves down one slot through Clone, which closes the gap left by
                ' the removed row.
                For locIndice = trgMaterial.RowIndex To VB6ArrayMethods.UBound6(locMaterial, 1) - 1
                    locMaterial(locIndice) = locMaterial(locIndice + 1).Clone
                Next

                VB6ArrayMethods.RedimPreserve6(locMaterial, 0, VB6ArrayMethods.UBound6(locMaterial, 1) - 1)
                ' The grid's row count is set from the shrunk array, and every remaining row is
                ' redrawn, because the rows after the deleted one now show different entries.
                trgMaterial.Rows = VB6ArrayMethods.UBound6(locMaterial, 1)
                For locIndice = 1 To trgMaterial.Rows
                    trgMaterial.Refresh(locIndice)
                Next

                trgMaterial.RowIndex = trgMaterial.Rows

                ' The entry fields and their description labels are cleared, so no values from the
                ' removed row remain on screen.
                mskcdMaterial.Clear()
                lbldaMaterial.Caption = ""
                txtqtdeFornecida.Clear()
                mskCdTanqueCombustivel.Clear()
                lblDsTanqueCombustivel.Caption = ""

            End If

        Catch pErro As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
#End Region

#Region "txtnrRecibo_ButtonClick()"
    Public Sub txtnrRecibo_ButtonClick()
        Try
            ' Receipts are limited to the chosen warehouse and requisition. Single quotes in the
            ' requisition number are doubled for the quoted literal.
            glbSQL = "SELECT * FROM Recibo WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & " and nrRequisicao = '" & Replace(txtnrRequisicao.Text, "'", "''") & "'"

            Call funConsultaTabela(29, "", False)

            If glbItemSelect <> "" Then
                txtnrRecibo.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If

        Catch pErro As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
#End Region

#Region "txtnrRequisicao_ButtonClick()"
    Public Sub txtnrRequisicao_ButtonClick()
        Try
            glbSQL = "SELECT * FROM Requisicao WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            ' Only requisitions with idOrigem 0 in the chosen warehouse are offered.
            glbSQL += " AND idOrigem = 0"

            Call funConsultaTabela(20, "", False)

            If glbItemSelect <> "" Then
                txtnrRequisicao.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If

        Catch pErro As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
#End Region

#Region "mskCdTanqueCombustivel_ButtonClick()"
    Public Sub mskCdTanqueCombustivel_ButtonClick()
        Try

            Call funConsultaTabela(48, "", False)
            If glbItemSelect <> "" Then
                mskCdTanqueCombustivel.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If

        Catch pErro As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
#End Region

#Region "sbbButtonBar_OutrosEventos(parEvento)"
    ''' <summary>
    ''' Only the "Estorna" event is handled here, and it calls subEstorna; any other event name is
    ''' ignored.
    ''' </summary>
    Public Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String)
        Select Case parEvento
            Case "Estorna"
                Call subEstorna()
        End Select
    End Sub
#End Region

End Class
