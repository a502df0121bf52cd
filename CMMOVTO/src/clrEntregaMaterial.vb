' Runs a warehouse screen for delivering requisitioned material. Each lookup button builds a
' query, opens a selection window, copies the chosen value from glbItemSelect into its field and
' sends Tab to move focus on. Grid row deletion keeps the locMaterial, locMaterialVencimento and
' locMaterialDeletado arrays in line with the grid. The warehouse code must be filled in before
' the query lookups run, because CLng on empty or non-numeric text throws, and the handler only
' shows the translated error. The button bar's "Estorna" event is routed to subEstorno.
Imports VBLibrary
Imports SULibrary
Imports SUControls
Imports CM.Comum
Imports [AS].Comum

Partial Public Class clrEntregaMaterial
    Inherits SUControlador

#Region "Variáveis Locais"
    Dim locPrimeiraVez As Short
    Dim locIndice As Short
    Dim locContador As Short
    Dim locBloqueado As Short
    Dim locEvento As Integer
    Dim locqtdeEntregar As Decimal
    Dim locqtdeRequisitado As Decimal
    Dim locqtdeFornecido As Decimal
    Dim locsldQuantidade As Decimal
    Dim locSldValor As Decimal
    Dim locqtdePedida As Decimal
    Dim locvlCustoMedio
    Dim locQtdeRequisicaoPendente As Decimal

    Dim locnrLancamento As Integer
    'Recordset
    Dim snpxRef As DAORecordset
    Dim snpRecibo As DAORecordset
    Dim snpMovimento As DAORecordset
    Dim SnpRequisicao As DAORecordset
    Dim snpSaldoLocalFisico As DAORecordset
    Dim snpMaterialVencimento As DAORecordset
    Dim snpMovimentoVencimento As DAORecordset
    Dim snpMovimentoLocalFisico As DAORecordset

    Dim locMaterial() As typMaterialRequisicao
    'MateriaisPorVencimento
    Dim locMaterialVencimento() As glbTabMaterial
    'Materiais Eliminados do Grid
    Dim locMaterialDeletado() As typMaterialRequisicao
    Dim locMaterialLocalFisico() As typMaterialLocalFisico
    Dim locLoteLocal() As glbTabMaterial
    'LOCAL: Tipo de Documento - XAPPLIC
    Dim locAplicacao As Short
    ''' <summary>
    ''' Cleared to False whenever a requisition or a receipt is picked from its lookup.
    ''' </summary>
    Dim locReqEntregue As Boolean
#End Region

#Region "Objetos"
    'Imports para interligação com as colunas contábeis
    Dim glfEngrenagemCM As New clsEngrenagemCM
#End Region


#Region "GLOBAIS"
    Dim glfIntegradoCP As Boolean
    Dim glfHistorico As String = ""
    Dim glfMensagem As String = ""
    Dim glfLimpa As Boolean
    Dim glfStrMensagem As String = ""
    Dim glfPossuiPermissaoCancelarSaldoPendente As Boolean
    Dim glfcdLocalReduzido As Integer
#End Region

    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

#Region "Desenvolvimento"
#End Region

#Region "Propriedades Públicas"


    Public WithEvents mskcdAlmoxarifado As ISUMask
    Public WithEvents mskdtMovimento As ISUMask
    Public WithEvents txtnrRequisicao As ISUMask
    Public WithEvents mskdtRequisicao As ISUMask
    Public WithEvents txtnrRecibo As ISUMask
    Public WithEvents mskdtEmissao As ISUMask
    Public WithEvents mskcdMaterial As ISUMask
    Public WithEvents txtqtdeFornecida As ISUMask
    Public WithEvents txtqtdeEntregar As ISUMask
    Public WithEvents txtvlCustoMedio As ISUMask
    Public WithEvents txtsldQuantidade As ISUMask
    Public WithEvents trgMaterial As ISUGrid
    Public WithEvents sbbButtonBar As ISUButtonBar
    Public WithEvents lbldaMaterial As ISULabel
    Public WithEvents txtnrRequisicaoEntregue As ISUMask
    Public WithEvents lblDsUnidade As ISULabel
    Public WithEvents picResto As ISUPictureBox
    Public WithEvents chkCarregaItens As ISUCheckBox
    Public WithEvents chkClasse As ISUCheckBox
    Public WithEvents chkLocal As ISUCheckBox
    Public WithEvents chkOrdena As ISUCheckBox
    Public WithEvents Label11 As ISULabel
    Public WithEvents chkZerarSaldoRemanescente As ISUCheckBox
    Public WithEvents ocxButtonInfo As ISUCommandButton
    Public WithEvents lbldsAlmoxarifado As ISULabel
    Public WithEvents lblDsObservacao As ISULabel
    Public WithEvents lblDsOrgaoReq As ISULabel

#End Region


#Region "Controles"

    ''' <summary>
    ''' Opens selection table 62 for the warehouse field; nothing changes if the user picks no item.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_ButtonClick()
        Try
            funConsultaTabela(62)
            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = glbItemSelect
                SendKeys("{TAB}")
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Lists only materials that have operation-1 movements for the selected warehouse and the
    ''' typed requisition number, grouped so each material appears once.
    ''' </summary>
    Public Sub mskCdMaterial_ButtonClick()
        Try

            glbSQL = "SELECT Produto.cdMaterial, Produto.daMaterial"
            glbSQL &= " FROM Movimento, Produto"
            glbSQL &= " WHERE Movimento.cdMaterial = Produto.cdMaterial"
            glbSQL &= " AND cdOperacao = 1 "
            glbSQL &= " AND cdAlmoxarifado = " & CLng(mskcdAlmoxarifado.Text)
            ' Double quotes inside the requisition number are doubled so the value stays one
            ' string literal; for example, 12"A becomes "12""A".
            glbSQL &= " AND nrDocumento = " & Chr(34) & Replace(txtnrRequisicao.Text, Chr(34), Chr(34) & Chr(34)) & Chr(34)
            ' Blocked movements are left out; a NULL flag counts as not blocked.
            glbSQL &= " AND (inBloqueio = 0 OR inBloqueio IS NULL)"
            glbSQL &= " GROUP BY Produto.cdMaterial, Produto.daMaterial"

            ' Uses the paged lookup (table 22) with the glbSQL built above.
            sugConsultaTabelaPaginada(Form, 22)
            If glbItemSelect <> "" Then
                Me.mskcdMaterial.Text = glbItemSelect
                SendKeys("{TAB}")
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try
    End Sub


    ''' <summary>
    ''' Botão Outros Eventos da Barra de Controle
    ''' Data: 22/07/2011
    ''' </summary>
    ''' <param name="parEvento"></param>
    ''' <remarks>Cada botão "OutrosEventos" vai adicionando código ao bloco abaixo, que trata a escolha de outros eventos da ButtonBar</remarks>
    Public Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String)
        ' Pegando os eventos da Barra de Controle
        '(controle: sbbButtonBar, coluna: OutrosEventos, nome da procedure: sbbButtonBar_OutrosEventos)
        Select Case parEvento
            Case "Estorna"
                subEstorno()

        End Select
    End Sub

    ''' <summary>
    ''' Acts on the grid's current RowIndex rather than the Row argument, and does nothing unless
    ''' locMaterial has at least one entry above slot 0.
    ''' </summary>
    Public Sub trgMaterial_RowDelete(ByVal Row As Integer)
        Try
            If VB6ArrayMethods.UBound6(locMaterial, 1) > 0 Then
                ' Lot and expiry entries for the removed material are blanked in place rather than
                ' removed, so their positions stay the same.
                If VB6ArrayMethods.UBound6(locMaterialVencimento, 1) > 0 Then
                    For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterialVencimento, 1)
                        If locMaterialVencimento(locIndice).cdMaterial = CInt(locMaterial(trgMaterial.RowIndex).cdMaterial) Then
                            locMaterialVencimento(locIndice).cdMaterial = 0
                            locMaterialVencimento(locIndice).lote = ""
                            locMaterialVencimento(locIndice).dtValidade = ""
                            locMaterialVencimento(locIndice).qtdeMaterial = ""
                            locMaterialVencimento(locIndice).sldMaterial = ""
                        End If
                    Next
                End If
                ' A material already listed as deleted is not added again; the GoTo skips the
                ' append.
                If VB6ArrayMethods.UBound6(locMaterialDeletado, 1) > 0 Then
                    For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterialDeletado, 1)
                        If locMaterialDeletado(locIndice).cdMaterial = locMaterial(trgMaterial.RowIndex).cdMaterial Then
                            GoTo ProximoMaterial
                        End If
                    Next locIndice
                End If
                ' Grows the array by one and stores the code and entry number at the new upper
                ' bound, so entries start at index 1.
                VB6ArrayMethods.RedimPreserve6(locMaterialDeletado, 0, VB6ArrayMethods.UBound6(locMaterialDeletado, 1) + 1)
                locMaterialDeletado(VB6ArrayMethods.UBound6(locMaterialDeletado, 1)).cdMaterial = locMaterial(trgMaterial.RowIndex).cdMaterial
                locMaterialDeletado(VB6ArrayMethods.UBound6(locMaterialDeletado, 1)).nrLancamento = locMaterial(trgMaterial.RowIndex).nrLancamento
ProximoMaterial:
                ' The row is blanked first and then overwritten by the shift below. If it is the
                ' last row, the loop does not run and the shrink drops it.
                locMaterial(trgMaterial.RowIndex).cdMaterial = ""
                locMaterial(trgMaterial.RowIndex).nmMaterial = ""
                locMaterial(trgMaterial.RowIndex).NmUnidade = ""
                locMaterial(trgMaterial.RowIndex).qtdePedida = ""
                locMaterial(trgMaterial.RowIndex).qtdeFornecida = ""

                ' Shifts later entries down by one using Clone copies. With upper bound 3 and
                ' RowIndex 2, entry 3 is copied into 2, then the array shrinks to bound 2.
                For locIndice = CShort(trgMaterial.RowIndex) To CShort(VB6ArrayMethods.UBound6(locMaterial, 1) - 1)
                    locMaterial(locIndice) = locMaterial(locIndice + 1).Clone
                Next

                VB6ArrayMethods.RedimPreserve6(locMaterial, 0, VB6ArrayMethods.UBound6(locMaterial, 1) - 1)
                ' The grid row count follows the array's upper bound, because slot 0 is unused.
                trgMaterial.Rows = VB6ArrayMethods.UBound6(locMaterial, 1)
                trgMaterial.Refresh()
                ' Moves the cursor to the last remaining row and clears the material entry fields
                ' so no stale values stay on screen.
                trgMaterial.RowIndex = trgMaterial.Rows
                mskcdMaterial.Clear()
                lbldaMaterial.Caption = ""
                txtqtdeFornecida.Clear()

            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Lists receipts for the current warehouse and requisition. Single quotes in the requisition
    ''' number are doubled, so O'1 becomes 'O''1'.
    ''' </summary>
    Public Sub txtnrRecibo_ButtonClick()
        Try

            glbSQL = "SELECT * FROM Recibo WHERE cdAlmoxarifado = " & CLng(mskcdAlmoxarifado.Text)
            glbSQL &= " and nrRequisicao = '" & Replace(txtnrRequisicao.Text, "'", "''") & "'"

            funConsultaTabela(29)
            If glbItemSelect <> "" Then
                Me.txtnrRecibo.Text = glbItemSelect
                SendKeys("{TAB}")
                locReqEntregue = False
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Offers only requisitions that can still take deliveries; a blank choice sends focus back to
    ''' the requisition field.
    ''' </summary>
    Public Sub txtnrRequisicao_ButtonClick()
        Try

            glbSQL = "SELECT R.dtMovimento, R.dtRequisicao, M.cdAlmoxarifado, M.nrDocumento, Sum(M.qtdesaida) as Fornecido, " & _
                     " Sum(M.qtdeRequisitada) AS Requisitado"
            glbSQL &= " FROM Movimento as M, Requisicao as R"
            glbSQL &= " WHERE M.cdALmoxarifado = R.cdAlmoxarifado"
            glbSQL &= " AND M.nrDocumento = R.nrRequisicao"
            ' Operations 1 and 2 are both summed, so supplied and requested totals cover both
            ' movement types.
            glbSQL &= " AND (M.cdOperacao = 1 OR M.cdOperacao = 2)"
            glbSQL &= " AND M.cdAlmoxarifado = " & CLng(mskcdAlmoxarifado.Text)
            ' Only requisitions with origin 0 are listed.
            glbSQL &= " AND R.idOrigem = 0"
            glbSQL &= " GROUP BY  R.dtMovimento, R.dtRequisicao, M.cdAlmoxarifado, M.nrDocumento"
            ' Keeps partially served requisitions. For example, requested 10 with 4 supplied is
            ' listed, while 10 with 10 supplied is not.
            glbSQL &= " HAVING Sum(M.qtdeRequisitada) > Sum(M.qtdesaida)" 'Atendidas Parcialmente

            funConsultaTabela(73)
            If glbItemSelect <> "" Then
                locReqEntregue = False
                Me.txtnrRequisicao.Text = glbItemSelect
                SendKeys("{TAB}")
            Else
                ' Returns focus to the requisition field when nothing was chosen.
                supVoltaCampo(txtnrRequisicao)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try

    End Sub

#End Region

End Class
