' Runs a screen that prints a report of material consumption, filtered by project, warehouse,
' managing unit, material or classification, product type and date range. Lookup buttons open
' selection lists through funConsultaTabela and read the chosen code back from the shared
' glbItemSelect, which each handler resets to Null6 after copying it into its field. Form_Load and
' the clear action send focus to the managing-unit field, which is disabled once it validates. The
' print action builds a one-row probe query from the other fields and stops with a message when no
' movement matches. Otherwise it sets locqtMeses, opens the report and hands it to the material or
' classification builder, then clears the form.
Imports [AS].Comum
Imports CM.Comum
Imports SUControls
Imports SULibrary
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6VariantMethods
Imports VisualBasic6_Support

Partial Public Class clrRelatorioConsumoProjeto

    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' Month count used by the report: 1 when optTipoValores0 is chosen, otherwise the inclusive
    ''' number of calendar months in the date range. It is set only on the print path when data
    ''' exists, and it keeps its previous value if neither option is selected.
    ''' </summary>
    Dim locqtMeses As Short
    Dim locPrimeiraVez As Short

#Region " Criação das propriedades da Controladora "

    ''' <summary>
    ''' The handlers reach the controls through these get/set properties, so each must be assigned
    ''' before any handler runs. A null control raises an exception, which the handler's Catch turns
    ''' into an error message.
    ''' </summary>
    Dim _mskcdClasseReduzido As ISUMask


    Property mskcdClasseReduzido() As ISUMask

        Get
            Return _mskcdClasseReduzido
        End Get

        Set(ByVal Value As ISUMask)
            _mskcdClasseReduzido = Value
        End Set

    End Property


    Dim _mskcdMaterial As ISUMask


    Property mskcdMaterial() As ISUMask

        Get
            Return _mskcdMaterial
        End Get

        Set(ByVal Value As ISUMask)
            _mskcdMaterial = Value
        End Set

    End Property


    Dim _mskcdProjeto As ISUMask


    Property mskcdProjeto() As ISUMask

        Get
            Return _mskcdProjeto
        End Get

        Set(ByVal Value As ISUMask)
            _mskcdProjeto = Value
        End Set

    End Property


    Dim _mskdtInicial As ISUMask


    Property mskdtInicial() As ISUMask

        Get
            Return _mskdtInicial
        End Get

        Set(ByVal Value As ISUMask)
            _mskdtInicial = Value
        End Set

    End Property


    Dim _mskdtFinal As ISUMask


    Property mskdtFinal() As ISUMask

        Get
            Return _mskdtFinal
        End Get

        Set(ByVal Value As ISUMask)
            _mskdtFinal = Value
        End Set

    End Property


    Dim _optMaterialNumerico As ISUOptionButton


    Dim _optMaterialAlfabetico As ISUOptionButton


    Dim _optAgrupaMaterial As ISUOptionButton


    Dim _optAgrupaRequisitante As ISUOptionButton


    Dim _optAnalitico As ISUOptionButton


    Dim _optSintetico As ISUOptionButton


    Dim _mskCdAlmoxarifado As ISUMask


    Property mskCdAlmoxarifado() As ISUMask

        Get
            Return _mskCdAlmoxarifado
        End Get

        Set(ByVal Value As ISUMask)
            _mskCdAlmoxarifado = Value
        End Set

    End Property


    Dim _mskUnidadeGestora As ISUMask


    Property mskUnidadeGestora() As ISUMask

        Get
            Return _mskUnidadeGestora
        End Get

        Set(ByVal Value As ISUMask)
            _mskUnidadeGestora = Value
        End Set

    End Property


    Dim _sbbButtonBar As ISUButtonBar


    Dim _chkQuebraDia As ISUCheckBox


    Dim _chkImprimirSaldo As ISUCheckBox


    Dim _lblDsAlmoxarifado As ISULabel


    Dim _lbldsClassificacao As ISULabel


    Dim _lbldaMaterial As ISULabel


    Dim _lbldsProjeto As ISULabel


    Dim _chkTipoProduto0 As ISUCheckBox


    Property chkTipoProduto0() As ISUCheckBox

        Get
            Return _chkTipoProduto0
        End Get

        Set(ByVal Value As ISUCheckBox)
            _chkTipoProduto0 = Value
        End Set

    End Property


    Dim _chkTipoProduto1 As ISUCheckBox


    Property chkTipoProduto1() As ISUCheckBox

        Get
            Return _chkTipoProduto1
        End Get

        Set(ByVal Value As ISUCheckBox)
            _chkTipoProduto1 = Value
        End Set

    End Property


    Dim _chkTipoProduto2 As ISUCheckBox


    Property chkTipoProduto2() As ISUCheckBox

        Get
            Return _chkTipoProduto2
        End Get

        Set(ByVal Value As ISUCheckBox)
            _chkTipoProduto2 = Value
        End Set

    End Property


    Dim _optTipoRelatorio0 As ISUOptionButton


    Property optTipoRelatorio0() As ISUOptionButton

        Get
            Return _optTipoRelatorio0
        End Get

        Set(ByVal Value As ISUOptionButton)
            _optTipoRelatorio0 = Value
        End Set

    End Property


    Dim _optTipoRelatorio1 As ISUOptionButton


    Property optTipoRelatorio1() As ISUOptionButton

        Get
            Return _optTipoRelatorio1
        End Get

        Set(ByVal Value As ISUOptionButton)
            _optTipoRelatorio1 = Value
        End Set

    End Property


    Dim _optTipoRelatorio2 As ISUOptionButton


    Property optTipoRelatorio2() As ISUOptionButton

        Get
            Return _optTipoRelatorio2
        End Get

        Set(ByVal Value As ISUOptionButton)
            _optTipoRelatorio2 = Value
        End Set

    End Property


    Dim _optTipoValores1 As ISUOptionButton


    Property optTipoValores1() As ISUOptionButton

        Get
            Return _optTipoValores1
        End Get

        Set(ByVal Value As ISUOptionButton)
            _optTipoValores1 = Value
        End Set

    End Property


    Dim _optTipoValores0 As ISUOptionButton


    Property optTipoValores0() As ISUOptionButton

        Get
            Return _optTipoValores0
        End Get

        Set(ByVal Value As ISUOptionButton)
            _optTipoValores0 = Value
        End Set

    End Property

