' Prints a stock balance report for consumable materials (Produto.tpMaterial = 1) in one of three
' layouts, chosen by the optTipoRelatorio options: one line per material, a classification
' summary, or materials grouped under their classifications. The Leave and ButtonClick handlers
' fill in and check the material and classification filters, keeping a classification prefix in
' locCdClassificacao, and then lock those fields until sbbButtonBar_Limpa resets the form.
' sbbButtonBar_Imprime builds the SQL in the shared glbSQL, opens a snapshot, starts the report
' with locCabecalho (set in Form_Load) and hands the recordset to one of the three print routines,
' each of which closes it. Balances are limited to the warehouses listed for glbCdUsuario in
' PermissaoAlmoxarifado.
Option Strict Off
Option Explicit On
Imports VB6 = VBLibrary.VB6Methods
Imports VBLibrary
Imports VisualBasic6_Support
Imports SULibrary
Imports [AS].Comum

Public Class clrRelatorioSaldoMaterial
    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' Header text passed to supInicializaRelatorio. Form_Load builds it from the client name
    ''' between "&lt;@" and "@&gt;", so it stays empty if printing runs before Form_Load.
    ''' </summary>
    Dim locCabecalho As String = ""
    ''' <summary>
    ''' Classification code prefix, without its mask, used by the LIKE filter.
    ''' mskcdClasseReduzido_Leave fills it only for classifications whose lookup text starts with
    ''' "S"; otherwise it is cleared there and in subInicializaCampos, and the filter matches
    ''' cdClasseReduzido instead.
    ''' </summary>
    Dim locCdClassificacao As String = ""
    ''' <summary>
    ''' Column title line of the report being printed, printed again whenever glbSaltouPagina
    ''' signals a page break.
    ''' </summary>
    Dim locTitulo As String = ""
    ''' <summary>
    ''' Lets Form_Paint clear the form only on the first paint of this instance.
    ''' </summary>
    Dim locPrimeiraVez As Boolean = True

    ''' <summary>
    ''' Builds the 136-character title for the grouped report. Each supMontaLinha call places a
    ''' caption at a start column with a width and E (left) or D (right) alignment. The start
    ''' columns 3, 46, 53, 75, 97 and 119 must match the detail lines in
    ''' subMontaRelacaoClasseMaterial. The line is printed at once with the "&lt;N&gt;" option.
    ''' </summary>
    Public Sub subMontaTituloRelacaoClasseMaterial()

        locTitulo = VB6.String6(136, " ")
        supMontaLinha(locTitulo, "CLASSIFICAÇÃO", 40, "E", 3)
        supMontaLinha(locTitulo, "UNID", 4, "E", 46)
        supMontaLinha(locTitulo, "QUANTIDADE", 20, "D", 53)
        supMontaLinha(locTitulo, "CUSTO MÉDIO", 20, "D", 75)
        supMontaLinha(locTitulo, "VALOR", 20, "D", 97)
        supMontaLinha(locTitulo, "VL.ÚLTIMA COMPRA", 16, "D", 119)
        supImprimeLinha(locTitulo, "<N>")

    End Sub

    ''' <summary>
    ''' Keeps the two zero-balance boxes consistent: "only zero" can be ticked only while "include
    ''' zero" is ticked, and it is cleared when that box is unticked. The queries therefore see
    ''' three states: include off drops rows with a zero quantity or a zero value; include on alone
    ''' adds no filter; both on keep only rows where quantity and value are both zero.
    ''' </summary>
    Public Sub chkinSaldoZero_Click()

        Try

            If chkinSaldoZero.Value = 1 Then
                chkSomenteSaldoZero.Enabled = True
            Else
                chkSomenteSaldoZero.Value = 0
                chkSomenteSaldoZero.Enabled = False
            End If

        Catch exError As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Sub

    ''' <summary>
    ''' Opens lookup table 6. When glbItemSelect is non-empty afterwards, it becomes the
    ''' classification code, and the TAB moves focus out so that mskcdClasseReduzido_Leave validates
    ''' it.
    ''' </summary>
    Public Sub mskcdClasseReduzido_ButtonClick()

        Try

            funConsultaTabela(6, "", False)

            If glbItemSelect <> "" Then
                mskcdClasseReduzido.Text = glbItemSelect
                modRotinas.SendKeys("{TAB}", False)
            End If

        Catch exError As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Sub

    ''' <summary>
    ''' Works like the classification lookup but uses table 12, fills mskcdMaterial and triggers
    ''' mskCdMaterial_Leave through the TAB.
    ''' </summary>
    Public Sub mskcdMaterial_ButtonClick()

        Try

            funConsultaTabela(12, "", False)

            If glbItemSelect <> "" Then
                mskcdMaterial.Text = glbItemSelect
                modRotinas.SendKeys("{TAB}", False)
            End If

        Catch exError As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Sub

    ''' <summary>
    ''' Material takes precedence over classification when choosing the filter scope; with both
    ''' fields filled, only the material is used. The method then builds and runs the query for the
    ''' selected report type. A non-numeric code makes CInt throw, and the Catch turns that into a
    ''' message. Every normal path ends in sbbButtonBar_Limpa, so the form is reset after each print
    ''' attempt.
    ''' </summary>
    Public Sub sbbButtonBar_Imprime()

        Dim vlsTipo As String = ""
        Dim snpMaterial As DAORecordset = Nothing, snpClasse As DAORecordset = Nothing

        Try

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

            If mskcdMaterial.Text <> "" Then
                vlsTipo = "MATERIAL"
            ElseIf mskcdClasseReduzido.Text <> "" Then
                vlsTipo = "CLASSIFICACAO"
            Else
                vlsTipo = "TODOS"
            End If

            ' Report 0, one row per material: Saldo rows are summed across the permitted
            ' warehouses, and AVG is used for average cost and last purchase value.
            If optTipoRelatorio0.Value Then

                ' The description columns are cast, and the same cast expressions are repeated in
                ' GROUP BY and ORDER BY, because every selected column that is not aggregated must
                ' appear in the grouping.
                glbSQL = "SELECT Saldo.cdMaterial as cdMaterial, SUM(Saldo.sldQuantidade) as sldQuantidade, "
                glbSQL &= " SUM(Saldo.sldValor) as sldValor, AVG(Saldo.vlCustoMedio) as vlCustoMedio, "
                glbSQL &= " CAST(Produto.daMaterial as varchar(100)) as daMaterial, "
                glbSQL &= " CAST(Produto.dsMaterial as varchar(600)) as dsMaterial, Produto.cdUnidadeMedida as cdUnidadeMedida, "
                glbSQL &= " AVG(Saldo.vlUltimaCompra) as vlUltimaCompra FROM SALDO "
                ' This statement has no WHERE clause. Every filter below is appended with a
                ' leading AND to the ON condition of the last INNER JOIN, so it removes individual
                ' Saldo rows before SUM and AVG are taken.
                glbSQL &= " INNER JOIN PRODUTO ON SALDO.cdMaterial = PRODUTO.cdMaterial "

                If vlsTipo = "MATERIAL" Then

                    ' The material filter compares the numeric code. The zero-balance rules that
                    ' follow are identical in all three scope branches.
                    glbSQL = glbSQL & " AND Saldo.cdMaterial = " & CInt(mskcdMaterial.Text)

                    If chkinSaldoZero.Value = 1 Then
                        If chkSomenteSaldoZero.Value = 1 Then
                            glbSQL &= " AND Saldo.sldQuantidade = 0 AND Saldo.sldValor = 0"
                        End If
                    Else
                        glbSQL &= " AND Saldo.sldQuantidade <> 0 AND Saldo.sldValor <> 0"
                    End If

                ElseIf vlsTipo = "TODOS" Then

                    ' With no code filter, this condition only keeps material codes above zero
                    ' before the zero-balance rules.
                    glbSQL &= " AND Saldo.cdMaterial > 0"

                    If chkinSaldoZero.Value = 1 Then
                        If chkSomenteSaldoZero.Value = 1 Then
                            glbSQL &= " AND Saldo.sldQuantidade = 0 AND Saldo.sldValor = 0"
                        End If
                    Else
                        glbSQL &= " AND Saldo.sldQuantidade <> 0 AND Saldo.sldValor <> 0"
                    End If

                Else

                    ' For a classification filter, Classificacao is joined so that its code can be
                    ' matched by prefix.
                    glbSQL &= " INNER JOIN Classificacao ON "
                    glbSQL &= "Produto.cdClasseReduzido = Classificacao.cdClasseReduzido "

                    If locCdClassificacao <> "" Then
                        ' Prefix match: the code is unmasked by supTiraMascara, any double quote
                        ' is doubled inside the quoted literal, and "*" is appended as the
                        ' wildcard. If the unmasked code is 0102, the condition is cdClassificacao
                        ' LIKE "0102*".
                        glbSQL = glbSQL & "AND cdClassificacao LIKE """ & Replace(supTiraMascara(locCdClassificacao, glbErro), """", """""") & "*"""
                    Else
                        ' An analytic classification, where locCdClassificacao is empty, is
                        ' matched exactly by its reduced code.
                        glbSQL = glbSQL & "AND Produto.cdClasseReduzido = " & CInt(mskcdClasseReduzido.Text)
                    End If

                    If chkinSaldoZero.Value = 1 Then
                        If chkSomenteSaldoZero.Value = 1 Then
                            glbSQL &= " AND Saldo.sldQuantidade = 0 AND Saldo.sldValor = 0"
                        End If
                    Else
                        glbSQL &= " AND Saldo.sldQuantidade <> 0 AND Saldo.sldValor <> 0"
                    End If

                End If

                ' Only products of type 1 are reported, the same type mskCdMaterial_Leave
                ' requires.
                glbSQL &= " AND produto.tpMaterial = 1 "

                ' With the blocked box unticked, blocked products are excluded; a null inBloqueio
                ' counts as not blocked.
                If chkBloqueio.Value = 0 Then
                    glbSQL &= " AND (Produto.inBloqueio = 0 OR Produto.inBloqueio IS NULL)"
                End If

                ' Limits balances to the warehouses the current user may see; glbCdUsuario is
                ' concatenated into the text as a number.
                glbSQL = glbSQL & " AND Saldo.cdAlmoxarifado IN (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado WHERE cdUsuario = " & glbCdUsuario & ")"
                glbSQL &= " GROUP BY Saldo.cdMaterial, Produto.cdMaterial, cast(Produto.daMaterial as varchar(100)) , "
                glbSQL &= " cast(Produto.dsMaterial as varchar(600)), Produto.cdUnidadeMedida "

                ' optMaterialNumerico orders by material code; otherwise rows are ordered by the
                ' cast daMaterial text.
                If optMaterialNumerico.Value Then
                    glbSQL &= " ORDER BY produto.cdMaterial"
                Else
                    glbSQL &= " ORDER BY cast(Produto.daMaterial as varchar(100))"
                End If

                ' If the snapshot cannot be opened, the cursor is restored and the form reset
                ' before leaving; the Catch is not involved.
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, snpMaterial) Then
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                    sbbButtonBar_Limpa()
                    Exit Sub
                End If

                ' An empty result is reported and the recordset is closed here, because no print
                ' routine will receive it.
                If snpMaterial.EOF Then
                    supSMsgBox("Não existe saldo para o Produto selecionado!", vbExclamation + vbOKOnly)
                    snpMaterial.Close()
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Else
                    ' The cursor is normal while supInicializaRelatorio runs and becomes an
                    ' hourglass only when printing starts. If initialisation returns False, the
                    ' recordset is closed here instead of by the print routine.
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                    If supInicializaRelatorio(21, locCabecalho, Nothing) Then
                        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
                        subMontaRelacaoMaterial(snpMaterial)
                        supFinalizaRelatorio(Nothing)
                    Else
                        snpMaterial.Close()
                    End If
                End If

            ElseIf optTipoRelatorio1.Value Then

                ' Report 1, classification summary: one row per classification and unit, with
                ' summed quantity, value and last purchase value. Rows are ordered by descending
                ' classification code, so subMontaRelacaoClasse sees children before their
                ' parents.
                glbSQL = "SELECT Classificacao.cdClassificacao, Classificacao.cdClasseReduzido, "
                glbSQL &= "Classificacao.nrNivel, Classificacao.inNatureza, Produto.cdUnidadeMedida, "
                glbSQL &= "SUM(SALDO.sldQuantidade) AS SaldoQtdade, SUM(SALDO.sldValor) AS SaldoValor, SUM(SALDO.vlUltimaCompra) AS vlUltimaCompra "
                glbSQL &= "FROM Classificacao, Saldo, Produto "
                glbSQL &= "WHERE  SALDO.cdMaterial = PRODUTO.cdMaterial "
                glbSQL &= "AND Classificacao.cdClasseReduzido = Produto.cdClasseReduzido "
                ' The parentheses opened here close at the "))" below. Synthetic ("S")
                ' classifications pass with no other filter. The material, classification, type,
                ' zero-balance, blocked and warehouse filters apply only to analytic ("A") rows.
                glbSQL &= "AND (Classificacao.inNatureza = ""S"" Or "
                glbSQL &= "(Classificacao.inNatureza = ""A"" "

                If vlsTipo = "MATERIAL" Then
                    glbSQL = glbSQL & " AND Produto.cdMaterial = " & CInt(mskcdMaterial.Text)
                ElseIf vlsTipo = "CLASSIFICACAO" Then
                    If locCdClassificacao <> "" Then
                        glbSQL = glbSQL & " AND cdClassificacao LIKE """ & Replace(supTiraMascara(locCdClassificacao, glbErro), """", """""") & "*"""
                    Else
                        glbSQL = glbSQL & " AND Produto.cdClasseReduzido = " & CInt(mskcdClasseReduzido.Text)
                    End If
                End If

                ' The type filter is written into the analytic branch here, unlike report 0, where
                ' it follows the scope filters.
                glbSQL &= " AND Produto.tpMaterial = 1 "

                If chkinSaldoZero.Value = 1 Then
                    If chkSomenteSaldoZero.Value = 1 Then
                        glbSQL &= " AND SALDO.sldQuantidade = 0 and SALDO.sldValor = 0"
                    End If
                Else
                    glbSQL &= " AND SALDO.sldQuantidade <> 0 and SALDO.sldValor <> 0"
                End If

                If chkBloqueio.Value = 0 Then
                    glbSQL &= " AND (Produto.inBloqueio = 0 OR Produto.inBloqueio IS NULL)"
                End If

                glbSQL = glbSQL & " AND Saldo.cdAlmoxarifado IN (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado WHERE cdUsuario = " & glbCdUsuario & ")"
                ' Closes both the analytic condition and the S-or-A group opened above; dropping
                ' either parenthesis breaks the statement.
                glbSQL &= "))"
                glbSQL &= "GROUP BY Classificacao.cdClassificacao, Classificacao.cdClasseReduzido, "
                glbSQL &= "Classificacao.nrNivel, Classificacao.inNatureza, Produto.cdUnidadeMedida "
                glbSQL &= "ORDER BY Classificacao.cdClassificacao DESC"

                ' Failure and empty-result handling are the same as in report 0.
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, snpClasse) Then
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                    sbbButtonBar_Limpa()
                    Exit Sub
                End If

                If snpClasse.EOF Then
                    supSMsgBox("Não existe dados para geração do relatório!", vbExclamation + vbOKOnly)
                    snpClasse.Close()
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Else
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                    ' Same open, print and close hand-off as report 0, with subMontaRelacaoClasse
                    ' consuming the recordset.
                    If supInicializaRelatorio(21, locCabecalho, Nothing) Then
                        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
                        subMontaRelacaoClasse(snpClasse)
                        supFinalizaRelatorio(Nothing)
                    Else
                        snpClasse.Close()
                    End If
                End If

            ElseIf optTipoRelatorio2.Value Then

                ' Report 2, classifications with their materials: individual Saldo rows without
                ' grouping, using the same S-or-A filter structure as report 1.
                glbSQL = "SELECT Classificacao.cdClassificacao, Classificacao.cdClasseReduzido, "
                glbSQL &= "Classificacao.nrNivel, Classificacao.inNatureza, "
                glbSQL &= "Produto.cdUnidadeMedida, Produto.cdMaterial, Produto.daMaterial, Produto.dsMaterial, SALDO.vlCustoMedio, "
                glbSQL &= "SALDO.sldQuantidade AS SaldoQtdade, SALDO.sldValor AS SaldoValor, SALDO.vlUltimaCompra "
                glbSQL &= "FROM Classificacao, SALDO, Produto "
                glbSQL &= "WHERE SALDO.cdMaterial = PRODUTO.cdMaterial "
                glbSQL &= "AND Classificacao.cdClasseReduzido = Produto.cdClasseReduzido "
                glbSQL &= "AND (Classificacao.inNatureza = ""S"" Or "
                glbSQL &= "(Classificacao.inNatureza = ""A"" "

                If vlsTipo = "MATERIAL" Then
                    glbSQL = glbSQL & " AND Produto.cdMaterial = " & CInt(mskcdMaterial.Text)
                ElseIf vlsTipo = "CLASSIFICACAO" Then
                    If locCdClassificacao <> "" Then
                        glbSQL = glbSQL & " AND cdClassificacao LIKE """ & Replace(supTiraMascara(locCdClassificacao, glbErro), """", """""") & "*"""
                    Else
                        glbSQL = glbSQL & " AND Produto.cdClasseReduzido = " & CInt(mskcdClasseReduzido.Text)
                    End If
                End If

                glbSQL &= " AND Produto.tpMaterial = 1 "

                If chkinSaldoZero.Value = 1 Then
                    If chkSomenteSaldoZero.Value = 1 Then
                        glbSQL &= " AND SALDO.sldQuantidade = 0 and SALDO.sldValor = 0"
                    End If
                Else
                    glbSQL &= " AND SALDO.sldQuantidade <> 0 and SALDO.sldValor <> 0"
                End If

                If chkBloqueio.Value = 0 Then
                    glbSQL &= " AND (Produto.inBloqueio = 0 OR Produto.inBloqueio IS NULL)"
                End If

                glbSQL = glbSQL & " AND Saldo.cdAlmoxarifado IN (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado WHERE cdUsuario = " & glbCdUsuario & ")"
                glbSQL &= "))"
                ' Orders by descending classification, then by descending material code or
                ' daMaterial. subMontaRelacaoClasseMaterial prints its buffered lines in reverse,
                ' so the printed order comes out ascending.
                glbSQL &= "ORDER BY Classificacao.cdClassificacao DESC"

                If optMaterialNumerico.Value Then
                    glbSQL &= ", Produto.cdMaterial DESC "
                Else
                    glbSQL &= ", Produto.daMaterial DESC "
                End If

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, snpClasse) Then
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                    sbbButtonBar_Limpa()
                    Exit Sub
                End If

                If snpClasse.EOF Then
                    supSMsgBox("Não existe dados para geração do relatório!", vbExclamation + vbOKOnly)
                    snpClasse.Close()
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Else
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                    ' Same hand-off as the other reports, with subMontaRelacaoClasseMaterial
                    ' consuming the recordset.
                    If supInicializaRelatorio(21, locCabecalho, Nothing) Then
                        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
                        subMontaRelacaoClasseMaterial(snpClasse)
                        supFinalizaRelatorio(Nothing)
                    Else
                        snpClasse.Close()
                    End If
                End If

            End If

            ' Reached after every report type, including empty results, so the fields are unlocked
            ' and cleared for the next request.
            sbbButtonBar_Limpa()

        Catch exError As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Sub

    ''' <summary>
    ''' Resets all fields and options to their defaults and returns focus to the classification
    ''' code.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()

        Try

            subInicializaCampos()
            supVoltaCampo(mskcdClasseReduzido)

        Catch exError As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Sub

    ''' <summary>
    ''' Sets up the form appearance and button permissions, and builds locCabecalho from
    ''' glbGenericas.NomeCliente.
    ''' </summary>
    Public Sub Form_Load()

        Try

            supTornaLabelTransparente(Me.Form)
            supCentralizaForm(Me.Form)
            supAtribuiPermissaoBotoes(Me.Form)
            locCabecalho = "<@" & glbGenericas.NomeCliente & "@>"

        Catch exError As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Sub

    ''' <summary>
    ''' supLimpaForm runs only on the first paint; later paints do nothing because locPrimeiraVez
    ''' stays False.
    ''' </summary>
    Public Sub Form_Paint()

        Try

            If locPrimeiraVez Then
                locPrimeiraVez = False
                supLimpaForm(Me.Form)
            End If

        Catch exError As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Sub

    ''' <summary>
    ''' Validates the classification code and splits the lookup result. Leaving the field empty
    ''' keeps both code fields editable. A code that is found disables both, so the filter cannot
    ''' change until sbbButtonBar_Limpa.
    ''' </summary>
    Public Sub mskcdClasseReduzido_Leave()

        Dim vlsClassificacao As String = ""

        Try

            If Not supValidaCampo(mskcdClasseReduzido) Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(mskcdClasseReduzido.Text) Then
                Exit Sub
            End If

            If mskcdClasseReduzido.Text <> "" Then

                ' An empty string from funProcuraClassificacao_CM is treated as not registered,
                ' and focus returns to the field.
                vlsClassificacao = funProcuraClassificacao_CM(CInt(mskcdClasseReduzido.Text))

                If vlsClassificacao = "" Then
                    supSMsgBox("Classificação não cadastrada!", vbExclamation + vbOKOnly)
                    supVoltaCampo(mskcdClasseReduzido)
                    Exit Sub
                End If

                ' The text is split at its first space. For "S0102 Tools", InStr gives 6, so Mid
                ' from position 2 for 4 characters yields the prefix "0102", and Right yields
                ' "Tools" as the description. Only a leading "S" keeps the prefix; otherwise
                ' locCdClassificacao is cleared and printing filters by cdClasseReduzido.
                If Left(vlsClassificacao, 1) = "S" Then
                    locCdClassificacao = Mid(vlsClassificacao, 2, InStr(vlsClassificacao, " ") - 2)
                    mskcdClasseReduzido.Description = Right(vlsClassificacao, VB6.Len6(vlsClassificacao) - InStr(vlsClassificacao, " "))
                Else
                    locCdClassificacao = ""
                    mskcdClasseReduzido.Description = Right(vlsClassificacao, VB6.Len6(vlsClassificacao) - InStr(vlsClassificacao, " "))
                End If

            End If

            mskcdMaterial.Enabled = False
            mskcdClasseReduzido.Enabled = False

        Catch exError As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Sub

    ''' <summary>
    ''' Validates the material code. Empty or zero codes are ignored; an unknown product, or one
    ''' whose type is not 1, sends focus back. A valid material ticks and disables chkBloqueio, so
    ''' the blocked-product filter is not added for a single chosen material. Both code fields stay
    ''' locked until sbbButtonBar_Limpa.
    ''' </summary>
    Public Sub mskCdMaterial_Leave()

        Try

            If Not supValidaCampo(mskcdMaterial) Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(mskcdMaterial.Text) Or Val(mskcdMaterial.Text) = 0 Then
                Exit Sub
            End If

            mskcdMaterial.Description = funProcuraDaProduto(CInt(mskcdMaterial.Text), 1, 0)

            If mskcdMaterial.Description = "" Then
                supSMsgBox("Produto não cadastrado!", vbExclamation + vbOKOnly)
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If

            If funProcuraTpMaterial(mskcdMaterial.Text) <> 1 Then
                supSMsgBox("Produto não é material de consumo!", vbExclamation + vbOKOnly)
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If

            chkBloqueio.Value = 1
            chkBloqueio.Enabled = False
            mskcdMaterial.Enabled = False
            mskcdClasseReduzido.Enabled = False

        Catch exError As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Sub

    ''' <summary>
    ''' Restores the defaults: numeric ordering, report 0, description option 1 (daMaterial),
    ''' blocked products excluded, zero balances excluded with the only-zero box disabled. All
    ''' fields and options are enabled again, undoing the locks set by the Leave handlers.
    ''' </summary>
    Private Sub subInicializaCampos()

        Try

            '.: Limpa o campo Código Classe Reduzido:
            mskcdClasseReduzido.Clear()

            locCdClassificacao = ""

            mskcdMaterial.Clear()

            optMaterialNumerico.Value = True

            optMaterialAlfabetico.Value = False

            optTipoRelatorio0.Value = True

            optTipoRelatorio1.Value = False

            optTipoRelatorio2.Value = False

            sbbButtonBar.Buttons.Item("Imprime").Enabled = True
            mskcdMaterial.Enabled = True
            mskcdClasseReduzido.Enabled = True

            chkBloqueio.Value = 0
            chkBloqueio.Enabled = True

            chkinSaldoZero.Value = 0
            chkinSaldoZero.Enabled = True
            chkSomenteSaldoZero.Value = 0
            chkSomenteSaldoZero.Enabled = False

            optMaterialNumerico.Enabled = True

            optMaterialAlfabetico.Enabled = True

            optTipoRelatorio0.Enabled = True

            optTipoRelatorio1.Enabled = True
            optTipoRelatorio2.Enabled = True

            optDescricaoMaterial1.Value = True
            optDescricaoMaterial0.Value = False


            chkinSaldoZero.Enabled = True

        Catch exError As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Sub

    ''' <summary>
    ''' Prints report 1 from rows in descending classification order. An analytic row is printed
    ''' with its own quantity and value and adds its value to the total of its parent level. A
    ''' synthetic row prints the total gathered at its own level, passes that total up one level and
    ''' resets it. Lines are stored in pRelNodeTexto and printed from last to first, which restores
    ''' ascending order with each parent above its children. Slot 0 holds the grand total, printed
    ''' last.
    ''' </summary>
    Public Sub subMontaRelacaoClasse(ByVal snpParametro As DAORecordset)

        Dim idnNivel As Short
        Dim idnPointer As Short
        Dim vldValorSaldoQtde As Decimal
        Dim vldValorSaldoVlr As Decimal
        Dim vldTOTAL As Decimal
        Dim vlsClasse As New VB6FixedString(70)
        Dim vlsUnMed As New VB6FixedString(4)
        Dim vlsValor As String = ""
        Dim vlsQtde As String = ""
        ' Output line buffer. Slot 0 is reserved for the total line, and slot 1 is never filled
        ' because idnPointer is incremented before each store.
        Dim pRelNodeTexto() As Global.CM.Comum.typString
        Dim vlsUltimaCompra As String = ""
        ' Running value totals indexed by level. An entry collects the values of a
        ' classification's children until that classification's own row arrives.
        Dim locTotNiveisValor() As Decimal

        Try
            '.: Monta o Título do Relatório:

            locTitulo = "  CLASSIFICAÇÃO                                                               UNID          QUANTIDADE           VALOR  VL.ÚLTIMA COMPRA"

            '.: Posiciona no Primeiro Registro:
            snpParametro.MoveFirst()

            '.: Indica o Nível da Classificação de Material:
            glbSQL = supTiraMascara(glbMascClasse, idnNivel)

            '.: Inicializa a Matriz com ZERO (0):
            ReDim locTotNiveisValor(idnNivel)

            '.: Inicializa a Matriz do Nível com Zero (0):
            For idnPointer = 1 To idnNivel
                locTotNiveisValor(idnNivel) = 0
            Next idnPointer

            ' Sizes the buffer to slots 0 and 1. Each stored line grows it by one, which keeps
            ' UBound equal to idnPointer.
            idnPointer = 1

            '.: Redimensiona a Matriz:
            ReDim pRelNodeTexto(idnPointer)

            Do While snpParametro.EOF = False

                ' A cancelled report stops reading but still prints the lines gathered so far.
                If glbRelatorioCancelado Then
                    Exit Do
                End If

                ' Null balances count as zero for the totals; the formatted columns below read the
                ' raw field values.
                vldValorSaldoQtde = If(IsNull(snpParametro("SaldoQtdade")) = True, 0, snpParametro("SaldoQtdade").Value)

                vldValorSaldoVlr = If(IsNull(snpParametro("SaldoValor")) = True, 0, snpParametro("SaldoValor").Value)

                ' Example: two analytic rows at level 3, worth 100 and 50, add 150 to slot 2. When
                ' their level-2 parent arrives, it prints 150, adds 150 to slot 1 and resets slot
                ' 2.
                If snpParametro("inNatureza").Value = "A" Then

                    '.: Acumula o Total de cada Analítico por Nível:
                    locTotNiveisValor(snpParametro("nrNivel").Value - 1) = locTotNiveisValor(snpParametro("nrNivel").Value - 1) + vldValorSaldoVlr

                    '.: Monta a Descrição da Classificação do Material:
                    vlsClasse.Value = VB6.String6(((snpParametro("nrNivel").Value - 1) * 3), " ") _
                                    & supEditaMascara(CStr(snpParametro("cdClassificacao").Value), glbMascClasse) & " - " _
                                    & funProcuraClasseRed(CInt(snpParametro("cdClasseReduzido").Value))

                    ' The class text above is indented three spaces per level beyond the first and
                    ' held in a 70-character fixed string, as the unit is held in 4 characters.
                    ' Fixed lengths keep the following columns aligned.
                    vlsUnMed.Value = funProcuraSgUnidadeMedida(snpParametro("cdUnidadeMedida").Value)

                    vlsQtde = VB6.Format6(snpParametro("SaldoQtdade").Value,
                                          glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Quantidade_Saldo_Estoque), 0, 0)
                    vlsValor = VB6.Format6(snpParametro("SaldoValor").Value, "#,##0.00", 0, 0)
                    vlsUltimaCompra = VB6.Format6(snpParametro("vlUltimaCompra").Value, "#,##0.00", 0, 0)

                    ' The pointer advances first and the array then grows by one, so each new line
                    ' lands in the last slot.
                    idnPointer = idnPointer + 1

                    ReDim Preserve pRelNodeTexto(VB6ArrayMethods.UBound6(pRelNodeTexto, 1) + 1)
                    pRelNodeTexto(idnPointer).Texto = VB6.String6(2, " ")
                    pRelNodeTexto(idnPointer).Texto = pRelNodeTexto(idnPointer).Texto & vlsClasse.Value
                    pRelNodeTexto(idnPointer).Texto = pRelNodeTexto(idnPointer).Texto & VB6.String6(6, " ")
                    pRelNodeTexto(idnPointer).Texto = pRelNodeTexto(idnPointer).Texto & vlsUnMed.Value
                    ' Numbers are right-aligned by padding with spaces: 20, 16 and 18 minus their
                    ' length. An 8-character value gets 8 leading spaces in the 16-wide value
                    ' column.
                    pRelNodeTexto(idnPointer).Texto = pRelNodeTexto(idnPointer).Texto &
                                                      VB6.String6(20 - VB6.Len6(vlsQtde), " ")
                    pRelNodeTexto(idnPointer).Texto = pRelNodeTexto(idnPointer).Texto & vlsQtde
                    pRelNodeTexto(idnPointer).Texto = pRelNodeTexto(idnPointer).Texto & VB6.String6(16 - VB6.Len6(vlsValor), " ")
                    pRelNodeTexto(idnPointer).Texto = pRelNodeTexto(idnPointer).Texto & vlsValor
                    pRelNodeTexto(idnPointer).Texto = pRelNodeTexto(idnPointer).Texto & VB6.String6(18 - VB6.Len6(vlsUltimaCompra),
                                                                                                    " ")
                    pRelNodeTexto(idnPointer).Texto = pRelNodeTexto(idnPointer).Texto & vlsUltimaCompra

                Else

                    ' A synthetic row whose level total is still zero produces no line and leaves
                    ' the totals untouched.
                    If locTotNiveisValor(snpParametro("nrNivel").Value) <> 0 Then

                        '.: Acumula o Total de cada Sintético:
                        locTotNiveisValor(snpParametro("nrNivel").Value - 1) = _
                            locTotNiveisValor(snpParametro("nrNivel").Value - 1) + locTotNiveisValor(snpParametro("nrNivel").Value)

                        vlsClasse.Value = VB6.String6(((snpParametro("nrNivel").Value - 1) * 3), " ") _
                                        & supEditaMascara(CStr(snpParametro("cdClassificacao").Value), glbMascClasse) & " - " _
                                        & funProcuraClasseRed(CInt(snpParametro("cdClasseReduzido").Value))

                        ' Synthetic lines have no unit, quantity or last purchase value. The 30
                        ' spaces below replace the 6 + 4 + 20 characters of spacing, unit and
                        ' quantity, so the value starts at the same offset (102) as on analytic
                        ' lines.
                        vlsUnMed.Value = ""

                        vlsQtde = ""

                        vlsUltimaCompra = ""

                        vlsValor = VB6.Format6(locTotNiveisValor(snpParametro("nrNivel").Value), "#,##0.00", 0, 0)

                        idnPointer = idnPointer + 1

                        ReDim Preserve pRelNodeTexto(VB6ArrayMethods.UBound6(pRelNodeTexto, 1) + 1)
                        pRelNodeTexto(idnPointer).Texto = VB6.String6(2, " ")
                        pRelNodeTexto(idnPointer).Texto = pRelNodeTexto(idnPointer).Texto & vlsClasse.Value
                        pRelNodeTexto(idnPointer).Texto = pRelNodeTexto(idnPointer).Texto & VB6.String6(30, " ")
                        pRelNodeTexto(idnPointer).Texto = pRelNodeTexto(idnPointer).Texto & VB6.String6(16 - VB6.Len6(vlsValor), " ")
                        pRelNodeTexto(idnPointer).Texto = pRelNodeTexto(idnPointer).Texto & vlsValor
                        pRelNodeTexto(idnPointer).Texto = pRelNodeTexto(idnPointer).Texto & VB6.String6(18 - VB6.Len6(vlsUltimaCompra),
                                                                                                        " ")
                        pRelNodeTexto(idnPointer).Texto = pRelNodeTexto(idnPointer).Texto & vlsUltimaCompra


                        '.: Inicializa os Totais por Nível:
                        locTotNiveisValor(snpParametro("nrNivel").Value) = 0

                    End If

                End If

                ' The grand total adds every row's value, synthetic rows included, with nulls as
                ' zero.
                vldTOTAL = vldTOTAL + vldValorSaldoVlr

                '.: Vai para o Próximo Registro:
                snpParametro.MoveNext()

            Loop

            ' Slot 0 is filled only when the grand total is not zero; otherwise it prints empty.
            If vldTOTAL <> 0 Then
                vlsClasse.Value = "Valor Total: R$ "
                vlsUnMed.Value = ""
                vlsQtde = ""
                vlsValor = VB6.Format6(vldTOTAL, "#,##0.00", 0, 0)

                pRelNodeTexto(0).Texto = VB6.String6(2, " ")
                pRelNodeTexto(0).Texto = pRelNodeTexto(0).Texto & Mid(vlsClasse.Value, 1, 16)
                pRelNodeTexto(0).Texto = pRelNodeTexto(0).Texto & vlsValor

            End If

            ' Printing runs backwards over the buffer. Before each line, the title is printed
            ' again if the previous line started a new page.
            For idnPointer = VB6ArrayMethods.UBound6(pRelNodeTexto, 1) To 0 Step -1

                If glbRelatorioCancelado Then
                    Exit For
                ElseIf glbSaltouPagina Then
                    supImprimeLinha(locTitulo, "<N>")
                End If

                supImprimeLinha(pRelNodeTexto(idnPointer).Texto, "")

            Next

            '.: Fecha os Snapshots:
            snpParametro.Close()

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Catch exError As Exception

            ' On any error, the recordset is still closed and the cursor restored before the
            ' message appears.
            snpParametro.Close()
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Sub

    ''' <summary>
    ''' Prints report 2 from rows in descending classification and material order. For an analytic
    ''' classification, the inner loop consumes its consecutive rows: it stores one line per
    ''' material, sums quantity and value, and then stores one subtotal line for the classification.
    ''' Each synthetic row that follows prints the total gathered for its level. Reverse printing
    ''' puts each subtotal above its materials and each synthetic total above its children. Errors
    ''' jump to TrataErro, which closes the recordset.
    ''' </summary>
    Public Sub subMontaRelacaoClasseMaterial(ByVal snpParametro As DAORecordset)

        On Error GoTo TrataErro

        Dim idnNivel As Short
        Dim idnPointer As Short
        Dim vldTOTAL As Decimal
        Dim vlsClasse As New VB6FixedString(50)
        Dim vlsUnMed As New VB6FixedString(4)
        Dim pRelNodeTexto() As Global.CM.Comum.typString

        ' Quantity and value of the current analytic classification, reset for each group.
        Dim vllQtdeNivel1 As Decimal
        Dim vldValorNivel1 As Decimal
        ' Code of the classification being grouped; the inner loop runs while rows keep this code.
        Dim vllCdClasseReduzido As Integer
        ' Level of the group's first row minus one, used to indent its subtotal line by two
        ' columns per level.
        Dim vliNrNivel As Short


        '.: Monta o Título do Relatório:
        subMontaTituloRelacaoClasseMaterial()

        '.: Posiciona no Primeiro Registro:
        snpParametro.MoveFirst()

        '.: Indica o Nível da Classificação de Material:
        glbSQL = supTiraMascara(glbMascClasse, idnNivel)

        '.: Inicializa a Matriz com ZERO (0):
        Dim totalNiveis(idnNivel) As Decimal

        '.: Inicializa a Matriz do Nível com Zero (0):
        For idnPointer = 1 To idnNivel
            ' Clears the level totals from slot 1 up; slot 0 is already zero from the declaration.
            totalNiveis(idnPointer) = 0
        Next idnPointer

        ' The buffer starts as in report 1: slot 0 for the grand total, slot 1 unused.
        idnPointer = 1

        '.: Redimensiona a Matriz:
        ReDim pRelNodeTexto(idnPointer)

        Do While snpParametro.EOF = False

            If glbRelatorioCancelado Then
                Exit Do
            End If

            '.: Monta a Descrição da Classificação do Material e produto:
            vlsClasse.Value = supEditaMascara(CStr(snpParametro("cdClassificacao").Value), glbMascClasse) & " - " _
                            & funProcuraClasseRed(CInt(snpParametro("cdClasseReduzido").Value))

            If IsNull(snpParametro("cdUnidadeMedida")) Then
                vlsUnMed.Value = " "
            Else
                vlsUnMed.Value = funProcuraSgUnidadeMedida(CInt(snpParametro("cdUnidadeMedida").Value))
            End If

            vllQtdeNivel1 = 0
            vldValorNivel1 = 0
            vllCdClasseReduzido = CInt(snpParametro("cdClasseReduzido").Value)
            ' Read before the inner loop moves on, so the subtotal line is indented by the group's
            ' own level.
            vliNrNivel = snpParametro("nrNivel").Value - 1
            ' Only analytic rows have materials to list. When the current row is synthetic, no
            ' rows are consumed, and the subtotal line below is built with zero totals before the
            ' synthetic loop processes this same row.
            If snpParametro("inNatureza").Value = "A" Then

                Do While vllCdClasseReduzido = snpParametro("cdClasseReduzido").Value

                    If glbRelatorioCancelado Then
                        Exit Do
                    End If

                    ' Each row's values feed both the group subtotal and the grand total.
                    vllQtdeNivel1 = vllQtdeNivel1 + snpParametro("SaldoQtdade").Value
                    vldValorNivel1 = vldValorNivel1 + snpParametro("SaldoValor").Value
                    vldTOTAL = vldTOTAL + snpParametro("SaldoValor").Value

                    '.: Incrementa o Ponteiro:
                    idnPointer = idnPointer + 1

                    '.: Redimensiona a Matriz:
                    ReDim Preserve pRelNodeTexto(VB6ArrayMethods.UBound6(pRelNodeTexto, 1) + 1)
                    ' Each material line starts as 136 spaces and is filled column by column. It
                    ' is indented 3 plus two per level (column 9 for a level-3 row) and shows
                    ' dsMaterial or daMaterial, depending on optDescricaoMaterial0, cut to 40
                    ' characters.
                    pRelNodeTexto(idnPointer).Texto = VB6.String6(136, " ")

                    If optDescricaoMaterial0.Value Then
                        supMontaLinha(pRelNodeTexto(idnPointer).Texto,
                            Mid(snpParametro("dsMaterial").Value, 1, 40), 40, "E", (3 + (snpParametro("nrNivel").Value * 2)))
                    Else
                        supMontaLinha(pRelNodeTexto(idnPointer).Texto,
                            Mid(snpParametro("daMaterial").Value, 1, 40), 40, "E", (3 + (snpParametro("nrNivel").Value * 2)))
                    End If

                    supMontaLinha(pRelNodeTexto(idnPointer).Texto,
                        funProcuraSgUnidadeMedida(snpParametro("cdUnidadeMedida").Value), 4, "E", 46)

                    ' Quantity, average cost (four decimals), value and last purchase value are
                    ' right-aligned at columns 53, 75, 97 and 119, matching the title.
                    supMontaLinha(pRelNodeTexto(idnPointer).Texto,
                                  VB6.Format6(snpParametro("SaldoQtdade").Value,
                                              glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Quantidade_Saldo_Estoque), 0, 0),
                                  20, "D", 53)
                    supMontaLinha(pRelNodeTexto(idnPointer).Texto, VB6.Format6(snpParametro("vlCustoMedio").Value, "#,##0.0000", 0, 0),
                        20, "D", 75)

                    supMontaLinha(pRelNodeTexto(idnPointer).Texto, VB6.Format6(snpParametro("SaldoValor").Value, "#,##0.00", 0, 0),
                        20, "D", 97)
                    supMontaLinha(pRelNodeTexto(idnPointer).Texto, VB6.Format6(snpParametro("vlUltimaCompra").Value, "#,##0.00", 0, 0),
                        16, "D", 119)

                    ' The group ends at end of data, at a synthetic row, or, through the loop
                    ' test, when the reduced code changes.
                    snpParametro.MoveNext()

                    If snpParametro.EOF Then
                        Exit Do
                    End If

                    If snpParametro("inNatureza").Value = "S" Then
                        Exit Do
                    End If

                Loop

            End If


            '.: Incrementa o Ponteiro:
            idnPointer = idnPointer + 1

            '.: Redimensiona a Matriz:
            ReDim Preserve pRelNodeTexto(VB6ArrayMethods.UBound6(pRelNodeTexto, 1) + 1)
            ' Subtotal line for the group: the class text, trimmed and cut to 40 characters, with
            ' the summed quantity and value. Because printing runs in reverse, it appears above
            ' the materials just stored.
            pRelNodeTexto(idnPointer).Texto = VB6.String6(136, " ")

            supMontaLinha(pRelNodeTexto(idnPointer).Texto, Mid(Trim(vlsClasse.Value), 1, 40), 40, "E",
                (3 + (vliNrNivel * 2)))
            supMontaLinha(pRelNodeTexto(idnPointer).Texto,
                          VB6.Format6(vllQtdeNivel1,
                                      glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Quantidade_Saldo_Estoque), 0, 0),
                          20, "D", 53)
            supMontaLinha(pRelNodeTexto(idnPointer).Texto, VB6.Format6(vldValorNivel1, "#,##0.00", 0, 0), 20, "D", 97)
            ' At end of data the outer loop ends here, before the level totals are updated.
            If snpParametro.EOF Then
                Exit Do
            End If

            ' Adds the group value to every level slot from the current row's nrNivel down to 0;
            ' the current row is already the one after the group. If that row is at level 2 and
            ' the group is worth 150, slots 2, 1 and 0 each gain 150.
            For idnNivel = snpParametro("nrNivel").Value To 0 Step -1
                totalNiveis(idnNivel) = totalNiveis(idnNivel) + vldValorNivel1
            Next

            ' Each consecutive synthetic row prints its level total at column 97, indented one
            ' level less than its nrNivel, then clears that slot so a later sibling starts from
            ' zero.
            Do While snpParametro("inNatureza").Value = "S"

                If glbRelatorioCancelado Then
                    Exit Do
                End If

                vlsClasse.Value = supEditaMascara(CStr(snpParametro("cdClassificacao").Value), glbMascClasse) & " - " _
                    & funProcuraClasseRed(CInt(snpParametro("cdClasseReduzido").Value))

                idnPointer = idnPointer + 1

                '.: Redimensiona a Matriz:
                ReDim Preserve pRelNodeTexto(VB6ArrayMethods.UBound6(pRelNodeTexto, 1) + 1)
                pRelNodeTexto(idnPointer).Texto = VB6.String6(136, " ")

                supMontaLinha(pRelNodeTexto(idnPointer).Texto, Mid(Trim(vlsClasse.Value), 1, 40), 40, "E",
                    (3 + ((snpParametro("nrNivel").Value - 1) * 2)))
                supMontaLinha(pRelNodeTexto(idnPointer).Texto,
                              VB6.Format6(totalNiveis(snpParametro("nrNivel").Value), "#,##0.00", 0, 0), 20, "D", 97)
                totalNiveis(snpParametro("nrNivel").Value) = 0
                snpParametro.MoveNext()

                If snpParametro.EOF Then
                    Exit Do
                End If

            Loop

            If snpParametro.EOF Then
                Exit Do
            End If

        Loop

        ' Grand total line: the label sits at column 3 and the amount is left-aligned from column
        ' 19.
        If vldTOTAL <> 0 Then
            vlsClasse.Value = "Valor Total: R$ "
            pRelNodeTexto(0).Texto = VB6.String6(136, " ")
            supMontaLinha(pRelNodeTexto(0).Texto, Mid(vlsClasse.Value, 1, 16), 16, "E", 3)
            supMontaLinha(pRelNodeTexto(0).Texto, VB6.Format6(vldTOTAL, "#,##0.00", 0, 0), 20, "E", 19)
        End If


        ' Reverse printing works as in report 1, but a page break prints the title again through
        ' subMontaTituloRelacaoClasseMaterial.
        For idnPointer = VB6ArrayMethods.UBound6(pRelNodeTexto, 1) To 0 Step -1

            If glbRelatorioCancelado Then
                Exit For
            ElseIf glbSaltouPagina Then
                subMontaTituloRelacaoClasseMaterial()
            End If

            supImprimeLinha(pRelNodeTexto(idnPointer).Texto, "")

        Next

        '.: Fecha os Snapshots:
        snpParametro.Close()

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub

