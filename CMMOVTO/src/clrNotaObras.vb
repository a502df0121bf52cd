Imports [AS].AdmModWEB
Imports [AS].Comum
Imports CM.Comum
Imports CM.Comum.WSClass
Imports Torravo.Financeiro.ContasPagar
Imports SULibrary
Imports SUControls
Imports VBLibrary
Imports VBLibrary.Events

Imports System.ComponentModel

Partial Public Class clrNotaObras
    Inherits SUControlador

    Public Sub New(parForm As ISUForm)
        MyBase.New(parForm)
    End Sub
    Public Property mskcdFornecedor As ISUMask
    Public Property mskdtMovimento As ISUMask
    Public Property msknrNota As ISUMask
    Public Property txtnrSerie As ISUMask
    Public Property mskdtEmissao As ISUMask
    Public WithEvents chkCarregaItens As ISUCheckBox
    Public Property txtnrPedido As ISUMask
    Public WithEvents trgPedido As ISUGrid
    Public Property mskcdMaterial As ISUMask
    Public Property txtnrEmpenho As ISUMask
    Public Property txtqtdeMaterial As ISUMask
    Public Property txtvlPrecoUnitario As ISUMask
    Public Property chkinDesconto As ISUCheckBox
    Public Property txtvlTotalProduto As ISUMask
    Public Property txtvlDesconto As ISUMask
    Public Property txtvlIPI As ISUMask
    Public Property txtvlFrete As ISUMask
    Public Property txtvlDespesa As ISUMask
    Public Property txtvlTotalNota As ISUMask
    Public Property txtvlBaseDesconto As ISUMask
    Public Property txtvlBaseIPI As ISUMask
    Public Property txtPerIPI As ISUMask
    Public Property txtsgUnidade As ISUMask
    Public WithEvents trgMaterial As ISUGrid
    Public Property txtVlArredondamentoNota As ISUMask
    Public WithEvents mskAnoAutorizacao As ISUMask
    Public Property mskNrAutorizacao As ISUMask
    Public Property mskcdCFOP As ISUMask
    Public Property mskNrNFSe As ISUMask
    Public Property sbbButtonBar As ISUButtonBar
    Public Property tabAbas As ISUSSTab
    Public Property cmdCadFornecedor As ISUCommandButton

#Region "Variáveis Locais"

    Private snpxRef As DAORecordset
    Private snpPedido As DAORecordset
    Private snpMovimento As DAORecordset
    Private snpItemEntregue As DAORecordset

    Private locPrimeiraVez As Short
    Private locData As Date
    Private locnrLancamento As Integer
    Private locAplicacao As Short
    Private locCustoMedio As Decimal
    Private locCustoItem As Decimal
    Private locvlDesconto As Decimal
    Private locvlIPI As Decimal
    Private locvlFrete As Decimal
    Private locvlDespesa As Decimal
    Private locQtdeMaterial As Decimal
    Private locqtdeReceber As Decimal
    Private locDiferenca As Decimal

    Private loctabitens() As String
    Private locIndice As Short
    Private locContador As Short
    Private locIncluiMaterialFornecedor As Short

    Private locMaterial() As typMaterialRequisicao
    Private locPedido As New List(Of clsPedido)
    Private locMaterialDeletado() As typMaterialRequisicao
    Private locEmpenhoMaterial As New List(Of clsEmpenhoMaterial)

    Private glfFormaCarregamento As Int16
    Private glfPKID_NFSE As Integer
    Private glfFornecedor As clsFornecedor
    Private glfQuestionaMaterial As Boolean
    Private glfCodigoUnidadeGestora As Short
    Private glfEntradaNota As Boolean

