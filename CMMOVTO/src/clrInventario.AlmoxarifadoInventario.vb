' Handlers for leaving three fields on the inventory form: the inventory code, the warehouse code
' and the destination warehouse code. Leaving the inventory code loads an existing inventory or
' starts a new one, and sets the shared state that the warehouse handler later reads:
' dynInventario, locInventarioMaterial, locMaterialVencimento, glfEncerrado, locBloqueado and the
' button-bar states. Leaving the warehouse code fills locInventarioMaterial with current stock
' balances for a new inventory. Both fill the array from index 1 and leave slot 0 unused, so the
' UBound of the array is the number of grid rows.
Imports System.Text
Imports System.Windows.Forms
Imports [AS].Comum.clsSQL
Imports [AS].Comum.modExtension
Imports [AS].Comum.modPROCURA
Imports [AS].Comum.modRotinas
Imports [AS].Comum.modTrataErrosCompat
Imports [AS].Comum.modXLIB
Imports CM.Comum
Imports CM.Comum.modCMLIB
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SUQueryBuilder
Imports VBLibrary
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.Marshal
Imports SUControls
Imports Microsoft.VisualBasic.CompilerServices
Imports [AS].Comum
Imports Torravo.Financeiro
Imports SULibrary


#Region " código original "
Partial Public Class clrInventario
    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' Checks the chosen warehouse and, for a new inventory, loads one row per material and
    ''' physical location, with its current balance, into locInventarioMaterial. A code of 0 means a
    ''' general inventory covering all warehouses.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_Leave()
        Dim recInventario As DAORecordset = Nothing
        Dim locSQL As StringBuilder
        Dim locI As Integer

        Try
            If supValidaCampo(mskcdAlmoxarifado) = False Then Exit Sub

            ' Leaving the field by clicking the button bar skips all checks and loading.
            If Me.Form.ActiveControl6 Is sbbButtonBar Then Exit Sub

            locSQL = New system.Text.StringBuilder

            If supCampoPreenchido(mskcdAlmoxarifado) = False Then Exit Sub

            If funPermissaoAlmoxarifado(CShort(mskcdAlmoxarifado.Text)) = False Then
                supSMsgBox("Acesso não permitido a este almoxarifado.", vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If

            ' Code 0 has no description lookup. It gets the fixed label and is still checked
            ' against other inventories in progress, using warehouse 0.
            If Val(mskcdAlmoxarifado.Text) = 0 Then
                lbldsAlmoxarifado.Caption = "GERAL"
                ' The Exclui button is enabled by mskcdInventario_Leave only when an existing
                ' inventory that is open and not date-blocked was loaded. In that case the items
                ' already came from the database, so the duplicate check and the stock load are
                ' skipped.
                If sbbButtonBar.Buttons.Item("Exclui").Enabled = True Then Exit Sub
                If funProcuraOutroInventario(0, CInt(mskcdInventario.Text)) Then
                    supSMsgBox("Já existe um inventário em andamento para este Almoxarifado.", vbExclamation)
                    supVoltaCampo(mskcdAlmoxarifado)
                    Exit Sub
                End If
            Else
                lbldsAlmoxarifado.Caption = funProcuraDsAlmoxarifado(CShort(mskcdAlmoxarifado.Text))
                If sbbButtonBar.Buttons.Item("Exclui").Enabled = True Then Exit Sub
                ' An empty description from the lookup is taken to mean the warehouse does not
                ' exist.
                If lbldsAlmoxarifado.Caption = vbNullString Then
                    supSMsgBox("Almoxarifado não cadastrado.", vbExclamation)
                    supVoltaCampo(mskcdAlmoxarifado)
                    Exit Sub
                End If
                If funProcuraOutroInventario(CInt(mskcdAlmoxarifado.Text), CInt(mskcdInventario.Text)) Then
                    supSMsgBox("Já existe um inventário em andamento para este Almoxarifado.", vbExclamation)
                    supVoltaCampoComSSTab(SSTab, mskcdAlmoxarifado, 0)
                    Exit Sub
                End If
            End If

            ' For a single-warehouse inventory, the origin warehouse field of the operation area
            ' is fixed to this warehouse. For code 0 it is left for the user to choose.
            If Val(mskcdAlmoxarifado.Text) <> 0 Then
                mskcdAlmox.Enabled = False
                mskcdAlmox.Text = mskcdAlmoxarifado.Text
                mskcdAlmox.Description = lbldsAlmoxarifado.Caption
            End If

            ' Resets the array to a single unused slot 0. Rows are appended from index 1, so any
            ' previous load is discarded.
            ReDim locInventarioMaterial(0)
            locSQL.Clear()

            'criar uma recordset com os dados de todos os materiais cujos almoxarifados foram escolhidos
            locSQL.AppendLine("SELECT L.cdAlmoxarifado")
            locSQL.AppendLine("     , L.cdMaterial")
            locSQL.AppendLine("     , L.cdLocalFisicoReduzido")
            locSQL.AppendLine("     , L.sldQuantidade as sldQuantidadeLocalFisico")
            locSQL.AppendLine("     , S.sldQuantidade as sldQuantidadeMaterial")
            locSQL.AppendLine("     , P.inControleLocalFisico")
            locSQL.AppendLine("     , P.daMaterial")
            locSQL.AppendLine("     , ROUND(S.vlCustoMedio, 8) AS vlCustoMedio")
            locSQL.AppendLine("     ,P.inControleVencimento")
            locSQL.AppendLine("  FROM SaldoLocalFisico L")
            locSQL.AppendLine(" INNER JOIN Saldo S")
            locSQL.AppendLine("    ON S.cdAlmoxarifado = L.cdAlmoxarifado")
            locSQL.AppendLine("   AND S.cdMaterial = L.cdMaterial")
            locSQL.AppendLine(" INNER JOIN Produto P")
            locSQL.AppendLine("    ON P.cdMaterial = S.cdMaterial")
            ' Only stockable products are included. The value -1 is the numeric form of True that
            ' the Boolean flag uses.
            locSQL.AppendLine(" WHERE P.InEstocavel = -1")
            ' The warehouse filter is added only when a specific warehouse is chosen. With code 0,
            ' balances from every warehouse are loaded.
            If Val(mskcdAlmoxarifado.Text) <> 0 Then
                AppendLine(locSQL, " AND L.cdAlmoxarifado = {0}", mskcdAlmoxarifado.Text)
            End If
            ' The order by warehouse, material and physical location matches the order used when
            ' reloading saved items in mskcdInventario_Leave.
            locSQL.AppendLine(" ORDER BY L.cdAlmoxarifado")
            locSQL.AppendLine("        , L.cdMaterial")
            locSQL.AppendLine("        , L.cdLocalFisicoReduzido")

            If Not supCreateRecordset(locSQL.ToString, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, recInventario) Then
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If

            ' An empty result leaves the array with only slot 0 and returns to the field, so the
            ' grid is not refreshed.
            If recInventario.EOF Then
                supSMsgBox("Não existem Materiais no(s) Almoxarifado(s) informado(s) para ser inventariado.", vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If

            While recInventario.EOF = False
                ' The array grows by one per record. With 3 records it ends with UBound 3, and
                ' items sit at indexes 1 to 3.
                ReDim Preserve locInventarioMaterial(UBound(locInventarioMaterial) + 1)
                locI = UBound(locInventarioMaterial)
                locInventarioMaterial(locI).cdAlmoxarifado = recInventario("cdAlmoxarifado").Value
                locInventarioMaterial(locI).cdMaterial = recInventario("cdMaterial").Value
                locInventarioMaterial(locI).daMaterial = recInventario("daMaterial").Value
                locInventarioMaterial(locI).cdLocalFisico = recInventario("cdLocalFisicoReduzido").Value
                locInventarioMaterial(locI).inControleVencimento = recInventario("inControleVencimento").Value

                ' Products that control physical location take the balance of that location. The
                ' others take the warehouse-level balance from Saldo, which is repeated on every
                ' location row of the same material.
                If recInventario("inControleLocalFisico").Value Then
                    locInventarioMaterial(locI).qtdeMaterial = recInventario("sldQuantidadeLocalFisico").Value
                    ' sldOriginal keeps the starting balance, while qtdeMaterial is the value that
                    ' later operations may change. Both start equal.
                    locInventarioMaterial(locI).sldOriginal = recInventario("sldQuantidadeLocalFisico").Value
                Else
                    locInventarioMaterial(locI).qtdeMaterial = recInventario("sldQuantidadeMaterial").Value
                    locInventarioMaterial(locI).sldOriginal = recInventario("sldQuantidadeMaterial").Value
                End If

                locInventarioMaterial(locI).vlCustoMedio = recInventario("vlCustoMedio").Value
                ' New items start with no operation, no new location and an operation quantity of
                ' "0".
                locInventarioMaterial(locI).cdOperacao = ""
                locInventarioMaterial(locI).cdLocalFisicoNovo = ""
                locInventarioMaterial(locI).qtdeOperacao = "0"

                recInventario.MoveNext()
            End While

            recInventario.Close()
            ' Setting the recordset to Nothing after closing it keeps the Finally block from
            ' closing it a second time on the normal path.
            recInventario = Nothing
            ' Since slot 0 is unused, UBound equals the number of loaded items.
            trgInventarioMaterial.Rows = UBound(locInventarioMaterial)
            trgInventarioMaterial.Refresh(0)
            ' The start date is only enabled for a new inventory, so focus moves there only in
            ' that case.
            If mskdtInicio.Enabled = True Then
                supVoltaCampo(mskdtInicio)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Finally
            ' Closes the recordset on the early-exit and error paths, where it was not yet
            ' released.
            If recInventario IsNot Nothing Then recInventario.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Validates the destination warehouse of a warehouse-transfer operation. It must differ from
    ''' the origin in mskcdAlmox and must exist.
    ''' </summary>
    Public Sub mskcdAlmoxNovo_Leave()
        On Error GoTo TrataErro

        If supValidaCampo(mskcdAlmoxNovo) = False Then Exit Sub

        If supCampoPreenchido(mskcdAlmoxNovo) = False Then Exit Sub

        ' The comparison is on trimmed text, so codes are treated as equal only when their text
        ' matches exactly after trimming.
        If Trim(mskcdAlmox.Text) = Trim(mskcdAlmoxNovo.Text) Then
            supSMsgBox("Almoxarifado de origem e destino não podem ser o mesmo.", vbExclamation)
            supVoltaCampo(mskcdAlmoxNovo)
            Exit Sub
        End If

        lbldsAlmoxNovo.Caption = funProcuraDsAlmoxarifado(CShort(mskcdAlmoxNovo.Text))

        If lbldsAlmoxNovo.Caption = vbNullString Then
            supSMsgBox("Almoxarifado não cadastrado.", vbExclamation)
            supVoltaCampo(mskcdAlmoxNovo)
            Exit Sub
        End If

        Exit Sub

' Any runtime error shows the translated message and leaves the field without further checks.
TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume

    End Sub

    ''' <summary>
    ''' Loads the inventory typed in the field. If it exists, it fills the header, the item grid and
    ''' the lot/expiry records, then enables or locks editing depending on whether it is closed or
    ''' date-blocked. If it does not exist, the form is prepared for a new inventory starting at the
    ''' warehouse field.
    ''' </summary>
    Public Sub mskcdInventario_Leave()

        Dim intI As Integer
        Dim recRecordset As DAORecordset = Nothing
        Dim recInventarioMaterial As DAORecordset = Nothing

        Dim locCdAlmoxarifado As DAOField
        Dim locCdMaterial As DAOField
        Dim locDaMaterial As DAOField
        Dim locCdLocalFisico As DAOField
        Dim locCdOperacao As DAOField
        Dim locQtdeMaterial As DAOField
        Dim locCdLocalFisicoNovo As DAOField
        Dim locQtdeOperacao As DAOField
        Dim locVlCustoMedio As DAOField
        Dim locInControleVencimento As DAOField
        Dim locCdAlmoxarifadoNovo As DAOField


        Try
            If supValidaCampo(mskcdInventario) = False Then Exit Sub

            If supCampoPreenchido(mskcdInventario) = False Then Exit Sub

            ' The left join keeps inventories that have no commission. In that case
            ' NUMERO_PORTARIA and NOME_COMISSAO come back null and are shown as empty text further
            ' down.
            If Not supCreateRecordset(" SELECT INVENTARIO.*, CI.NUMERO_PORTARIA, CI.NOME_COMISSAO FROM INVENTARIO " &
                                  " LEFT JOIN COMISSAO_INVENTARIO CI ON CI.ID = INVENTARIO.ID_COMISSAO_INVENTARIO " &
                                  " WHERE CDINVENTARIO = " & CInt(mskcdInventario.Text), _
                                       0, _
                                       glbDatabase, _
                                       glbDataBaseODBC, _
                                       TipoRecordset.Snapshot, _
                                       glbPlataforma, _
                                       dynInventario) Then
                supVoltaCampo(mskcdInventario)
                Exit Sub
            End If

            ' An existing inventory locks its warehouse and start date. These fields can only be
            ' set when the inventory is created.
            If dynInventario.EOF = False Then
                sbbButtonBar.Buttons.Item("Imprime").Enabled = True
                mskcdAlmoxarifado.Enabled = False
                mskcdAlmoxarifado.Text = dynInventario("cdAlmoxarifado").Value
                lbldsAlmoxarifado.Caption = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)
                mskdtInicio.Enabled = False
                mskdtInicio.Text = dynInventario("dtInicio").Value
                txtnmResponsavel.Text = dynInventario("nmResponsavel").Value
                txtdsObservacao.Text = dynInventario("dsObservacao").Value
                txtnmResponsavel.Enabled = False
                mskComissao.Text = IIf(modRotinas.IsNull(dynInventario("NUMERO_PORTARIA").Value), "", dynInventario("NUMERO_PORTARIA").Value)
                mskComissao.Description = IIf(modRotinas.IsNull(dynInventario("NOME_COMISSAO").Value), "", dynInventario("NOME_COMISSAO").Value)


                ' A user without permission on the loaded inventory's warehouse has the whole form
                ' cleared, so none of the loaded data stays visible.
                If funPermissaoAlmoxarifado(mskcdAlmoxarifado.Text) = False Then
                    supSMsgBox("Acesso não permitido a este almoxarifado.", vbExclamation)
                    supLimpaForm(Me.Form)
                    Exit Sub
                End If


                If Not supCreateRecordset("SELECT I.*, P.daMaterial, p.inControleVencimento FROM InventarioMaterial AS I INNER JOIN PRODUTO AS P" & _
                                      "    ON I.cdMaterial = P.cdMaterial" & _
                                      " WHERE I.cdInventario = " & dynInventario("cdInventario").Value & _
                                      " ORDER BY I.cdAlmoxarifado, I.cdMaterial, I.cdLocalFisico", _
                                           0, _
                                           glbDatabase, _
                                           glbDataBaseODBC, _
                                           TipoRecordset.Snapshot, _
                                           glbPlataforma, _
                                           recInventarioMaterial) Then
                    supVoltaCampo(mskcdInventario)
                    Exit Sub
                End If

                ' The field objects are bound once, before the loop. Their Value follows the
                ' recordset's current row as MoveNext advances it, which avoids a lookup by name
                ' on every row.
                locCdAlmoxarifado = recInventarioMaterial("cdAlmoxarifado")
                locCdMaterial = recInventarioMaterial("cdMaterial")
                locDaMaterial = recInventarioMaterial("daMaterial")
                locCdLocalFisico = recInventarioMaterial("cdLocalFisico")
                locCdOperacao = recInventarioMaterial("cdOperacao")
                locQtdeMaterial = recInventarioMaterial("qtdeMaterial")
                locCdLocalFisicoNovo = recInventarioMaterial("cdLocalFisicoNovo")
                locQtdeOperacao = recInventarioMaterial("qtdeOperacao")
                locVlCustoMedio = recInventarioMaterial("vlCustoMedio")
                locInControleVencimento = recInventarioMaterial("inControleVencimento")
                locCdAlmoxarifadoNovo = recInventarioMaterial("cdAlmoxarifadoNovo")

                Do While recInventarioMaterial.EOF = False
                    ' Items are appended after whatever the array already holds, starting from its
                    ' current UBound.
                    ReDim Preserve locInventarioMaterial(UBound(locInventarioMaterial) + 1)
                    intI = UBound(locInventarioMaterial)
                    locInventarioMaterial(intI).cdAlmoxarifado = locCdAlmoxarifado.Value
                    locInventarioMaterial(intI).cdMaterial = locCdMaterial.Value
                    locInventarioMaterial(intI).daMaterial = locDaMaterial.Value
                    locInventarioMaterial(intI).cdLocalFisico = locCdLocalFisico.Value
                    locInventarioMaterial(intI).cdOperacao = locCdOperacao.Value
                    locInventarioMaterial(intI).qtdeMaterial = locQtdeMaterial.Value
                    locInventarioMaterial(intI).cdLocalFisicoNovo = locCdLocalFisicoNovo.Value
                    locInventarioMaterial(intI).qtdeOperacao = locQtdeOperacao.Value
                    ' The stored average cost is converted to Decimal, rounded to 8 places and
                    ' kept as text. This matches the ROUND(..., 8) used when stock is loaded
                    ' fresh.
                    locInventarioMaterial(intI).vlCustoMedio = CStr(Math.Round(CDec(locVlCustoMedio.Value), 8))
                    locInventarioMaterial(intI).inControleVencimento = locInControleVencimento.Value
                    locInventarioMaterial(intI).cdAlmoxarifadoNovo = locCdAlmoxarifadoNovo.Value

                    ' Rebuilds the starting balance from the saved quantity and the operation
                    ' code. For example, with qtdeMaterial 10 and qtdeOperacao 3, code 2 gives 10
                    ' - 3 = 7 and code 3 gives 10 + 3 = 13. Codes 1, 4 and 6 leave sldOriginal
                    ' unassigned.
                    Select Case locCdOperacao.Value
                        Case 0
                            'incluir material
                            'SldOriginal é a quantidade de material (saldo)
                            locInventarioMaterial(intI).sldOriginal = locQtdeMaterial.Value
                        Case 1
                            'acerto acrescentar
                            'SldOriginal é 0
                        Case 2
                            'acerto baixar
                            'SldOriginal é a quantidade de material - a qtdeOperacao + 0 (material que não está indo para outro local físico)(qtdeOperacao também é 0)
                            locInventarioMaterial(intI).sldOriginal = Val(locQtdeMaterial.Value) - Val(locQtdeOperacao.Value)
                        Case 3
                            'transferir local físico
                            'SldOriginal é a quantidade de material + as unidades que estão transferindo de um lf para outro
                            locInventarioMaterial(intI).sldOriginal = Val(locQtdeMaterial.Value) + Val(locQtdeOperacao.Value)
                        Case 4
                            'alterar saldo entre lotes
                            'SldOriginal é 0
                        Case 5
                            'transferir almoxarifado
                            'SldOriginal é a quantidade
                            locInventarioMaterial(intI).sldOriginal = locQtdeMaterial.Value
                        Case 6
                            'alterar saldo
                            'SldOriginal é 0
                    End Select

                    recInventarioMaterial.MoveNext()
                Loop

                recInventarioMaterial.Close()
                trgInventarioMaterial.Rows = UBound(locInventarioMaterial)
                trgInventarioMaterial.Refresh(0)

                ' Selects the first item when at least one exists. With no items, UBound is 0 and
                ' no row is selected.
                If UBound(locInventarioMaterial) > 0 Then
                    trgInventarioMaterial.RowIndex = 1
                End If

                ' Loads the lot, expiry and manufacture-date records saved for this inventory into
                ' locMaterialVencimento. They are appended after its current contents, in the same
                ' way as the items.
                clsSQL.Consulta("SELECT * FROM MovimentoVencimentoInventario " &
                                " WHERE cdInventario = " & dynInventario("cdInventario").Value &
                                " ORDER BY cdMaterial, cdLocalFisico", recRecordset, 512)
                Do While recRecordset.EOF = False
                    ReDim Preserve locMaterialVencimento(UBound(locMaterialVencimento) + 1)
                    intI = UBound(locMaterialVencimento)
                    locMaterialVencimento(intI).cdAlmoxarifado = recRecordset("cdAlmoxarifado").Value
                    locMaterialVencimento(intI).cdMaterial = recRecordset("cdMaterial").Value
                    locMaterialVencimento(intI).cdLocalFisico = recRecordset("cdLocalFisico").Value
                    locMaterialVencimento(intI).lote = recRecordset("nrLote").Value
                    locMaterialVencimento(intI).dtValidade = recRecordset("dtValidade").Value
                    locMaterialVencimento(intI).dtFabricacao = recRecordset("DATA_FABRICACAO").Value
                    locMaterialVencimento(intI).qtdeMaterial = recRecordset("sldQuantidade").Value

                    recRecordset.MoveNext()
                Loop

                recRecordset.Close()

                ' An empty end date means the inventory is still open. Any end date marks it as
                ' closed, with glfEncerrado set to -1, and this drives the locking further down.
                mskdtFinal.Text = If(modRotinas.IsNull(dynInventario("dtFim")), "", dynInventario("dtFim").Value)

                If String.IsNullOrEmpty(mskdtFinal.Text) Then
                    glfEncerrado = 0
                Else
                    glfEncerrado = -1
                End If

                ' A missing reason shows code 0 with an empty description. The description lookup
                ' is called only when a code exists.
                mskcdMotivo.Text = If(modRotinas.IsNull(dynInventario("cdMotivo")), 0, dynInventario("cdMotivo").Value)
                mskcdMotivo.Description = If(modRotinas.IsNull(dynInventario("cdMotivo")), "", funProcuraDsMotivo(CInt(dynInventario("cdMotivo").Value)))

                txtobsAcerto.Text = dynInventario("dsObservacaoAcerto").Value

                ' The items are added in the order of the operation codes 0 to 6 used in the
                ' Select Case above. "Transferir Almoxarifado" is added only for a general
                ' inventory (warehouse 0). For a single warehouse, "Alterar Saldo" therefore takes
                ' the list position of code 5 instead of 6.
                cboOperacao.Clear()
                cboOperacao.AddItem("Incluir Material", -1)
                cboOperacao.AddItem("Acerto Acrescentar", -1)
                cboOperacao.AddItem("Acerto Baixar", -1)
                cboOperacao.AddItem("Transferir Local Físico", -1)
                cboOperacao.AddItem("Alterar Saldo entre Lotes", -1)

                ' An empty warehouse text counts as 0, so it is treated as a general inventory.
                If (If(String.IsNullOrEmpty(mskcdAlmoxarifado.Text), 0, mskcdAlmoxarifado.Text)) = 0 Then
                    cboOperacao.AddItem("Transferir Almoxarifado", -1)
                End If

                cboOperacao.AddItem("Alterar Saldo", -1)


                ' A single-warehouse inventory fixes the operation origin to its own warehouse. A
                ' general one clears the field and lets the user pick an origin for each
                ' operation.
                If (If(String.IsNullOrEmpty(mskcdAlmoxarifado.Text), 0, mskcdAlmoxarifado.Text)) <> 0 Then
                    mskcdAlmox.Text = mskcdAlmoxarifado.Text
                    mskcdAlmox.Description = lbldsAlmoxarifado.Caption
                    mskcdAlmox.Enabled = False
                Else
                    mskcdAlmox.Clear()
                    mskcdAlmox.Enabled = True
                End If
                ' The book number and first page are filled only when stored, so null values leave
                ' the fields as they were.
                If modRotinas.IsNull(dynInventario("nrLivro")) = False Then
                    msknrLivro.Text = dynInventario("nrLivro").Value
                End If
                If modRotinas.IsNull(dynInventario("nrPaginaInicial")) = False Then
                    msknrPaginaInicial.Text = dynInventario("nrPaginaInicial").Value
                End If
            Else
                ' An inventory code that is not found is treated as a new, open inventory.
                glfEncerrado = 0
            End If

            ' The inventory code is locked after either outcome, so this handler does not run
            ' again for another code until the form is reset.
            mskcdInventario.Enabled = False

            ' A closed inventory disables saving, deleting and every editing control. It leaves
            ' only the grid, on tab 1, and printing available.
            If glfEncerrado Then
                sbbButtonBar.Buttons.Item("Exclui").Enabled = False
                sbbButtonBar.Buttons.Item("Grava").Enabled = False
                supSMsgBox("Este inventário já foi encerrado." & Chr(13) & "Somente é possível a impressão.", vbInformation)
                picAbertura.Enabled = False
                txtdsObservacao.Enabled = False
                mskcdMaterial.Enabled = False
                mskcdLocalFisicoAtual.Enabled = False
                txtqtdeMaterialAtual.Enabled = False
                cboOperacao.Enabled = False
                lblOperacao.Enabled = False
                mskcdLocalFisicoNovo.Enabled = False
                txtqtdeMaterialOperacao.Enabled = False
                txtvlCustoMedio.Enabled = False
                mskcdAlmoxNovo.Enabled = False
                cmdLimpa.Enabled = False
                mskdtFinal.Enabled = False
                mskcdMotivo.Enabled = False
                txtobsAcerto.Enabled = False
                picEncerramento.Enabled = False
                supVoltaCampoComSSTab(SSTab, trgInventarioMaterial, 1)
            Else
                sbbButtonBar.Buttons.Item("Grava").Enabled = True
                fraLivroInventario.Enabled = True

                If dynInventario.EOF = False Then
                    sbbButtonBar.Buttons.Item("Exclui").Enabled = True

                    'VERIFICAÇÃO SE AS DATAS DO INVENTÁRIO E MOVIMENTO NÃO ESTÃO BLOQUEADAS
                    If Not funVerificaDtBloqueio(mskcdAlmoxarifado.Text, VB6Methods.CDate6(dynInventario("dtInicio").Value), True) Then
                        locBloqueado = -1
                        sbbButtonBar.Buttons.Item("Grava").Enabled = False
                        sbbButtonBar.Buttons.Item("Exclui").Enabled = False
                    End If

                    supVoltaCampo(mskComissao)
                Else
                    supVoltaCampo(mskcdAlmoxarifado)
                End If

                ' The warehouse field stays enabled only for a new inventory, so focus goes to it
                ' on tab 0. For an existing one, focus stays on the commission field.
                If mskcdAlmoxarifado.Enabled = True Then
                    supVoltaCampoComSSTab(SSTab, mskcdAlmoxarifado, 0)
                End If
            End If

        Catch ex As Exception
            ExibeException(Nothing)
        End Try

    End Sub

End Class
#End Region