#End Region

#Region " Métodos associados aos eventos da tela "

    ''' <summary>
    ''' Puts the trimmed managing-unit code in glbCondicaoSQL before opening lookup 16, so it must
    ''' be set ahead of the call. A non-empty choice is copied into the warehouse field, and
    ''' glbItemSelect is reset so a later lookup cannot reuse it. A Tab keystroke then moves focus
    ''' onward.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_ButtonClick()
        Try
            glbCondicaoSQL = Trim(mskUnidadeGestora.Text)
            Call funConsultaTabela(16, "", False)
            If glbItemSelect <> "" Then
                mskCdAlmoxarifado.Text = glbItemSelect
                glbItemSelect = Null6
                Call modRotinas.SendKeys("{TAB}", False)
            End If
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Picks the classification lookup from the first checked product type, testing consumption
    ''' (6), assets (39) and works (40) in that order. When several are checked only the first
    ''' counts, and when none is checked no lookup is opened.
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
            If glbItemSelect <> "" Then
                mskcdClasseReduzido.Text = glbItemSelect
                glbItemSelect = Null6
                Call modRotinas.SendKeys("{TAB}", False)
            End If
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the product lookup query in glbSQL and opens lookup 44 on it. When no type is
    ''' checked, consumption is checked first so the type list in the WHERE clause always has at
    ''' least one term.
    ''' </summary>
    Public Sub mskCdMaterial_ButtonClick()
        Dim locSQLTMP As String = ""
        Try
            If chkTipoProduto0.Value = 0 And chkTipoProduto1.Value = 0 And chkTipoProduto2.Value = 0 Then
                chkTipoProduto0.Value = 1 : chkTipoProduto1.Value = 0 : chkTipoProduto2.Value = 0
            End If
            ' The nested iif turns tpMaterial into a readable type name: 1 is consumption, 2 is
            ' assets, and any other value is works and services.
            glbSQL = "SELECT iif (tpMaterial = 1, 'Material de Consumo', "
            glbSQL = glbSQL & " iif (tpMaterial = 2, 'Bens Patrimoniais', "
            glbSQL = glbSQL & " 'Obras e Serviços')) as Tipo, "
            glbSQL = glbSQL & " cdMaterial, daMaterial FROM Produto "
            glbSQL = glbSQL & " WHERE ("

            'Trata da seleção de PRODUTO de Consumo, Patrimônial, Obras ou de Todos os TIPOS'
            locSQLTMP = ""
            ' Each checked type appends a tpMaterial term, with OR inserted only after the first.
            ' With consumption and works checked, the text becomes " tpMaterial = 1  OR
            ' tpMaterial = 3 ".
            If chkTipoProduto0.Value = 1 Then
                If locSQLTMP <> "" Then
                    locSQLTMP = locSQLTMP & " OR "
                End If
                locSQLTMP = locSQLTMP & " tpMaterial = 1 "
            End If
            If chkTipoProduto1.Value = 1 Then
                If locSQLTMP <> "" Then
                    locSQLTMP = locSQLTMP & " OR "
                End If
                locSQLTMP = locSQLTMP & " tpMaterial = 2 "
            End If

            If chkTipoProduto2.Value = 1 Then
                If locSQLTMP <> "" Then
                    locSQLTMP = locSQLTMP & " OR "
                End If
                locSQLTMP = locSQLTMP & " tpMaterial = 3 "
            End If
            ' The OR list is wrapped in parentheses before the class code is added, so the AND
            ' applies to the whole list; code 12 gives "( tpMaterial = 1 ) AND cdClasseReduzido =
            ' 12". CLng throws on non-numeric text, and the Catch shows that error.
            If mskcdClasseReduzido.Text <> "" AndAlso locSQLTMP <> "" Then
                locSQLTMP = "(" & locSQLTMP & ") AND cdClasseReduzido = " & CLng(mskcdClasseReduzido.Text)
            End If
            glbSQL = glbSQL & locSQLTMP & ")"
            glbSQL = glbSQL & " AND daMaterial @ ORDER BY tpMaterial, daMaterial"

            Call funConsultaTabela(44, "", False)
            If glbItemSelect <> "" Then
                mskcdMaterial.Text = glbItemSelect
                glbItemSelect = Null6
                Call modRotinas.SendKeys("{TAB}", False)
            End If
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Opens lookup 19 for projects and copies a non-empty choice into the project field, following
    ''' the same reset-and-Tab pattern as the other lookups.
    ''' </summary>
    Public Sub mskcdProjeto_ButtonClick()
        Try
            Call funConsultaTabela(19, "", False)
            If glbItemSelect <> "" Then
                mskcdProjeto.Text = glbItemSelect
                glbItemSelect = Null6
                Call modRotinas.SendKeys("{TAB}", False)
            End If
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Runs only when the mask validates. A blank code skips the permission and description steps
    ''' but still disables the field.
    ''' </summary>
    Public Sub mskUnidadeGestora_Leave()
        Try
            If supValidaCampo(mskUnidadeGestora) Then
                If mskUnidadeGestora.Text <> "" Then
                    ' When the user lacks permission for the typed unit, focus is sent back to the
                    ' field and the handler exits. The description stays unchanged and the field
                    ' stays enabled.
                    If fugValidaPermissaoUG(glbCdUsuario, Trim(mskUnidadeGestora.Text), True) = False Then Call supVoltaCampo(mskUnidadeGestora) : Exit Sub
                    mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(mskUnidadeGestora.Text)
                End If
                ' Disabling the field locks in the validated unit, which the warehouse lookup then
                ' reads through glbCondicaoSQL.
                mskUnidadeGestora.Enabled = False
            End If
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), MsgBoxStyle.Critical)
        End Try
    End Sub