#End Region

    Private Sub subLimpaForm()

        Try
            'Limpa os campos
            mskdtMovimento.Clear()
            mskcdFornecedor.Clear()
            msknrNota.Clear()
            txtnrSerie.Clear()
            mskdtEmissao.Clear()
            mskcdMaterial.Clear()
            mskcdMaterial.Description = ""
            txtsgUnidade.Clear()
            txtqtdeMaterial.Clear()
            ' The quantity mask is reapplied after clearing, using the global quantity mask.
            txtqtdeMaterial.Mask = modXLIB.glbMascaraQtdeMaterial.Mascara
            txtnrEmpenho.Clear()
            chkCarregaItens.Value = vbChecked
            txtnrPedido.Clear()
            txtvlPrecoUnitario.Clear()


            ' The totals are set to 0 rather than cleared, so they always show a number.
            txtvlTotalProduto.Text = 0
            txtvlDesconto.Text = 0
            txtvlIPI.Text = 0
            txtvlFrete.Text = 0
            txtvlDespesa.Text = 0
            txtvlTotalNota.Text = 0
            txtvlBaseDesconto.Text = 0
            txtvlBaseIPI.Text = 0

            txtVlArredondamentoNota.Clear()
            mskAnoAutorizacao.Clear()
            mskNrAutorizacao.Clear()
            mskcdCFOP.Clear()
            mskNrNFSe.Clear()
            glfPKID_NFSE = 0

            txtnrPedido.Enabled = True
            mskNrAutorizacao.Enabled = True

            'Limpa as variáveis
            locIncluiMaterialFornecedor = 0
            ReDim locMaterialDeletado(0 To 0)
            ' Slot 0 of locMaterial is never used, because items start at index 1. So the upper
            ' bound equals the item count, and the grid row count is set from it.
            ReDim locMaterial(0 To 0)
            trgMaterial.Rows = 0
            trgMaterial.Refresh()

            locPedido.Clear()
            trgPedido.Rows = 0

            ' The order grid is reconfigured after its rows are emptied and before it is redrawn.
            ConfiguraGridPedidoCompra()
            trgPedido.Refresh()

            locEmpenhoMaterial.Clear()

            'Desbilita Componentes
            sbbButtonBar.Buttons("Grava").Enabled = False
            sbbButtonBar.Buttons("Exclui").Enabled = False
            sbbButtonBar.Buttons("Anexos").Enabled = False
            sbbButtonBar.Buttons("Imprime").Enabled = False
            mskdtMovimento.Enabled = True
            mskcdFornecedor.Enabled = True
            Me.cmdCadFornecedor.Enabled = True
            Me.mskNrNFSe.Enabled = True
            Me.msknrNota.Enabled = True
            Me.txtnrSerie.Enabled = True
            mskdtEmissao.Enabled = True
            tabAbas.Tab = 0
            tabAbas.Enabled = False

            glfCodigoUnidadeGestora = -1
            glfEntradaNota = False
            glfQuestionaMaterial = True

            ' Focus is returned to the supplier field only when it is visible.
            If mskcdFornecedor.Visible Then Call supVoltaCampo(mskcdFornecedor)

        Catch ex As Exception

            MsgBox(supRetornaErroTraduzido(Err, True), vbCritical, glbAdmSistema)

        End Try

    End Sub

    Public Sub chkinDesconto_Leave()

        ' DESCRIÇÃO:        Quando completamente preenchido, o chkinDesconto contém um valor
        '                   do tipo "Logical" indicando se o desconto deve ou não ser acumulado na base
        '                   de cálculo.
        ' VARIÁVEIS:        neste evento, nenhuma.

        Try

            'Verifica o preenchimento do campo para passar para o próximo controle
            If Not modSULIB.supValidaCampo(chkinDesconto) Then
                Exit Sub
            End If

            ' Só executamos as validações a seguir se tiver algum formato válido no campo

            ' Verifica todos os campos do item preenchido para que se possa incluir ou
            ' substituí-lo no array
            If Not ValidaCamposMaterial() Then
                Exit Sub

            End If

            ' If focus went back to quantity, price or IPI, the item is still being edited, so
            ' nothing is added or replaced yet.
            If Me.Form.ActiveControl6 Is txtqtdeMaterial Then Exit Sub
            If Me.Form.ActiveControl6 Is txtvlPrecoUnitario Then Exit Sub
            If Me.Form.ActiveControl6 Is txtPerIPI Then Exit Sub

            'Verifica se é uma inclusão ou reescrita do item dentro do array
            For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)
                If locMaterial(locIndice).cdMaterial = mskcdMaterial.Text Then

                    ' O refazer acontece na gravação, e não aqui, para evitar
                    ' alterações de dados sem permissão para tal. A variável inRefazer
                    ' apenas serve para que o refazer seja executado, se permitido
                    ' Mas não deve haver diferença no percentual de IPI
                    If Me.sbbButtonBar.Buttons("Exclui").Enabled Then
                        'MAS e se a quantidade for a mesma? neste caso não podemos
                        'refazer, já que na comparação "Refazer" estamos verificando o
                        'inDesconto, a quantidade e o preço unitário, se ela for mantida
                        If CDec(txtqtdeMaterial.Text) <> CDec(locMaterial(locIndice).qtdeMaterial) Then
                            'Caso a quantidade não seja a mesma ficará ativado o Refazer
                            locMaterial(locIndice).Refazer = True
                        End If
                    End If

                    'Tratando o Empenho para o New sistema de Empenho

                    If String.IsNullOrEmpty(txtnrEmpenho.Text) AndAlso
                       Me.locEmpenhoMaterial.Exists(Function(x) x.cdMaterial = mskcdMaterial.Text) Then
                    Else
                        locMaterial(locIndice).nrEmpenho = txtnrEmpenho.Text
                    End If

                    locMaterial(locIndice).nmMaterial = mskcdMaterial.Description
                    locMaterial(locIndice).NmUnidade = txtsgUnidade.Text
                    locMaterial(locIndice).qtdeMaterial = txtqtdeMaterial.Text
                    ' qtdeMaterialGravada keeps the first quantity entered for the item. Later
                    ' edits do not change it.
                    If locMaterial(locIndice).qtdeMaterialGravada = "" Then
                        locMaterial(locIndice).qtdeMaterialGravada = txtqtdeMaterial.Text
                    End If
                    locMaterial(locIndice).vlPrecoUnitario = txtvlPrecoUnitario.Text
                    locMaterial(locIndice).perIPI = txtPerIPI.Text
                    ' A checked box (1) is stored as "S"; any other value is stored as "N".
                    locMaterial(locIndice).inDesconto.Value = If(chkinDesconto.Value = vbChecked, "S", "N")

                    trgMaterial.RowIndex = locIndice
                    trgMaterial.Refresh(locIndice)

                    Call supVoltaCampoComSSTab(tabAbas, mskcdMaterial, 1)
                    GoTo ProximoMaterial
                End If
            Next locIndice
            'Inclui o material do Fornecedor
            VB6ArrayMethods.RedimPreserve6(locMaterial, 0, VB6ArrayMethods.UBound6(locMaterial, 1) + 1)

            'Caso a quantidade seja maior que zero ficará ativado o Refazer
            If Me.sbbButtonBar.Buttons("Exclui").Enabled AndAlso CDec(txtqtdeMaterial.Text) > 0 Then
                locMaterial(locIndice).Refazer = True
            End If

            'Tratando o Empenho para o New sistema de Empenho
            If String.IsNullOrEmpty(txtnrEmpenho.Text) AndAlso
                Me.locEmpenhoMaterial.Exists(Function(x) x.cdMaterial = mskcdMaterial.Text) Then
            Else
                locMaterial(locIndice).nrEmpenho = txtnrEmpenho.Text
            End If

            ' The material code is written only for new items, since existing items were matched
            ' by this code.
            locMaterial(locIndice).cdMaterial = mskcdMaterial.Text
            locMaterial(locIndice).nmMaterial = mskcdMaterial.Description
            locMaterial(locIndice).NmUnidade = txtsgUnidade.Text
            locMaterial(locIndice).qtdeMaterial = txtqtdeMaterial.Text

            If locMaterial(locIndice).qtdeMaterialGravada = "" Then
                locMaterial(locIndice).qtdeMaterialGravada = txtqtdeMaterial.Text
            End If
            locMaterial(locIndice).vlPrecoUnitario = txtvlPrecoUnitario.Text
            locMaterial(locIndice).perIPI = txtPerIPI.Text
            locMaterial(locIndice).inDesconto.Value = If(chkinDesconto.Value = vbChecked, "S", "N")

            trgMaterial.Rows = VB6ArrayMethods.UBound6(locMaterial, 1)
            trgMaterial.Refresh(0)
            trgMaterial.RowIndex = VB6ArrayMethods.UBound6(locMaterial, 1)

            Call supVoltaCampoComSSTab(tabAbas, mskcdMaterial, 1)

