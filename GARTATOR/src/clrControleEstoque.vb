' Drives a stock-control parameter screen for one product at a time. The user picks a product in
' mskcdProduto; its Leave handler validates the product, locks the field and loads two grids. Save
' or Delete then writes or removes both sets of parameters and clears the screen. The quantity
' grid trgMaterial is a virtual grid over glbControleEstoque and is persisted with direct SQL on
' PARAMETROESTOQUE. The monthly-consumption grid trgParametrosMensais sits over listaParametros
' and is persisted through ParametroControleEstoqueRepository inside a transaction. Both grids
' share one pattern: Fetch supplies cell text, CellValidate checks edits and writes them back,
' CellWillChange locks a warehouse code once it is set, and RowInsert, RowDelete and Leave keep
' the backing store and the grid's Rows count in step.
Imports SULibrary
Imports [AS].Comum
Imports CM.Comum
Imports SUControls
Imports VBLibrary

Public Class clrControleEstoque
    Inherits SUControlador

#Region "Declaracoes"
    ''' <summary>
    ''' Backing store for the quantity grid. Slot 0 is a placeholder that is never shown, so grid
    ''' row r reads element r and the row count always equals UBound. A product with two saved
    ''' warehouses gives UBound 2 and two grid rows.
    ''' </summary>
    Dim glbControleEstoque() As typControleEstoque
    ''' <summary>
    ''' True until the first paint after construction, so supLimpaForm runs only once.
    ''' </summary>
    Private locPrimeiraVez As Boolean
    ''' <summary>
    ''' Backing store for the monthly grid, indexed from 0. Grid row r maps to element r - 1, so the
    ''' first grid row is listaParametros(0).
    ''' </summary>
    Private listaParametros As List(Of ParametroControleEstoque)
    ''' <summary>
    ''' Used to read, delete and insert the monthly parameters for the selected material.
    ''' </summary>
    Private repositorioParametros As ParametroControleEstoqueRepository

    Public WithEvents mskcdProduto As ISUMask
    Public WithEvents lblProduto As ISULabel
    Public WithEvents trgMaterial As ISUGrid
    Public WithEvents sbbButtonBar As ISUButtonBar
    Public WithEvents trgParametrosMensais As ISUGrid
    Public WithEvents SuTab1 As ISUSSTab

    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)
        ' Arms the one-time form clearing done in Form_Paint.
        locPrimeiraVez = True
    End Sub
#End Region

    Sub Form_Load()
        Try
            ' Starts the quantity store with only the unused slot 0, which means zero grid rows.
            ReDim glbControleEstoque(0)
            listaParametros = New List(Of ParametroControleEstoque)
            repositorioParametros = New ParametroControleEstoqueRepository()

            Call subInicializaForm(Form)

            Call supTornaLabelTransparente(Form)

            Call supAtribuiPermissaoBotoes(Form)

            ' Save and Delete stay off until mskcdProduto_Leave accepts a product. Because these
            ' lines come after the permission step, they decide the final state of these two
            ' buttons.
            sbbButtonBar.Buttons("Grava").Enabled = False
            sbbButtonBar.Buttons("Exclui").Enabled = False

        Catch exErro As Exception
            ExibeErroTraduzido()
        End Try
    End Sub

    Sub Form_Paint()
        Try
            ' Paint can fire many times, so the flag limits the form clearing to the first one.
            If locPrimeiraVez Then
                locPrimeiraVez = False
                Call supLimpaForm(Form)
            End If

        Catch exErro As Exception
            ExibeErroTraduzido()
        End Try

    End Sub

    Sub mskcdProduto_ButtonClick()
        Try
            ' Opens a paged lookup. An empty glbItemSelect means the user picked nothing, and the
            ' field is left as it was.
            Call sugConsultaTabelaPaginada(Form, 12, False)
            If glbItemSelect = "" Then Exit Sub

            mskcdProduto.Text = glbItemSelect

            ' Moves focus out of the field so the same Leave validation runs as after typing a
            ' code by hand.
            SendKeys("{TAB}", False)
        Catch exErro As Exception
            ExibeErroTraduzido()
        End Try
    End Sub

    Sub mskcdProduto_Leave()
        Try
            If Not supValidaCampo(mskcdProduto) Then Exit Sub
            If Not supCampoPreenchido(mskcdProduto) Then Exit Sub

            mskcdProduto.Text = Trim(mskcdProduto.Text)

            ' Text longer than six characters, or text that is not numeric, is treated as another
            ' kind of material code and resolved through funProcuraCdMaterialFabrica. For example,
            ' "1234567" goes to that lookup, while "123" skips it and is used as the product code
            ' directly.
            If VB6Methods.Len6(mskcdProduto.Text) > 6 Or Not VB6Methods.IsNumeric6(mskcdProduto.Text) Then
                glbRetorno = funProcuraCdMaterialFabrica(mskcdProduto.Text, 0)
                If glbRetorno <> "" Then
                    mskcdProduto.Text = glbRetorno
                Else
                    supSMsgBox("Produto não cadastrado.", vbOKOnly + vbExclamation)
                    supVoltaCampo(mskcdProduto)
                    Exit Sub
                End If
            Else
                ' Numeric text that evaluates to zero, such as "0" or "000", counts as empty for
                ' this required field and is cleared.
                If val(mskcdProduto.Text) = 0 Then
                    supVoltaCampo(mskcdProduto)
                    mskcdProduto.Clear()
                    supSMsgBox("Este campo tem conteúdo obrigatório.", vbOKOnly + vbExclamation)
                    Exit Sub
                End If
            End If

            ' The description lookup works on the numeric code, so by this point the text must
            ' hold digits, either typed or returned by the lookup above. An empty description
            ' means no such product exists.
            lblProduto.Caption = funProcuraDaProduto(CInt(mskcdProduto.Text), 0, 0)
            If lblProduto.Caption = "" Then
                supSMsgBox("Produto não cadastrado !", vbOKOnly + vbExclamation)
                supVoltaCampo(mskcdProduto)
                Exit Sub
            Else
                ' Once a product is accepted, its field and label are locked. Both grids then stay
                ' tied to this one product until sbbButtonBar_Limpa enables the field again.
                sbbButtonBar.Buttons("Grava").Enabled = True
                sbbButtonBar.Buttons("Exclui").Enabled = True
                mskcdProduto.Enabled = False
                lblProduto.Enabled = False
            End If

            ' The quantity parameters load first. If their query fails, the monthly parameters are
            ' not loaded and focus returns to the product field.
            If Not CarregarParametrosControlePorQuantidade() Then
                Exit Sub
            End If

            Call CarregarParametrosControlePorConsumoMensal()

        Catch exErro As Exception
            ExibeErroTraduzido()
        End Try
    End Sub

    ''' <summary>
    ''' Replaces listaParametros with the repository's rows for the current product, then sizes the
    ''' grid to match. Any exception is reported here and the function returns False.
    ''' </summary>
    Private Function CarregarParametrosControlePorConsumoMensal() As Boolean
        Try
            listaParametros = repositorioParametros.Consultar(CInt(mskcdProduto.Text), Nothing)

            ' Setting the row count is enough to fill the grid. The grid then calls
            ' trgParametrosMensais_Fetch for each cell, which reads listaParametros(Row - 1).
            trgParametrosMensais.Rows = listaParametros.Count

            trgParametrosMensais.Refresh(0)

            Return True
        Catch exErro As Exception
            ExibeErroTraduzido()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Appends one glbControleEstoque entry per PARAMETROESTOQUE row of the product, then sizes
    ''' trgMaterial to match. This function has no error handler of its own, so exceptions reach the
    ''' Try in mskcdProduto_Leave.
    ''' </summary>
    Private Function CarregarParametrosControlePorQuantidade() As Boolean

        Dim rscCarrega As DAORecordset


        If Not supCreateRecordset("SELECT * FROM PARAMETROESTOQUE " & _
                               " WHERE cdMaterial = " & CInt(mskcdProduto.Text), 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RS_SNAPSHOT, glbPlataforma,
                               rscCarrega) Then
            supVoltaCampo(mskcdProduto)
            Return False
        End If

        Do While Not rscCarrega.EOF
            ' Each record is appended at UBound + 1, so the first record lands at index 1 and slot
            ' 0 stays unused.
            ReDim Preserve glbControleEstoque(VB6ArrayMethods.UBound6(glbControleEstoque, 1) + 1)
            glbControleEstoque(VB6ArrayMethods.UBound6(glbControleEstoque, 1)).cdAlmoxarifado = rscCarrega("cdAlmoxarifado").Value
            glbControleEstoque(VB6ArrayMethods.UBound6(glbControleEstoque, 1)).cdMaterial = rscCarrega("cdMaterial").Value
            ' Warehouse code 0 stands for the general control row. It gets the fixed description
            ' "Controle Geral" and needs no warehouse lookup, the same rule used in CellValidate
            ' and ObtemDescricaoAlmoxarifado.
            If rscCarrega("cdAlmoxarifado").Value = 0 Then
                glbControleEstoque(VB6ArrayMethods.UBound6(glbControleEstoque, 1)).dsAlmoxarifado = "Controle Geral"
            Else
                glbControleEstoque(VB6ArrayMethods.UBound6(glbControleEstoque, 1)).dsAlmoxarifado = funProcuraDsAlmoxarifado(CShort(rscCarrega("cdAlmoxarifado").Value))
            End If
            glbControleEstoque(VB6ArrayMethods.UBound6(glbControleEstoque, 1)).QtdeEstoqueMaximo = rscCarrega("QtdeEstoqueMaximo").Value
            glbControleEstoque(VB6ArrayMethods.UBound6(glbControleEstoque, 1)).QtdeEstoqueMedio = rscCarrega("QtdeEstoqueMedio").Value
            glbControleEstoque(VB6ArrayMethods.UBound6(glbControleEstoque, 1)).QtdeEstoqueMinimo = rscCarrega("QtdeEstoqueMinimo").Value
            glbControleEstoque(VB6ArrayMethods.UBound6(glbControleEstoque, 1)).PerReposicao = rscCarrega("PerReposicao").Value

            rscCarrega.MoveNext()
        Loop
        rscCarrega.Close()


        ' Rows is set to UBound, not UBound + 1, because slot 0 is not shown. A product with no
        ' rows gives 0 grid rows.
        trgMaterial.Rows = VB6ArrayMethods.UBound6(glbControleEstoque, 1)
        trgMaterial.Refresh(0)

        Return True

    End Function

    Sub sbbButtonBar_Exclui()
        Try
            ' Proceeds only when the user confirms with Yes. Any other answer leaves every
            ' parameter untouched.
            If val(supFMsgBox("Deseja excluir a parametrização de controle de estoque para todos os almoxatifado?", vbQuestion + vbYesNo, 0)) <> vbYes Then Exit Sub

            ' Removes the product's quantity parameters for every warehouse in one statement.
            glbSQL = "DELETE PARAMETROESTOQUE"
            glbSQL = glbSQL & " WHERE CDMATERIAL = " & CInt(mskcdProduto.Text)


            ' If the quantity delete fails, the monthly parameters are not deleted and the screen
            ' is not cleared.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RS_EXECUTE, glbPlataforma) Then
                Exit Sub
            End If

            ' The monthly parameters are deleted through the repository after the SQL delete
            ' succeeds, and then the screen is reset.
            Call repositorioParametros.ExcluirTodosDoMaterial(CInt(mskcdProduto.Text))
            Call sbbButtonBar_Limpa()

        Catch exErro As Exception
            ExibeErroTraduzido()
        End Try
    End Sub

    Sub sbbButtonBar_Grava()
        Try
            ' Quantity parameters are saved first. If they fail, nothing of the monthly set is
            ' written. If the quantity save succeeds and the monthly save then fails validation,
            ' the quantity rows are already rewritten in the database while the screen keeps its
            ' data.
            If Not GravarParametrosPorQuantidade() Then
                Exit Sub
            End If

            If Not GravarParametrosPorConsumoMensal() Then
                Exit Sub
            End If

            Call sbbButtonBar_Limpa()

        Catch exErro As Exception
            ExibeErroTraduzido()
        End Try
    End Sub


    ''' <summary>
    ''' Rewrites the product's PARAMETROESTOQUE rows from glbControleEstoque. It returns False after
    ''' showing a message when validation or any SQL step fails.
    ''' </summary>
    Private Function GravarParametrosPorQuantidade() As Boolean
        Dim locValidacao As Boolean

        ' A lone row with all three quantities blank means "no quantity parameters". In that case
        ' only the delete runs, and its success becomes the result.
        If NaoInformouParametrosPorQuantidade() Then
            Return supCreateRecordset("DELETE PARAMETROESTOQUE" & _
                                " WHERE CDMATERIAL = " & CInt(mskcdProduto.Text),
                                0, glbDatabase, glbDataBaseODBC, TipoRecordset.RS_EXECUTE, glbPlataforma)
        End If

        ' Rejects the whole save when any row has all three quantities blank, or has a minimum
        ' without a reposition percentage. A row holding "0" in all three is not blank, so it
        ' passes here, but the insert loop below skips it.
        For i = 1 To VB6ArrayMethods.UBound6(glbControleEstoque, 1)
            If glbControleEstoque(i).QtdeEstoqueMaximo = "" And _
               glbControleEstoque(i).QtdeEstoqueMedio = "" And _
               glbControleEstoque(i).QtdeEstoqueMinimo = "" Then
                locValidacao = True
                Exit For
            ElseIf glbControleEstoque(i).QtdeEstoqueMinimo <> "" And _
                    glbControleEstoque(i).PerReposicao = "" Then
                locValidacao = True
                Exit For
            End If
        Next

        If locValidacao Then
            supSMsgBox("Valor inválido.", vbOKOnly + vbExclamation)
            supVoltaCampo(trgMaterial)
            Return False
        End If

        ' Two rows with the same warehouse code, for example two rows with code 0, block the save.
        If ExisteParametrosPorQuantidadeComDuplicidadeDeAlmoxarifado() Then
            supSMsgBox("Há parâmetros por quantidade duplicados para um ou mais almoxarifados.", vbOKOnly + vbExclamation)
            supVoltaCampo(trgMaterial)
            Return False
        End If

        ' The product's rows are deleted and then reinserted, so rows removed from the grid
        ' disappear from the table as well.
        If Not supCreateRecordset("DELETE PARAMETROESTOQUE" & _
                                " WHERE CDMATERIAL = " & CInt(mskcdProduto.Text),
                                0, glbDatabase, glbDataBaseODBC, TipoRecordset.RS_EXECUTE, glbPlataforma) Then
            Return False
        End If

        For j = 1 To VB6ArrayMethods.UBound6(glbControleEstoque, 1)
            ' Only rows with at least one quantity greater than zero are inserted. For example,
            ' Max "0", Med "0" and Min "5" is inserted, while "0", "0", "0" is dropped.
            If val(glbControleEstoque(j).QtdeEstoqueMaximo) > 0 Or _
                val(glbControleEstoque(j).QtdeEstoqueMedio) > 0 Or _
                val(glbControleEstoque(j).QtdeEstoqueMinimo) > 0 Then

                ' The quantity and percentage fields go through fugAjustaCampoSQL as decimals. The
                ' two codes are concatenated as they are stored.
                If Not supCreateRecordset(" INSERT INTO PARAMETROESTOQUE (cdAlmoxarifado,cdMaterial,qtdeEstoqueMaximo,qtdeEstoqueMedio,qtdeEstoqueMinimo,perReposicao) " & _
                                      " VALUES (" & glbControleEstoque(j).cdAlmoxarifado & ", " & _
                                      glbControleEstoque(j).cdMaterial & ", " & _
                                      fugAjustaCampoSQL(glbControleEstoque(j).QtdeEstoqueMaximo, enuContainerDataType.CDT_DECIMAL, False) & ", " & _
                                      fugAjustaCampoSQL(glbControleEstoque(j).QtdeEstoqueMedio, enuContainerDataType.CDT_DECIMAL, False) & ", " & _
                                      fugAjustaCampoSQL(glbControleEstoque(j).QtdeEstoqueMinimo, enuContainerDataType.CDT_DECIMAL, False) & ", " & _
                                      fugAjustaCampoSQL(glbControleEstoque(j).PerReposicao, enuContainerDataType.CDT_DECIMAL, False) & ") ", _
                                      0, glbDatabase, glbDataBaseODBC, TipoRecordset.RS_EXECUTE, glbPlataforma) Then
                    ' An insert failure returns False. Rows inserted before it stay in place.
                    Return False
                End If
            End If
        Next

        Return True
    End Function


    ''' <summary>
    ''' Compares every pair of rows 1..UBound by warehouse code. With codes 0, 3, 0, the pair i = 1,
    ''' j = 3 matches and the result is True. With a single row the outer loop does not run and the
    ''' result is False.
    ''' </summary>
    Private Function ExisteParametrosPorQuantidadeComDuplicidadeDeAlmoxarifado() As Boolean
        Dim i As Short
        Dim j As Short

        For i = 1 To VB6ArrayMethods.UBound6(glbControleEstoque, 1) - 1
            For j = i + 1 To VB6ArrayMethods.UBound6(glbControleEstoque, 1)
                If glbControleEstoque(i).cdAlmoxarifado = glbControleEstoque(j).cdAlmoxarifado Then
                    Return True
                End If
            Next
        Next

        Return False
    End Function


    Private Function NaoInformouParametrosPorQuantidade() As Boolean
        Dim controleEstoque As typControleEstoque

        ' Reads the last element. With zero rows this is placeholder slot 0, but the count check
        ' below then fails, so an empty grid returns False and the save continues with the delete
        ' and no inserts.
        controleEstoque = glbControleEstoque(VB6ArrayMethods.UBound6(glbControleEstoque, 1))
        With controleEstoque
            ' Counts as "nothing entered" only when there is exactly one row and its three
            ' quantities are all blank. The product's rows are then deleted, nothing is inserted,
            ' and the save succeeds.
            If VB6ArrayMethods.UBound6(glbControleEstoque, 1) = 1 Then
                Return .QtdeEstoqueMaximo = "" And .QtdeEstoqueMedio = "" And .QtdeEstoqueMinimo = ""
            End If
        End With

        Return False
    End Function


    ''' <summary>
    ''' Validates the monthly rows, checks them for duplicate warehouses, then replaces the
    ''' product's stored set inside a transaction.
    ''' </summary>
    Private Function GravarParametrosPorConsumoMensal() As Boolean
        If Not ValidarParametrosControleEstoqueMensal() Then
            supSMsgBox("Há valores de parâmetros por consumo mensal inválidos.", vbOKOnly + vbExclamation)
            supVoltaCampo(trgMaterial)
            Return False
        End If

        If ExisteParametrosMensaisComDuplicidadeDeAlmoxarifado() Then
            supSMsgBox("Há parâmetros por consumo mensal duplicados para um ou mais almoxarifados.", vbOKOnly + vbExclamation)
            supVoltaCampo(trgMaterial)
            Return False
        End If


        ' Deleting all of the material's rows and reinserting the list happens as one unit, so a
        ' failed insert does not leave the set half rewritten.
        supBeginTrans()
        Try
            Call repositorioParametros.ExcluirTodosDoMaterial(CInt(mskcdProduto.Text))
            For Each parametroControle In listaParametros
                Call repositorioParametros.Inserir(parametroControle)
            Next
            supCommitTrans()
        Catch ex As Exception
            ' Rolls back and rethrows. The Catch in sbbButtonBar_Grava then shows the error, and
            ' the screen is not cleared.
            supRollback()
            Throw
        End Try

        Return True
    End Function


    ''' <summary>
    ''' Each row must pass its own ValidarDados check. The first failure rejects the whole set. An
    ''' empty list passes.
    ''' </summary>
    Private Function ValidarParametrosControleEstoqueMensal() As Boolean
        For Each parametro In listaParametros
            If Not parametro.ValidarDados() Then
                Return False
            End If
        Next

        Return True
    End Function

    Sub sbbButtonBar_Limpa()
        Try
            ' Resets both backing stores to empty, using the same placeholder-only state that
            ' Form_Load sets, then empties both grids.
            ReDim glbControleEstoque(0)
            Call listaParametros.Clear()

            trgMaterial.Rows = 0
            trgMaterial.Refresh(0)

            trgParametrosMensais.Rows = 0
            trgParametrosMensais.Refresh(0)

            lblProduto.Caption = ""
            lblProduto.Enabled = True
            mskcdProduto.Text = ""
            mskcdProduto.Enabled = True
            ' On the desktop, focus is set directly on the control. In any other environment it is
            ' returned through supVoltaCampo.
            If supAmbienteDesktop() Then
                CObj(mskcdProduto).SetFocus()
            Else
                supVoltaCampo(mskcdProduto)
            End If

            ' Returns to the first tab, the quantity grid, so SuTab1_Click sees a consistent
            ' state.
            SuTab1.Tab = 0

            ' Locks Save and Delete again until another product is accepted.
            sbbButtonBar.Buttons("Grava").Enabled = False
            sbbButtonBar.Buttons("Exclui").Enabled = False
        Catch exErro As Exception
            ExibeErroTraduzido()
        End Try
    End Sub

#Region "Grid de Parametros por Quantidade"

    Sub trgMaterial_CellChange()
        Try
            supTGCellChange(trgMaterial)
        Catch exErro As Exception
            ExibeErroTraduzido()
        End Try
    End Sub

    Sub trgMaterial_ButtonClick()
        Try
            ' The lookup applies only to column 1, the warehouse code column, as listed in
            ' GridColumnNamesTrgMaterial.
            If trgMaterial.ColumnIndex <> 1 Then
                Exit Sub
            End If

            funConsultaTabela(16, "", False)
            If glbItemSelect = "" Then Exit Sub

            ' Puts the selected code into the current cell. The TAB that follows moves on, so
            ' CellValidate checks the code.
            supTGItemSelect(trgMaterial)

            SendKeys("{TAB}", False)

            ' Clears the shared selection so a later lookup does not see this value as a new pick.
            glbItemSelect = VB6VariantMethods.Null6

        Catch exErro As Exception
            ExibeErroTraduzido()
        End Try
    End Sub


    ''' <summary>
    ''' Removes the glbControleEstoque entry for the deleted grid row. Every later entry shifts down
    ''' one place, then the array shrinks by one. With rows 1..3 and Row = 2, element 3 is copied to
    ''' 2 and UBound becomes 2.
    ''' </summary>
    Sub trgMaterial_RowDelete(ByVal Row As Integer)
        Dim i As Short

        Try
            If Row > 0 Then
                ' The upper bound is the grid's Rows, which equals UBound as long as the two are
                ' kept in step.
                For i = Row + 1 To trgMaterial.Rows
                    glbControleEstoque(i - 1).cdAlmoxarifado = glbControleEstoque(i).cdAlmoxarifado
                    glbControleEstoque(i - 1).cdMaterial = glbControleEstoque(i).cdMaterial
                    glbControleEstoque(i - 1).dsAlmoxarifado = glbControleEstoque(i).dsAlmoxarifado
                    glbControleEstoque(i - 1).QtdeEstoqueMaximo = glbControleEstoque(i).QtdeEstoqueMaximo
                    glbControleEstoque(i - 1).QtdeEstoqueMedio = glbControleEstoque(i).QtdeEstoqueMedio
                    glbControleEstoque(i - 1).QtdeEstoqueMinimo = glbControleEstoque(i).QtdeEstoqueMinimo
                    glbControleEstoque(i - 1).PerReposicao = glbControleEstoque(i).PerReposicao
                Next i

                ReDim Preserve glbControleEstoque(VB6ArrayMethods.UBound6(glbControleEstoque, 1) - 1)

                ' When the last row is deleted, a blank row is added back. RowInsert itself does
                ' nothing while no product is selected.
                If VB6ArrayMethods.UBound6(glbControleEstoque, 1) = 0 Then
                    trgMaterial_RowInsert(Row)
                Else
                    trgMaterial.Rows = VB6ArrayMethods.UBound6(glbControleEstoque, 1)
                    Call trgMaterial.Refresh(0)
                End If
            End If
        Catch exErro As Exception
            ExibeErroTraduzido()
        End Try
    End Sub

    ''' <summary>
    ''' Virtual-grid callback. The grid asks for each cell's text, and the text comes straight from
    ''' glbControleEstoque(Row), with no offset because slot 0 is unused.
    ''' </summary>
    Sub trgMaterial_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgMaterial.Fetch
        Try
            Select Case col
                Case GridColumnNamesTrgMaterial.cdAlmoxarifado
                    Value = glbControleEstoque(Row).cdAlmoxarifado
                Case GridColumnNamesTrgMaterial.dsAlmoxarifado
                    Value = glbControleEstoque(Row).dsAlmoxarifado
                Case GridColumnNamesTrgMaterial.quantidadeEstoqueMaximo
                    Value = glbControleEstoque(Row).QtdeEstoqueMaximo
                Case GridColumnNamesTrgMaterial.quantidadeEstoqueMedio
                    Value = glbControleEstoque(Row).QtdeEstoqueMedio
                Case GridColumnNamesTrgMaterial.quantidadeEstoqueMinimo
                    Value = glbControleEstoque(Row).QtdeEstoqueMinimo
                Case GridColumnNamesTrgMaterial.percentualReposicao
                    Value = glbControleEstoque(Row).PerReposicao
            End Select
        Catch exErro As Exception
            ExibeErroTraduzido()
        End Try
    End Sub

    ''' <summary>
    ''' Appends an empty entry and grows the grid by one row. Without a product, no row is added, so
    ''' every row belongs to the selected product.
    ''' </summary>
    Sub trgMaterial_RowInsert(ByVal Row As Integer)
        Try
            If Trim(mskcdProduto.Text) = "" Then Exit Sub

            ReDim Preserve glbControleEstoque(VB6ArrayMethods.UBound6(glbControleEstoque, 1) + 1)
            trgMaterial.Rows = VB6ArrayMethods.UBound6(glbControleEstoque, 1)
            trgMaterial.Refresh(0)

        Catch exErro As Exception
            ExibeErroTraduzido()
        End Try
    End Sub

    Sub trgMaterial_KeyPress(ByRef KeyAscii As Short)
        Try
            ' Key codes 48 through 58 pass, which includes the digits 0 to 9. Backspace also
            ' passes. Any other key is cancelled by setting KeyAscii to 0.
            If KeyAscii < 48 Or KeyAscii > 58 Then
                If KeyAscii <> vbKeyBack Then
                    KeyAscii = 0
                End If
            End If
        Catch exErro As Exception
            ExibeErroTraduzido()
        End Try
    End Sub

    ''' <summary>
    ''' On leaving the grid, a trailing row with no warehouse code is dropped. The drop happens only
    ''' when more than one row exists, so the grid always keeps at least one row. With three rows
    ''' and row 3 blank, UBound becomes 2.
    ''' </summary>
    Sub trgMaterial_Leave()
        Try
            If Not supValidaCampo(trgMaterial) Then Exit Sub

            If glbControleEstoque(VB6ArrayMethods.UBound6(glbControleEstoque, 1)).cdAlmoxarifado = "" And VB6ArrayMethods.UBound6(glbControleEstoque, 1) > 1 Then
                ReDim Preserve glbControleEstoque(VB6ArrayMethods.UBound6(glbControleEstoque, 1) - 1)
                trgMaterial.Rows = VB6ArrayMethods.UBound6(glbControleEstoque, 1)
                trgMaterial.Refresh(0)
            End If
        Catch exErro As Exception
            ExibeErroTraduzido()
        End Try
    End Sub

    Sub trgMaterial_RowChange() Handles trgMaterial.RowChange
        Try
            ' The lookup button appears only while the row's warehouse code is blank, because
            ' CellWillChange blocks edits to a code once it is set.
            trgMaterial.Column(GridColumnNamesTrgMaterial.cdAlmoxarifado).HelpButton = (glbControleEstoque(trgMaterial.RowIndex).cdAlmoxarifado = "")
            trgMaterial.RefreshColumn = GridColumnNamesTrgMaterial.cdAlmoxarifado
        Catch exErro As Exception
            ExibeErroTraduzido()
        End Try
    End Sub

    ''' <summary>
    ''' Checks each edited cell against the rules below and writes accepted values into
    ''' glbControleEstoque(Row). Setting Cancel rejects the edit and keeps the user in the cell, and
    ''' SendKeys HOME places the cursor at its start.
    ''' </summary>
    Sub trgMaterial_CellValidate(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgMaterial.CellValidate
        Dim rsAlmoxarifado As DAORecordset

        Try
            Select Case col
                Case GridColumnNamesTrgMaterial.cdAlmoxarifado
                    If Value = "" Then
                        Exit Sub
                    End If

                    ' A row that already has a code keeps it. To change the warehouse, the row has
                    ' to be deleted and entered again.
                    If glbControleEstoque(Row).cdAlmoxarifado <> "" Then
                        Exit Sub
                    End If

                    ' A value of 0 is the general control row. It is accepted without the
                    ' duplicate or existence checks, so repeated 0 rows are only caught by
                    ' ExisteParametrosPorQuantidadeComDuplicidadeDeAlmoxarifado at save.
                    If val(Value) = 0 Then
                        glbControleEstoque(Row).cdAlmoxarifado = Value
                        glbControleEstoque(Row).dsAlmoxarifado = "Controle Geral"
                        glbControleEstoque(Row).cdMaterial = mskcdProduto.Text
                        trgMaterial.Refresh(0)
                        Exit Sub
                    End If

                    ' Rejects a code already used on any other row of the grid.
                    For i = 1 To VB6ArrayMethods.UBound6(glbControleEstoque, 1)
                        If glbControleEstoque(i).cdAlmoxarifado = Value And i <> Row Then
                            supSMsgBox("M0032 - Almoxarifado já informado!", vbOKOnly + vbExclamation)
                            SendKeys("{HOME}", False)
                            Cancel = True
                            Exit Sub
                        End If
                    Next

                    glbSQL = "SELECT * FROM Almoxarifado WHERE cdAlmoxarifado = " & CInt(Value)

                    ' If the lookup query fails, the sub exits without setting Cancel or storing
                    ' the value.
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RS_SNAPSHOT, glbPlataforma, rsAlmoxarifado) Then
                        Exit Sub
                    End If

                    If rsAlmoxarifado.EOF Then
                        rsAlmoxarifado.Close()
                        supSMsgBox("M0032 - Almoxarifado não cadastrado!", vbOKOnly + vbExclamation)
                        SendKeys("{HOME}", False)
                        Cancel = True
                        Exit Sub
                    Else
                        ' The code and description are stored as read from the Almoxarifado table,
                        ' and the row is tied to the current product.
                        glbControleEstoque(Row).cdAlmoxarifado = rsAlmoxarifado("cdAlmoxarifado").Value
                        glbControleEstoque(Row).dsAlmoxarifado = rsAlmoxarifado("dsAlmoxarifado").Value
                        glbControleEstoque(Row).cdMaterial = mskcdProduto.Text
                        trgMaterial.Refresh(0)
                        rsAlmoxarifado.Close()
                    End If
                ' The maximum only has to be non-negative. The ordering between levels is checked
                ' from the medium and minimum columns.
                Case GridColumnNamesTrgMaterial.quantidadeEstoqueMaximo
                    If val(Value) < 0 Then
                        supSMsgBox("Valor inválido.", vbOKOnly + vbInformation)
                        SendKeys("{HOME}", False)
                        Cancel = True
                        Exit Sub
                    Else
                        glbControleEstoque(Row).QtdeEstoqueMaximo = Value
                        trgMaterial.Refresh(0)
                    End If
                Case GridColumnNamesTrgMaterial.quantidadeEstoqueMedio
                    If val(Value) < 0 Then
                        supSMsgBox("Valor inválido.", vbOKOnly + vbInformation)
                        SendKeys("{HOME}", False)
                        Cancel = True
                        Exit Sub
                    ElseIf val(Value) > 0 _
                            And val(glbControleEstoque(Row).QtdeEstoqueMaximo) > 0 _
                            And val(Value) >= val(glbControleEstoque(Row).QtdeEstoqueMaximo) Then

                        supSMsgBox("Estoque médio deve ser menor que o estoque máximo.", vbOKOnly + vbInformation)
                        SendKeys("{HOME}", False)
                        Cancel = True
                    Else
                        glbControleEstoque(Row).QtdeEstoqueMedio = Value
                        trgMaterial.Refresh(0)
                    End If
                Case GridColumnNamesTrgMaterial.quantidadeEstoqueMinimo
                    If val(Value) < 0 Then
                        supSMsgBox("Valor inválido.", vbOKOnly + vbInformation)
                        SendKeys("{HOME}", False)
                        Cancel = True
                        Exit Sub
                    ElseIf val(Value) > 0 _
                        And val(glbControleEstoque(Row).QtdeEstoqueMedio) > 0 _
                        And val(Value) >= val(glbControleEstoque(Row).QtdeEstoqueMedio) Then

                        supSMsgBox("Estoque mínimo deve ser menor que o estoque médio.", vbOKOnly + vbInformation)
                        SendKeys("{HOME}", False)
                        Cancel = True
                    Else
                        glbControleEstoque(Row).QtdeEstoqueMinimo = Value
                        trgMaterial.Refresh(0)
                    End If
                Case GridColumnNamesTrgMaterial.percentualReposicao
                    ' A percentage cannot be left blank, unlike the quantity columns.
                    If Value = "" Then
                        supSMsgBox("Valor inválido.", vbOKOnly + vbInformation)
                        SendKeys("{HOME}", False)
                        Cancel = True
                        Exit Sub
                    ElseIf val(Value) < 0 Then
                        supSMsgBox("Valor inválido.", vbOKOnly + vbInformation)
                        SendKeys("{HOME}", False)
                        Cancel = True
                        Exit Sub
                    ElseIf val(glbControleEstoque(Row).QtdeEstoqueMinimo) = 0 And val(Value) > 0 Then
                        supSMsgBox("Percentual de reposição não aplicável. Estoque mínimo não informado.", vbOKOnly + vbInformation)
                        glbControleEstoque(Row).PerReposicao = 0
                        trgMaterial.Refresh(0)
                        SendKeys("{HOME}", False)
                        Cancel = True
                    Else
                        glbControleEstoque(Row).PerReposicao = Value
                        trgMaterial.Refresh(0)
                    End If
            End Select
        Catch exErro As Exception
            ExibeErroTraduzido()
        End Try
    End Sub

    ''' <summary>
    ''' Locks the warehouse-code cell of any row whose code is already set. The other columns stay
    ''' editable.
    ''' </summary>
    Sub trgMaterial_CellWillChange(ByRef lin As Integer, ByRef col As Short, ByRef Proxima As Boolean, ByRef Cancel As Boolean)
        Try
            If col = GridColumnNamesTrgMaterial.cdAlmoxarifado Then
                Cancel = (glbControleEstoque(lin).cdAlmoxarifado <> "")
            End If
        Catch exErro As Exception
            ExibeErroTraduzido()
        End Try
    End Sub

