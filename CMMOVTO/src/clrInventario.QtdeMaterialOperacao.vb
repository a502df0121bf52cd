' Handles leaving the operation-quantity and average-cost fields of an inventory screen, and
' entering the warehouse field, by turning typed values into changes to the in-memory row array
' locInventarioMaterial that feeds the trgInventarioMaterial grid. The quantity handler branches
' on loccdOperacao: it appends a row, hands off to the increase or decrease adjustment routines,
' or, for transfers, lowers the source row, raises or inserts a destination row, and adds or
' inserts a movement row right after the source. Rows are read from index 1 to UBound6, and the
' grid's row count is then set to that bound. After a change, the entry fields are cleared and
' focus returns to the warehouse or material code.
Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6Methods
Imports SULibrary
Imports SUControls
Imports CM.Comum
Imports [AS].Comum
Imports System.Windows.Forms


Partial Public Class clrInventario
    Inherits SUControlador
#Region "DECLARAÇÕES"
    ''' <summary>
    ''' Destination warehouse for an external transfer. In operation 6 it is matched against
    ''' cdAlmoxarifado of the destination row and cdAlmoxarifadoNovo of the movement row.
    ''' </summary>
    Public WithEvents mskcdAlmoxNovo As ISUMask
#End Region
    ''' <summary>
    ''' Applies the typed quantity to locInventarioMaterial when the field loses focus, then
    ''' refreshes the grid, loads expiry data when needed and resets the entry fields. Runtime
    ''' errors, such as CDec on non-numeric text, jump to L1.
    ''' </summary>
    Public Sub txtqtdeMaterialOperacao_Leave()
        Dim locIndiceAtual As Integer
        Dim locContador As Integer

        On Error GoTo L1

        'Se o ultimo botão clicado for o botão limpar
        If Form.ActiveControl6 Is cmdLimpa Then
            Exit Sub
        End If

        'Se o ultimo botão clicado for a combo de operações
        If Form.ActiveControl6 Is cboOperacao Then
            Exit Sub
        End If

        If Not supValidaCampo(txtqtdeMaterialOperacao) Then
            Exit Sub
        ElseIf cboOperacao.ListIndex = 5 Then
            ' The numeric check gets True as its second argument only when the combo entry at
            ' index 5 is selected; every other selection passes False.
            If Not supNumericoPreenchido(txtqtdeMaterialOperacao, True) Then
                Exit Sub
            End If
        Else
            If Not supNumericoPreenchido(txtqtdeMaterialOperacao, False) Then
                Exit Sub
            End If
        End If

        'VerIfica se a quantitade informada é maior que o saldo atual.
        If loccdOperacao = 4 Then
            ' Only operation 4 (internal transfer) forbids a quantity above the current balance.
            ' For example, 12 against a balance of 10 shows the message, clears the screen and
            ' sends focus back to the material code, leaving the array untouched.
            If CDec(txtqtdeMaterialOperacao.Text) > CDec(txtqtdeMaterialAtual.Text) Then
                supSMsgBox("Quantidade não pode ser maior que a quantidade atual.", vbExclamation)
                Call subInicializaTela()
                Call supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If
        End If

        ' Set before the operation branches run, so it is updated even when the Alterar Saldo
        ' branch later rejects an unchanged balance.
        glbTotalMaterial = CDec(txtqtdeMaterialOperacao.Text)

        Select Case loccdOperacao
            'INCLUSÃO DE MATERIAL
            Case 1
                ' Operation 1 always appends at the end. The array grows by one, and the new last
                ' index gets the warehouse, material, description, current physical location and
                ' cost, with both quantities set to the typed value formatted as 0.00 and no new
                ' location.
                ReDim Preserve locInventarioMaterial(UBound6(locInventarioMaterial, 1) + 1)
                locInventarioMaterial(UBound6(locInventarioMaterial, 1)).cdAlmoxarifado = mskcdAlmox.Text
                locInventarioMaterial(UBound6(locInventarioMaterial, 1)).cdMaterial = mskcdMaterial.Text
                locInventarioMaterial(UBound6(locInventarioMaterial, 1)).daMaterial = mskcdMaterial.Description
                locInventarioMaterial(UBound6(locInventarioMaterial, 1)).cdLocalFisico = mskcdLocalFisicoAtual.Text
                locInventarioMaterial(UBound6(locInventarioMaterial, 1)).qtdeMaterial = Format6(CDec(txtqtdeMaterialOperacao.Text), "0.00", 0, 0)
                locInventarioMaterial(UBound6(locInventarioMaterial, 1)).cdOperacao = loccdOperacao
                locInventarioMaterial(UBound6(locInventarioMaterial, 1)).cdLocalFisicoNovo = ""
                locInventarioMaterial(UBound6(locInventarioMaterial, 1)).qtdeOperacao = Format6(CDec(txtqtdeMaterialOperacao.Text), "0.00", 0, 0)
                locInventarioMaterial(UBound6(locInventarioMaterial, 1)).vlCustoMedio = funConverteDecimal(CDbl(txtvlCustoMedio.Text))

                'ACERTO (A MAIOR)
            Case 2
                ' Operations 2 and 3 pass the typed text unchanged to the increase or decrease
                ' adjustment routines, which do the array work themselves.
                Call subIncluiOperacaoAcertoAcrescentar(txtqtdeMaterialOperacao.Text)

                'ACERTO (A MENOR)
            Case 3
                Call subIncluiOperacaoAcertoBaixar(txtqtdeMaterialOperacao.Text)

                'TRANSFERÊNCIA INTERNA
            Case 4

                'Loop para buscar pelo registro a ser baixado
                For locContador = 1 To UBound6(locInventarioMaterial, 1)
                    'Verifica se o material+almoxarifado já esta incluido
                    If locInventarioMaterial(locContador).cdAlmoxarifado = mskcdAlmox.Text And _
                       locInventarioMaterial(locContador).cdMaterial = mskcdMaterial.Text And _
                       locInventarioMaterial(locContador).cdLocalFisico = mskcdLocalFisicoAtual.Text Then
                        'Atualiza material
                        locInventarioMaterial(locContador).qtdeMaterial = Val(locInventarioMaterial(locContador).qtdeMaterial) - CDec(txtqtdeMaterialOperacao.Text)

                        ' locIndiceAtual records the source row, and both rows inserted below are
                        ' placed right after it. If no row matches, it stays 0.
                        locIndiceAtual = locContador
                        Exit For

                    End If
                Next locContador

                'Loop para buscar pelo registro já existente ou não do local fisico novo
                Dim locIncluiMovimentacao As Boolean = False
                ' The second search looks for a row that already holds this material at the
                ' destination location. If one is found, its quantity is raised by the transferred
                ' amount and no destination row is inserted later.
                For locContador = 1 To UBound6(locInventarioMaterial, 1)
                    'Verifica se o material+almoxarifado já esta incluido
                    If locInventarioMaterial(locContador).cdAlmoxarifado = mskcdAlmox.Text And _
                       locInventarioMaterial(locContador).cdMaterial = mskcdMaterial.Text And _
                       locInventarioMaterial(locContador).cdLocalFisico = mskcdLocalFisicoNovo.Text Then
                        'Atualiza o estoque
                        locInventarioMaterial(locContador).qtdeMaterial = Val(locInventarioMaterial(locContador).qtdeMaterial) + CDec(txtqtdeMaterialOperacao.Text)

                        locIncluiMovimentacao = True

                        Exit For
                    End If
                Next locContador

                'Verifica se o material+almoxarifado já esta incluido
                Dim IncluiMovimentacao As Boolean = False
                ' The third search looks for an existing movement row from the current to the new
                ' location, so repeated transfers add to its qtdeOperacao instead of adding
                ' another row. For example, moving 2 and then 3 between the same locations leaves
                ' one movement row with 5.
                For locContador = 1 To UBound6(locInventarioMaterial, 1)
                    If locInventarioMaterial(locContador).cdAlmoxarifado = mskcdAlmox.Text And _
                       locInventarioMaterial(locContador).cdMaterial = mskcdMaterial.Text And _
                       locInventarioMaterial(locContador).cdLocalFisico = mskcdLocalFisicoAtual.Text And _
                       locInventarioMaterial(locContador).cdLocalFisicoNovo = mskcdLocalFisicoNovo.Text Then
                        'Atualiza o estoque
                        locInventarioMaterial(locContador).qtdeOperacao = Val(locInventarioMaterial(locContador).qtdeOperacao) + CDec(txtqtdeMaterialOperacao.Text)

                        IncluiMovimentacao = True
                        Exit For
                    End If
                Next locContador

                If Not IncluiMovimentacao Then
                    ' Insertion grows the array and shifts every row after locIndiceAtual down one
                    ' slot, working from the end backwards so no row is overwritten before it is
                    ' copied. For example, rows 1 to 3 with the source at 2 become 1, 2, new 3,
                    ' and old 3 at 4.
                    ReDim Preserve locInventarioMaterial(UBound6(locInventarioMaterial, 1) + 1)
                    'Inclui no final do scroll
                    For glfContador = UBound6(locInventarioMaterial, 1) To locIndiceAtual + 2 Step -1
                        locInventarioMaterial(glfContador) = locInventarioMaterial(glfContador - 1)
                    Next glfContador

                    locInventarioMaterial(locIndiceAtual + 1).cdAlmoxarifado = locInventarioMaterial(locIndiceAtual).cdAlmoxarifado
                    locInventarioMaterial(locIndiceAtual + 1).cdMaterial = locInventarioMaterial(locIndiceAtual).cdMaterial
                    locInventarioMaterial(locIndiceAtual + 1).cdLocalFisico = locInventarioMaterial(locIndiceAtual).cdLocalFisico
                    ' The movement row copies the source row's balance after the subtraction
                    ' above, while qtdeOperacao holds the transferred amount.
                    locInventarioMaterial(locIndiceAtual + 1).qtdeMaterial = Format6(locInventarioMaterial(locIndiceAtual).qtdeMaterial, "0.00", 0, 0)
                    locInventarioMaterial(locIndiceAtual + 1).cdOperacao = "4"
                    locInventarioMaterial(locIndiceAtual + 1).cdLocalFisicoNovo = mskcdLocalFisicoNovo.Text
                    locInventarioMaterial(locIndiceAtual + 1).qtdeOperacao = Format6(CDec(txtqtdeMaterialOperacao.Text), "0.00", 0, 0)
                    locInventarioMaterial(locIndiceAtual + 1).vlCustoMedio = funConverteDecimal(CDbl(txtvlCustoMedio.Text))

                    ' Advancing locIndiceAtual makes a needed destination row land after the
                    ' movement row, giving the order source, movement, destination, then the old
                    ' following rows.
                    locIndiceAtual += 1

                End If

                If Not locIncluiMovimentacao Then
                    ' The same shift as above. With rows 1 to 3, the source at 2 and neither row
                    ' found, the final order is 1, source 2, movement 3, destination 4, and old
                    ' row 3 at 5.
                    ReDim Preserve locInventarioMaterial(UBound6(locInventarioMaterial, 1) + 1)
                    'Inclui no final do scroll
                    For glfContador = UBound6(locInventarioMaterial, 1) To locIndiceAtual + 2 Step -1
                        locInventarioMaterial(glfContador) = locInventarioMaterial(glfContador - 1)
                    Next glfContador

                    locInventarioMaterial(locIndiceAtual + 1).cdAlmoxarifado = mskcdAlmox.Text
                    locInventarioMaterial(locIndiceAtual + 1).cdMaterial = locInventarioMaterial(locIndiceAtual).cdMaterial
                    locInventarioMaterial(locIndiceAtual + 1).cdLocalFisico = mskcdLocalFisicoNovo.Text
                    ' The new destination row starts with the transferred amount as its balance
                    ' and has an empty new location, so the third search above does not match it
                    ' as a movement row.
                    locInventarioMaterial(locIndiceAtual + 1).qtdeMaterial = Format6(CDec(txtqtdeMaterialOperacao.Text), "0.00", 0, 0)
                    locInventarioMaterial(locIndiceAtual + 1).cdOperacao = "4"
                    locInventarioMaterial(locIndiceAtual + 1).cdLocalFisicoNovo = ""
                    locInventarioMaterial(locIndiceAtual + 1).qtdeOperacao = Format6(CDec(txtqtdeMaterialOperacao.Text), "0.00", 0, 0)
                    locInventarioMaterial(locIndiceAtual + 1).vlCustoMedio = funConverteDecimal(CDbl(txtvlCustoMedio.Text))

                Else
                    'NestaS condição não é necessário incluir pois já inclui no loop anterior
                End If

                'TRANSFERÊNCIA EXTERNA
            Case 6

                ' The general inventory (an empty or zero warehouse) offers the transfer at this
                ' place in the list; a single warehouse offers Alterar Saldo, where the typed
                ' quantity is the counted stock. The text is compared as a number, so a
                ' non-numeric code raises an error that is handled at L1.
                If (If(String.IsNullOrEmpty(mskcdAlmoxarifado.Text), 0, mskcdAlmoxarifado.Text) = 0) Then
                    'Loop para buscar pelo registro a ser baixado
                    For locContador = 1 To UBound6(locInventarioMaterial, 1)
                        'Verifica se o material+almoxarifado já esta incluido
                        If locInventarioMaterial(locContador).cdAlmoxarifado = mskcdAlmox.Text And _
                        locInventarioMaterial(locContador).cdMaterial = mskcdMaterial.Text And _
                        locInventarioMaterial(locContador).cdLocalFisico = mskcdLocalFisicoAtual.Text Then
                            'Atualiza o estoque
                            locInventarioMaterial(locContador).qtdeMaterial = Val(locInventarioMaterial(locContador).qtdeMaterial) - CDec(txtqtdeMaterialOperacao.Text)

                            ' As in operation 4, the source row is lowered by the typed amount and
                            ' its index anchors the inserted rows.
                            locIndiceAtual = locContador
                            Exit For
                        End If
                    Next locContador

                    'Loop para buscar pelo registro já existente
                    Dim locIncluiMovimentacao As Boolean = False
                    ' For an external transfer, the destination row is the same material at the
                    ' same physical location code, but under the destination warehouse
                    ' mskcdAlmoxNovo.
                    For locContador = 1 To UBound6(locInventarioMaterial, 1)

                        'Verifica se o material+almoxarifado já esta incluido
                        If locInventarioMaterial(locContador).cdAlmoxarifado = mskcdAlmoxNovo.Text And _
                           locInventarioMaterial(locContador).cdMaterial = mskcdMaterial.Text And _
                           locInventarioMaterial(locContador).cdLocalFisico = mskcdLocalFisicoAtual.Text Then
                            'Atualiza o estoque
                            locInventarioMaterial(locContador).qtdeMaterial = Val(locInventarioMaterial(locContador).qtdeMaterial) + CDec(txtqtdeMaterialOperacao.Text)

                            locIncluiMovimentacao = True

                            Exit For
                        End If
                    Next locContador

                    'Verifica se o material+almoxarifado já esta incluido
                    Dim IncluiMovimentacao As Boolean = False
                    ' Here movement rows are keyed by source and destination warehouse rather than
                    ' by physical locations, so repeated transfers between the same warehouses add
                    ' up in one row.
                    For locContador = 1 To UBound6(locInventarioMaterial, 1)
                        If locInventarioMaterial(locContador).cdAlmoxarifado = mskcdAlmox.Text And _
                           locInventarioMaterial(locContador).cdAlmoxarifadoNovo = mskcdAlmoxNovo.Text And _
                           locInventarioMaterial(locContador).cdMaterial = mskcdMaterial.Text And _
                           locInventarioMaterial(locContador).cdLocalFisico = mskcdLocalFisicoAtual.Text Then
                            'Atualiza o estoque
                            locInventarioMaterial(locContador).qtdeOperacao = Val(locInventarioMaterial(locContador).qtdeOperacao) + CDec(txtqtdeMaterialOperacao.Text)

                            IncluiMovimentacao = True
                            Exit For
                        End If
                    Next locContador

                    If Not IncluiMovimentacao Then
                        ReDim Preserve locInventarioMaterial(UBound6(locInventarioMaterial, 1) + 1)
                        For glfContador = UBound6(locInventarioMaterial, 1) To locIndiceAtual + 2 Step -1
                            locInventarioMaterial(glfContador) = locInventarioMaterial(glfContador - 1)
                        Next glfContador

                        locInventarioMaterial(locIndiceAtual + 1).cdAlmoxarifado = locInventarioMaterial(locIndiceAtual).cdAlmoxarifado
                        locInventarioMaterial(locIndiceAtual + 1).cdMaterial = locInventarioMaterial(locIndiceAtual).cdMaterial
                        locInventarioMaterial(locIndiceAtual + 1).cdLocalFisico = locInventarioMaterial(locIndiceAtual).cdLocalFisico
                        ' The external movement row keeps an empty balance and operation code 6,
                        ' and stores the destination warehouse in cdAlmoxarifadoNovo.
                        locInventarioMaterial(locIndiceAtual + 1).qtdeMaterial = ""
                        locInventarioMaterial(locIndiceAtual + 1).cdOperacao = "6"
                        locInventarioMaterial(locIndiceAtual + 1).cdLocalFisicoNovo = ""
                        locInventarioMaterial(locIndiceAtual + 1).qtdeOperacao = Format6(CDec(txtqtdeMaterialOperacao.Text), "0.00", 0, 0)
                        locInventarioMaterial(locIndiceAtual + 1).vlCustoMedio = funConverteDecimal(CDbl(txtvlCustoMedio.Text))
                        locInventarioMaterial(locIndiceAtual + 1).cdAlmoxarifadoNovo = mskcdAlmoxNovo.Text

                        locIndiceAtual += 1
                    End If

                    If Not locIncluiMovimentacao Then
                        ReDim Preserve locInventarioMaterial(UBound6(locInventarioMaterial, 1) + 1)
                        'Inclui no final do scroll
                        For glfContador = UBound6(locInventarioMaterial, 1) To locIndiceAtual + 2 Step -1
                            locInventarioMaterial(glfContador) = locInventarioMaterial(glfContador - 1)
                        Next glfContador

                        ' The inserted destination row uses the destination warehouse with the
                        ' current physical location, an empty operation code and
                        ' cdAlmoxarifadoNovo 0. Its balance starts at the transferred amount.
                        locInventarioMaterial(locIndiceAtual + 1).cdAlmoxarifado = mskcdAlmoxNovo.Text
                        locInventarioMaterial(locIndiceAtual + 1).cdMaterial = locInventarioMaterial(locIndiceAtual).cdMaterial
                        locInventarioMaterial(locIndiceAtual + 1).cdLocalFisico = mskcdLocalFisicoAtual.Text
                        locInventarioMaterial(locIndiceAtual + 1).qtdeMaterial = Format6(CDec(txtqtdeMaterialOperacao.Text), "0.00", 0, 0)
                        locInventarioMaterial(locIndiceAtual + 1).cdOperacao = ""
                        locInventarioMaterial(locIndiceAtual + 1).cdLocalFisicoNovo = ""
                        locInventarioMaterial(locIndiceAtual + 1).qtdeOperacao = Format6(CDec(txtqtdeMaterialOperacao.Text), "0.00", 0, 0)
                        locInventarioMaterial(locIndiceAtual + 1).vlCustoMedio = funConverteDecimal(CDbl(txtvlCustoMedio.Text))
                        locInventarioMaterial(locIndiceAtual + 1).cdAlmoxarifadoNovo = 0
                    End If
                Else
                    'Se a quantidade informada for maio que a atual
                    If CDec(txtqtdeMaterialOperacao.Text) >= 0 Then
                        ' Alterar Saldo turns the counted stock into an adjustment for the
                        ' difference. With a balance of 10, typing 13 calls the increase routine
                        ' with 3, and typing 7 calls the decrease routine with 3. A negative count
                        ' skips this and goes straight to the grid refresh.
                        If (CDec(txtqtdeMaterialOperacao.Text) - CDec(txtqtdeMaterialAtual.Text)) <> 0 Then
                            If CDec(txtqtdeMaterialOperacao.Text) - CDec(txtqtdeMaterialAtual.Text) > 0 Then
                                'Verifica o saldo do material lançado para o acerto
                                Call subIncluiOperacaoAcertoAcrescentar(CDec(txtqtdeMaterialOperacao.Text) - CDec(txtqtdeMaterialAtual.Text))
                            Else
                                'Verifica o saldo do material lançado para o acerto
                                Call subIncluiOperacaoAcertoBaixar(CDec(txtqtdeMaterialAtual.Text) - CDec(txtqtdeMaterialOperacao.Text))
                            End If
                        Else
                            ' An unchanged count is rejected and focus returns to this field,
                            ' skipping the grid refresh and screen reset below.
                            Call supSMsgBox("Um valor diferente do saldo atual deve ser informado.", vbExclamation)
                            Call supVoltaCampo(txtqtdeMaterialOperacao)
                            Exit Sub
                        End If
                    End If
                End If
        End Select

        'Atualiza multi-line
        trgInventarioMaterial.Rows = UBound6(locInventarioMaterial, 1)
        ' The grid row count equals UBound6 because rows are used from index 1 upward. Refresh(0)
        ' redraws the grid after the array changed.
        Call trgInventarioMaterial.Refresh(0)

        'Verifica se há vencimento 
        If Not String.IsNullOrEmpty(mskcdMaterial.Text) Then
            ' Expiry data is loaded only for operations other than 4 and 5, and only when
            ' funProcurainVencimento returns True for this material.
            If (loccdOperacao < 4 Or loccdOperacao > 5) And funProcurainVencimento(mskcdMaterial.Text) = True Then
                Call subCarregaVencimento()
            End If
        End If

        'Loop de limpeza de componentes
        Call subInicializaTela()

        'Volta p/ primeira linha
        trgInventarioMaterial.RowIndex = 1

        ' Focus returns to the warehouse code when that field is enabled, otherwise to the
        ' material code, ready for the next entry.
        If mskcdAlmox.Enabled Then
            Call supVoltaCampo(mskcdAlmox)
        Else
            Call supVoltaCampo(mskcdMaterial)
        End If

        Exit Sub

L1:
        ' Any runtime error in the handler ends here with the translated message. Array changes
        ' made before the failure stay in place.
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub

    ''' <summary>
    ''' Stores an edited average cost on the matching row when the cost field loses focus, then
    ''' clears the screen. Nothing is written when the combo entry at index 1 or 5 is selected.
    ''' </summary>
    Public Sub txtvlCustoMedio_Leave()
        Try

            'Se o ultimo botão clicado for a combo de operações
            If Form.ActiveControl6 Is cboOperacao Then
                Exit Sub
            End If

            'Se o ultimo botão clicado for o botão limpar
            If Form.ActiveControl6 Is cmdLimpa Then
                Exit Sub
            End If

            If Not supValidaCampo(txtvlCustoMedio) Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(txtvlCustoMedio.Text) Then
                ' An empty cost becomes 0 before the numeric check, so the CDbl comparison below
                ' always receives a number from this field.
                txtvlCustoMedio.Text = 0
            End If

            If txtvlCustoMedio.Enabled Then
                If Not supNumericoPreenchido(txtvlCustoMedio, False) Then
                    Exit Sub
                End If
            End If

            ' With index 1 or 5 selected, the handler ends here and the array keeps its cost.
            If cboOperacao.ListIndex = 1 Or _
               cboOperacao.ListIndex = 5 Then
                Exit Sub
            Else
                'Variavel para controlar se após a alteração é necessário refazer o grid
                Dim locAlteraGrid As Boolean = False

                'Varre o inventário de material
                For locIndice = 1 To UBound6(locInventarioMaterial, 1)
                    'Se for material selecionado e estiver preenchido
                    If locInventarioMaterial(locIndice).cdAlmoxarifado = mskcdAlmox.Text And _
                       locInventarioMaterial(locIndice).cdMaterial = mskcdMaterial.Text And _
                       CDbl(locInventarioMaterial(locIndice).vlCustoMedio) <> CDbl(txtvlCustoMedio.Text) Then

                        ' Only the first row with this warehouse and material whose cost differs
                        ' is changed; the physical location is not compared. If no cost differs,
                        ' locAlteraGrid stays False and nothing is reset. Comparing as Double
                        ' means 10 and 10.00 count as equal.
                        locAlteraGrid = True

                        locInventarioMaterial(locIndice).vlCustoMedio = txtvlCustoMedio.Text
                        Exit For
                    End If
                Next locIndice

                If locAlteraGrid Then
                    'Loop de limpeza de componentes
                    Call subInicializaTela()

                    'Atualiza mulit-line
                    trgInventarioMaterial.RowIndex = 1

                    If mskcdAlmox.Enabled Then
                        Call supVoltaCampo(mskcdAlmox)
                    Else
                        Call supVoltaCampo(mskcdMaterial)
                    End If

                    ' After the reset, the clear-button handler runs as well, so the screen
                    ' returns to its empty state once a cost was changed.
                    Call cmdLimpa_Click()

                End If
            End If

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' When the warehouse field gains focus while empty and a default warehouse code other than 0
    ''' is set, that code is filled in. A field that already has text is left as typed.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_GotFocus()
        'Exibe almoxarifado default
        Try
            If String.IsNullOrEmpty(mskcdAlmoxarifado.Text) And glbcdAlmoxarifadoPadrao <> 0 Then
                mskcdAlmoxarifado.Text = glbcdAlmoxarifadoPadrao
            End If
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

End Class