#End Region

#Region " Métodos associados aos botões acionados pela barra de comando em tela "

    ''' <summary>
    ''' Validates both dates into locdtInicial and locdtFinal, checks the type selection and runs a
    ''' one-row probe built from the filters. Only if the probe finds a row does it open report 34
    ''' and call the builder chosen by the report-type option. The form is cleared afterwards
    ''' whether or not data was found, except when the probe or the report initialization fails,
    ''' which return early.
    ''' </summary>
    Public Sub sbbButtonBar_Imprime()
        Dim locRS As DAORecordset
        Dim locTipoMaterial As String = ""
        Dim locTabelaTemp As String = ""
        Dim Seleciono_total As Short
        Try
            If supValidaData(mskdtInicial, locdtInicial) = False Then Exit Sub
            If supValidaData(mskdtFinal, locdtFinal) = False Then Exit Sub

            ' Summing the check box values counts the checked types when each is 0 or 1. Both
            ' classification reports need exactly one, so consumption plus assets gives 2 and
            ' aborts. With none checked, consumption is selected instead.
            Seleciono_total = 0
            Seleciono_total = Seleciono_total + chkTipoProduto0.Value
            Seleciono_total = Seleciono_total + chkTipoProduto1.Value
            Seleciono_total = Seleciono_total + chkTipoProduto2.Value
            If (Seleciono_total > 1 And optTipoRelatorio1.Value = True) Or (Seleciono_total > 1 And optTipoRelatorio2.Value = True) Then
                Call supSMsgBox("Para a impressão por Classificação ou Produto por Classificação é necessário optar somente por um Tipo de Produto !", MsgBoxStyle.Exclamation)
                Exit Sub
            ElseIf chkTipoProduto0.Value = 0 And chkTipoProduto1.Value = 0 And chkTipoProduto2.Value = 0 Then
                chkTipoProduto0.Value = 1 : chkTipoProduto1.Value = 0 : chkTipoProduto2.Value = 0
            End If
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

            ' A material code outranks a classification code: when both are filled, only the
            ' material filter is applied.
            If mskcdMaterial.Text <> "" Then
                locTipoMaterial = "MATERIAL"
            ElseIf mskcdClasseReduzido.Text <> "" Then
                locTipoMaterial = "CLASSIFICACAO"
            Else
                locTipoMaterial = "TODOS"    'Quer dizer que seleciono todas as classes'
            End If

            ' Sections 1, 2 and 3 collect the select list, the FROM tables and the WHERE
            ' conditions, as the text added to each shows. RetornaSQL then joins them into glbSQL.
            Call InicializaSQL(3)
            Call AddSQLS(1, "SELECT TOP 1 Movimento.nrLancamento")
            Call AddSQLS(2, "FROM Movimento, Produto")
            Call AddSQLS(3, "WHERE Movimento.cdMaterial = Produto.cdMaterial")
            ' A movement belongs to a requisition when the requisition number matches either its
            ' nrRequisicao or its nrDocumento and the movement dates are equal. The project filter
            ' added later depends on this join.
            If mskcdProjeto.Text <> "" Then
                Call AddSQLS(2, ", Requisicao")
                Call AddSQLS(3, "AND (Requisicao.nrRequisicao = Movimento.nrRequisicao")
                Call AddSQLS(3, "OR Requisicao.nrRequisicao = Movimento.nrDocumento)")
                Call AddSQLS(3, "AND Requisicao.dtMovimento = Movimento.dtMovimento")
            End If
            If locTipoMaterial = "MATERIAL" Then
                Call AddSQLS(3, "AND Movimento.cdOperacao IN (1,  2, 3, 10, 11) ")
                Call AddSQLS(3, "AND Produto.cdMaterial = " & CLng(mskcdMaterial.Text))
            ElseIf locTipoMaterial = "TODOS" Then
                Call AddSQLS(3, "AND Movimento.cdOperacao IN (1,  2, 3, 10, 11) ")
            Else    'materiais de uma classe'
                ' The classification table follows the checked type. If both assets and works are
                ' checked, which only the material report allows, Classificacao_Obras wins because
                ' it is tested last.
                locTabelaTemp = "Classificacao"
                If chkTipoProduto1.Value = 1 Then
                    locTabelaTemp = "Classificacao_Bens"
                End If
                If chkTipoProduto2.Value = 1 Then
                    locTabelaTemp = "Classificacao_Obras"
                End If
                Call AddSQLS(2, ", " & locTabelaTemp)
                Call AddSQLS(3, "AND Produto.cdClasseReduzido = " & locTabelaTemp & ".cdClasseReduzido ")
                Call AddSQLS(3, "AND Movimento.cdOperacao IN (1,  2, 3, 10, 11) ")
                ' A filled locCdClassificacao becomes a prefix match: the mask is stripped,
                ' embedded double quotes are doubled, and * is appended as the LIKE wildcard.
                ' Otherwise the typed reduced class code is matched exactly.
                If locCdClassificacao <> "" Then
                    Call AddSQLS(3, "AND " & locTabelaTemp & ".cdClassificacao LIKE " & """" & Replace(supTiraMascara(locCdClassificacao, glbErro), """", """""") & "*" & """")
                Else
                    Call AddSQLS(3, "AND " & locTabelaTemp & ".cdClasseReduzido = " & CLng(mskcdClasseReduzido.Text))
                End If
            End If
            glbSQL = RetornaSQL()
            If mskCdAlmoxarifado.Text <> "" Then
                glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado =" & CLng(mskCdAlmoxarifado.Text)
            End If
            If mskcdProjeto.Text <> "" Then
                glbSQL = glbSQL & " AND Requisicao.cdProjeto =" & CLng(mskcdProjeto.Text)
            End If
            ' Dates are written as #mm/dd/yyyy# literals, which the database reads month first
            ' whatever the screen's date format. Both bounds are inclusive.
            If mskdtInicial.Text <> "" Then
                glbSQL = glbSQL & " AND Movimento.dtMovimento >= #" & Format6(locdtInicial, "mm/dd/yyyy", 0, 0) & "#"
            End If
            If mskdtFinal.Text <> "" Then
                glbSQL = glbSQL & " AND Movimento.dtMovimento <= #" & Format6(locdtFinal, "mm/dd/yyyy", 0, 0) & "#"
            End If

            'Executa um código para o filtro "permissões de usuário no almoxarifado na impressão
            glbSQL = glbSQL & " AND (Movimento.cdAlmoxarifado IN "
            glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
            glbSQL = glbSQL & " WHERE cdUsuario = " & CInt(glbCdUsuario) & ")"
            ' Movements with warehouse code 0 pass this filter whatever the user's permissions
            ' are.
            glbSQL = glbSQL & " OR Movimento.cdALmoxarifado = 0)"
            'Faz uma select para verificar se há dados a serem impressos'
            locSQL = ""

            'Trata da seleção de PRODUTO de Consumo, Patrimônial, Obras ou de Todos os TIPOS'
            If chkTipoProduto0.Value = 1 Then
                If locSQL <> "" Then
                    locSQL += " OR "
                End If
                locSQL += " tpMaterial = 1 "
            End If
            If chkTipoProduto1.Value = 1 Then
                If locSQL <> "" Then
                    locSQL += " OR "
                End If
                locSQL += " tpMaterial = 2 "
            End If
            If chkTipoProduto2.Value = 1 Then
                If locSQL <> "" Then
                    locSQL += " OR "
                End If
                locSQL += " tpMaterial = 3 "
            End If
            ' The type terms are wrapped in parentheses so their ORs do not escape the preceding
            ' ANDs. The earlier defaulting guarantees at least one term.
            glbSQL += " AND (" & locSQL & ")"

            ' If the probe cannot be opened, the pointer is restored and the handler exits without
            ' clearing the form.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.rsOpenSnapshot, glbPlataforma, locRS) Then Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault : Exit Sub

            ' The probe only tells whether any matching row exists, and it is closed on both
            ' branches before the report is produced.
            If locRS.EOF = True Then
                Call supSMsgBox("Não existe Consumo para a seleção!", MsgBoxStyle.Exclamation)
                locRS.Close()
            Else
                locRS.Close()

                'alimenta a quantidade de meses a ser considerada lá no relatório'
                ' a select propriamente dita esta no campo "command source" do relatório'
                If optTipoValores0.Value = True Then
                    locqtMeses = 1
                ElseIf optTipoValores1.Value = True Then
                    ' DateDiff counts month boundaries crossed, so the + 1 makes the count
                    ' inclusive: a January start and a March end give 2 + 1 = 3.
                    locqtMeses = DateDiff6("m", locdtInicial, locdtFinal, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) + 1
                End If

                ' The header carries the client name in upper case and the period exactly as
                ' formatted in the two date masks.
                locCabecalho = "<@" & UCase(glbGenericas.NomeCliente) & "@><@ Período: " & mskdtInicial.FormattedText & " até " & mskdtFinal.FormattedText & " @>"
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

                ' The pointer is reset while the report is initialized and set back to hourglass
                ' while the body is built. A failed initialization exits with the default pointer
                ' and the form left uncleared.
                If supInicializaRelatorio(34, locCabecalho, Nothing) = False Then Exit Sub
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

                ' Options 1 and 2 both call MontaRelatorioClassificacao with the same filter kind,
                ' and option 0 calls the material builder. If no option is selected, the report is
                ' finalized empty.
                If optTipoRelatorio0.Value = True Then
                    Call MontaRelatorioMaterial(locTipoMaterial)
                ElseIf optTipoRelatorio1.Value = True Then
                    Call MontaRelatorioClassificacao(locTipoMaterial)
                ElseIf optTipoRelatorio2.Value = True Then
                    Call MontaRelatorioClassificacao(locTipoMaterial)
                End If

                Call supFinalizaRelatorio(Nothing)
            End If

            ' Clearing runs after both the no-data message and a finished report.
            sbbButtonBar_Limpa()
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Catch e As Exception
            ' Restores the pointer before showing the error, since any step after the hourglass
            ' was set may have thrown.
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supSMsgBox(supRetornaErroTraduzido(Err(), True), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Reinitializes the fields and returns focus to the managing-unit field, the same two steps
    ''' Form_Load ends with.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        Try
            Call subInicializaCampos()
            Call supVoltaCampo(mskUnidadeGestora)
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), MsgBoxStyle.Critical)
        End Try
    End Sub

#End Region

#Region " Métodos associados aos eventos do FORM "

    ''' <summary>
    ''' The form's labels, position and button permissions are set up before the fields are
    ''' initialized, and focus goes to the managing-unit field last.
    ''' </summary>
    Public Sub Form_Load()
        Try
            Call supTornaLabelTransparente(Form)
            Call supCentralizaForm(Form)
            Call supAtribuiPermissaoBotoes(Form)
            Call subInicializaCampos()
            Call supVoltaCampo(mskUnidadeGestora)
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), MsgBoxStyle.Critical)
        End Try
    End Sub

#End Region

End Class
