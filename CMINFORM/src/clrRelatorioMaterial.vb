' Filters and prints a fixed-width text report of type 1 materials, with their stock parameters,
' management unit, warehouse, classification and physical location. Leave handlers validate the
' unit, warehouse, class and product fields. The class lookup also stores the full classification
' code and a prefix-match flag in private fields, which sbbButtonBar_Imprime reads when it builds
' its SQL. sbbButtonBar_Imprime builds one query in the shared glbSQL and walks the resulting
' recordset through the sup* report routines. For each row it can open extra recordsets for the
' physical location and the bodies allowed to request the material, and it ends by resetting the
' form through sbbButtonBar_Limpa. Form_Load fills the TCE material-type combo, whose visibility
' later decides whether the report joins and filters on that type, and the first Form_Paint clears
' the form once.
Option Explicit

Imports SULibrary
Imports SUControls
Imports CM.Comum
Imports [AS].Comum
Imports VBLibrary
Imports VBLibrary.VBRUN.CheckBoxConstants
Imports VB = Microsoft.VisualBasic

''' <summary>
''' The form is handed to SUControlador through the constructor; every handler below reaches the
''' controls through the public properties and shares data through globals such as glbSQL,
''' glbItemSelect, glbCondicaoSQL and glbCdUsuario.
''' </summary>
Public Class clrRelatorioMaterial: Inherits SUControlador

#Region "Declarações Públicas"
    Public Property mskcdAlmoxarifado As ISUMask
    Public Property mskUnidadeGestora As ISUMask
    Public Property mskcdClasseReduzido As ISUMask
    Public Property mskcdProduto As ISUMask
    Public Property sbbButtonBar As ISUButtonBar
    Public Property chkEstocaveis As ISUCheckBox
    Public Property chknaoEstocaveis As ISUCheckBox
    Public Property chkBloqueados As ISUCheckBox
    Public Property chkNaoBloqueados As ISUCheckBox
    Public Property cbotpMateriaTCE As ISUComboBox
    Public Property chkClasse As ISUCheckBox
    Public Property optProdutoNumerico As ISUOptionButton
    Public Property optProdutoAlfabetico As ISUOptionButton
    Public Property chkDtUltMovimento As ISUCheckBox
    Public Property chkDsMaterial As ISUCheckBox
    Public Property chkdsLocalFisico As ISUCheckBox
    Public Property chkLocal As ISUCheckBox
    Public Property lblTipoMaterialTCE As ISULabel
    Public Property Frame3D1 As ISUFrame
    Public Property Frame3D2 As ISUFrame
    Public Property fraIncluir As ISUFrame

#End Region

#Region "Declarações Privadas"

    ''' <summary>
    ''' Full classification code of the class chosen in mskcdClasseReduzido, stored on Leave and
    ''' used by the print query as the LIKE prefix when glfLike is True.
    ''' </summary>
    Private glfClassificacao As String = ""
    ''' <summary>
    ''' Written during printing to hold the blank-padded reduced description; only its length is
    ''' used, to emit the same number of spaces (1 separator plus 39 characters, so 40).
    ''' </summary>
    Private glfEspaco As String = ""
    ''' <summary>
    ''' Taken from the class's inNatureza flag on mskcdClasseReduzido Leave; it is reset to False
    ''' before each lookup, so a previous class cannot leave prefix mode switched on.
    ''' </summary>
    Private glfLike As Boolean
    ''' <summary>
    ''' Set True in Form_Load so that Form_Paint clears the form only on its first run.
    ''' </summary>
    Private glfPrimeiraVez As Boolean