#End Region

#Region "Grid de Parametros Mensais"
    ''' <summary>
    ''' Same key filter as trgMaterial_KeyPress: codes 48 through 58 and backspace pass, and
    ''' everything else is cancelled.
    ''' </summary>
    Sub trgParametrosMensais_KeyPress(ByRef keyAscii As Short)
        Try
            If keyAscii < 48 _
               Or keyAscii > 58 Then
                If keyAscii <> vbKeyBack Then
                    keyAscii = 0
                End If
            End If
        Catch exErro As Exception
            ExibeErroTraduzido()
        End Try
    End Sub

    Sub trgParametrosMensais_ButtonClick()
        Try
            ' Only column 1, the warehouse code, offers a lookup.
            If trgParametrosMensais.ColumnIndex <> 1 Then
                Exit Sub
            End If

            funConsultaTabela(16, "", False)
            If glbItemSelect = "" Then Exit Sub

            supTGItemSelect(trgParametrosMensais)

            SendKeys("{TAB}", False)

            ' Clears the shared selection after it has been used.
            glbItemSelect = VB6VariantMethods.Null6

        Catch exErro As Exception
            ExibeErroTraduzido()
        End Try
    End Sub

    Sub trgParametrosMensais_CellChange()
        Try
            supTGCellChange(trgParametrosMensais)
        Catch exErro As Exception
            ExibeErroTraduzido()
        End Try
    End Sub

    Sub trgParametrosMensais_CellValidate(ByRef Row As Integer, ByRef Col As Short, _
                                ByRef Value As String, ByRef Cancel As Boolean) Handles trgParametrosMensais.CellValidate
        Try
            ' On the desktop, validation runs only while this grid is the active control, and
            ' calls from anywhere else are ignored. Writes go to listaParametros(Row - 1) because
            ' grid rows start at 1.
            If supAmbienteDesktop() AndAlso Form.ActiveControl6 IsNot trgParametrosMensais Then
                Exit Sub
            End If

            Select Case Col
                Case GridColumnNamesTrgParametrosMensais.cdAlmoxarifado
                    If Value = "" Then
                        Exit Sub
                    End If

                    ' Code 0 is stored as the general control row without the duplicate or
                    ' existence checks. Repeated 0 rows are caught later by
                    ' ExisteParametrosMensaisComDuplicidadeDeAlmoxarifado at save.
                    If Val(Value) = 0 Then
                        listaParametros(Row - 1).cdAlmoxarifado = CInt(Value)
                        trgParametrosMensais.Refresh(0)
                        Exit Sub
                    End If

                    ' The duplicate check runs only for a row that has no code yet.
                    If IsNothing(listaParametros(Row - 1).cdAlmoxarifado) Then
                        If CodigoAlmoxarifadoJaUsado(Value) Then
                            supSMsgBox("M0032 - Almoxarifado já informado!", vbOKOnly + vbExclamation)
                            SendKeys("{HOME}", False)
                            Cancel = True
                            Exit Sub
                        End If
                    End If

                    ' The code must exist in the warehouse repository. If the text does not
                    ' convert to a number, CInt throws and the handler's Catch reports it.
                    If Not ValidarCodigoAlmoxarifado(Value) Then
                        supSMsgBox("M0032 - Almoxarifado não cadastrado!", vbOKOnly + vbExclamation)
                        SendKeys("{HOME}", False)
                        Cancel = True
                        Exit Sub
                    End If

                    listaParametros(Row - 1).cdAlmoxarifado = CInt(Value)
                Case GridColumnNamesTrgParametrosMensais.numeroMesesEstoqueMaximo
                    If val(Value) < 0 Then
                        supSMsgBox("Valor inválido.", vbOKOnly + vbInformation)
                        SendKeys("{HOME}", False)
                        Cancel = True
                        Exit Sub
                    End If

                    ' The maximum month count must exceed the minimum when both are positive. With
                    ' a minimum of 3, a maximum of 3 is rejected and 4 is accepted.
                    If val(listaParametros(Row - 1).numeroMesesEstoqueMinimo) > 0 And _
                        val(Value) > 0 And _
                        val(Value) <= val(listaParametros(Row - 1).numeroMesesEstoqueMinimo) Then
                        supSMsgBox("Estoque máximo deve ser maior que o estoque mínimo.", vbOKOnly + vbInformation)
                        SendKeys("{HOME}", False)
                        Cancel = True
                        Exit Sub
                    End If

                    listaParametros(Row - 1).numeroMesesEstoqueMaximo = CInt(Val(Value))
                Case GridColumnNamesTrgParametrosMensais.numeroMesesEstoqueMinimo
                    If val(Value) < 0 Then
                        supSMsgBox("Valor inválido.", vbOKOnly + vbInformation)
                        SendKeys("{HOME}", False)
                        Cancel = True
                        Exit Sub
                    End If

                    ' The minimum must stay below the maximum when both are positive. With a
                    ' maximum of 6, a minimum of 6 is rejected.
                    If val(listaParametros(Row - 1).numeroMesesEstoqueMaximo) > 0 And _
                        val(Value) > 0 And _
                        val(Value) >= val(listaParametros(Row - 1).numeroMesesEstoqueMaximo) Then
                        supSMsgBox("Estoque mínimo deve ser menor que o estoque máximo.", vbOKOnly + vbInformation)
                        SendKeys("{HOME}", False)
                        Cancel = True
                        Exit Sub
                    End If

                    listaParametros(Row - 1).numeroMesesEstoqueMinimo = CInt(Val(Value))
                Case GridColumnNamesTrgParametrosMensais.numeroMesesCalculoMediaConsumo
                    ' The month count for the average-consumption calculation must be at least 1
                    ' and no more than
                    ' ParametroControleEstoque.MaximoDeMesesParaCalculoDoConsumoMedio.
                    If val(Value) <= 0 Then
                        supSMsgBox("Valor inválido.", vbOKOnly + vbInformation)
                        SendKeys("{HOME}", False)
                        Cancel = True
                        Exit Sub
                    End If

                    If val(Value) > ParametroControleEstoque.MaximoDeMesesParaCalculoDoConsumoMedio Then
                        supSMsgBox("Valor ultrapassa o limite de número de meses para o cálculo do consumo médio mensal (" & ParametroControleEstoque.MaximoDeMesesParaCalculoDoConsumoMedio & " meses).",
                                   vbOKOnly + vbInformation)
                        SendKeys("{HOME}", False)
                        Cancel = True
                        Exit Sub
                    End If

                    listaParametros(Row - 1).numeroMesesCalculoMediaConsumo = CInt(Value)
            End Select

            ' Repaints the grid only after an accepted edit. Every rejection, and an empty code,
            ' exits before reaching this line.
            trgParametrosMensais.Refresh(0)
        Catch exErro As Exception
            ExibeErroTraduzido()
        End Try

    End Sub

    Sub trgParametrosMensais_CellWillChange(ByRef Row As Integer, ByRef Col As Short, ByRef GoNext As Boolean, ByRef Cancel As Boolean)
        Try
            ' Locks the code cell when the row's code has a value. Converting Integer? to Boolean?
            ' turns any non-zero code into True, so code 5 locks the cell while code 0 or no code
            ' leaves it editable.
            Cancel = If(Col = GridColumnNamesTrgParametrosMensais.cdAlmoxarifado,
                            If(IsNothing(listaParametros(Row - 1).cdAlmoxarifado),
                                False,
                                CType(listaParametros(Row - 1).cdAlmoxarifado, Boolean?)),
                            False)

        Catch exErro As Exception
            ExibeErroTraduzido()
        End Try
    End Sub

    Sub trgParametrosMensais_RowChange() Handles trgParametrosMensais.RowChange
        Try
            ' With no rows there is no list element to read, so the help-button update is skipped.
            If trgParametrosMensais.Rows = 0 Then
                Exit Sub
            End If

            ' The lookup button is shown only while the row's code is still Nothing.
            trgParametrosMensais.Column(GridColumnNamesTrgParametrosMensais.cdAlmoxarifado).HelpButton = IsNothing(listaParametros(trgParametrosMensais.RowIndex - 1).cdAlmoxarifado)
            trgParametrosMensais.RefreshColumn = GridColumnNamesTrgParametrosMensais.cdAlmoxarifado
        Catch exErro As Exception
            ExibeErroTraduzido()
        End Try
    End Sub

    Sub trgParametrosMensais_RowDelete(ByVal Row As Integer)
        Try
            ' Works from the grid's current RowIndex, not from the Row argument. Index 0 means no
            ' row is selected.
            If trgParametrosMensais.RowIndex = 0 Then
                Exit Sub
            End If

            listaParametros.RemoveAt(trgParametrosMensais.RowIndex - 1)

            ' Deleting the last row adds a fresh blank one, so the grid never stays empty.
            If listaParametros.Count = 0 Then
                Call trgParametrosMensais_RowInsert(trgParametrosMensais.RowIndex)
            Else
                trgParametrosMensais.Rows = listaParametros.Count

                trgParametrosMensais.Refresh(0)
            End If
        Catch exErro As Exception
            ExibeErroTraduzido()
        End Try
    End Sub

    Sub trgParametrosMensais_RowInsert(ByVal Row As Integer)
        Try
            ' Each new row starts with only the material set. A blank product text gives material
            ' 0 through Val.
            Dim novoParametro As New ParametroControleEstoque
            novoParametro.cdMaterial = CInt(Val(mskcdProduto.Text))
            Call listaParametros.Add(novoParametro)

            trgParametrosMensais.Rows = listaParametros.Count

            trgParametrosMensais.Refresh(0)
        Catch exErro As Exception
            ExibeErroTraduzido()
        End Try
    End Sub

    Sub trgParametrosMensais_Fetch(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String) Handles trgParametrosMensais.Fetch
        Try
            Dim currentRow As ParametroControleEstoque

            ' Grid row Row maps to list index Row - 1.
            currentRow = listaParametros(Row - 1)

            Select Case Col
                Case GridColumnNamesTrgParametrosMensais.cdAlmoxarifado
                    Value = If(IsNothing(currentRow.cdAlmoxarifado),
                                "",
                                CStr(currentRow.cdAlmoxarifado.Value))
                Case GridColumnNamesTrgParametrosMensais.dsAlmoxarifado
                    ' The description is looked up from the code each time the cell is fetched,
                    ' not stored on the row.
                    Value = ObtemDescricaoAlmoxarifado(currentRow.cdAlmoxarifado)
                Case GridColumnNamesTrgParametrosMensais.numeroMesesEstoqueMaximo
                    Value = currentRow.numeroMesesEstoqueMaximo
                Case GridColumnNamesTrgParametrosMensais.numeroMesesEstoqueMinimo
                    Value = currentRow.numeroMesesEstoqueMinimo
                Case GridColumnNamesTrgParametrosMensais.numeroMesesCalculoMediaConsumo
                    Value = currentRow.numeroMesesCalculoMediaConsumo
            End Select

        Catch exErro As Exception
            ExibeErroTraduzido()
        End Try

    End Sub


    ''' <summary>
    ''' On leaving the grid, only the last row is dropped, and only when both its maximum and
    ''' minimum month counts are zero or blank. Its months-for-average value is not considered.
    ''' </summary>
    Sub trgParametrosMensais_Leave()
        Try
            Dim ultimoParametro As ParametroControleEstoque

            If Not supValidaCampo(trgParametrosMensais) Then Exit Sub
            If listaParametros.Count = 0 Then Exit Sub

            ultimoParametro = listaParametros(listaParametros.Count - 1)
            If val(ultimoParametro.numeroMesesEstoqueMaximo) = 0 And val(ultimoParametro.numeroMesesEstoqueMinimo) = 0 Then
                Call listaParametros.Remove(ultimoParametro)

                trgParametrosMensais.Rows = listaParametros.Count
                trgParametrosMensais.Refresh(0)
            End If
        Catch exErro As Exception
            ExibeErroTraduzido()
        End Try
    End Sub

    ''' <summary>
    ''' True when any row already holds the given code. The text is compared with each row's numeric
    ''' code.
    ''' </summary>
    Private Function CodigoAlmoxarifadoJaUsado(value As String) As Boolean
        Return (From parametroControle In listaParametros
                Where parametroControle.cdAlmoxarifado = value).Count > 0
    End Function

    ''' <summary>
    ''' Groups the rows by warehouse code and reports whether any group has more than one member.
    ''' Codes 2, 5, 2 give a group 2 of size 2, so the result is True. Rows whose code is still
    ''' Nothing fall into one shared group, so two of them also count as duplicates.
    ''' </summary>
    Private Function ExisteParametrosMensaisComDuplicidadeDeAlmoxarifado() As Boolean
        Dim numeroDeOcorrencias = From parametroControle In listaParametros
                                    Group parametroControle
                                    By parametroControle.cdAlmoxarifado
                                    Into Group
                                    Where Group.Count > 1
                                    Select Group.Count

        Return numeroDeOcorrencias.Count > 0
    End Function

    ''' <summary>
    ''' A new repository is created on each call. A Nothing result from Recuperar means the code is
    ''' not registered.
    ''' </summary>
    Private Function ValidarCodigoAlmoxarifado(value As String) As Boolean
        Dim repositorioAlmoxarifado = New AlmoxarifadoRepository()
        Dim almoxarifadoEncontrado As Almoxarifado

        almoxarifadoEncontrado = repositorioAlmoxarifado.Recuperar(CInt(value))
        Return Not IsNothing(almoxarifadoEncontrado)
    End Function

    ''' <summary>
    ''' No code gives an empty description, and 0 gives "Controle Geral". Any other code is read
    ''' from the warehouse repository on every call.
    ''' </summary>
    Private Function ObtemDescricaoAlmoxarifado(cdAlmoxarifado As Integer?) As String
        Dim repositorioAlmoxarifado As AlmoxarifadoRepository
        Dim almoxarifadoEncontrado As Almoxarifado

        If IsNothing(cdAlmoxarifado) Then
            Return ""
        ElseIf cdAlmoxarifado = 0 Then
            Return "Controle Geral"
        Else
            repositorioAlmoxarifado = New AlmoxarifadoRepository()
            almoxarifadoEncontrado = repositorioAlmoxarifado.Recuperar(cdAlmoxarifado)

            Return almoxarifadoEncontrado.dsAlmoxarifado
        End If
    End Function

#End Region


    ''' <summary>
    ''' Reads the current error through VB's Err object, which a Catch block fills with the caught
    ''' exception, so callers need not pass exErro along.
    ''' </summary>
    Private Shared Sub ExibeErroTraduzido()
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    'Validação de campos vazios
    Sub SuTab1_Click()
        ' The tab index selects the grid that gets focus: tab 0 for trgMaterial, tab 1 for
        ' trgParametrosMensais.
        Dim vetGrid() As ISUGrid = {trgMaterial, trgParametrosMensais}

        ' Until a product is chosen, the user is kept on the first tab.
        If Trim(mskcdProduto.Text) = "" Then
            SuTab1.Tab = 0
        Else
            supVoltaCampo(vetGrid(SuTab1.Tab))
        End If

    End Sub

    Sub SuTab1_Enter()
        ' Entering the tab control applies the same focus rule as clicking a tab.
        Call SuTab1_Click()
    End Sub

    ''' <summary>
    ''' Column indices of trgMaterial, starting at 1. Column 1 is the warehouse code, which the
    ''' ButtonClick and CellWillChange handlers rely on.
    ''' </summary>
    Public Enum GridColumnNamesTrgMaterial
        cdAlmoxarifado = 1
        dsAlmoxarifado = 2
        quantidadeEstoqueMaximo = 3
        quantidadeEstoqueMedio = 4
        quantidadeEstoqueMinimo = 5
        percentualReposicao = 6
    End Enum

    ''' <summary>
    ''' Column indices of trgParametrosMensais, starting at 1. Column 1 is the warehouse code, which
    ''' is the only column with a lookup.
    ''' </summary>
    Public Enum GridColumnNamesTrgParametrosMensais
        cdAlmoxarifado = 1
        dsAlmoxarifado = 2
        numeroMesesEstoqueMaximo = 3
        numeroMesesEstoqueMinimo = 4
        numeroMesesCalculoMediaConsumo = 5
    End Enum
End Class