' Error handler: closes the recordset, restores the cursor and shows the translated error.
TrataErro:

        snpParametro.Close()
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        Exit Sub

        Resume

    End Sub

    ''' <summary>
    ''' Prints report 0 with one fixed-column line per material, printing the title again after page
    ''' breaks, then a blank line and the grand value total. A description longer than 50 characters
    ''' leaves its column blank; the line is printed with the "&lt;CR&gt;" option, and the
    ''' description is then handed to supWordWrapString.
    ''' </summary>
    Public Sub subMontaRelacaoMaterial(ByVal snpParametro As DAORecordset)

        On Error GoTo TrataErro
        Dim vldTOTAL As Decimal
        Dim vlsLinhaRelatorio As String = ""
        Dim vlsCodigo As New VB6FixedString(6)
        Dim vlsDescricao As String = ""
        Dim vlsUnMed As New VB6FixedString(4)
        Dim vlsQtde As String = ""
        Dim vlsValor As String = ""
        Dim vlsCUnit As String = ""
        Dim vlsValorUnit As String = ""

        locTitulo = "  CÓDIGO DESCRIÇÃO                                          UNID          QUANTIDADE           VALOR       CUSTO MÉDIO  VL.ÚLTIMA COMPRA"

        '.: Posiciona no Primeiro Registro:
        snpParametro.MoveFirst()

        ' The page-break check runs before every row, so the title is printed again at the top of
        ' each new page.
        Do While snpParametro.EOF = False

            If glbRelatorioCancelado Then
                Exit Do
            End If

            locTitulo = "  CÓDIGO DESCRIÇÃO                                          UNID          QUANTIDADE           VALOR       CUSTO MÉDIO  VL.ÚLTIMA COMPRA"

            If glbSaltouPagina Then
                supImprimeLinha(locTitulo, "<N>")
            End If

            ' The code is zero-padded to six digits; for example, 42 becomes 000042.
            vlsCodigo.Value = VB6.Format6(snpParametro("cdMaterial").Value, "000000", 0, 0)

            If optDescricaoMaterial0.Value Then
                vlsDescricao = snpParametro("dsMaterial").Value
            Else
                vlsDescricao = snpParametro("daMaterial").Value
            End If

            vlsUnMed.Value = funProcuraSgUnidadeMedida(snpParametro("cdUnidadeMedida").Value)
            vlsQtde = VB6.Format6(snpParametro("sldQuantidade").Value,
                                  glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Quantidade_Saldo_Estoque), 0, 0)
            vlsValor = VB6.Format6(snpParametro("sldValor").Value, "#,##0.00", 0, 0)
            vlsCUnit = VB6.Format6(snpParametro("vlCustoMedio").Value, "#,##0.0000", 0, 0)
            vlsValorUnit = VB6.Format6(snpParametro("vlUltimaCompra").Value, "#,##0.00", 0, 0)
            ' The total sums the raw sldValor values, unaffected by formatting.
            vldTOTAL = vldTOTAL + snpParametro("sldValor").Value

            ' Layout: 2 spaces, 6-digit code, a space, 50-character description, a space,
            ' 4-character unit, then quantity, value, average cost and last purchase value
            ' right-aligned in 20, 16, 18 and 18 columns, matching the positions in locTitulo.
            vlsLinhaRelatorio = VB6.String6(2, " ")
            vlsLinhaRelatorio = vlsLinhaRelatorio + vlsCodigo.Value

            vlsLinhaRelatorio = vlsLinhaRelatorio & VB6.String6(1, " ")


            If VB6.Len6(vlsDescricao) > 50 Then
                vlsLinhaRelatorio = vlsLinhaRelatorio & Space(50)
            Else
                vlsLinhaRelatorio = vlsLinhaRelatorio & vlsDescricao &
                                    VB6.String6(50 - VB6.Len6(vlsDescricao), " ")
            End If

            vlsLinhaRelatorio = vlsLinhaRelatorio & VB6.String6(1, " ")

            vlsLinhaRelatorio = vlsLinhaRelatorio & vlsUnMed.Value


            vlsLinhaRelatorio = vlsLinhaRelatorio & VB6.String6(20 - VB6.Len6(vlsQtde), " ")
            vlsLinhaRelatorio = vlsLinhaRelatorio & vlsQtde
            vlsLinhaRelatorio = vlsLinhaRelatorio & VB6.String6(16 - VB6.Len6(vlsValor), " ")
            vlsLinhaRelatorio = vlsLinhaRelatorio & vlsValor
            vlsLinhaRelatorio = vlsLinhaRelatorio & VB6.String6(18 - VB6.Len6(vlsCUnit), " ")
            vlsLinhaRelatorio = vlsLinhaRelatorio & vlsCUnit
            vlsLinhaRelatorio = vlsLinhaRelatorio & VB6.String6(18 - VB6.Len6(vlsValorUnit), " ")
            vlsLinhaRelatorio = vlsLinhaRelatorio & vlsValorUnit


            ' Uses the same length test as the description column above, so a blank column always
            ' goes with the wrap call. The width of 49 fits inside the 50-character column, and up
            ' to 10 is passed as the third argument.
            If VB6.Len6(vlsDescricao) > 50 Then

                supImprimeLinha(vlsLinhaRelatorio, "<CR>")
                glbErro = supWordWrapString(Trim(vlsDescricao), 49, 10, True)

            Else
                '.: Imprime a Linha:
                supImprimeLinha(vlsLinhaRelatorio, "")

            End If

            '.: Vai para o Próximo Registro:
            snpParametro.MoveNext()

        Loop

        ' A blank line separates the rows from the total. The total is printed even when it is
        ' zero or the report was cancelled.
        supImprimeLinha("", "")

        vlsValor = VB6.Format6(vldTOTAL, "#,##0.00", 0, 0)

        vlsLinhaRelatorio = VB6.String6(2, " ")
        vlsLinhaRelatorio = vlsLinhaRelatorio & "Valor Total: R$ "
        vlsLinhaRelatorio = vlsLinhaRelatorio & vlsValor

        supImprimeLinha(vlsLinhaRelatorio, "")


        '.: Fecha os Snapshots:
        snpParametro.Close()

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub

