' Drives a report form's filters and its print action. The lookup buttons call funConsultaTabela,
' which returns the user's pick in the shared global glbItemSelect; each handler copies that pick
' into its code field, resets the global and sends Tab. Printing runs in a fixed order. It
' validates both dates and the product-type combination, defaulting to type 1 when no box is
' checked. It then builds an Access-style SQL probe over Localizacao, Movimento, Produto and
' possibly a classification table, and starts the report only if that probe returns rows. It then
' computes locqtMeses and the heading, initializes the report, runs one build routine, finalizes
' and clears the controls.
Imports System.Math
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SULibrary.modSUPRINT
Imports SUControls
Imports VBLibrary
Imports VisualBasic6_Support
Imports [AS].Comum.modXLIB
     ''' <summary>
     ''' clrRelatorioDemandaReprimida - Visao ...
     ''' </summary>
Partial Public Class clrRelatorioDemandaReprimida
    Inherits SUControlador

    'DECLARACAO DE CONTROLES
    Private _mskdtInicial, _mskdtFinal, _mskcdLocalReduzido, _mskcdClasseReduzido, _mskcdMaterial As ISUMask
    ''' <summary>
    ''' These option buttons are read only by sbbButtonBar_Imprime. optTipoRelatorio0/1/2 choose
    ''' which build routine runs, and optTipoValores0/1 choose how locqtMeses is set.
    ''' </summary>
    Private _optMaterialNumerico, _optMaterialAlfabetico, _optAgrupaMaterial, _optAgrupaRequisitante, _optSintetico, _optAnalitico, _optTipoRelatorio1, _optTipoRelatorio2, _optTipoValores0, _optTipoValores1, _optTipoRelatorio0 As ISUOptionButton
    ''' <summary>
    ''' Product-type boxes read 1 when checked and 0 when not. In every tpMaterial filter built
    ''' here, boxes 0, 1 and 2 map to tpMaterial 1, 2 and 3.
    ''' </summary>
    Private _chkTipoProduto0, _chkTipoProduto1, _chkTipoProduto2 As ISUCheckBox
    Private _sbbButtonBar As ISUButtonBar
    Private _lbldsClassificacao, _lbldsLocal, _lbldaMaterial As ISULabel

    ''' <summary>
    ''' Each property is a plain pass-through to its backing field with no checks, so a control
    ''' stays Nothing until something assigns it.
    ''' </summary>
    Public Property mskdtInicial() As ISUMask
        Get
            Return Me._mskdtInicial
        End Get
        Set(ByVal Value As ISUMask)
            Me._mskdtInicial = Value
        End Set
    End Property

    Public Property mskdtFinal() As ISUMask
        Get
            Return Me._mskdtFinal
        End Get
        Set(ByVal Value As ISUMask)
            Me._mskdtFinal = Value
        End Set
    End Property

    Public Property mskcdLocalReduzido() As ISUMask
        Get
            Return Me._mskcdLocalReduzido
        End Get
        Set(ByVal Value As ISUMask)
            Me._mskcdLocalReduzido = Value
        End Set
    End Property

    Public Property mskcdClasseReduzido() As ISUMask
        Get
            Return Me._mskcdClasseReduzido
        End Get
        Set(ByVal Value As ISUMask)
            Me._mskcdClasseReduzido = Value
        End Set
    End Property

    Public Property mskcdMaterial() As ISUMask
        Get
            Return Me._mskcdMaterial
        End Get
        Set(ByVal Value As ISUMask)
            Me._mskcdMaterial = Value
        End Set
    End Property

    Public Property optMaterialNumerico() As ISUOptionButton
        Get
            Return Me._optMaterialNumerico
        End Get
        Set(ByVal Value As ISUOptionButton)
            Me._optMaterialNumerico = Value
        End Set
    End Property

    Public Property optMaterialAlfabetico() As ISUOptionButton
        Get
            Return Me._optMaterialAlfabetico
        End Get
        Set(ByVal Value As ISUOptionButton)
            Me._optMaterialAlfabetico = Value
        End Set
    End Property

    Public Property optAgrupaMaterial() As ISUOptionButton
        Get
            Return Me._optAgrupaMaterial
        End Get
        Set(ByVal Value As ISUOptionButton)
            Me._optAgrupaMaterial = Value
        End Set
    End Property

    Public Property optAgrupaRequisitante() As ISUOptionButton
        Get
            Return Me._optAgrupaRequisitante
        End Get
        Set(ByVal Value As ISUOptionButton)
            Me._optAgrupaRequisitante = Value
        End Set
    End Property

    Public Property optSintetico() As ISUOptionButton
        Get
            Return Me._optSintetico
        End Get
        Set(ByVal Value As ISUOptionButton)
            Me._optSintetico = Value
        End Set
    End Property

    Public Property optAnalitico() As ISUOptionButton
        Get
            Return Me._optAnalitico
        End Get
        Set(ByVal Value As ISUOptionButton)
            Me._optAnalitico = Value
        End Set
    End Property

    Public Property chkTipoProduto0() As ISUCheckBox
        Get
            Return Me._chkTipoProduto0
        End Get
        Set(ByVal Value As ISUCheckBox)
            Me._chkTipoProduto0 = Value
        End Set
    End Property

    Public Property chkTipoProduto1() As ISUCheckBox
        Get
            Return Me._chkTipoProduto1
        End Get
        Set(ByVal Value As ISUCheckBox)
            Me._chkTipoProduto1 = Value
        End Set
    End Property

    Public Property chkTipoProduto2() As ISUCheckBox
        Get
            Return Me._chkTipoProduto2
        End Get
        Set(ByVal Value As ISUCheckBox)
            Me._chkTipoProduto2 = Value
        End Set
    End Property

    Public Property sbbButtonBar() As ISUButtonBar
        Get
            Return Me._sbbButtonBar
        End Get
        Set(ByVal Value As ISUButtonBar)
            Me._sbbButtonBar = Value
        End Set
    End Property

    Public Property optTipoRelatorio1() As ISUOptionButton
        Get
            Return Me._optTipoRelatorio1
        End Get
        Set(ByVal Value As ISUOptionButton)
            Me._optTipoRelatorio1 = Value
        End Set
    End Property

    Public Property optTipoRelatorio2() As ISUOptionButton
        Get
            Return Me._optTipoRelatorio2
        End Get
        Set(ByVal Value As ISUOptionButton)
            Me._optTipoRelatorio2 = Value
        End Set
    End Property

    Public Property optTipoValores0() As ISUOptionButton
        Get
            Return Me._optTipoValores0
        End Get
        Set(ByVal Value As ISUOptionButton)
            Me._optTipoValores0 = Value
        End Set
    End Property

    Public Property optTipoValores1() As ISUOptionButton
        Get
            Return Me._optTipoValores1
        End Get
        Set(ByVal Value As ISUOptionButton)
            Me._optTipoValores1 = Value
        End Set
    End Property

    Public Property optTipoRelatorio0() As ISUOptionButton
        Get
            Return Me._optTipoRelatorio0
        End Get
        Set(ByVal Value As ISUOptionButton)
            Me._optTipoRelatorio0 = Value
        End Set
    End Property

    Public Property lbldsClassificacao() As ISULabel
        Get
            Return Me._lbldsClassificacao
        End Get
        Set(ByVal Value As ISULabel)
            Me._lbldsClassificacao = Value
        End Set
    End Property

    Public Property lbldsLocal() As ISULabel
        Get
            Return Me._lbldsLocal
        End Get
        Set(ByVal Value As ISULabel)
            Me._lbldsLocal = Value
        End Set
    End Property

    Public Property lbldaMaterial() As ISULabel
        Get
            Return Me._lbldaMaterial
        End Get
        Set(ByVal Value As ISULabel)
            Me._lbldaMaterial = Value
        End Set
    End Property


    'DECLARACAO DE VARIAVEIS
    Private locCabecalho As String = ""
    ''' <summary>
    ''' These are passed to supValidaData and then used as the SQL date bounds, the DateDiff
    ''' arguments for locqtMeses and the text of the report heading.
    ''' </summary>
    Private locdtInicial As String = ""
    Private locdtFinal As String = ""
    ''' <summary>
    ''' Set to 1 when optTipoValores0 is chosen, or to the inclusive count of calendar months in the
    ''' period when optTipoValores1 is chosen.
    ''' </summary>
    Private locqtMeses As Short

    'Query s
    Private locSQL As String = ""

    ''' <summary>
    ''' When non-empty, these switch the classification and location filters from an exact
    ''' reduced-code match to a LIKE prefix match on the unmasked full code.
    ''' </summary>
    Private locCdClassificacao As String = ""
    Private loccdLocalizacao As String = ""

    'VARIAVES ANTIGA MANTIDAS
    Private locPrimeiraVez As Boolean = True

    ''' <summary>
    ''' The form is handed straight to the SUControlador base constructor.
    ''' </summary>
    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' Opens the classification lookup for the first checked product type, testing boxes 0, 1 and 2
    ''' in that order. With no box checked, no lookup opens.
    ''' </summary>
    Public Sub mskcdClasseReduzido_ButtonClick()
        Try
            If chkTipoProduto0.Value = 1 Then
                Call funConsultaTabela(6, "", False)
            ElseIf chkTipoProduto1.Value = 1 Then
                Call funConsultaTabela(39, "", False)
            ElseIf chkTipoProduto2.Value = 1 Then
                Call funConsultaTabela(40, "", False)
            End If
            ' After copying, glbItemSelect is reset so later code cannot reuse this pick, and a
            ' Tab keystroke moves focus on as if the user had typed the code.
            If glbItemSelect <> "" Then
                mskcdClasseReduzido.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                Call SendKeys("{TAB}", False)
            End If

        Catch Ex As Exception
            ' Any exception, including one raised inside the lookup, is shown as a translated
            ' critical message rather than propagating to the form.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskcdLocalReduzido_ButtonClick()
        Try
            ' The location lookup receives the start date's year through glbParametro. CDate
            ' throws on a blank or invalid start date, which lands in the Catch and shows an error
            ' instead of opening the lookup.
            glbParametro = Year(CDate(mskdtInicial.FormattedText))

            Call funConsultaTabela(53, "", False)
            If glbItemSelect <> "" Then
                mskcdLocalReduzido.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                Call SendKeys("{TAB}", False)
            End If

        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a material list query in glbSQL filtered by the checked product types and optionally
    ''' by class code, then opens it through funConsultaTabela.
    ''' </summary>
    Public Sub mskCdMaterial_ButtonClick()
        Dim locParametro As String = ""

        Try

            ' With no type checked, type 1 is forced on, so the WHERE clause built below always
            ' has at least one tpMaterial term.
            If chkTipoProduto0.Value = 0 And chkTipoProduto1.Value = 0 And chkTipoProduto2.Value = 0 Then
                chkTipoProduto0.Value = 1
                chkTipoProduto1.Value = 0
                chkTipoProduto2.Value = 0
            End If

            'Monta a Combo
            glbSQL = "SELECT iif (tpMaterial = 1, 'Material de Consumo', "
            glbSQL = glbSQL & " iif (tpMaterial = 2, 'Bens Patrimoniais', "
            glbSQL = glbSQL & " 'Obras e Serviços')) as Tipo, "
            glbSQL = glbSQL & " cdMaterial, daMaterial FROM Produto "
            glbSQL = glbSQL & " WHERE ("

            'Monta a expressao do Tipo de Produto
            locParametro = ""
            ' Each checked box appends its tpMaterial test joined by OR. For example, boxes 0 and
            ' 2 give " tpMaterial = 1  OR  tpMaterial = 3 ".
            If chkTipoProduto0.Value = 1 Then
                If locParametro <> "" Then
                    locParametro = locParametro & " OR "
                End If
                locParametro = locParametro & " tpMaterial = 1 "
            End If

            If chkTipoProduto1.Value = 1 Then
                If locParametro <> "" Then
                    locParametro = locParametro & " OR "
                End If
                locParametro = locParametro & " tpMaterial = 2 "
            End If

            If chkTipoProduto2.Value = 1 Then
                If locParametro <> "" Then
                    locParametro = locParametro & " OR "
                End If
                locParametro = locParametro & " tpMaterial = 3 "
            End If

            ' A class code only narrows a non-empty type list. For example, the two types above
            ' with class 12 give "( tpMaterial = 1 OR tpMaterial = 3 ) AND cdClasseReduzido = 12".
            ' Val turns non-numeric text into 0.
            If mskcdClasseReduzido.Text <> "" AndAlso locParametro <> "" Then
                locParametro = "(" & locParametro & ") AND cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)
            End If

            glbSQL = glbSQL & locParametro & ")"
            ' The " @ " after daMaterial is passed as-is to funConsultaTabela together with the
            ' rest of glbSQL.
            glbSQL = glbSQL & " AND daMaterial @ ORDER BY tpMaterial, daMaterial"
            Call funConsultaTabela(44, "", False)

            If glbItemSelect <> "" Then
                mskcdMaterial.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                Call SendKeys("{TAB}", False)
            End If

        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the filters and runs a probe query to see whether any qualifying movement exists.
    ''' Only then does it set up the heading and month count and hand off to a build routine.
    ''' </summary>
    Public Sub sbbButtonBar_Imprime()
        Dim locrsRecordsetLotes As DAORecordset
        Dim locTotalTipos As Short = 0
        Dim locTipoRelatorio As String = ""        'Por

        'Checagens
        Try
            ' If either date fails supValidaData, the method ends before any query or pointer
            ' change.
            If supValidaData(mskdtInicial, locdtInicial) = False Then Exit Sub
            If supValidaData(mskdtFinal, locdtFinal) = False Then Exit Sub

            If chkTipoProduto0.Value = 1 Then locTotalTipos = locTotalTipos + 1
            If chkTipoProduto1.Value = 1 Then locTotalTipos = locTotalTipos + 1
            If chkTipoProduto2.Value = 1 Then locTotalTipos = locTotalTipos + 1

            ' This runs before the type-1 default below, so zero boxes passes here. For example,
            ' boxes 0 and 1 with optTipoRelatorio2 give locTotalTipos = 2, a warning and an exit;
            ' the same boxes with optTipoRelatorio0 continue.
            If (locTotalTipos > 1 And optTipoRelatorio1.Value = True) _
            Or (locTotalTipos > 1 And optTipoRelatorio2.Value = True) Then
                supSMsgBox("Para a impressão por Classificação ou Produto por Classificação é necessário optar somente por um Tipo de Produto !", vbExclamation)
                Exit Sub
            End If

            ' This is the same default as in the material lookup. The join choice and the
            ' tpMaterial list below rely on at least one box being checked.
            If chkTipoProduto0.Value = 0 And chkTipoProduto1.Value = 0 And chkTipoProduto2.Value = 0 Then
                chkTipoProduto0.Value = 1
                chkTipoProduto1.Value = 0
                chkTipoProduto2.Value = 0
            End If

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

            ' A material code takes precedence; when both code fields are filled, only the
            ' material filter is applied.
            If mskcdMaterial.Text <> "" Then
                locTipoRelatorio = "MATERIAL"           'Por Produto
            ElseIf mskcdClasseReduzido.Text <> "" Then
                locTipoRelatorio = "CLASSIFICACAO"      'Por Classificacao
            Else
                locTipoRelatorio = "TODOS"
            End If

            'SQL do Relatório
            glbSQL = "SELECT Localizacao.cdLocalizacao FROM ((Localizacao INNER JOIN Movimento ON "
            glbSQL = glbSQL & "Localizacao.cdLocalReduzido = Movimento.cdOrgaoReduzido) "
            glbSQL = glbSQL & "INNER JOIN Produto ON Movimento.cdMaterial = "
            glbSQL = glbSQL & "Produto.cdMaterial) "

            If locTipoRelatorio = "MATERIAL" Then
                glbSQL = glbSQL & "WHERE Movimento.cdOperacao IN (1,  2, 3, 10, 11) "
                glbSQL = glbSQL & "AND Produto.cdMaterial = " & Val(mskcdMaterial.Text)
            ElseIf locTipoRelatorio = "TODOS" Then
                glbSQL = glbSQL & "WHERE Movimento.cdOperacao IN (1,  2, 3, 10, 11) "
            Else
                ' Only one classification table is joined, picked by the first checked box in
                ' order 0, 1, 2. The earlier count check ensures a single box for report options 1
                ' and 2, but not for option 0.
                If chkTipoProduto0.Value = 1 Then
                    glbSQL = glbSQL & "INNER JOIN Classificacao ON "
                    glbSQL = glbSQL & "Produto.cdClasseReduzido = Classificacao.cdClasseReduzido "
                    glbSQL = glbSQL & "WHERE Movimento.cdOperacao IN (1,  2, 3, 10, 11) "
                    If locCdClassificacao <> "" Then
                        ' Single quotes in the unmasked code are doubled to keep it inside the
                        ' literal, and the trailing * makes it a prefix match.
                        glbSQL = glbSQL & "AND Classificacao.cdClassificacao LIKE '" & Replace(supTiraMascara(locCdClassificacao, glbErro), "'", "''") & "*'"
                    Else
                        glbSQL = glbSQL & "AND Classificacao.cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)
                    End If
                ElseIf chkTipoProduto1.Value = 1 Then
                    glbSQL = glbSQL & "INNER JOIN Classificacao_Bens ON "
                    glbSQL = glbSQL & "Produto.cdClasseReduzido = Classificacao_Bens.cdClasseReduzido "
                    glbSQL = glbSQL & "WHERE Movimento.cdOperacao IN (1,  2, 3, 10, 11) "
                    If locCdClassificacao <> "" Then
                        glbSQL = glbSQL & "AND Classificacao_Bens.cdClassificacao LIKE '" & Replace(supTiraMascara(locCdClassificacao, glbErro), "'", "''") & "*'"
                    Else
                        glbSQL = glbSQL & "AND Classificacao_Bens.cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)
                    End If
                ElseIf chkTipoProduto2.Value = 1 Then
                    glbSQL = glbSQL & "INNER JOIN Classificacao_Obras ON "
                    glbSQL = glbSQL & "Produto.cdClasseReduzido = Classificacao_Obras.cdClasseReduzido "
                    glbSQL = glbSQL & "WHERE Movimento.cdOperacao IN (1,  2, 3, 10, 11) "
                    If locCdClassificacao <> "" Then
                        glbSQL = glbSQL & "AND Classificacao_Obras.cdClassificacao LIKE '" & Replace(supTiraMascara(locCdClassificacao, glbErro), "'", "''") & "*'"
                    Else
                        glbSQL = glbSQL & "AND Classificacao_Obras.cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)
                    End If
                End If
            End If

            ' The location filter runs only when the reduced-code field is filled. Double quotes
            ' are doubled because this literal is delimited by double quotes.
            If mskcdLocalReduzido.Text <> "" Then
                'Se o usuário Usar Mascara 00.00.00, então, deve fazer o LIKE
                If loccdLocalizacao <> "" Then
                    glbSQL = glbSQL & " AND Localizacao.cdLocalizacao LIKE """ & Replace(supTiraMascara(loccdLocalizacao, glbErro), """", """""") & "*"""
                Else
                    glbSQL = glbSQL & " AND Localizacao.cdLocalReduzido = " & Val(mskcdLocalReduzido.Text)
                End If
            End If

            'DATAS
            If mskdtInicial.Text <> "" Then
                ' Dates are rewritten as month/day/year because # date literals are read in that
                ' order whatever the display format.
                glbSQL = glbSQL & " AND Movimento.dtMovimento >= #" & VB6Methods.Format6(locdtInicial, "mm/dd/yyyy", 0, 0) & "#"
            End If

            If mskdtFinal.Text <> "" Then
                glbSQL = glbSQL & " AND Movimento.dtMovimento <= #" & VB6Methods.Format6(locdtFinal, "mm/dd/yyyy", 0, 0) & "#"
            End If

            '*********** Processo para verificar se tem Materiais á imprimir ***************
            glbSQL = glbSQL & " AND (Movimento.cdAlmoxarifado IN "
            glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
            glbSQL = glbSQL & " WHERE cdUsuario = " & CStr(glbCdUsuario) & ")"
            glbSQL = glbSQL & " OR Movimento.cdAlmoxarifado = 0)"

            '*********** Processo para verificar se tem Materiais á imprimir ***************
            locSQL = ""
            ' This rebuilds the same OR-joined tpMaterial list as the material lookup. The default
            ' above guarantees at least one term, so the appended parentheses are never empty.
            If chkTipoProduto0.Value = 1 Then
                If locSQL <> "" Then
                    locSQL = locSQL & " OR "
                End If
                locSQL = locSQL & " tpMaterial = 1 "
            End If

            If chkTipoProduto1.Value = 1 Then
                If locSQL <> "" Then
                    locSQL = locSQL & " OR "
                End If
                locSQL = locSQL & " tpMaterial = 2 "
            End If

            If chkTipoProduto2.Value = 1 Then
                If locSQL <> "" Then
                    locSQL = locSQL & " OR "
                End If
                locSQL = locSQL & " tpMaterial = 3 "
            End If
            glbSQL = glbSQL & " AND (" & locSQL & ")"

            ' Grouping gives one row per location code, but only whether any row exists is used.
            glbSQL = glbSQL & " GROUP BY Localizacao.cdLocalizacao"
            ' On failure this restores the mouse pointer and returns without clearing the
            ' controls.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.TIPORECORDSETFORWARD, glbPlataforma, locrsRecordsetLotes) Then
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub
            End If

            ' EOF on the forward-only recordset means nothing qualifies: a message is shown and no
            ' report starts, but the controls are still cleared below.
            If locrsRecordsetLotes.EOF = True Then
                supSMsgBox("Não existe Consumo para a seleção!", vbExclamation)
                locrsRecordsetLotes.Close()
            Else
                locrsRecordsetLotes.Close()

                'Radiobotao MEDIA MENSAL
                If optTipoValores0.Value = True Then
                    locqtMeses = 1

                'Radiobotao Mensal
                ElseIf optTipoValores1.Value = True Then
                    ' For example, a period from January to March of the same year gives a
                    ' DateDiff of 2, plus 1, so 3 months. Both dates in the same month give 1.
                    locqtMeses = VB6VariantMethods.DateDiff6("m", locdtInicial, locdtFinal, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) + 1
                End If

                'Titulo
                locCabecalho = "<@" & UCase(glbGenericas.NomeCliente) & "@>"
                locCabecalho = locCabecalho & " <@ Período: " & locdtInicial & " até " & locdtFinal & "@>"

                ' The pointer is reset before initialization, so if supInicializaRelatorio returns
                ' False the method exits with the default pointer and without clearing the
                ' controls.
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

                If supInicializaRelatorio(39, locCabecalho, Nothing) = False Then Exit Sub

                Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

                ' optTipoRelatorio0 runs MontaRelatorioMaterial, while options 1 and 2 both run
                ' MontaRelatorioClassificacao with the same locTipoRelatorio.
                If optTipoRelatorio0.Value = True Then
                    Call MontaRelatorioMaterial(locTipoRelatorio)

                ElseIf optTipoRelatorio1.Value = True Then
                    'Chama a Rotina que imprime por Classificação
                    Call MontaRelatorioClassificacao(locTipoRelatorio)

                ElseIf optTipoRelatorio2.Value = True Then
                    'Chama a Rotina que imprime por Classificação
                    Call MontaRelatorioClassificacao(locTipoRelatorio)

                End If

                ' supFinalizaRelatorio runs after whichever build routine ran, closing the report
                ' opened by supInicializaRelatorio.
                Call supFinalizaRelatorio(Nothing)
            End If

            'Limpa os controles.
            Call sbbButtonBar_Limpa()
            ' The controls have been cleared after either an empty result or a finished report,
            ' and only then does the pointer return to default.
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Catch Ex As Exception
            ' Errors from validation, query building or report routines all end here as a
            ' translated critical message.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub



End Class