#End Region

    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)


    End Sub

    ''' <summary>
    ''' Passes the trimmed management unit to the lookup through glbCondicaoSQL. A non-empty
    ''' glbItemSelect means the user picked a row, which is copied into the field, followed by a TAB
    ''' keystroke that moves focus on as if the code had been typed.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_ButtonClick()
        Try

            glbCondicaoSQL = Trim(mskUnidadeGestora.Text)
            Call funConsultaTabela(16, "", False)

            'Verifica se o usuário selecionou alguma coisa para carregar na tela
            If glbItemSelect <> "" Then

                mskcdAlmoxarifado.Text = glbItemSelect

                SendKeys("{TAB}", False)

            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the warehouse code. An empty field means all warehouses and only sets the
    ''' description. With a management unit below 9990 the warehouse must belong to that unit;
    ''' otherwise it only has to exist. Every failure shows a message and returns focus to the
    ''' field.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_Leave()

        Try


            If supValidaCampo(mskcdAlmoxarifado) = False Then

            ElseIf String.IsNullOrEmpty(mskcdAlmoxarifado.Text) Then
                mskcdAlmoxarifado.Description = "Todos"
            Else
                Dim mensagemValida As String = String.Empty
                ' Example: unit "0012" gives Val 12, which is below 9990, so the unit-specific
                ' check runs; unit 9995 or an empty unit goes to the existence-only branch.
                If mskUnidadeGestora.Text <> "" AndAlso Val(mskUnidadeGestora.Text) < 9990 Then
                    If fugValidaAlmoxarifadoPorUGInformada(mskcdAlmoxarifado.Text, mskUnidadeGestora.Text, mensagemValida) = False Then
                        supSMsgBox(mensagemValida, vbExclamation)
                        supVoltaCampo(mskcdAlmoxarifado)
                        Exit Sub
                    End If
                    'Traz a descrição 
                    mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(CShort(mskcdAlmoxarifado.Text))
                Else
                    mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(CShort(mskcdAlmoxarifado.Text))
                    If mskcdAlmoxarifado.Description = "" Then
                        supSMsgBox("Almoxarifado não cadastrado !", vbExclamation)
                        supVoltaCampo(mskcdAlmoxarifado)
                        Exit Sub
                    End If
                End If


                ' Runs after either branch, so a warehouse that exists or belongs to the unit is
                ' still refused if the current user has no permission for it.
                If Not funPermissaoAlmoxarifado(CShort(mskcdAlmoxarifado.Text)) Then
                    supSMsgBox("M0002 - Acesso não permitido a este almoxarifado!", vbExclamation)
                    supVoltaCampo(mskcdAlmoxarifado)
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup pattern as the warehouse button, with no extra condition; the chosen reduced
    ''' class code goes into the field and TAB moves on so that mskcdClasseReduzido_Leave loads its
    ''' classification.
    ''' </summary>
    Public Sub mskcdClasseReduzido_ButtonClick()

        Try
            Call funConsultaTabela(6, "", False)

            'Verifica se o usuário selecionou alguma coisa para carregar na tela
            If glbItemSelect <> "" Then

                mskcdClasseReduzido.Text = glbItemSelect

                SendKeys("{TAB}", False)

            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for the product; mskcdProduto_Leave then resolves and validates whatever code
    ''' was placed in the field.
    ''' </summary>
    Public Sub mskcdProduto_ButtonClick()

        Try
            Call funConsultaTabela(12, "", False)

            'Verifica se o usuário selecionou alguma coisa para carregar na tela
            If glbItemSelect <> "" Then

                mskcdProduto.Text = glbItemSelect

                SendKeys("{TAB}", False)

            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' The extra condition lets the lookup also list units numbered above 9990, the range that the
    ''' warehouse validation and the report query do not restrict by unit. Unlike the other buttons,
    ''' a pick is detected by glbItemSelect not being Null, and the value is reset to Null
    ''' afterwards so a later call does not reuse it.
    ''' </summary>
    Public Sub mskUnidadeGestora_ButtonClick()
        Try
            glbCondicaoSQL = "OR UG.cdUnidadeGestora > 9990"

            Call funConsultaTabela(78, "", False)

            'Verifica se o usuário selecionou alguma coisa para carregar na tela
            If Not IsNull(glbItemSelect) Then

                mskUnidadeGestora.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)

            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskUnidadeGestora_Leave()

        '======================================================================================
        '= Descricao ===========================================================================
        '= Função válida para libar a escolha de todas as unidade gestoras e as restritas ao  =
        '= usuário.												                              =
        '======================================================================================
        Try

            If supValidaCampo(mskUnidadeGestora) = False Then
                Exit Sub
            End If

            If mskUnidadeGestora.Text <> "" Then

                'Rotina que verifica se a unidade gestora é válida
                If fugValidaPermissaoUG(glbCdUsuario, Trim(mskUnidadeGestora.Text), True) = False Then
                    supVoltaCampo(mskUnidadeGestora)
                    Exit Sub
                Else
                    'Chamada da função que retorna descrição
                    mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(CInt(mskUnidadeGestora.Text))
                End If
            End If

            ' The unit field is locked after every Leave that gets past validation, even when it
            ' was left empty. This keeps the unit used by the warehouse check and the report query
            ' fixed; sbbButtonBar_Limpa enables it again.
            mskUnidadeGestora.Enabled = False

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub


    ''' <summary>
    ''' Fills in default values for empty checkbox pairs, composes glbSQL from the filters and opens
    ''' the main recordset. For each row it prints page headers, a classification break, the detail
    ''' line and the optional location and requesting-body sections; then it prints the total and
    ''' resets the form. A runtime error jumps to Trata_Erro, which shows it and resumes at Fecha to
    ''' close the recordset and restore the cursor.
    ''' </summary>
    Public Sub sbbButtonBar_Imprime()
        Dim vllstCodigo As String, vlConsulta As DAORecordset
        Dim vlcount As Double
        Dim vlcontador As Object, vlLinha As String
        Dim vlEspaco As String, vlvalor As String, vlSQLAux As String
        Dim vllstDtUltimoMovimento As String
        Dim vllstsgUnidadeMedida As String

        Dim rsLocalFisico As DAORecordset
        Dim vlContador2l As Object, vlvalorl As String, vlLinhal As String
        Dim vlEspaol As String

        On Error GoTo Trata_Erro

        vlLinha = ""

        'Caso nao tenha sido selecionado classe, selecionar estocaveis e nao estocaveis
        'Evitar que saia todos os tipos de materiais num unico relatorio
        If chkEstocaveis.Value = vbUnchecked And chknaoEstocaveis.Value = vbUnchecked Then
            ' After this step at least one stock box is checked, so vlSQLAux below always opens
            ' with " AND (" and the ")" appended after it always balances.
            chkEstocaveis.Value = 1
            chknaoEstocaveis.Value = 1
        End If

        ' With neither blocked box checked both are set, which makes the blocked-status filter
        ' further down add no condition.
        If chkBloqueados.Value = vbUnchecked And chkNaoBloqueados.Value = vbUnchecked Then
            chkBloqueados.Value = 1
            chkNaoBloqueados.Value = 1
        End If

        glbSQL = "SELECT Produto.tpMaterial, Produto.cdMaterial, Produto.dtUltimoMovimento, Produto.inControleVencimento,"
        glbSQL = glbSQL & " Produto.dsMaterial, Produto.cdUnidadeMedida, Produto.inEstocavel, Produto.perIPI,"
        glbSQL = glbSQL & " ParametroEstoque.qtdeEstoqueMinimo,"
        glbSQL = glbSQL & " ParametroEstoque.qtdeEstoqueMaximo,"
        glbSQL = glbSQL & " ParametroEstoque.qtdeEstoqueMedio,"
        glbSQL = glbSQL & " ParametroEstoque.perReposicao,"
        glbSQL = glbSQL & " Classificacao.cdClassificacao, ParametroEstoque.cdAlmoxarifado,"
        glbSQL = glbSQL & " Classificacao.nrNivel, Produto.inControleLocalFisico, Produto.cdLocalFisico,"
        ' The unit code comes back zero-padded to four characters, e.g. unit 12 as "0012", which
        ' keeps the UG column four characters wide.
        glbSQL = glbSQL & " RIGHT('0000' + CAST(UNIDADEGESTORAxALMOXARIFADO.cdUnidadeGestora as VARCHAR(4)),4) AS cdUnidadeGestora"
        glbSQL = glbSQL & " FROM Produto LEFT JOIN ParametroEstoque "
        glbSQL = glbSQL & " ON Produto.cdMaterial = ParametroEstoque.cdMaterial"
        If mskcdAlmoxarifado.Text <> "" Then
            ' This restriction and the following ones sit in the LEFT JOIN's ON clause. They limit
            ' which stock-parameter rows attach to a product but do not drop products, so a
            ' product with no matching row still appears, with empty stock columns.
            glbSQL = glbSQL & " AND ParametroEstoque.cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
        End If
        '*** Verificação se é uma unidade gestora restrita ao usuário
        glbSQL = glbSQL & " AND ParametroEstoque.cdAlmoxarifado IN"
        glbSQL = glbSQL & " (SELECT PermissaoAlmoxarifado.cdAlmoxarifado FROM PermissaoAlmoxarifado"
        glbSQL = glbSQL & " WHERE PermissaoAlmoxarifado.cdUsuario = " & glbCdUsuario & ")"
        'CDUG menor que 9990 então restringe o Almox por UG
        If mskUnidadeGestora.Text <> "" AndAlso Val(mskUnidadeGestora.Text) < 9990 Then
            glbSQL = glbSQL & " AND ParametroEstoque.cdAlmoxarifado IN"
            glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM UNIDADEGESTORAxALMOXARIFADO"
            glbSQL = glbSQL & " WHERE UNIDADEGESTORAxALMOXARIFADO.cdUnidadeGestora = " & Val(mskUnidadeGestora.Text) & ")"
        End If
        glbSQL = glbSQL & " LEFT JOIN UNIDADEGESTORAxALMOXARIFADO ON UNIDADEGESTORAxALMOXARIFADO.cdAlmoxarifado = ParametroEstoque.cdAlmoxarifado"
        glbSQL = glbSQL & " INNER JOIN Classificacao ON Produto.cdClasseReduzido = Classificacao.cdClasseReduzido "
        ' The Material join and the tpMaterialTCE filter further down test the same condition, so
        ' the filter is added only when the join exists; the combo is visible only when
        ' funCarregaTpoMaterial loaded TCE types.
        If cbotpMateriaTCE.Visible And cbotpMateriaTCE.ListIndex > -1 Then
            glbSQL = glbSQL & " INNER JOIN Material"
            glbSQL = glbSQL & "    ON Material.cdMaterial = Produto.cdMaterial"
        End If
        glbSQL = glbSQL & " WHERE Produto.cdMaterial > 0"
        ' Only material type 1 is listed; funCarregaTpoMaterial's header comment describes that
        ' type as consumption material.
        glbSQL = glbSQL & " AND Produto.tpMaterial = 1"

        If mskcdProduto.Text <> "" Then
            glbSQL = glbSQL & " AND Produto.cdMaterial = " & Val(mskcdProduto.Text)
        End If
        If mskcdClasseReduzido.Text <> "" Then
            ' When glfLike is True, classes are matched by prefix of the full classification
            ' code, using "*" as the wildcard and doubled quotes. When it is False, only the exact
            ' reduced class code matches.
            If glfLike Then
                glbSQL = glbSQL & " AND Classificacao.cdClassificacao LIKE '" & Replace(glfClassificacao, "'", "''") & "*'"
            Else
                glbSQL = glbSQL & " AND Classificacao.cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)
            End If
        End If
        ' Example: with both boxes checked this yields " AND (Produto.inEstocavel = True OR
        ' Produto.inEstocavel = False) "; with only the first box checked it yields " AND
        ' (Produto.inEstocavel = True) ".
        vlSQLAux = ""
        If chkEstocaveis.Value = vbChecked Then
            If vlSQLAux = "" Then
                vlSQLAux = vlSQLAux & " AND ("
            Else
                vlSQLAux = vlSQLAux & " OR "
            End If
            vlSQLAux = vlSQLAux & "Produto.inEstocavel = True"
        End If
        If chknaoEstocaveis.Value = vbChecked Then
            If vlSQLAux = "" Then
                vlSQLAux = vlSQLAux & " AND ("
            Else
                vlSQLAux = vlSQLAux & " OR "
            End If
            vlSQLAux = vlSQLAux & "Produto.inEstocavel = False"
        End If
        glbSQL = glbSQL & vlSQLAux & ") "

        'FILTRO PRODUTO BLOQUEADO/DESBLOQUEADO
        If chkBloqueados.Value = 1 AndAlso chkNaoBloqueados.Value = 1 Then
        Else
            ' Reached only when exactly one box is checked, thanks to the default above.
            ' Bloqueados alone keeps inBloqueio = -1; NaoBloqueados alone keeps 0 or NULL.
            If chkBloqueados.Value = 1 Then
                glbSQL = glbSQL & " AND Produto.inBloqueio = -1"
            Else
                glbSQL = glbSQL & " AND (Produto.inBloqueio = 0 OR Produto.inBloqueio IS NULL)"
            End If
        End If
        If cbotpMateriaTCE.Visible AndAlso cbotpMateriaTCE.ListIndex > -1 Then
            glbSQL = glbSQL & " AND Material.tpMaterialTCE = " & cbotpMateriaTCE.ItemData(cbotpMateriaTCE.ListIndex)
        End If
        ' Sorting by classification first keeps each class's rows together, which the class break
        ' in the print loop relies on. Within a class, or alone, products are sorted by code or by
        ' daMaterial, according to the option buttons.
        If chkClasse.Value = 1 Then
            glbSQL = glbSQL & " ORDER BY cdClassificacao "
            If optProdutoNumerico.Value Then
                glbSQL = glbSQL & " , Produto.cdMaterial "
            Else
                glbSQL = glbSQL & " , Produto.daMaterial "
            End If
        Else
            If optProdutoNumerico.Value Then
                glbSQL = glbSQL & " ORDER BY Produto.cdMaterial "
            Else
                glbSQL = glbSQL & " ORDER BY Produto.daMaterial "
            End If
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        ' If the recordset cannot be created the sub returns without printing anything.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, vlConsulta) Then Exit Sub

        ' An empty result shows a message, clears the form and returns before the report is
        ' started.
        If vlConsulta.EOF Then
            supSMsgBox("Não existem dados para imprimir !", vbExclamation)
            supLimpaForm(Form)
            vlConsulta.Close()
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        ' Printing happens only if supInicializaRelatorio succeeds. Parametros_Cab supplies the
        ' header string, and its stock group is never empty because of the defaults set above.
        If supInicializaRelatorio(54, Parametros_Cab, Nothing) Then

            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
            ' From here on vlSQLAux holds the last classification printed. It starts empty, so the
            ' first row always prints its class tree; vlcount counts the main rows.
            vlSQLAux = ""
            vlcount = 0

            ' The loop also stops when glbRelatorioCancelado becomes True; the total printed
            ' afterwards then covers only the rows already listed.
            Do While Not vlConsulta.EOF AndAlso Not glbRelatorioCancelado

                ' When glbSaltouPagina is True the column headers are printed again at the top of
                ' the new page. The two header lines differ in layout depending on whether the
                ' last-movement date column is shown.
                If glbSaltouPagina = True Then
                    vlLinha = ""
                    supImprimeLinha(vlLinha, "")
                    If chkDtUltMovimento.Value = vbChecked Then
                        vlLinha = "                                                               Último Uni Est  Estoque   Estoque   Estoque        %      %  Cont  Contr"
                    Else
                        vlLinha = "                                                                      Uni Est   Estoque   Estoque   Estoque        %      %  Cont  Contr"
                    End If
                    supImprimeLinha(vlLinha, "")

                    If chkDtUltMovimento.Value = vbChecked Then
                        vlLinha = "  UG Almox. Código Descrição Reduzida/Completa Movimento                  Med   Máximo     Médio    Mínimo   Repos.    IPI  Vcto  L Fis"
                    Else
                        vlLinha = "  UG Almox. Código Descrição Reduzida/Completa                            Med    Máximo     Médio    Mínimo   Repos.    IPI  Vcto  L Fis"
                    End If
                    supImprimeLinha(vlLinha, "")
                    vlLinha = ""
                    supImprimeLinha(vlLinha, "")
                End If

                ' With fewer than 3 lines left the code forces a new page itself and repeats the
                ' header, so a detail line does not start on the last lines of a page.
                If glbLinhasRestantes < 3 Then
                    Call supNovaPagina()
                    vlLinha = ""
                    supImprimeLinha(vlLinha, "")
                    'Escreve o cabeçalho
                    If chkDtUltMovimento.Value = vbChecked Then
                        vlLinha = "                                                               Último Uni Est  Estoque   Estoque   Estoque        %      %  Cont  Contr"
                    Else
                        vlLinha = "                                                                      Uni Est   Estoque   Estoque   Estoque        %      %  Cont  Contr"
                    End If

                    supImprimeLinha(vlLinha, "")

                    If chkDtUltMovimento.Value = vbChecked Then
                        vlLinha = "  UG Almox. Código Descrição Reduzida/Completa Movimento                  Med   Máximo     Médio    Mínimo   Repos.    IPI  Vcto  L Fis"
                    Else
                        vlLinha = "  UG Almox. Código Descrição Reduzida/Completa                            Med    Máximo     Médio    Mínimo   Repos.    IPI  Vcto  L Fis"
                    End If
                    supImprimeLinha(vlLinha, "")

                End If

                'CLASSIFICAÇÃO
                If chkClasse.Value = vbChecked Then
                    ' A class tree is printed only when cdClassificacao differs from the last one
                    ' printed. Example: with nrNivel 3 the loop prints three lines, indented 3, 6
                    ' and 9 spaces, each with that level's masked code, a dash and its
                    ' description.
                    If vlSQLAux <> vlConsulta("cdClassificacao").Value Then
                        vlLinha = ""
                        supImprimeLinha(vlLinha, "")

                        For vlcontador = 1 To vlConsulta("nrNivel").Value
                            vlvalor = supRetornaNNiveisMascara(supEditaMascara(vlConsulta("cdClassificacao").Value, glbMascClasse), vlcontador)
                            vlEspaco = VB6Methods.String6(3 * vlcontador, " ") & vlvalor
                            vlLinha = vlEspaco & "-" & funProcuradsClassificacao(supTiraMascara(vlvalor, glbErro))
                            supImprimeLinha(vlLinha, "<N>")
                            vlSQLAux = vlConsulta("cdClassificacao").Value
                        Next
                    End If
                End If

                ' Reduced text from funProcuraDaProduto; it fills the description column unless
                ' the full-description option replaces it with blanks.
                vllstCodigo = Trim(funProcuraDaProduto(vlConsulta("cdMaterial").Value, 1, 0))
                vllstsgUnidadeMedida = Trim(funProcuraSgUnidadeMedida(vlConsulta("cdUnidadeMedida").Value))
                vllstDtUltimoMovimento = vlConsulta("dtUltimoMovimento").Value & ""

                ' Each numeric column is right-aligned by putting Space(width minus formatted
                ' length) in front of it. Example: warehouse 12 formats as "12" with "######0", so
                ' 5 spaces precede it in its 7-character column.
                vlLinha = Space(4 - VB6Methods.Len6(VB6Methods.Format6(vlConsulta("cdUnidadeGestora").Value, "0000", 0, 0))) & VB6Methods.Format6(vlConsulta("cdUnidadeGestora").Value, "0000", 0, 0)
                vlLinha = vlLinha & Space(7 - VB6Methods.Len6(VB6Methods.Format6(vlConsulta("cdAlmoxarifado").Value, "######0", 0, 0))) & VB6Methods.Format6(vlConsulta("cdAlmoxarifado").Value, "######0", 0, 0)
                vlLinha = vlLinha & Space(7 - VB6Methods.Len6(VB6Methods.Format6(vlConsulta("cdMaterial").Value, "####0", 0, 0))) & VB6Methods.Format6(vlConsulta("cdMaterial").Value, "####0", 0, 0)
                ' With the date column, the description gets 39 characters plus a separator,
                ' followed by a 10-character date; without it, the description gets 50. When
                ' chkDsMaterial is checked the same width is filled with blanks (40 or 51), so the
                ' later columns stay aligned.
                If chkDtUltMovimento.Value = vbChecked Then
                    glfEspaco = ""
                    If chkDsMaterial.Value = vbChecked Then
                        glfEspaco = " " & Left(vllstCodigo, 39) & Space(39 - (VB6Methods.Len6(Left(vllstCodigo, 39))))
                        vlLinha = vlLinha & VB6Methods.String6(VB6Methods.Len6(glfEspaco), " ")
                    Else
                        vlLinha = vlLinha & " " & Left(vllstCodigo, 39) & Space(39 - (VB6Methods.Len6(Left(vllstCodigo, 39))))
                    End If
                    vlLinha = vlLinha & " " & vllstDtUltimoMovimento & Space(10 - VB6Methods.Len6(vllstDtUltimoMovimento))
                Else
                    If chkDsMaterial.Value = vbChecked Then
                        vlLinha = vlLinha & Space(51)
                    Else
                        vlLinha = vlLinha & " " & Left(vllstCodigo, 50) & Space(50 - (VB6Methods.Len6(Left(vllstCodigo, 50))))
                    End If
                End If

                vlLinha = vlLinha & " " & vllstsgUnidadeMedida & Space(3 - VB6Methods.Len6(vllstsgUnidadeMedida))
                vlLinha = vlLinha & " " & If(vlConsulta("inEstocavel").Value = True, " S ", " N ")

                ' Quantities take up to 9 characters. The If clamps the padding at zero because
                ' Space raises an error on a negative count, so a wider value pushes the following
                ' columns right instead of failing. Example: a value formatted to 8 characters
                ' gets 1 space.
                vlLinha = vlLinha & " " & Space(If(9 - VB6Methods.Len6(VB6Methods.Format6(vlConsulta("QtdeEstoqueMaximo").Value, "####,##0.00", 0, 0)) < 0, 0, 9 - VB6Methods.Len6(VB6Methods.Format6(vlConsulta("QtdeEstoqueMaximo").Value, "####,##0.00", 0, 0)))) & VB6Methods.Format6(vlConsulta("QtdeEstoqueMaximo").Value, "####,##0.00", 0, 0)

                vlLinha = vlLinha & " " & Space(If(9 - VB6Methods.Len6(VB6Methods.Format6(vlConsulta("QtdeEstoqueMedio").Value, "####,##0.00", 0, 0)) < 0, 0, 9 - VB6Methods.Len6(VB6Methods.Format6(vlConsulta("QtdeEstoqueMedio").Value, "####,##0.00", 0, 0)))) & VB6Methods.Format6(vlConsulta("QtdeEstoqueMedio").Value, "####,##0.00", 0, 0)

                vlLinha = vlLinha & " " & Space(If(9 - VB6Methods.Len6(VB6Methods.Format6(vlConsulta("QtdeEstoqueMinimo").Value, "####,##0.00", 0, 0)) < 0, 0, 9 - VB6Methods.Len6(VB6Methods.Format6(vlConsulta("QtdeEstoqueMinimo").Value, "####,##0.00", 0, 0)))) & VB6Methods.Format6(vlConsulta("QtdeEstoqueMinimo").Value, "####,##0.00", 0, 0)

                vlLinha = vlLinha & " " & Space(8 - VB6Methods.Len6(VB6Methods.Format6(vlConsulta("PerReposicao").Value, "#0.00", 0, 0))) & VB6Methods.Format6(vlConsulta("PerReposicao").Value, "#0.00", 0, 0)
                vlLinha = vlLinha & " " & Space(6 - VB6Methods.Len6(VB6Methods.Format6(vlConsulta("perIPI").Value, "#0.00", 0, 0))) & VB6Methods.Format6(vlConsulta("perIPI").Value, "#0.00", 0, 0)
                vlLinha = vlLinha & "  " & If(vlConsulta("inControleVencimento").Value = True, " S  ", "  N")
                vlLinha = vlLinha & "  " & If(vlConsulta("inControleLocalFisico").Value = True, " S ", "    N")

                ' With the full-description option the detail line is printed with the "<CR>" tag,
                ' and the full text from funProcuraDsProduto goes through supWordWrapString, whose
                ' result is kept in glbErro.
                If chkDsMaterial.Value = vbChecked Then
                    supImprimeLinha(vlLinha, "<CR>")
                    glbErro = supWordWrapString(Trim(funProcuraDsProduto(vlConsulta("cdMaterial").Value, 1)), 39, 19, True)
                Else
                    supImprimeLinha(vlLinha, "")
                End If

                '**********************************************************************************
                '******* EXIBE DESCRIÇÃO DO LOCAL FISICO PADRÃO ***********************************
                '**********************************************************************************
                If (chkdsLocalFisico.Value = 1) AndAlso CBool(vlConsulta("inControleLocalFisico").Value) AndAlso (vlConsulta("inEstocavel").Value = vbUnchecked) Then

                    ' This block runs only when the option is checked, the product's
                    ' inControleLocalFisico flag is set and its inEstocavel value equals
                    ' vbUnchecked. It overwrites glbSQL, whose main query is no longer needed
                    ' because vlConsulta is already open.
                    vlLinha = "                 Descrição do Local Físico Padrão"
                    supImprimeLinha(vlLinha, "<N>")

                    'Local do Material
                    glbSQL = "SELECT * FROM LocalFisico WHERE cdLocalFisicoReduzido = " & vlConsulta("cdLocalFisico").Value

                    ' If this recordset or the requesting-body one cannot be opened, Exit Do
                    ' leaves the main loop; the report still prints the count reached so far and
                    ' is finished.
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, rsLocalFisico) Then
                        Exit Do
                    End If

                    If Not rsLocalFisico.EOF Then
                        ' The location is printed as a tree, one line per level, indented 14
                        ' spaces plus 3 per level; for example, level 2 starts after 20 spaces.
                        For vlContador2l = 1 To rsLocalFisico("nrNivel").Value
                            vlvalorl = supRetornaNNiveisMascara(supEditaMascara(rsLocalFisico("cdLocalFisico").Value, glbMascLocalFisico), vlContador2l)

                            vlEspaol = VB6Methods.String6(14, " ")

                            vlEspaol = vlEspaol & VB6Methods.String6(3 * vlContador2l, " ") & vlvalorl

                            vlLinhal = vlEspaol & "-" & funProcuranmLocalFisico(supTiraMascara(vlvalorl, glbErro))
                            supImprimeLinha(vlLinhal, "<N>")

                        Next
                    End If
                    rsLocalFisico.Close()
                End If
                '**********************************************************************************
                '**********************************************************************************
                '**********************************************************************************

                'ÓRGAOS
                If chkLocal.Value = vbChecked Then

                    Dim rsProdutoOrgao As DAORecordset = Nothing

                    ' Lists the bodies linked to the material through ProdutoOrgao. A title line
                    ' is printed only if at least one exists, and each body follows 9 spaces in,
                    ' as its masked code, a dash and its description.
                    glbSQL = "SELECT  Localizacao.cdLocalizacao, "
                    glbSQL = glbSQL & " Localizacao.dsLocalizacao"
                    glbSQL = glbSQL & " FROM ProdutoOrgao, Localizacao"
                    glbSQL = glbSQL & " WHERE ProdutoOrgao.cdLocalReduzido = Localizacao.cdLocalReduzido"
                    glbSQL = glbSQL & " AND cdMaterial = " & vlConsulta("cdMaterial").Value

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, rsProdutoOrgao) Then
                        Exit Do
                    End If
                    If Not rsProdutoOrgao.EOF Then
                        vlLinha = "         ÓRGAO(S) AUTORIZADOS A REQUISITAREM O MATERIAL"
                        supImprimeLinha(vlLinha, "")
                        Do While Not rsProdutoOrgao.EOF AndAlso Not glbRelatorioCancelado
                            vllstCodigo = VB6Methods.String6(9, " ")
                            vllstCodigo = vllstCodigo & supEditaMascara(rsProdutoOrgao("cdLocalizacao").Value, glbMascLocal)
                            vllstCodigo = vllstCodigo & "-"
                            vllstCodigo = vllstCodigo & rsProdutoOrgao("dsLocalizacao").Value
                            supImprimeLinha(vllstCodigo, "")
                            rsProdutoOrgao.MoveNext()
                        Loop
                    End If
                    rsProdutoOrgao.Close()

                End If

                ' Counts only main rows, not the classification, location or body lines.
                vlcount = vlcount + 1
                vlConsulta.MoveNext()
            Loop

            vlLinha = ""
            supImprimeLinha(vlLinha, "")
            vlLinha = "Quantidade Listada: " & vlcount
            supImprimeLinha(vlLinha, "")
            supFinalizaRelatorio(Nothing)
            ' After a finished report the filters are cleared and the unit field is enabled again.
            sbbButtonBar_Limpa()
        End If
Fecha:
        ' From here errors are ignored, so closing vlConsulta cannot raise a second error when the
        ' first one happened before it was opened.
        On Error Resume Next
        '- Fechando os objetos utilizados
        vlConsulta.Close()

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub

' Reached for any runtime error in the sub; the message is built from Err.
Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        ' After the message is shown, execution continues at the closing step.
        Resume Fecha
    End Sub

    ''' <summary>
    ''' Restores numeric ordering, clears every box and code field, deselects the TCE type, and
    ''' enables and focuses the unit field again after the lock set on unit Leave. Stock and blocked
    ''' boxes left empty are filled in again by the print defaults.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()

        Try

            mskcdClasseReduzido.Clear()
            mskcdProduto.Clear()
            mskcdAlmoxarifado.Clear()
            optProdutoNumerico.Value = True
            optProdutoAlfabetico.Value = False
            chkClasse.Value = 0
            chkLocal.Value = 0
            chkEstocaveis.Value = 0
            chknaoEstocaveis.Value = 0
            chkdsLocalFisico.Value = 0
            chkDsMaterial.Value = 0
            chkDtUltMovimento.Value = 0
            chkBloqueados.Value = 0
            chkNaoBloqueados.Value = 0
            chkBloqueados.Value = 0
            chkNaoBloqueados.Value = 0
            mskUnidadeGestora.Clear()
            mskUnidadeGestora.Enabled = True
            cbotpMateriaTCE.ListIndex = -1

            supVoltaCampo(mskUnidadeGestora)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Sets up the form's appearance and button permissions, then returns funCarregaTpoMaterial's
    ''' result. The load therefore reports False only if the TCE type query cannot be opened or an
    ''' exception occurs.
    ''' </summary>
    Public Function Form_Load() As Boolean

        Try
            glfPrimeiraVez = True
            Call supTornaLabelTransparente(Form)
            Call supCentralizaForm(Form)
            Call supAtribuiPermissaoBotoes(Form)
            Form_Load = funCarregaTpoMaterial()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Form_Load = False
        End Try
    End Function

    ''' <summary>
    ''' glfPrimeiraVez is switched off before clearing, so only the first paint after Form_Load
    ''' clears the form.
    ''' </summary>
    Public Sub Form_Paint()
        If glfPrimeiraVez Then
            glfPrimeiraVez = False
            supLimpaForm(Form)
        End If
    End Sub

    ''' <summary>
    ''' Looks up the reduced class code in Classificacao. Invalid or empty input returns without
    ''' changing the stored class state, and a missing class shows a message and refocuses the
    ''' field. On success the description is shown, and the full code and prefix mode are stored for
    ''' the print query.
    ''' </summary>
    Public Sub mskcdClasseReduzido_Leave()
        Dim rsClass As DAORecordset

        Try


            If supValidaCampo(mskcdClasseReduzido) = False Then
                Exit Sub

            ElseIf String.IsNullOrEmpty(mskcdClasseReduzido.Text) Then
                Exit Sub

            ElseIf supCampoPreenchido(mskcdClasseReduzido) = False Then
                Exit Sub
            End If

            glfLike = False

            glbSQL = "SELECT * FROM Classificacao "
            glbSQL = glbSQL & " WHERE cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, rsClass) Then
                Exit Sub
            End If

            If rsClass.EOF = True Then
                rsClass.Close()
                supSMsgBox("Classificação não cadastrada!", vbExclamation)
                supVoltaCampo(mskcdClasseReduzido)
                Exit Sub
            End If

            mskcdClasseReduzido.Description = rsClass("dsClassificacao").Value
            glfClassificacao = rsClass("cdClassificacao").Value

            ' Classes flagged "S" are filtered by prefix instead of by exact reduced code.
            If rsClass("inNatureza").Value = "S" Then
                glfLike = True
            End If
            rsClass.Close()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Accepts an internal product code or another code. Text longer than 6 characters, or not
    ''' numeric, goes to funProcuraCdMaterialFabrica and is replaced by the code it returns.
    ''' Example: "1234" is used as typed, while "ABC12" or "1234567" is looked up first. The
    ''' resulting code must then resolve to a description.
    ''' </summary>
    Public Sub mskcdProduto_Leave()

        Try


            If supValidaCampo(mskcdProduto) = False Then
                Exit Sub

            ElseIf String.IsNullOrEmpty(mskcdProduto.Text) Then
                Exit Sub

            ElseIf supCampoPreenchido(mskcdProduto) = False Then
                Exit Sub
            End If

            mskcdProduto.Text = Trim(mskcdProduto.Text)

            If VB6Methods.Len6(mskcdProduto.Text) > 6 OrElse VB6Methods.IsNumeric6(mskcdProduto.Text) = False Then

                ' glbSQL is borrowed here only to hold the returned code.
                glbSQL = funProcuraCdMaterialFabrica(mskcdProduto.Text, 0)
                If glbSQL <> "" Then
                    mskcdProduto.Text = glbSQL
                Else
                    supSMsgBox("Produto não cadastrado!", vbExclamation)
                    supVoltaCampo(mskcdProduto)
                    Exit Sub
                End If
            End If

            mskcdProduto.Description = funProcuraDaProduto((mskcdProduto.Text), 1, 0)

            If mskcdProduto.Description = "" Then
                supSMsgBox("Produto nao cadastrado ou não é Material de Consumo.", vbExclamation)
                supVoltaCampo(mskcdProduto)
                Exit Sub
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Private Function Parametros_Cab() As String
        Parametros_Cab = "<@" & glbGenericas.NomeCliente & "@> <@"
        If optProdutoNumerico.Value Then
            Parametros_Cab = Parametros_Cab & "Numérica@>"
        Else
            Parametros_Cab = Parametros_Cab & "Alfabética@>"
        End If
        Parametros_Cab = Parametros_Cab & "<@"
        If chkEstocaveis.Value = vbChecked Then
            Parametros_Cab = Parametros_Cab & "Estocáveis"
        End If
        If chknaoEstocaveis.Value = vbChecked Then
            ' The connector is added only when the first box is also checked, so a single choice
            ' prints on its own.
            If chkEstocaveis.Value <> vbUnchecked Then
                Parametros_Cab = Parametros_Cab & " e "
            End If
            Parametros_Cab = Parametros_Cab & "Não Estocáveis"
        End If
        Parametros_Cab = Parametros_Cab & "@>"

    End Function

    ''' <summary>
    ''' Loads the TCE material types for the prefecture's country and state, and only if the
    ''' TIPOMATERIALTCE and Material objects both exist. The combo and its label are shown only if
    ''' at least one row came back; otherwise sbbButtonBar_Imprime leaves out the Material join and
    ''' filter. The function returns False only when the query cannot be opened.
    ''' </summary>
    Private Function funCarregaTpoMaterial() As Boolean

        '**************************************************************************************
        '* Carrega tipo de material do tribunal de contas.
        '* Os materiais cadastrados como material de consumo são do tipo 1.
        '**************************************************************************************
        Dim rsTipoMaterial As DAORecordset
        Dim vlExisteTipoMaterialTCE As Boolean = False

        If modXLIB.fugExisteViewTabela("TIPOMATERIALTCE", CType(2, enuTipoObjetoBanco), Nothing, "") AndAlso modXLIB.fugExisteViewTabela("Material", CType(2, enuTipoObjetoBanco), Nothing, "") Then

            ' Concatenating onto Nothing yields a plain string, so this starts the query text
            ' empty.
            glbSQL = Nothing

            glbSQL = glbSQL & "SELECT T.cdTpMaterialTCE, M.dsTpMaterialTCE"
            glbSQL = glbSQL & "  FROM TIPOMATERIALTCE T"
            glbSQL = glbSQL & "  INNER JOIN MATERIALTCE M "
            glbSQL = glbSQL & "     ON T.cdTpMaterialTCE = M.cdTpMaterialTCE "
            glbSQL = glbSQL & "  AND T.cdUF = M.cdUF "
            glbSQL = glbSQL & "  AND T.cdPais = M.cdPais "
            glbSQL = glbSQL & " WHERE t.cdPais = " & modXLIB.glbPrefeitura.cdPais
            glbSQL = glbSQL & "   AND t.cdUF = " & modXLIB.glbPrefeitura.cdUF
            glbSQL = glbSQL & " ORDER BY T.cdTpMaterialTCE"

            If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, rsTipoMaterial) Then
                Return False
            End If

            If Not rsTipoMaterial.EOF Then

                While Not rsTipoMaterial.EOF

                    If funExisteMaterialTCEComboBox(rsTipoMaterial("cdTpMaterialTCE").Value) = False Then
                        ' Codes already in the combo are skipped, so repeated rows from the join,
                        ' or a second load, add no duplicates. Each item shows the code padded to
                        ' two digits, e.g. 5 as "05 - " plus its description; ItemData keeps the
                        ' numeric code that the print query filters on.
                        cbotpMateriaTCE.AddItem(Right("00" & rsTipoMaterial("cdTpMaterialTCE").Value, 2) & " - " & rsTipoMaterial("dsTpMaterialTCE").Value, -1)
                        cbotpMateriaTCE.ItemData(cbotpMateriaTCE.NewIndex) = rsTipoMaterial("cdTpMaterialTCE").Value
                    End If

                    rsTipoMaterial.MoveNext()

                End While

                vlExisteTipoMaterialTCE = True

            End If

            rsTipoMaterial.Close()

        End If

        cbotpMateriaTCE.Enabled = vlExisteTipoMaterialTCE
        cbotpMateriaTCE.Visible = vlExisteTipoMaterialTCE
        lblTipoMaterialTCE.Visible = vlExisteTipoMaterialTCE

        Return True

    End Function

    ''' <summary>
    ''' Scans ItemData from the first item to the last for the code; an empty combo returns False.
    ''' </summary>
    Private Function funExisteMaterialTCEComboBox(ByVal parcdTpMaterialTCE As Integer) As Boolean

        Dim vlIndex As Integer

        For vlIndex = 0 To cbotpMateriaTCE.ListCount - 1
            If cbotpMateriaTCE.ItemData(vlIndex) = parcdTpMaterialTCE Then
                Return True
            End If
        Next vlIndex

        Return False

    End Function

End Class