ProximoMaterial:

            ' Recalcula o total dos produtos apresentado
            subRecalculaTotalProduto()

            ' Recalcula o empenho
            Call modLIBEMP.subEmpTrataAlteracao(mskcdMaterial.Text, mskcdMaterial.Description, txtqtdeMaterial.Text, txtnrEmpenho.Text, Me.locEmpenhoMaterial)


            Dim locAvisoLancamentoPedido As String

            ' A message left in locAvisoLancamentoPedido makes the code below ask which order the
            ' item belongs to.
            modLCCM.subNotaRegistraProdutoSimples(locPedido, CInt(mskcdMaterial.Text), CDec(txtqtdeMaterial.Text), locAvisoLancamentoPedido)

            ' Limpa os dados dos campos do material
            mskcdMaterial.Clear()
            mskcdMaterial.Description = ""
            txtsgUnidade.Clear()
            txtqtdeMaterial.Clear()
            txtvlPrecoUnitario.Clear()
            txtPerIPI.Clear()
            txtPerIPI.Enabled = True
            ' The discount box is reset to 0, so the next item defaults to "N".
            chkinDesconto.Value = vbUnchecked

            ' Habilita o botão "Grava"
            If locAplicacao <> -1 Then
                sbbButtonBar.Buttons("Grava").Enabled = True
            End If

            'Só permite alteração dos itens de PC caso tenha somente um item
            If glbinIntegradoLC <> 0 _
                AndAlso locPedido.Count > 0 _
                AndAlso sbbButtonBar.Buttons("Exclui").Enabled Then
                sbbButtonBar.Buttons("Grava").Enabled = False
            End If

            If Not String.IsNullOrEmpty(locAvisoLancamentoPedido) Then

                supSMsgBox(locAvisoLancamentoPedido, vbInformation)

                Dim locPedidoReq = supInicializaFormModal(Of frmPedidoRequisicaoMaterial, clrPedidoRequisicaoMaterial)()
                locPedidoReq.Pedido = locPedido
                ' This relies on RowIndex having been set to the array index of the item just
                ' handled, on both the update path and the add path.
                locPedidoReq.cdMaterial = CInt(locMaterial(trgMaterial.RowIndex).cdMaterial)
                locPedidoReq.qtdeMaterial = CDec(locMaterial(trgMaterial.RowIndex).qtdeMaterial)
                supAbreFormModal(locPedidoReq, "", True)
                ' The order list is replaced by the list the modal form returns after it closes.
                locPedido = locPedidoReq.Pedido

            End If

            ' Volta o cursor para o campo de código do material
            Call supVoltaCampo(mskcdMaterial)

            Exit Sub

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    Public Sub Form_Paint()

        ' DESCRIÇÃO:    A partir deste ponto o estado do formulário não deve mais ser alterado
        '               pois causaria varios eventos paint
        ' VARIÁVEIS:    Neste evento, nenhuma.

        If locPrimeiraVez = True Then
            locPrimeiraVez = False

            Call subLimpaForm()

        End If

    End Sub

    Public Sub mskcdCFOP_ButtonClick()

        ' DESCRIÇÃO:    Rotina disparada pelo sistema para consultar se na tabela a ser utilizada 
        '               existe algum registro com sequencia igual a que foi digitada no campo.
        '               Caso exista ela é mostrada, caso contrário é mostrado o primeiro registro da tabela.
        ' VARIÁVEIS:    Nenhuma.

        Try

            'Configurando variáveis de ambiente para a consulta
            glbTituloConsulta = "Código de Operação Fiscal"
            glbNomeTabela = "OperacaoFiscal"
            glbCampo = "cdCFOP dsCFOP"
            glbNomeColunas = "[Código] [Descrição]"
            glbTamanhoColunas = ""
            glbRetorno = "cdCFOP"
            glbSQL = "Select cdCFOP, dsCFOP from OperacaoFiscal order by cdCFOP"

            ' Platform 1 uses an empty connect string. Any other platform uses the ODBC database
            ' connection.
            If glbPlataforma = 1 Then
                glbConnect = ""
            Else
                glbConnect = glbDataBaseODBC.Connect
            End If

            'Consulta
            supConsultaTabela("", Nothing)

            'Se houve retorno, coloca-o na tabela
            If glbItemSelect <> "" Then
                mskcdCFOP.Text = glbItemSelect
                ' The global selection is reset so the next lookup does not reuse this value.
                glbItemSelect = VB6VariantMethods.Null6
                ' A Tab keystroke moves focus past the field, as if the user had left it.
                modRotinas.SendKeys("{TAB}", False)
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub
End Class