' Error handler: shows the translated error and leaves.
TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        Exit Sub

        Resume

    End Sub

    ''' <summary>
    ''' Binds this controller to its form through the base class constructor.
    ''' </summary>
    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' Each control property below only stores the reference it receives. The handlers use these
    ''' references directly, so they must be set before any event handler runs.
    ''' </summary>
    Private _mskcdClasseReduzido As SUControls.ISUMask

    Public Property mskcdClasseReduzido() As SUControls.ISUMask
        Get
            Return _mskcdClasseReduzido
        End Get
        Set(ByVal value As SUControls.ISUMask)
            _mskcdClasseReduzido = value
        End Set
    End Property

    Private _mskcdMaterial As SUControls.ISUMask

    Public Property mskcdMaterial() As SUControls.ISUMask
        Get
            Return _mskcdMaterial
        End Get
        Set(ByVal value As SUControls.ISUMask)
            _mskcdMaterial = value
        End Set
    End Property

    Private _optMaterialNumerico As SUControls.ISUOptionButton

    Public Property optMaterialNumerico() As SUControls.ISUOptionButton
        Get
            Return _optMaterialNumerico
        End Get
        Set(ByVal value As SUControls.ISUOptionButton)
            _optMaterialNumerico = value
        End Set
    End Property

    Private _optMaterialAlfabetico As SUControls.ISUOptionButton

    Public Property optMaterialAlfabetico() As SUControls.ISUOptionButton
        Get
            Return _optMaterialAlfabetico
        End Get
        Set(ByVal value As SUControls.ISUOptionButton)
            _optMaterialAlfabetico = value
        End Set
    End Property

    Private _chkinSaldoZero As SUControls.ISUCheckBox

    Public Property chkinSaldoZero() As SUControls.ISUCheckBox
        Get
            Return _chkinSaldoZero
        End Get
        Set(ByVal value As SUControls.ISUCheckBox)
            _chkinSaldoZero = value
        End Set
    End Property

    Private _chkSomenteSaldoZero As SUControls.ISUCheckBox

    Public Property chkSomenteSaldoZero() As SUControls.ISUCheckBox
        Get
            Return _chkSomenteSaldoZero
        End Get
        Set(ByVal value As SUControls.ISUCheckBox)
            _chkSomenteSaldoZero = value
        End Set
    End Property

    Private _sbbButtonBar As SUControls.ISUButtonBar

    Public Property sbbButtonBar() As SUControls.ISUButtonBar
        Get
            Return _sbbButtonBar
        End Get
        Set(ByVal value As SUControls.ISUButtonBar)
            _sbbButtonBar = value
        End Set
    End Property

    Private _optTipoRelatorio0 As SUControls.ISUOptionButton

    Public Property optTipoRelatorio0() As SUControls.ISUOptionButton
        Get
            Return _optTipoRelatorio0
        End Get
        Set(ByVal value As SUControls.ISUOptionButton)
            _optTipoRelatorio0 = value
        End Set
    End Property

    Private _chkBloqueio As SUControls.ISUCheckBox

    Public Property chkBloqueio() As SUControls.ISUCheckBox
        Get
            Return _chkBloqueio
        End Get
        Set(ByVal value As SUControls.ISUCheckBox)
            _chkBloqueio = value
        End Set
    End Property

    Private _optTipoRelatorio1 As SUControls.ISUOptionButton

    Public Property optTipoRelatorio1() As SUControls.ISUOptionButton
        Get
            Return _optTipoRelatorio1
        End Get
        Set(ByVal value As SUControls.ISUOptionButton)
            _optTipoRelatorio1 = value
        End Set
    End Property

    Private _optTipoRelatorio2 As SUControls.ISUOptionButton

    Public Property optTipoRelatorio2() As SUControls.ISUOptionButton
        Get
            Return _optTipoRelatorio2
        End Get
        Set(ByVal value As SUControls.ISUOptionButton)
            _optTipoRelatorio2 = value
        End Set
    End Property

    Private _optDescricaoMaterial1 As SUControls.ISUOptionButton

    Public Property optDescricaoMaterial1() As SUControls.ISUOptionButton
        Get
            Return _optDescricaoMaterial1
        End Get
        Set(ByVal value As SUControls.ISUOptionButton)
            _optDescricaoMaterial1 = value
        End Set
    End Property

    Private _optDescricaoMaterial0 As SUControls.ISUOptionButton

    Public Property optDescricaoMaterial0() As SUControls.ISUOptionButton
        Get
            Return _optDescricaoMaterial0
        End Get
        Set(ByVal value As SUControls.ISUOptionButton)
            _optDescricaoMaterial0 = value
        End Set
    End Property

End Class
