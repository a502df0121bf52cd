' Runs a purchase-suggestion report. The report lists materials whose stock balance is below their
' minimum, grouped per almoxarifado, with a suggested quantity for each row. The Leave handlers
' check the filter fields and show their descriptions. mskcdClasseReduzido_Leave also stores
' glfClassificacao and glfLike, which sbbButtonBar_Imprime later reads when it builds the query.
' sbbButtonBar_Imprime builds the SQL from the current filters, prints the grouped lines with
' per-group and overall counts, and always ends by calling sbbButtonBar_Limpa. Limpa resets the
' filters and re-enables the fields that the Leave handlers disabled.
Imports SULibrary
Imports [AS].Comum
Imports CM.Comum
Imports VBLibrary
Imports VBLibrary.VB6Methods

Public Class clrRelatorioSugestaoCompra
    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' Each mask is an optional filter: an empty Text leaves that criterion out of the report
    ''' query.
    ''' </summary>
    Public WithEvents mskcdAlmoxarifado As SUControls.ISUMask
    Public WithEvents mskUnidadeGestora As SUControls.ISUMask
    Public WithEvents mskcdClasseReduzido As SUControls.ISUMask
    Public WithEvents mskcdMaterial As SUControls.ISUMask
    Public WithEvents sbbButtonBar As SUControls.ISUButtonBar
    Public WithEvents chkinEstoqueMinimo As SUControls.ISUCheckBox
    Public WithEvents chkBloqueado As SUControls.ISUCheckBox
    Public WithEvents optAlmoxarifadoNumerico As SUControls.ISUOptionButton
    Public WithEvents optAlmoxarifadoAlfabetico As SUControls.ISUOptionButton
    Public WithEvents optMaterialNumerico As SUControls.ISUOptionButton
    Public WithEvents optMaterialAlfabetico As SUControls.ISUOptionButton
    Public WithEvents chkCompleta As SUControls.ISUCheckBox
    ''' <summary>
    ''' snpClassificacao is used only during class validation. snpAlmoxarifado is first used for the
    ''' font-parameter check, then reassigned to the report rows, and is closed in Imprime's
    ''' Finally.
    ''' </summary>
    Dim snpClassificacao As VBLibrary.DAORecordset
    Dim snpAlmoxarifado As VBLibrary.DAORecordset

    ''' <summary>
    ''' Short flag: Form_Load sets it to True (-1), and the first Form_Paint clears it, so
    ''' supLimpaForm runs once.
    ''' </summary>
    Dim glfPrimeiraVez As Short 'Guarda status da primeira vez
    ''' <summary>
    ''' Holds the cdClassificacao of the last class accepted in mskcdClasseReduzido_Leave; Imprime
    ''' uses it as a LIKE prefix when glfLike is nonzero.
    ''' </summary>
    Dim glfClassificacao As String = ""
    ''' <summary>
    ''' 0 means an exact match on cdClasseReduzido; it becomes True (-1) when the validated class
    ''' has inNatureza = "S".
    ''' </summary>
    Dim glfLike As Short

    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' Opens lookup 16 and limits it by the typed unidade gestora. A selected code is copied into
    ''' the field, and a TAB moves focus onward so the field's Leave checks run.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_ButtonClick()

        Try

            ' The lookup reads its condition from the shared glbCondicaoSQL, so the condition must
            ' be assigned before funConsultaTabela is called.
            [AS].Comum.modXLIB.glbCondicaoSQL = Trim(mskUnidadeGestora.Text)

            [AS].Comum.modXLIB.funConsultaTabela(16, "", False)

            If glbItemSelect <> "" Then

                mskcdAlmoxarifado.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supTrataErro(Err, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Same lookup pattern as the almoxarifado button, using lookup 6; the result arrives through
    ''' the shared glbItemSelect.
    ''' </summary>
    Public Sub mskcdClasseReduzido_ButtonClick()
        Try

            [AS].Comum.modXLIB.funConsultaTabela(6, "", False)

            If glbItemSelect <> "" Then
                mskcdClasseReduzido.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supTrataErro(Err, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup pattern, using lookup 12 for materials.
    ''' </summary>
    Public Sub mskcdMaterial_ButtonClick()
        Try

            [AS].Comum.modXLIB.funConsultaTabela(12, "", False)

            If glbItemSelect <> "" Then
                mskcdMaterial.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supTrataErro(Err, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the report query from the filters, walks the rows in order, and prints headers,
    ''' detail lines and counts. Success and failure both pass through Finally, which closes the
    ''' recordset and clears the form.
    ''' </summary>
    Public Sub sbbButtonBar_Imprime()

        Try

            Dim strLinha As String = ""

            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

            ' The parameter row for report 32 is updated only when its stored font is exactly
            ' "Roman 10cpi"; any other value is left as it is.
            glbSQL = "SELECT nmFonteDados FROM PARAMETROSRELATORIO"
            glbSQL = glbSQL & " WHERE cdRelatorio = 32"
            glbSQL = glbSQL & " AND nmFonteDados = '" & "Roman 10cpi" & "'"

            If Not supCreateRecordset(glbSQL, Nothing, glbDatabase, glbDataBaseODBC, tpsnapshot, glbPlataforma, snpAlmoxarifado) Then Exit Sub

            If Not snpAlmoxarifado.EOF Then

                glbSQL = "UPDATE PARAMETROSRELATORIO SET NMFONTEDADOS = '" & "Roman 17cpi" & "' WHERE CDRELATORIO = 32"
                If Not supCreateRecordset(glbSQL, Nothing, glbDatabase, glbDataBaseODBC, tpExecutaSQL, glbPlataforma) Then Exit Sub

            End If

            glbSQL = "      SELECT parametroestoque.cdalmoxarifado,"
            glbSQL = glbSQL & "    produto.cdmaterial,"
            glbSQL = glbSQL & "    produto.damaterial,"
            glbSQL = glbSQL & "    produto.dsmaterial,"
            glbSQL = glbSQL & "    produto.cdunidademedida,"
            glbSQL = glbSQL & "    COALESCE(saldo.sldquantidade, 0) AS sldquantidade,"
            glbSQL = glbSQL & "    parametroestoque.qtdeestoqueminimo,"
            ' The suggestion is the minimum plus the replenishment percentage of it, minus the
            ' balance. Example: minimum 100, perreposicao 20 and balance 30 give 100 + 20 − 30 =
            ' 90. A material with no saldo row counts as balance 0.
            glbSQL = glbSQL & "    ( parametroestoque.qtdeestoqueminimo + ( parametroestoque.qtdeestoqueminimo * parametroestoque.perreposicao / 100 ) - COALESCE(saldo.sldquantidade, 0) ) AS sugestao"
            glbSQL = glbSQL & " FROM produto"
            glbSQL = glbSQL & " INNER JOIN parametroestoque"
            glbSQL = glbSQL & "    ON parametroestoque.cdmaterial = produto.cdmaterial"
            glbSQL = glbSQL & " INNER JOIN ALMOXARIFADO"
            glbSQL = glbSQL & "    ON ALMOXARIFADO.cdAlmoxarifado = parametroestoque.cdAlmoxarifado"

            ' Classificacao is joined only when a class filter is typed, because only then does
            ' the WHERE clause below refer to it.
            If mskcdClasseReduzido.Text <> "" Then

                glbSQL = glbSQL & " INNER JOIN Classificacao"
                glbSQL = glbSQL & "    ON Classificacao.cdclassereduzido = produto.cdclassereduzido"

            End If

            glbSQL = glbSQL & " LEFT JOIN saldo"
            glbSQL = glbSQL & "    ON saldo.cdmaterial = produto.cdmaterial"
            glbSQL = glbSQL & "    AND saldo.cdAlmoxarifado = parametroestoque.cdalmoxarifado"
            ' Only balances strictly below the minimum qualify, so a balance equal to the minimum
            ' is left out. Because of the LEFT JOIN, a missing saldo row counts as 0 here.
            glbSQL = glbSQL & " WHERE COALESCE(saldo.sldquantidade, 0) < parametroestoque.qtdeestoqueminimo "

            If mskcdAlmoxarifado.Text <> "" Then

                ' CLng throws on non-numeric text; the Catch then sends the error to supTrataErro
                ' and no report is printed.
                glbSQL = glbSQL & " AND Almoxarifado.cdAlmoxarifado = " & CLng(mskcdAlmoxarifado.Text)

            End If

            If mskcdClasseReduzido.Text <> "" Then

                ' glfLike comes from the last class validation. In prefix mode every
                ' classification whose cdClassificacao starts with the stored code matches. Single
                ' quotes are doubled so the value stays inside the SQL literal.
                If glfLike = 0 Then

                    glbSQL = glbSQL & " AND Classificacao.cdClasseReduzido = " & CLng(mskcdClasseReduzido.Text)

                Else

                    glbSQL = glbSQL & " AND Classificacao.cdClassificacao LIKE '" & Replace(glfClassificacao, "'", "''") & "%'"
                End If

            End If

            If mskcdMaterial.Text <> "" Then

                glbSQL = glbSQL & " AND Produto.cdMaterial = " & CLng(mskcdMaterial.Text)

            End If

            ' When checked, only rows with a positive minimum are kept.
            If chkinEstoqueMinimo.Value = 1 Then

                glbSQL = glbSQL & " AND ParametroEstoque.qtdeEstoqueMinimo > 0 "

            End If

            ' When unchecked, blocked products are hidden, and a NULL inBloqueio counts as not
            ' blocked. mskcdMaterial_Leave forces this box on.
            If chkBloqueado.Value = 0 Then

                glbSQL = glbSQL & " AND (Produto.inBloqueio = 0 OR Produto.inBloqueio IS NULL)"

            End If

            ' This clause is added on every run: only almoxarifados linked to the current user in
            ' PermissaoAlmoxarifado are listed.
            glbSQL = glbSQL & " AND Almoxarifado.cdAlmoxarifado IN"
            glbSQL = glbSQL & " (SELECT PermissaoAlmoxarifado.cdAlmoxarifado FROM PermissaoAlmoxarifado"
            glbSQL = glbSQL & " WHERE PermissaoAlmoxarifado.cdUsuario = " & CStr(glbCdUsuario)
            glbSQL = glbSQL & ")"

            ' Codes of 9990 and above add no unidade gestora restriction. Convert.ToInt32 throws
            ' on non-numeric text, which is then handled by the Catch.
            If mskUnidadeGestora.Text <> "" Then
                If Convert.ToInt32(mskUnidadeGestora.Text) < 9990 Then

                    glbSQL = glbSQL & " AND Almoxarifado.cdAlmoxarifado IN"
                    glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM UNIDADEGESTORAxALMOXARIFADO"
                    glbSQL = glbSQL & " WHERE UNIDADEGESTORAxALMOXARIFADO.cdUnidadeGestora = " & CLng(mskUnidadeGestora.Text)
                    glbSQL = glbSQL & ")"

                End If
            End If

            ' The loop below finds group changes by comparing each row's cdAlmoxarifado with the
            ' previous one, so rows of the same almoxarifado must arrive next to each other in
            ' this ordering.
            If optAlmoxarifadoNumerico.Value Then

                glbSQL = glbSQL & " ORDER BY Almoxarifado.cdAlmoxarifado, "

            Else

                glbSQL = glbSQL & " ORDER BY dsAlmoxarifado, "

            End If

            If optMaterialNumerico.Value Then

                glbSQL = glbSQL & " Produto.cdMaterial"

            Else

                glbSQL = glbSQL & " Produto.daMaterial"

            End If

            If Not supCreateRecordset(glbSQL, Nothing, glbDatabase, glbDataBaseODBC, tpsnapshot, glbPlataforma, snpAlmoxarifado) Then Exit Sub

            ' With no rows, the message is shown and the method exits; Finally still closes the
            ' recordset and resets the filters.
            If snpAlmoxarifado.EOF Then

                supSMsgBox("Não existem dados a imprimir !", vbExclamation)
                Exit Sub

            End If

            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            ' The pointer is set to default while the report is initialized and back to hourglass
            ' afterwards. If initialization fails, the early exit still runs Finally.
            If Not supInicializaRelatorio(32, "<@" + modRotinas.glbGenericas.NomeCliente + "@> ", Nothing) Then Exit Sub
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

            ' Local Short holding the current group's code. It is seeded from the first row so
            ' that row does not trigger a group footer.
            Dim glbAlmoxarifado As Short
            glbAlmoxarifado = snpAlmoxarifado("cdAlmoxarifado").Value
            ' -1 equals True in the comparison below, which forces the header for the first row.
            Dim glfPrimeiraLinha As Short = -1
            Dim glfQuantidadeMaterialPorAlmoxarifado As Double = 0
            Dim glfQuantidadeGeralMaterial As Double = 0

            While Not snpAlmoxarifado.EOF

                If glbRelatorioCancelado Then Exit While

                ' On a change of almoxarifado, prints the previous group's count footer and
                ' restarts that count. glbAlmoxarifado is not updated until inside the header
                ' block, so the condition below still sees the change.
                If glbAlmoxarifado <> snpAlmoxarifado("cdAlmoxarifado").Value Then

                    strLinha = ""
                    supImprimeLinha(strLinha, "")

                    strLinha = "Quantidade Listada no " & funProcuraDsAlmoxarifado(glbAlmoxarifado) & ": " & CStr(glfQuantidadeMaterialPorAlmoxarifado)
                    supImprimeLinha(strLinha, "<N>")
                    glfQuantidadeMaterialPorAlmoxarifado = 0

                End If


                ' A header is printed after a page break, on the first row, or when a new
                ' almoxarifado begins.
                If glbSaltouPagina = True Or glfPrimeiraLinha = True Or glbAlmoxarifado <> snpAlmoxarifado("cdAlmoxarifado").Value Then

                    ' Two blank separator lines are added only for a group change that is not on a
                    ' new page or the first row, and only when 5 or more lines remain on the page.
                    If Not (glbSaltouPagina Or glfPrimeiraLinha Or glbLinhasRestantes < 5 = True) Then

                        strLinha = ""
                        supImprimeLinha(strLinha, "")
                        strLinha = ""
                        supImprimeLinha(strLinha, "")

                    End If

                    ' Finds the almoxarifado's unidade gestora, prints its code padded to four
                    ' digits, and adds its description.
                    strLinha = "Unidade Gestora : " & Format6(funProcuraUGAlmoxarifado(snpAlmoxarifado("cdAlmoxarifado").Value, ""), "0000") & "  -  " & Global.CM.Comum.modCMUG.FunRetornaDsUnidadeGestora(funProcuraUGAlmoxarifado(snpAlmoxarifado("cdAlmoxarifado").Value, ""))
                    supImprimeLinha(strLinha, "<N>")

                    strLinha = "ALMOXARIFADO: " & Format6(snpAlmoxarifado("cdAlmoxarifado").Value, "0000")
                    strLinha = strLinha & " - " & funProcuraDsAlmoxarifado(CShort(snpAlmoxarifado("cdAlmoxarifado").Value))
                    supImprimeLinha(strLinha, "<N>")

                    strLinha = ""
                    supImprimeLinha(strLinha, "")
                    strLinha = " MATERIAL DESCRIÇÃO                                                          UN      SALDO ATUAL      EST.MÍNIMO        SUGESTÃO"
                    supImprimeLinha(strLinha, "<N>")

                    glbAlmoxarifado = snpAlmoxarifado("cdAlmoxarifado").Value

                End If

                ' Fills fixed columns on the detail line: the 6-digit material code at 2, the unit
                ' padded to 3 characters at 78, and balance, minimum and suggestion at 81, 97 and
                ' 113.
                supMontaLinha(strLinha, Format6(snpAlmoxarifado("cdMaterial").Value, "000000"), 6, "D", 2)
                supMontaLinha(strLinha, funProcuraSgUnidadeMedida(snpAlmoxarifado("cdUnidadeMedida").Value) & String6(Math.Max(0, 3 - Len6(funProcuraSgUnidadeMedida(snpAlmoxarifado("cdUnidadeMedida").Value))), " "), 3, "E", 78)
                ' Each quantity is left-padded to 16 characters. Example: a formatted value 9
                ' characters long gets 7 spaces, which right-aligns it in the field.
                supMontaLinha(strLinha, String6(16 - Len6(Format6(snpAlmoxarifado("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara)), " ") & Format6(snpAlmoxarifado("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara), 16, "D", 81)
                supMontaLinha(strLinha, String6(16 - Len6(Format6(snpAlmoxarifado("QtdeEstoqueMinimo").Value, glbMascaraQtdeMaterial.Mascara)), " ") & Format6(snpAlmoxarifado("QtdeEstoqueMinimo").Value, glbMascaraQtdeMaterial.Mascara), 16, "D", 97)
                supMontaLinha(strLinha, String6(16 - Len6(Format6(snpAlmoxarifado("Sugestao").Value, glbMascaraQtdeMaterial.Mascara)), " ") & Format6(snpAlmoxarifado("Sugestao").Value, glbMascaraQtdeMaterial.Mascara), 16, "D", 113)

                ' Full mode first prints the numeric line with "<CR>", then passes dsMaterial to
                ' supWordWrapString with width 65 and column 10. Otherwise the first 50 characters
                ' of daMaterial go at column 10 on the same line.
                If chkCompleta.Value = 1 Then

                    supImprimeLinha(strLinha, "<CR>")
                    glbErro = supWordWrapString(snpAlmoxarifado("dsMaterial").Value, 65, 10, True)


                Else

                    supMontaLinha(strLinha, Left(snpAlmoxarifado("daMaterial").Value, 50), 50, "E", 10)
                    supImprimeLinha(strLinha, "")

                End If

                ' Clears the first-row flag and advances both counters once per printed material,
                ' before moving to the next row.
                glfPrimeiraLinha = False
                glfQuantidadeMaterialPorAlmoxarifado = glfQuantidadeMaterialPorAlmoxarifado + 1
                glfQuantidadeGeralMaterial = glfQuantidadeGeralMaterial + 1
                snpAlmoxarifado.MoveNext()

            End While

            ' Prints the last group's footer and the overall total. This also runs when the loop
            ' stopped because the report was cancelled.
            strLinha = ""
            supImprimeLinha(strLinha, "")

            strLinha = "Quantidade Listada no " & funProcuraDsAlmoxarifado(glbAlmoxarifado) & ": " & CStr(glfQuantidadeMaterialPorAlmoxarifado)
            supImprimeLinha(strLinha, "<N>")

            strLinha = ""
            supImprimeLinha(strLinha, "")

            strLinha = "Quantidade Geral Listada: " & CStr(glfQuantidadeGeralMaterial)
            supImprimeLinha(strLinha, "<N>")

            supFinalizaRelatorio(Nothing)

        Catch ex As Exception
            supTrataErro(Err, Nothing)

        Finally
            ' Because Limpa is called here, the filters reset after every print attempt, including
            ' early exits and errors.
            snpAlmoxarifado.Close()

            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Call sbbButtonBar_Limpa()
        End Try

    End Sub

    ''' <summary>
    ''' Restores the default almoxarifado when glbcdAlmoxarifadoPadrao is nonzero. Re-enables the
    ''' unidade gestora field and chkBloqueado, which the Leave handlers disable, and returns focus
    ''' to the unidade gestora field.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()

        Try

            If glbcdAlmoxarifadoPadrao <> 0 Then

                mskcdAlmoxarifado.Text = CStr(glbcdAlmoxarifadoPadrao)

            Else

                mskcdAlmoxarifado.Clear()

            End If

            mskcdClasseReduzido.Clear()
            mskcdClasseReduzido.Description = ""

            mskcdMaterial.Clear()
            mskcdMaterial.Description = ""

            optAlmoxarifadoNumerico.Value = True
            optMaterialNumerico.Value = True
            chkinEstoqueMinimo.Value = 0
            chkCompleta.Value = 0

            mskUnidadeGestora.Clear()
            mskUnidadeGestora.Enabled = True
            supVoltaCampo(mskUnidadeGestora)

            mskcdClasseReduzido.Description = ""

            chkBloqueado.Value = 0
            chkBloqueado.Enabled = True

        Catch ex As Exception
            supTrataErro(Err, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the first-paint flag, then makes labels transparent, centers the form and applies
    ''' button permissions.
    ''' </summary>
    Public Sub Form_Load()

        Try

            glfPrimeiraVez = True

            supTornaLabelTransparente(Form)
            supCentralizaForm(Form)
            supAtribuiPermissaoBotoes(Form)

        Catch ex As Exception
            supTrataErro(Err, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' glfPrimeiraVez is cleared before supLimpaForm runs, so later repaints skip the clearing.
    ''' </summary>
    Public Sub Form_Paint()

        Try

            If glfPrimeiraVez Then

                glfPrimeiraVez = False
                supLimpaForm(Form)

            End If

        Catch ex As Exception
            supTrataErro(Err, Nothing)
        End Try

    End Sub

    Public Sub mskcdAlmoxarifado_Leave()
        '-------------------------------------------------
        ' Consiste o código almoxarifado digitado
        '-------------------------------------------------

        Try

            Dim glbcdAlmoxarifado As String = ""

            If Not supValidaCampo(mskcdAlmoxarifado) Then Exit Sub

            If String.IsNullOrEmpty(mskcdAlmoxarifado.Text) Then

                mskcdAlmoxarifado.Description = "Todos"
                Exit Sub

            End If

            If mskUnidadeGestora.Text <> "" Then
                If Convert.ToInt32(mskUnidadeGestora.Text) < 9990 Then

                    ' The local glbcdAlmoxarifado receives the message text that is shown when the
                    ' check fails.
                    If Not fugValidaAlmoxarifadoPorUGInformada(mskcdAlmoxarifado.Text, mskUnidadeGestora.Text, glbcdAlmoxarifado) Then

                        supSMsgBox(glbcdAlmoxarifado, vbExclamation)
                        supVoltaCampo(mskcdAlmoxarifado)
                        Exit Sub
                    End If

                    mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)

                Else

                    mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)

                End If

            Else

                mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)

            End If

            If mskcdAlmoxarifado.Description = "" Then

                supSMsgBox("Almoxarifado não cadastrado !", vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub

            End If


            ' If permission is denied, focus returns to the field but the description already
            ' shown stays.
            If Not funPermissaoAlmoxarifado(mskcdAlmoxarifado.Text) Then

                supSMsgBox("M0002 - Acesso não permitido a este almoxarifado!", vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)

            End If

        Catch ex As Exception
            supTrataErro(Err, Nothing)
        End Try


    End Sub

    Public Sub mskcdClasseReduzido_Leave()
        'Verifica codigo da classe reduzido

        Try

            If Not supValidaCampo(mskcdClasseReduzido) Then Exit Sub
            If String.IsNullOrEmpty(mskcdClasseReduzido.Text) Then
                mskcdClasseReduzido.Description = "Todos"
                Exit Sub
            End If
            If Not supCampoPreenchido(mskcdClasseReduzido) Then Exit Sub

            ' Reset before the lookup, so a class that is not found, or one without inNatureza
            ' "S", leaves exact matching in effect.
            glfLike = 0

            glbSQL = "SELECT * FROM Classificacao "
            glbSQL = glbSQL & " WHERE cdClasseReduzido = " & CLng(mskcdClasseReduzido.Text)
            If Not supCreateRecordset(glbSQL, Nothing, glbDatabase, glbDataBaseODBC, tpsnapshot, glbPlataforma, snpClassificacao) Then Exit Sub

            If snpClassificacao.RecordCount = 0 Then

                snpClassificacao.Close()
                supSMsgBox("Classificação não cadastrada!", vbExclamation)
                supVoltaCampo(mskcdClasseReduzido)
                Exit Sub

            End If

            mskcdClasseReduzido.Description = snpClassificacao("dsclassificacao").Value
            glfClassificacao = snpClassificacao("cdClassificacao").Value

            ' Natureza "S" switches Imprime to prefix matching on cdClassificacao instead of an
            ' exact match on cdClasseReduzido.
            If snpClassificacao("inNatureza").Value = "S" Then

                glfLike = True

            End If

            snpClassificacao.Close()

        Catch ex As Exception
            supTrataErro(Err, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The material must exist and funProcuraTpMaterial must return 1. Only then is chkBloqueado
    ''' checked and locked, so Imprime never adds the blocked-product exclusion for a chosen
    ''' material.
    ''' </summary>
    Public Sub mskcdMaterial_Leave()


        ' Verifica validade do codigo do produto
        Try

            If Not supValidaCampo(mskcdMaterial) Then Exit Sub
            If String.IsNullOrEmpty(mskcdMaterial.Text) Then
                mskcdMaterial.Description = "Todos"
                Exit Sub
            End If
            If Not supCampoPreenchido(mskcdMaterial) Then Exit Sub

            mskcdMaterial.Description = funProcuraDaProduto(mskcdMaterial.Text, 1, 0)

            If mskcdMaterial.Description = "" Then

                supSMsgBox("Produto não cadastrado !", vbExclamation)
                supVoltaCampo(mskcdMaterial)
                Exit Sub

            End If

            If funProcuraTpMaterial(mskcdMaterial.Text) <> 1 Then

                supSMsgBox("Produto não é material de consumo", vbExclamation)
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If

            chkBloqueado.Value = 1
            chkBloqueado.Enabled = False

        Catch ex As Exception
            supTrataErro(Err, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' If an almoxarifado is filled while the unidade gestora is empty, the almoxarifado is cleared
    ''' first. Lookup 78 is then opened with an extra condition that also lists codes above 9990.
    ''' </summary>
    Public Sub mskUnidadeGestora_ButtonClick()

        Try

            If Not String.IsNullOrEmpty(mskcdAlmoxarifado.Text) And String.IsNullOrEmpty(mskUnidadeGestora.Text) Then

                mskcdAlmoxarifado.Clear()
                mskcdAlmoxarifado.Enabled = True

            End If

            glbCondicaoSQL = "OR UG.cdUnidadeGestora > 9990"
            funConsultaTabela(78, "", False)

            If Not IsNull(glbItemSelect) Then

                mskUnidadeGestora.Text = glbItemSelect
                ' glbItemSelect is reset to Null6 after use, so a later IsNull check does not
                ' reuse this selection.
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)

            End If

        Catch ex As Exception
            supTrataErro(Err, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Same clearing as the lookup button, but only when there is no default almoxarifado
    ''' (glbcdAlmoxarifadoPadrao = 0).
    ''' </summary>
    Public Sub mskUnidadeGestora_Enter()

        Try

            If Not String.IsNullOrEmpty(mskcdAlmoxarifado.Text) And String.IsNullOrEmpty(mskUnidadeGestora.Text) And glbcdAlmoxarifadoPadrao = 0 Then

                mskcdAlmoxarifado.Clear()
                mskcdAlmoxarifado.Enabled = True

            End If

        Catch ex As Exception
            supTrataErro(Err, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' A typed code must pass fugValidaPermissaoUG for the current user; if it fails, focus returns
    ''' to the field. On success, the description is filled in.
    ''' </summary>
    Public Sub mskUnidadeGestora_Leave()

        '-----------------------------------------------
        ' Verifica a existencia da unidade gestora
        '-----------------------------------------------

        Try

            If Not supValidaCampo(mskUnidadeGestora) Then Exit Sub

            If mskUnidadeGestora.Text <> "" Then

                If Not fugValidaPermissaoUG(glbCdUsuario, Trim(mskUnidadeGestora.Text), True) Then

                    supVoltaCampo(mskUnidadeGestora)
                    Exit Sub

                End If

                mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(mskUnidadeGestora.Text)

            End If

            ' Reached when the field is empty or its code passed the checks; the field stays
            ' disabled until sbbButtonBar_Limpa runs.
            mskUnidadeGestora.Enabled = False

        Catch ex As Exception
            supTrataErro(Err, Nothing)
        End Try

    End Sub

End Class
