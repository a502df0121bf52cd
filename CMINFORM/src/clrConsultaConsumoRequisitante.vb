' Runs a consumption inquiry by requesting location. Movement quantities and values are summed per
' location and product, and optionally per classification, over a date range, either as totals or
' as a monthly average. The criteria tab feeds sbbButtonBar_Consulta, which validates the period
' and runs a grouped existence check. It then calls ConsultaMaterial and, when glbConsultaClasse
' allows, ConsultaClassificacao; each builds its SQL in the shared glbSQL and fills an array that
' a grid reads through its Fetch handler. Lookup and Leave handlers resolve typed codes into
' captions and full codes kept in fields. Limpa unlocks the criteria through InicializaCampos.
Imports VBLibrary
Imports SULibrary
Imports SUControls
Imports CM.Comum
Imports [AS].Comum
Imports SU = SULibrary
Imports SUCtl = SUControls
''' <summary>
''' Controller bound to an ISUForm through SUControlador. It holds the form's controls as WithEvents
''' fields and keeps per-query state in private fields that persist between event handlers: dates,
''' month count, resolved codes and result arrays.
''' </summary>
Public Class clrConsultaConsumoRequisitante

    Inherits SUControlador

    ''' <summary>
    ''' Captions for the three tabs, stored at indexes 1 to 3 by Form_Load; index 0 is left empty.
    ''' </summary>
    Dim locTabItens() As String

    ''' <summary>
    ''' Rows for the product grid. Form_Load and InicializaCampos redimension it to a single element
    ''' 0, so UBound6 is 0 and the grid shows no rows. After a query, trgConsumoMaterial_Fetch reads
    ''' elements 1 to UBound in reverse order.
    ''' </summary>
    Dim locConsumoMaterial() As Global.CM.Comum.typConsumoMaterial
    ''' <summary>
    ''' Rows for the classification grid, read the same reversed way by trgConsumoClasse_Fetch.
    ''' </summary>
    Dim locConsumoClasse() As Global.CM.Comum.typConsumoClasse

    ''' <summary>
    ''' Start and end of the period as date strings. In monthly mode they are set only through
    ''' supValidaData; in average mode sbbButtonBar_Consulta derives them from the month/year
    ''' fields. All three queries format them as mm/dd/yyyy inside # delimiters, the month-first Jet
    ''' date literal form, whatever the field's dd/mm display.
    ''' </summary>
    Dim locdtInicio As String = ""
    Dim locdtFim As String = ""

    ''' <summary>
    ''' Divisor applied to every SUM in both detail queries: 1 in monthly mode, and the number of
    ''' months covered in average mode.
    ''' </summary>
    Dim locqtMeses As Short

    ''' <summary>
    ''' Holds -1 (True) when at most one product-type box was checked at the last checkbox click,
    ''' and 0 when more than one was, as set by chkTipoProduto_Click. Only a non-zero value lets
    ''' sbbButtonBar_Consulta enable the classification grid and run ConsultaClassificacao. It
    ''' starts at 0, so until some checkbox is clicked the classification tab stays empty.
    ''' </summary>
    Dim glbConsultaClasse As Short

    ''' <summary>
    ''' Full classification code resolved by mskcdClasseReduzido_Leave. When non-empty, the queries
    ''' filter cdClassificacao by prefix instead of matching the short class number exactly.
    ''' </summary>
    Dim locCdClassificacao As String = ""

    ''' <summary>
    ''' Full location code resolved by mskcdLocalReduzido_Leave, used the same way as a prefix
    ''' filter on Localizacao.cdLocalizacao.
    ''' </summary>
    Dim loccdLocalizacao As String = ""

    ''' <summary>
    ''' Makes Form_Paint clear the form only on the first paint.
    ''' </summary>
    Dim locPrimeiraVez As Boolean = True

    ''' <summary>
    ''' Hands the form to SUControlador; the control fields below are not assigned in this
    ''' constructor.
    ''' </summary>
    Public Sub New(ByVal parForm As SUCtl.ISUForm)

        MyBase.New(parForm)

    End Sub

    ''' <summary>
    ''' Start of the period. Its mask switches between dd/mm/yyyy and MM/YYYY with the value-type
    ''' option buttons.
    ''' </summary>
    Public WithEvents mskdtInicio As SUCtl.ISUMask

    Public WithEvents mskdtFim As SUCtl.ISUMask

    ''' <summary>
    ''' Product code. When filled, it takes precedence over the class code when
    ''' sbbButtonBar_Consulta picks the query type.
    ''' </summary>
    Public WithEvents mskcdMaterial As SUCtl.ISUMask

    ''' <summary>
    ''' Short class number. Its Leave handler resolves it against the classification table of the
    ''' first checked product type.
    ''' </summary>
    Public WithEvents mskcdClasseReduzido As SUCtl.ISUMask

    ''' <summary>
    ''' Short location number, looked up for the year taken from the start date field.
    ''' </summary>
    Public WithEvents mskcdLocalReduzido As SUCtl.ISUMask

    Public WithEvents trgConsumoClasse As SUCtl.ISUGrid

    Public WithEvents trgConsumoMaterial As SUCtl.ISUGrid

    ''' <summary>
    ''' Tabs 0, 1 and 2 show picCriterios, picMaterial and picClassificacao respectively, as handled
    ''' by picConsulta_Click.
    ''' </summary>
    Public WithEvents picConsulta As SUCtl.ISUSSTab

    Public WithEvents picCriterios As SUCtl.ISUPictureBox

    Public WithEvents picMaterial As SUCtl.ISUPictureBox

    Public WithEvents picClassificacao As SUCtl.ISUPictureBox

    Public WithEvents sbbButtonBar As SUCtl.ISUButtonBar

    Public WithEvents lbldsLocal As SUCtl.ISULabel

    Public WithEvents lbldaMaterial As SUCtl.ISULabel

    Public WithEvents lbldsClassificacao As SUCtl.ISULabel

    ''' <summary>
    ''' Option 0 means monthly totals and option 1 means monthly average. The choice sets the date
    ''' masks, the date validation and locqtMeses.
    ''' </summary>
    Public WithEvents optTipoValores0 As SUCtl.ISUOptionButton

    Public WithEvents optTipoValores1 As SUCtl.ISUOptionButton

    ''' <summary>
    ''' Product-type boxes matched to tpMaterial 1, 2 and 3 in every query. Where only one
    ''' classification table can be joined, the first checked box in this order picks it.
    ''' </summary>
    Public WithEvents chkTipoProduto0 As SUCtl.ISUCheckBox

    Public WithEvents chkTipoProduto1 As SUCtl.ISUCheckBox

    Public WithEvents chkTipoProduto2 As SUCtl.ISUCheckBox

    ''' <summary>
    ''' Result ordering: option 0 groups and sorts by product or classification first, option 1 by
    ''' requesting location first. InicializaCampos selects option 1.
    ''' </summary>
    Public WithEvents optOrdemMaterial0 As SUCtl.ISUOptionButton

    Public WithEvents optOrdemMaterial1 As SUCtl.ISUOptionButton

    ''' <summary>
    ''' The three checkbox Click handlers share one routine that recounts all three boxes.
    ''' </summary>
    Sub chkTipoProduto0_Click() Handles chkTipoProduto0.Click

        chkTipoProduto_Click(chkTipoProduto0)

    End Sub

    Sub chkTipoProduto1_Click() Handles chkTipoProduto1.Click

        chkTipoProduto_Click(chkTipoProduto1)

    End Sub

    Sub chkTipoProduto2_Click() Handles chkTipoProduto2.Click

        chkTipoProduto_Click(chkTipoProduto2)

    End Sub

    ''' <summary>
    ''' Counts the checked product-type boxes and decides whether a classification filter is still
    ''' allowed. Example: with boxes 0 and 1 checked the count is 2, so the class field is cleared
    ''' and disabled and glbConsultaClasse becomes 0, which later skips ConsultaClassificacao. With
    ''' one box or none checked, the field is re-enabled and glbConsultaClasse is -1.
    ''' </summary>
    Private Sub chkTipoProduto_Click(ByVal chkTipoProduto As SUCtl.ISUCheckBox)

        Try

            Dim iLoop As Short

            iLoop = 0

            'verificando se mais de um check esta marcado
            If chkTipoProduto0.Value Then
                iLoop = iLoop + 1
            End If
            If chkTipoProduto1.Value Then
                iLoop = iLoop + 1
            End If
            If chkTipoProduto2.Value Then
                iLoop = iLoop + 1
            End If
            'atribuindo a glbconsultaclasse quantos checks estao marcados
            If iLoop > 1 Then
                'se mais de um estiver marcado nao permitira a digitacao do codigo da classe
                mskcdClasseReduzido.Clear()
                ' The resolved full code must be dropped along with the text; otherwise the
                ' queries would still apply its prefix filter.
                locCdClassificacao = ""
                lbldsClassificacao.Caption = ""
                mskcdClasseReduzido.Enabled = False
                glbConsultaClasse = 0
            Else
                mskcdClasseReduzido.Enabled = True
                glbConsultaClasse = -1
            End If

        Catch ex As System.Exception

            ' Errors are shown with the translated message and not rethrown, as in most handlers
            ' here.
            SU.supSMsgBox(SU.supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Shows only the panel for the selected tab. Focus moves into the panel's main control only
    ''' when that control is enabled, because the grids stay disabled until a query has run.
    ''' </summary>
    Sub picConsulta_Click()

        Select Case picConsulta.Tab

            Case 0

                'Exibindo partes do picConsulta
                picCriterios.Visible = True
                picMaterial.Visible = False
                picClassificacao.Visible = False

                If mskcdLocalReduzido.Enabled Then
                    'Atribuindo foco para o mskcdLocalReduzido
                    SU.supVoltaCampo(mskcdLocalReduzido)
                End If

            Case 1

                'Exibindo partes do picConsulta
                picCriterios.Visible = False
                picMaterial.Visible = True
                picClassificacao.Visible = False

                If trgConsumoMaterial.Enabled Then
                    'Atribuindo foco para o trgConsumoMaterial
                    SU.supVoltaCampo(trgConsumoMaterial)
                End If

            Case 2

                'Exibindo partes do picConsulta
                picCriterios.Visible = False
                picClassificacao.Visible = True
                picMaterial.Visible = False

                If trgConsumoClasse.Enabled Then
                    'Atribuindo foco para o trgConsumoClasse
                    SU.supVoltaCampo(trgConsumoClasse)
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Runs the whole inquiry. It validates the period for the chosen mode, defaults the product
    ''' type, and checks with a grouped query that some location has matching movements. It then
    ''' computes locqtMeses, fills the product grid and optionally the classification grid, locks
    ''' the criteria and shows the product tab. A validation failure jumps to FimSubRotina before
    ''' any grid is touched.
    ''' </summary>
    Sub sbbButtonBar_Consulta()

        Dim tmpRecordset As DAORecordset
        Dim locTipoConsulta As String = ""
        Dim locTipoProduto As String = ""

        Try

            'validando as datas antes de gerar o select

            'triando o tipo de consulta
            If optTipoValores0.Value Then
                'consulta normal(mensal)
                If SU.supValidaData(mskdtInicio, locdtInicio) = False Then
                    GoTo FimSubRotina
                End If
                If SU.supValidaData(mskdtFim, locdtFim) = False Then
                    GoTo FimSubRotina
                End If

                ' A True result from funComparaData aborts the inquiry.
                If funComparaData(mskdtInicio, mskdtFim) Then
                    GoTo FimSubRotina
                End If

            ElseIf optTipoValores1.Value Then

                'consulta media mensal
                'validando os meses inicio
                If Not funConsisteMesAno(mskdtInicio.Text) Then
                    ' Average mode: both fields must be month/year values accepted by
                    ' funConsisteMesAno, and focus returns to the field that failed.
                    SU.supSMsgBox("Período inválido !", vbOKOnly + vbExclamation)
                    SU.supVoltaCampo(mskdtInicio)
                    GoTo FimSubRotina
                End If
                'validando os meses final
                If Not funConsisteMesAno(mskdtFim.Text) Then
                    SU.supSMsgBox("Período inválido !", vbOKOnly + vbExclamation)
                    SU.supVoltaCampo(mskdtFim)
                    GoTo FimSubRotina
                End If

                ' The start becomes day 01 of the chosen month, built from the month/year digits
                ' formatted as month/year.
                locdtInicio = VB6Methods.CDate6("01/" & VB6Methods.Format6(mskdtInicio.Text, "##/####", 0, 0))
                ' The end becomes the last day of the chosen month: day 01, plus one month, minus
                ' one day. Example: an end field of month 2 in a non-leap year gives day 01 of
                ' month 2, then day 01 of month 3, then day 28 of month 2.
                locdtFim = VB6VariantMethods.DateAdd6("d", -1, VB6VariantMethods.DateAdd6("m", 1, VB6Methods.CDate6("01/" & VB6Methods.Format6(mskdtFim.Text, "##/####", 0, 0))))

            End If

            'se o tipo de material nao estiver selecionado, marcar e exibir somente material de consumo
            If chkTipoProduto0.Value = 0 And chkTipoProduto1.Value = 0 And chkTipoProduto2.Value = 0 Then
                ' When all boxes are 0, type 1 (consumption material) is checked. The tpMaterial
                ' list appended below is wrapped in AND ( ... ) and would otherwise be empty.
                chkTipoProduto0.Value = 1
                chkTipoProduto1.Value = 0
                chkTipoProduto2.Value = 0
            End If

            ' The hourglass stays while the queries run. It is reset on the empty-result path and
            ' at the end of the success path.
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass
            trgConsumoMaterial.Enabled = True
            ' Non-zero glbConsultaClasse (-1) counts as True here.
            If glbConsultaClasse Then
                trgConsumoClasse.Enabled = True
            End If

            'sem esta rotina a variavel glbSQL nao capta os valores
            If mskcdMaterial.Text <> "" Then
                locTipoConsulta = "MATERIAL"
            Else
                If mskcdClasseReduzido.Text <> "" Then
                    locTipoConsulta = "CLASSIFICACAO"
                Else
                    locTipoConsulta = "TODOS"
                End If
            End If

            ' This first statement returns only one row per matching location code. It is used to
            ' detect an empty result before the heavier detail queries run.
            If locTipoConsulta = "MATERIAL" Then

                glbSQL = "SELECT Localizacao.cdLocalizacao FROM Localizacao, Movimento, Produto"
                glbSQL = glbSQL & " WHERE Localizacao.cdLocalReduzido = Movimento.cdOrgaoReduzido"
                glbSQL = glbSQL & " AND Movimento.cdMaterial = Produto.cdMaterial "
                glbSQL = glbSQL & " AND Movimento.cdOperacao IN (1, 2, 3, 10, 11) "
                glbSQL = glbSQL & " AND Produto.cdMaterial = " & Val(mskcdMaterial.Text)

            ElseIf locTipoConsulta = "TODOS" Then
                glbSQL = "SELECT Localizacao.cdLocalizacao FROM Localizacao, Movimento, Produto"
                glbSQL = glbSQL & " WHERE Localizacao.cdLocalReduzido = Movimento.cdOrgaoReduzido"
                glbSQL = glbSQL & " AND Movimento.cdMaterial = Produto.cdMaterial "
                glbSQL = glbSQL & " AND Movimento.cdOperacao IN (1, 2, 3, 10, 11) "
            Else
                ' With a class filter, the classification table to join is chosen by the first box
                ' holding 1. The joined table only supplies cdClassificacao and cdClasseReduzido
                ' for the filter.
                If chkTipoProduto0.Value = 1 Then
                    glbSQL = "SELECT Localizacao.cdLocalizacao FROM Localizacao, Movimento, Produto, Classificacao"
                    glbSQL = glbSQL & " WHERE Localizacao.cdLocalReduzido = Movimento.cdOrgaoReduzido"
                    glbSQL = glbSQL & " AND Movimento.cdMaterial = Produto.cdMaterial"
                    glbSQL = glbSQL & " AND Produto.cdClasseReduzido = Classificacao.cdClasseReduzido"
                    glbSQL = glbSQL & " AND Movimento.cdOperacao IN (1,  2, 3, 10, 11)"
                    If locCdClassificacao <> "" Then
                        ' A resolved full code is matched as a prefix: supTiraMascara removes its
                        ' mask and '*' is the Jet LIKE wildcard, so every code starting with it
                        ' matches. Without a resolved code, the short class number is compared
                        ' exactly, and Val turns a non-numeric entry into 0.
                        glbSQL = glbSQL & " AND Classificacao.cdClassificacao LIKE '" & supTiraMascara(locCdClassificacao, glbErro) & "*'"
                    Else
                        glbSQL = glbSQL & " AND Classificacao.cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)
                    End If
                ElseIf chkTipoProduto1.Value = 1 Then
                    glbSQL = "SELECT Localizacao.cdLocalizacao FROM Localizacao, Movimento, Produto, Classificacao_Bens"
                    glbSQL = glbSQL & " WHERE Localizacao.cdLocalReduzido = Movimento.cdOrgaoReduzido"
                    glbSQL = glbSQL & " AND Movimento.cdMaterial = Produto.cdMaterial"
                    glbSQL = glbSQL & " AND Produto.cdClasseReduzido = Classificacao_Bens.cdClasseReduzido"
                    glbSQL = glbSQL & " AND Movimento.cdOperacao IN (1,  2, 3, 10, 11)"
                    If locCdClassificacao <> "" Then
                        glbSQL = glbSQL & " AND Classificacao_Bens.cdClassificacao LIKE '" & supTiraMascara(locCdClassificacao, glbErro) & "*'"
                    Else
                        glbSQL = glbSQL & " AND Classificacao_Bens.cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)
                    End If
                ElseIf chkTipoProduto2.Value = 1 Then
                    glbSQL = "SELECT Localizacao.cdLocalizacao FROM Localizacao, Movimento, Produto, Classificacao_Obras"
                    glbSQL = glbSQL & " WHERE Localizacao.cdLocalReduzido = Movimento.cdOrgaoReduzido"
                    glbSQL = glbSQL & " AND Movimento.cdMaterial = Produto.cdMaterial"
                    glbSQL = glbSQL & " AND Produto.cdClasseReduzido = Classificacao_Obras.cdClasseReduzido"
                    glbSQL = glbSQL & " AND Movimento.cdOperacao IN (1,  2, 3, 10, 11)"
                    If locCdClassificacao <> "" Then
                        glbSQL = glbSQL & " AND Classificacao_Obras.cdClassificacao LIKE '" & supTiraMascara(locCdClassificacao, glbErro) & "*'"
                    Else
                        glbSQL = glbSQL & " AND Classificacao_Obras.cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)
                    End If
                Else
                    ' Used when none of the three boxes holds 1; no classification table is joined
                    ' then.
                    glbSQL = "SELECT Localizacao.cdLocalizacao FROM Localizacao, Movimento, Produto"
                    glbSQL = glbSQL & " WHERE Localizacao.cdLocalReduzido = Movimento.cdOrgaoReduzido"
                    glbSQL = glbSQL & " AND Movimento.cdMaterial = Produto.cdMaterial "
                End If
            End If

            ' When locations are kept per year, a movement joins only the location row of its own
            ' year. The same clause appears in both detail queries, so the three statements agree.
            If glbInControlaOrgaoAno Then
                glbSQL = glbSQL & " AND Localizacao.dtAno = Year(Movimento.dtMovimento)"
            End If

            ' A location filter applies only when the short code was typed. A resolved full code
            ' widens it to a prefix match, just like the classification filter.
            If mskcdLocalReduzido.Text <> "" Then
                If loccdLocalizacao <> "" Then
                    glbSQL = glbSQL & " AND Localizacao.cdLocalizacao LIKE '"
                    glbSQL = glbSQL & supTiraMascara(loccdLocalizacao, glbErro) & "*'"
                Else
                    glbSQL = glbSQL & " AND Localizacao.cdLocalReduzido = " & Val(mskcdLocalReduzido.Text)
                End If
            End If

            ' Both bounds are inclusive, and the literals are month-first because that is the #
            ' date syntax.
            If mskdtInicio.Text <> "" Then
                glbSQL = glbSQL & " AND Movimento.dtMovimento >= #" & VB6Methods.Format6(locdtInicio, "mm/dd/yyyy", 0, 0) & "#"
            End If

            If mskdtFim.Text <> "" Then
                glbSQL = glbSQL & " AND Movimento.dtMovimento <= #" & VB6Methods.Format6(locdtFim, "mm/dd/yyyy", 0, 0) & "#"
            End If

            'usuario soh deve visualizar movimento do almoxarifado ao qual tem permissao
            glbSQL = glbSQL & " AND (Movimento.cdAlmoxarifado IN "
            ' Keeps only movements whose cdAlmoxarifado appears in PermissaoAlmoxarifado for
            ' glbCdUsuario, or equals 0. The OR is parenthesised so it does not break the
            ' surrounding AND chain.
            glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
            glbSQL = glbSQL & " WHERE cdUsuario = " & glbCdUsuario & ")"
            glbSQL = glbSQL & " OR Movimento.cdAlmoxarifado = 0)"

            'tratamento da consulta (apenas por material)
            locTipoProduto = ""
            ' Builds an OR list of tpMaterial tests from the boxes holding 1. Example: boxes 0 and
            ' 2 give ' tpMaterial = 1  OR  tpMaterial = 3 ', which is then wrapped in parentheses
            ' so the OR stays inside the AND chain.
            If chkTipoProduto0.Value = 1 Then
                If locTipoProduto <> "" Then
                    locTipoProduto = locTipoProduto & " OR "
                End If
                locTipoProduto = locTipoProduto & " tpMaterial = 1 "
            End If

            If chkTipoProduto1.Value = 1 Then
                If locTipoProduto <> "" Then
                    locTipoProduto = locTipoProduto & " OR "
                End If
                locTipoProduto = locTipoProduto & " tpMaterial = 2 "
            End If

            If chkTipoProduto2.Value = 1 Then
                If locTipoProduto <> "" Then
                    locTipoProduto = locTipoProduto & " OR "
                End If
                locTipoProduto = locTipoProduto & " tpMaterial = 3 "
            End If

            glbSQL = glbSQL & " AND (" & locTipoProduto & ")"
            ' Grouping by location code gives one row per location; only whether any row exists is
            ' used.
            glbSQL = glbSQL & " GROUP BY Localizacao.cdLocalizacao"

            ' If the recordset cannot be created, the routine ends here and the grids keep their
            ' previous content.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, DB_OPEN_DYNASET, glbPlataforma, tmpRecordset) Then
                GoTo FimSubRotina
            End If

            If tmpRecordset.EOF Then
                ' No matching movement: the user is told, the recordset is closed, the pointer is
                ' restored and supLimpaForm clears the form.
                SU.supSMsgBox("Não existe consumo para a seleção!", vbOKOnly + vbExclamation)
                tmpRecordset.Close()
                VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
                supLimpaForm(Me.Form)
                GoTo FimSubRotina
            Else
                tmpRecordset.Close()
            End If

            ' Month count for the averages. Example: start month 3 and end month 5 of one year
            ' give day 01 of month 3 and the last day of month 5. DateDiff in months is 2, plus 1
            ' gives 3, so every SUM in the detail queries is divided by 3.
            If optTipoValores0.Value Then
                locqtMeses = 1
            ElseIf optTipoValores1.Value Then
                locqtMeses = VB6VariantMethods.DateDiff6("m", locdtInicio, locdtFim, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) + 1
            End If

            ' Each detail method overwrites glbSQL with its own statement, so the existence query
            ' text is not reused.
            ConsultaMaterial(locTipoConsulta)

            If glbConsultaClasse Then
                ConsultaClassificacao(locTipoConsulta)
            End If

            ' Consulta stays disabled and the criteria stay locked until Limpa runs
            ' InicializaCampos, so the grids match the criteria on screen.
            sbbButtonBar.Buttons("Consulta").Enabled = False

            'desabilitando todos os campos para evitar que o usario altere antes de uma limpeza dos campos

            'não permitindo alteração para não alterar o resultado da consulta
            mskcdLocalReduzido.Enabled = False
            mskcdMaterial.Enabled = False
            mskdtInicio.Enabled = False
            mskdtFim.Enabled = False
            optOrdemMaterial1.Enabled = False
            optOrdemMaterial0.Enabled = False
            mskcdClasseReduzido.Enabled = False
            chkTipoProduto0.Enabled = False
            chkTipoProduto1.Enabled = False
            chkTipoProduto2.Enabled = False
            picCriterios.Enabled = False
            picMaterial.Enabled = True
            ' The classification panel is enabled only when its query was run.
            If glbConsultaClasse Then
                picClassificacao.Enabled = True
            Else
                picClassificacao.Enabled = False
            End If

            'exibir a primeira aba
            picConsulta.Tab = 1
            ' The panels are set here directly, matching what picConsulta_Click does for tab 1,
            ' the product tab.
            picCriterios.Visible = False
            picMaterial.Visible = True
            picClassificacao.Visible = False

            'liberando a tela para uso
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Catch ex As System.Exception

            SU.supSMsgBox(SU.supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

' Validation failures jump here, and the catch block also falls through to this label.
FimSubRotina:
        Exit Sub

    End Sub

    ''' <summary>
    ''' Opens the lookup for the classification table of the first checked box (lookups 6, 39 or
    ''' 40). A non-empty glbItemSelect is copied into the field and then reset to Null6, so a later
    ''' click can tell whether a new choice was made. A Tab keystroke is then sent so focus moves on
    ''' as if the user had tabbed out of the field.
    ''' </summary>
    Sub mskcdClasseReduzido_ButtonClick()

        Try

            'permitindo selecionar grupo, tipo de material, classe ou producao
            If chkTipoProduto0.Value = 1 Then
                funConsultaTabela(6, "", False)
            ElseIf chkTipoProduto1.Value = 1 Then
                funConsultaTabela(39, "", False)
            ElseIf chkTipoProduto2.Value = 1 Then
                funConsultaTabela(40, "", False)
            End If

            'se foi selecionado algum produto no form de consulta
            If glbItemSelect <> "" Then
                'transferindo o produto selecionado para o msk
                mskcdClasseReduzido.Text = glbItemSelect
                'mudando a variavel glbItemSelect para NULL para poder fazer a validacao se ela esta vazia ou se foi utilizada
                glbItemSelect = VB6VariantMethods.Null6

                'CONSUMINDO OS VALORES DE FLAGS DE TECLADO: Para que o TAB não seja temporizado
                modRotinas.SendKeys("{TAB}", False)
            End If

        Catch ex As System.Exception

            SU.supSMsgBox(SU.supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Opens lookup 53 for the requesting location and copies the choice into the field. It uses
    ''' the same glbItemSelect reset and Tab keystroke pattern as the class lookup.
    ''' </summary>
    Sub mskcdLocalReduzido_ButtonClick()

        Try

            ' The lookup receives the year of the start date through glbParametro, which is set
            ' before funConsultaTabela is called.
            glbParametro = Year(mskdtInicio.FormattedText)
            funConsultaTabela(53, "", False)

            'se foi selecionado algum produto no form de consulta
            If glbItemSelect <> "" Then
                'transferindo o produto selecionado para o msk
                mskcdLocalReduzido.Text = glbItemSelect
                'mudando a variavel glbItemSelect para NULL para poder fazer a validacao se ela esta vazia ou se foi utilizada
                glbItemSelect = VB6VariantMethods.Null6

                'CONSUMINDO OS VALORES DE FLAGS DE TECLADO: Para que o TAB não seja temporizado
                modRotinas.SendKeys("{TAB}", False)

            End If

        Catch ex As System.Exception

            SU.supSMsgBox(SU.supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Builds a product list statement in glbSQL before opening lookup 44. The list labels each row
    ''' by tpMaterial, is limited to the checked types and, if a class number is typed, to that
    ''' class, and is sorted by type and name. The chosen code is copied into mskcdMaterial with the
    ''' same glbItemSelect reset and Tab keystroke as the other lookups.
    ''' </summary>
    Sub mskCdMaterial_ButtonClick()

        Dim sWHERE As String = ""

        Try

            'SE O TIPO DE MATERIAL NAO ESTIVER SELECIONADO, MARCAR E EXIBIR SOMENTE MATERIAL DE CONSUMO
            If chkTipoProduto0.Value = 0 And chkTipoProduto1.Value = 0 And chkTipoProduto2.Value = 0 Then
                ' Same default as in sbbButtonBar_Consulta, so at least one box holds 1 when all
                ' were 0.
                chkTipoProduto0.Value = 1
                chkTipoProduto1.Value = 0
                chkTipoProduto2.Value = 0
            End If

            ' The nested iif turns tpMaterial 1 and 2 into their labels and any other value into
            ' 'Obras e Serviços'.
            glbSQL = "SELECT iif (tpMaterial = 1, 'Material de Consumo', "
            glbSQL = glbSQL & " iif (tpMaterial = 2, 'Bens Patrimoniais', "
            glbSQL = glbSQL & " 'Obras e Serviços')) as Tipo, "
            glbSQL = glbSQL & " cdMaterial, daMaterial FROM Produto "
            glbSQL = glbSQL & " WHERE ("

            sWHERE = ""
            'adicionando itens no WHERE
            If chkTipoProduto0.Value = 1 Then
                If sWHERE <> "" Then
                    sWHERE = sWHERE & " OR "
                End If
                sWHERE = sWHERE & " tpMaterial = 1 "
            End If

            If chkTipoProduto1.Value = 1 Then
                If sWHERE <> "" Then
                    sWHERE = sWHERE & " OR "
                End If
                sWHERE = sWHERE & " tpMaterial = 2 "
            End If

            If chkTipoProduto2.Value = 1 Then
                If sWHERE <> "" Then
                    sWHERE = sWHERE & " OR "
                End If
                sWHERE = sWHERE & " tpMaterial = 3 "
            End If

            ' The class condition is appended only when the type list is non-empty, inside the
            ' same parentheses.
            If mskcdClasseReduzido.Text <> "" AndAlso sWHERE <> "" Then
                sWHERE = sWHERE & " AND cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)
            End If

            glbSQL = glbSQL & sWHERE & ")"
            ' The '@' after daMaterial is kept as written in the statement.
            glbSQL = glbSQL & " AND daMaterial @ ORDER BY tpMaterial, daMaterial"

            'chamando a consulta de material
            funConsultaTabela(44, "", False)

            'se foi selecionado algum produto no form de consulta
            If glbItemSelect <> "" Then
                'transferindo o produto selecionado para o msk
                mskcdMaterial.Text = glbItemSelect
                'mudando a variavel glbItemSelect para NULL para poder fazer a validacao se ela esta vazia ou se foi utilizada
                glbItemSelect = VB6VariantMethods.Null6

                'CONSUMINDO OS VALORES DE FLAGS DE TECLADO: Para que o TAB não seja temporizado
                modRotinas.SendKeys("{TAB}", False)
            End If

        Catch ex As System.Exception

            SU.supSMsgBox(SU.supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Returns to the criteria tab, disables both result panels, resets everything through
    ''' InicializaCampos, and then puts focus on the start date.
    ''' </summary>
    Sub sbbButtonBar_Limpa()

        Try

            'exibir o critérios de seleção
            picCriterios.Enabled = True
            picMaterial.Enabled = False
            picClassificacao.Enabled = False
            picConsulta.Tab = 0
            picCriterios.Visible = True
            picMaterial.Visible = False
            picClassificacao.Visible = False

            InicializaCampos()
            'voltando o foco depois das mudancas
            supVoltaCampo(mskdtInicio)

        Catch ex As System.Exception

            SU.supSMsgBox(SU.supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

    End Sub
#Region " Funções Locais"
    '**************************************************************************************
    ' PROCEDIMENTO.....: ConsultaClassificacao
    ' OBJETIVO.........: Montar o recordset da consulta
    '**************************************************************************************
    Private Sub ConsultaClassificacao(ByVal parTipoConsulta As String)

        ' Recordset handed to subMontaTGConsumoClasse; the grid's row count is then taken from the
        ' array that call fills.
        Dim CLocal As DAORecordset

        Dim locOrdemSelecao As String = ""   'Requisitante ou Material
        Dim tmpTipoProduto As String = ""

        ' Builds one statement per location, classification, product type, unit and movement year.
        ' It totals qtdeRequisitada, qtdeEntrada (aliased qtdeDevolvida), qtdeSaida (aliased
        ' qtdeEntregue) and a value, all divided by locqtMeses. The classification columns and
        ' joined table come from the first checked box.
        Try

            'criando o select
            glbSQL = "SELECT Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, "
            'SE FOI USADO O CAMPO CODIGO DA CLASSIFICACAO E CASO O CDCLASSIFICACAO ESTEJA PREENCHIDO, SO SERAO MOSTRADOS OS QUE ESTIVEREM DENTRO DO PADRAO
            If chkTipoProduto0.Value Then
                glbSQL = glbSQL & "Classificacao.cdClassificacao, Classificacao.dsClassificacao, "
            ElseIf chkTipoProduto1.Value Then
                glbSQL = glbSQL & "Classificacao_Bens.cdClassificacao, Classificacao_Bens.dsClassificacao, "
            ElseIf chkTipoProduto2.Value Then
                glbSQL = glbSQL & "Classificacao_Obras.cdClassificacao, Classificacao_Obras.dsClassificacao, "
            End If
            glbSQL = glbSQL & "Produto.tpMaterial, Produto.cdUnidadeMedida, "

            ' In average mode the grid shows per-month figures. Valor is entries times cost minus
            ' exits times cost. Example: over 3 months, no entries and 6 units out at cost 2.5
            ' give (0 - 15) / 3 = -5.
            glbSQL = glbSQL & " (SUM(Movimento.qtdeRequisitada)/" & locqtMeses & ")  AS qtdeRequisitada, "
            glbSQL = glbSQL & " (SUM(Movimento.qtdeEntrada)/" & locqtMeses & ")  AS qtdeDevolvida, "
            glbSQL = glbSQL & " (SUM(Movimento.qtdeSaida)/" & locqtMeses & ")  AS qtdeEntregue, "
            glbSQL = glbSQL & " (SUM((Movimento.qtdeEntrada * Movimento.vlCustoItem) - "
            glbSQL = glbSQL & " (Movimento.qtdeSaida * Movimento.vlCustoItem))/" & locqtMeses & ")  AS Valor "
            ' Grouping by movement year splits a location's totals into one row per year when the
            ' period spans a year boundary.
            glbSQL = glbSQL & ", Year(Movimento.dtMovimento) as dtAno"

            'para produto do material de consumo
            If chkTipoProduto0.Value Then
                ' Unlike ConsultaMaterial, each product type here keeps its own operation code
                ' list: 1, 2 and 3 for type 1, 10 for type 2, and 11 for type 3.
                glbSQL = glbSQL & " FROM Localizacao, Movimento, Produto, Classificacao"
                glbSQL = glbSQL & " WHERE Localizacao.cdLocalReduzido = Movimento.cdOrgaoReduzido"
                glbSQL = glbSQL & " AND Movimento.cdMaterial = Produto.cdMaterial"
                glbSQL = glbSQL & " AND Produto.cdClasseReduzido = Classificacao.cdClasseReduzido"
                glbSQL = glbSQL & " AND Movimento.cdOperacao IN (1, 2, 3)"
                'para produto do bem patrimonial
            ElseIf chkTipoProduto1.Value Then
                glbSQL = glbSQL & " FROM Localizacao, Movimento, Produto, Classificacao_Bens"
                glbSQL = glbSQL & " WHERE Localizacao.cdLocalReduzido = Movimento.cdOrgaoReduzido"
                glbSQL = glbSQL & " AND Movimento.cdMaterial = Produto.cdMaterial"
                glbSQL = glbSQL & " AND Produto.cdClasseReduzido = Classificacao_Bens.cdClasseReduzido"
                glbSQL = glbSQL & " AND Movimento.cdOperacao IN (10)"
                'para produto do obras e servicos
            ElseIf chkTipoProduto2.Value Then
                glbSQL = glbSQL & " FROM Localizacao, Movimento, Produto, Classificacao_Obras"
                glbSQL = glbSQL & " WHERE Localizacao.cdLocalReduzido = Movimento.cdOrgaoReduzido"
                glbSQL = glbSQL & " AND Movimento.cdMaterial = Produto.cdMaterial"
                glbSQL = glbSQL & " AND Produto.cdClasseReduzido = Classificacao_Obras.cdClasseReduzido"
                glbSQL = glbSQL & " AND Movimento.cdOperacao IN (11)"
            Else
                ' Used when none of the boxes is set. The classification columns are then absent
                ' from the SELECT list as well.
                glbSQL = glbSQL & " FROM Localizacao, Movimento, Produto"
                glbSQL = glbSQL & " WHERE Localizacao.cdLocalReduzido = Movimento.cdOrgaoReduzido"
                glbSQL = glbSQL & " AND Movimento.cdMaterial = Produto.cdMaterial"
            End If

            If parTipoConsulta = "MATERIAL" Then
                glbSQL = glbSQL & " AND Produto.cdMaterial = " & Val(mskcdMaterial.Text)
            ElseIf parTipoConsulta = "CLASSIFICACAO" Then
                'tratamento para verificar qual o tipo de produto
                'produto do material de consumo
                If chkTipoProduto0.Value Then
                    'se existir o codigo da classificado ira utiliza-lo, caso nao ira utilizar o codigo da classe reduzido
                    If locCdClassificacao <> "" Then
                        glbSQL = glbSQL & " AND Classificacao.cdClassificacao LIKE '"
                        glbSQL = glbSQL & supTiraMascara(locCdClassificacao, glbErro) & "*'"
                    Else
                        glbSQL = glbSQL & " AND Classificacao.cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)
                    End If
                    'produto do bem patrimonial
                ElseIf chkTipoProduto1.Value Then
                    'se existir o codigo da classificado ira utiliza-lo, caso nao ira utilizar o codigo da classe reduzido
                    If locCdClassificacao <> "" Then
                        glbSQL = glbSQL & " AND Classificacao_Bens.cdClassificacao LIKE '"
                        glbSQL = glbSQL & supTiraMascara(locCdClassificacao, glbErro) & "*'"
                    Else
                        glbSQL = glbSQL & " AND Classificacao_Bens.cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)
                    End If
                    'produto do obras e servicos
                ElseIf chkTipoProduto2.Value Then
                    'se existir o codigo da classificado ira utiliza-lo, caso nao ira utilizar o codigo da classe reduzido
                    If locCdClassificacao <> "" Then
                        glbSQL = glbSQL & " AND Classificacao_Obras.cdClassificacao LIKE '"
                        glbSQL = glbSQL & supTiraMascara(locCdClassificacao, glbErro) & "*'"
                    Else
                        glbSQL = glbSQL & " AND Classificacao_Obras.cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)
                    End If
                End If

            End If

            If glbInControlaOrgaoAno Then
                glbSQL = glbSQL & " AND Localizacao.dtAno = Year(Movimento.dtMovimento)"
            End If

            ' Same location filter as the existence query, so both statements agree on which
            ' locations qualify.
            If mskcdLocalReduzido.Text <> "" Then
                If loccdLocalizacao <> "" Then
                    glbSQL = glbSQL & " AND Localizacao.cdLocalizacao LIKE '"
                    glbSQL = glbSQL & supTiraMascara(loccdLocalizacao, glbErro) & "*'"
                Else
                    glbSQL = glbSQL & " AND Localizacao.cdLocalReduzido = " & Val(mskcdLocalReduzido.Text)
                End If
            End If


            ' Same inclusive, month-first period bounds as the existence query.
            If mskdtInicio.Text <> "" Then
                glbSQL = glbSQL & " AND Movimento.dtMovimento >= #" & VB6Methods.Format6(locdtInicio, "mm/dd/yyyy", 0, 0) & "#"
            End If

            If mskdtFim.Text <> "" Then
                glbSQL = glbSQL & " AND Movimento.dtMovimento <= #" & VB6Methods.Format6(locdtFim, "mm/dd/yyyy", 0, 0) & "#"
            End If

            'tratamento da consulta
            tmpTipoProduto = ""
            ' Same tpMaterial OR list as the existence query, wrapped in parentheses below.
            If chkTipoProduto0.Value Then
                If tmpTipoProduto <> "" Then
                    tmpTipoProduto = tmpTipoProduto & " OR "
                End If
                tmpTipoProduto = tmpTipoProduto & " tpMaterial = 1 "
            End If

            If chkTipoProduto1.Value Then
                If tmpTipoProduto <> "" Then
                    tmpTipoProduto = tmpTipoProduto & " OR "
                End If
                tmpTipoProduto = tmpTipoProduto & " tpMaterial = 2 "
            End If

            If chkTipoProduto2.Value Then
                If tmpTipoProduto <> "" Then
                    tmpTipoProduto = tmpTipoProduto & " OR "
                End If
                tmpTipoProduto = tmpTipoProduto & " tpMaterial = 3 "
            End If

            glbSQL = glbSQL & " AND (" & tmpTipoProduto & ")"

            'criando ORDER BY caso optOrdemMaterial0.value = true desconsiderando os tipos de produto que nao poderao se repetir no order by
            If optOrdemMaterial0.Value Then
                If chkTipoProduto0.Value Then
                    glbSQL = glbSQL & " GROUP BY Classificacao.cdClassificacao, Classificacao.dsClassificacao, "
                ElseIf chkTipoProduto1.Value Then
                    glbSQL = glbSQL & " GROUP BY Classificacao_Bens.cdClassificacao, Classificacao_Bens.dsClassificacao, "
                ElseIf chkTipoProduto2.Value Then
                    glbSQL = glbSQL & " GROUP BY Classificacao_Obras.cdClassificacao, Classificacao_Obras.dsClassificacao, "
                End If

                glbSQL = glbSQL & "Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, "
                glbSQL = glbSQL & "Produto.tpMaterial, Produto.cdUnidadeMedida "
                glbSQL = glbSQL & ", Year(Movimento.dtMovimento)"
                If chkTipoProduto0.Value Then
                    glbSQL = glbSQL & "ORDER BY Classificacao.cdClassificacao DESC, "
                ElseIf chkTipoProduto1.Value Then
                    glbSQL = glbSQL & "ORDER BY Classificacao_Bens.cdClassificacao DESC, "
                ElseIf chkTipoProduto2.Value Then
                    glbSQL = glbSQL & "ORDER BY Classificacao_Obras.cdClassificacao DESC, "
                End If
                glbSQL = glbSQL & " Localizacao.cdLocalizacao DESC"
            Else
                glbSQL = glbSQL & " GROUP BY Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, "
                If chkTipoProduto0.Value Then
                    glbSQL = glbSQL & "Classificacao.cdClassificacao, Classificacao.dsClassificacao, "
                ElseIf chkTipoProduto1.Value Then
                    glbSQL = glbSQL & "Classificacao_Bens.cdClassificacao, Classificacao_Bens.dsClassificacao, "
                ElseIf chkTipoProduto2.Value Then
                    glbSQL = glbSQL & "Classificacao_Obras.cdClassificacao, Classificacao_Obras.dsClassificacao, "
                End If
                glbSQL = glbSQL & "Produto.tpMaterial, Produto.cdUnidadeMedida "
                glbSQL = glbSQL & ", Year(Movimento.dtMovimento)"
                glbSQL = glbSQL & "ORDER BY Localizacao.cdLocalizacao DESC, "
                If chkTipoProduto0.Value Then
                    glbSQL = glbSQL & " Classificacao.cdClassificacao DESC"
                ElseIf chkTipoProduto1.Value Then
                    glbSQL = glbSQL & " Classificacao_Bens.cdClassificacao DESC"
                ElseIf chkTipoProduto2.Value Then
                    glbSQL = glbSQL & " Classificacao_Obras.cdClassificacao DESC"
                End If

            End If


            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, DB_OPEN_DYNASET, glbPlataforma, CLocal) Then
                Exit Sub
            End If

            If optOrdemMaterial0.Value Then
                locOrdemSelecao = "MATERIAL"
            Else
                locOrdemSelecao = "REQUISITANTE"
            End If

            ' The product type is passed as 1, 2 or 3 for the first checked box, or 0 when none is
            ' set. The selection order string and 'C' are passed unchanged.
            subMontaTGConsumoClasse(CLocal, locConsumoClasse, locOrdemSelecao, CShort(If(chkTipoProduto0.Value <> 0, 1, If(chkTipoProduto1.Value <> 0, 2, If(chkTipoProduto2.Value <> 0, 3, 0)))), "C")

            ' Rows equals the upper bound because element 0 is not displayed; Fetch maps grid row
            ' r to element UBound + 1 - r.
            trgConsumoClasse.Rows = VB6ArrayMethods.UBound6(locConsumoClasse, 1)
            trgConsumoClasse.Refresh(0)

            'EFETUANDO A ORDENACAO UTILIZANDO A FUNCAO DO SUGRID
            If optOrdemMaterial0.Value Then
                ' The sort setting goes through late binding when the form is an SUForm, and
                ' through the Column object otherwise. Column 2 gets order 3 or 2 depending on the
                ' chosen ordering.
                If TypeOf Me.Form Is SUCtl.SUForm Then
                    CObj(trgConsumoClasse).ColumnOrder(2) = 3
                Else
                    trgConsumoClasse.Column(2).Order = 3
                End If
            Else
                If TypeOf Me.Form Is SUCtl.SUForm Then
                    CObj(trgConsumoClasse).ColumnOrder(2) = 2
                Else
                    trgConsumoClasse.Column(2).Order = 2
                End If
            End If

            ' Selects the first row only when the query returned rows.
            If trgConsumoClasse.Rows > 0 Then
                trgConsumoClasse.RowIndex = 1
            End If

        Catch ex As System.Exception

            SU.supSMsgBox(SU.supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

    End Sub

    '**************************************************************************************
    ' PROCEDIMENTO.....: ConsultaMaterial
    ' OBJETIVO.........: Montar o recordset da consulta
    '**************************************************************************************
    Private Sub ConsultaMaterial(ByVal parTipoConsulta As String)

        ' Recordset that subMontaTGConsumoMaterial turns into locConsumoMaterial.
        Dim CLocal As DAORecordset

        Dim locOrdemSelecao As String = ""   'Requisitante ou Material
        Dim tmpTipoProduto As String = ""

        ' Builds the per-product statement: one row per location, product, unit and movement year,
        ' with the same averaged sums as ConsultaClassificacao. Here, however, all product types
        ' share the operation list 1, 2, 3, 10, 11.
        Try

            'criando o select
            glbSQL = "SELECT Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, "
            glbSQL = glbSQL & " Produto.tpMaterial, Produto.cdMaterial, Produto.daMaterial, Produto.cdUnidadeMedida, "
            glbSQL = glbSQL & " (SUM(Movimento.qtdeRequisitada)/" & locqtMeses & ")  AS qtdeRequisitada, "
            glbSQL = glbSQL & " (SUM(Movimento.qtdeEntrada)/" & locqtMeses & ")  AS qtdeDevolvida, "
            glbSQL = glbSQL & " (SUM(Movimento.qtdeSaida)/" & locqtMeses & ")  AS qtdeEntregue, "
            glbSQL = glbSQL & " (SUM((Movimento.qtdeEntrada * Movimento.vlCustoItem) - "
            glbSQL = glbSQL & " (Movimento.qtdeSaida * Movimento.vlCustoItem))/" & locqtMeses & ")  AS Valor "
            glbSQL = glbSQL & ", Year(Movimento.dtMovimento) as dtAno"
            glbSQL = glbSQL & " FROM Localizacao, Movimento, Produto"

            If parTipoConsulta = "MATERIAL" Then
                glbSQL = glbSQL & " WHERE Movimento.cdOperacao IN (1, 2, 3, 10, 11) "
                glbSQL = glbSQL & " AND Produto.cdMaterial = " & Val(mskcdMaterial.Text) & " AND"
            ElseIf parTipoConsulta = "TODOS" Then
                glbSQL = glbSQL & " WHERE Movimento.cdOperacao IN (1, 2, 3, 10, 11) AND"
            Else
                'tratamento para verificar qual o tipo de produto
                If chkTipoProduto0.Value Then
                    ' The classification table joins the FROM list only for a class query, chosen
                    ' by the first checked box.
                    glbSQL = glbSQL & " ,Classificacao"
                    glbSQL = glbSQL & " WHERE Produto.cdClasseReduzido = Classificacao.cdClasseReduzido "
                    glbSQL = glbSQL & " AND Movimento.cdOperacao IN (1, 2, 3, 10, 11) "
                    If locCdClassificacao <> "" Then
                        glbSQL = glbSQL & " AND Classificacao.cdClassificacao LIKE '" & supTiraMascara(locCdClassificacao, glbErro) & "*'"
                    Else
                        glbSQL = glbSQL & " AND Classificacao.cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)
                    End If
                    glbSQL = glbSQL & " AND"
                ElseIf chkTipoProduto1.Value Then
                    glbSQL = glbSQL & " ,Classificacao_Bens "
                    glbSQL = glbSQL & " WHERE Produto.cdClasseReduzido = Classificacao_Bens.cdClasseReduzido "
                    glbSQL = glbSQL & " AND Movimento.cdOperacao IN (1, 2, 3, 10, 11) "
                    If locCdClassificacao <> "" Then
                        glbSQL = glbSQL & " AND Classificacao_Bens.cdClassificacao LIKE '" & supTiraMascara(locCdClassificacao, glbErro) & "*'"
                    Else
                        glbSQL = glbSQL & " AND Classificacao_Bens.cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)
                    End If
                    glbSQL = glbSQL & " AND"
                ElseIf chkTipoProduto2.Value Then
                    glbSQL = glbSQL & " , Classificacao_Obras"
                    glbSQL = glbSQL & " WHERE Produto.cdClasseReduzido = Classificacao_Obras.cdClasseReduzido "
                    glbSQL = glbSQL & " AND Movimento.cdOperacao IN (1, 2, 3, 10, 11) "
                    If locCdClassificacao <> "" Then
                        glbSQL = glbSQL & " AND Classificacao_Obras.cdClassificacao LIKE '" & supTiraMascara(locCdClassificacao, glbErro) & "*'"
                    Else
                        glbSQL = glbSQL & " AND Classificacao_Obras.cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)
                    End If
                    glbSQL = glbSQL & " AND"
                Else
                    ' With no box set, the WHERE starts directly with the location join.
                    glbSQL = glbSQL & " WHERE"
                End If
            End If


            'alterado no dia 09/03/2004
            '############################################################################################################
            glbSQL = glbSQL & " Localizacao.cdLocalReduzido = Movimento.cdOrgaoReduzido"
            ' Same per-year location rule as in the other two statements.
            If glbInControlaOrgaoAno Then
                glbSQL = glbSQL & " AND Localizacao.dtAno = Year(Movimento.dtMovimento)"
            End If
            glbSQL = glbSQL & " AND Movimento.cdMaterial = Produto.cdMaterial"
            '############################################################################################################

            If mskcdLocalReduzido.Text <> "" Then
                If loccdLocalizacao <> "" Then
                    glbSQL = glbSQL & " AND Localizacao.cdLocalizacao LIKE '"
                    glbSQL = glbSQL & supTiraMascara(loccdLocalizacao, glbErro) & "*'"
                Else
                    glbSQL = glbSQL & " AND Localizacao.cdLocalReduzido = " & Val(mskcdLocalReduzido.Text)
                End If
            End If

            If mskdtInicio.Text <> "" Then
                glbSQL = glbSQL & " AND Movimento.dtMovimento >= #" & VB6Methods.Format6(locdtInicio, "mm/dd/yyyy", 0, 0) & "#"
            End If

            If mskdtFim.Text <> "" Then
                glbSQL = glbSQL & " AND Movimento.dtMovimento <= #" & VB6Methods.Format6(locdtFim, "mm/dd/yyyy", 0, 0) & "#"
            End If

            'tratamento da consulta
            tmpTipoProduto = ""
            If chkTipoProduto0.Value Then
                If tmpTipoProduto <> "" Then
                    tmpTipoProduto = tmpTipoProduto & " OR "
                End If
                tmpTipoProduto = tmpTipoProduto & " tpMaterial = 1 "
            End If

            If chkTipoProduto1.Value Then
                If tmpTipoProduto <> "" Then
                    tmpTipoProduto = tmpTipoProduto & " OR "
                End If
                tmpTipoProduto = tmpTipoProduto & " tpMaterial = 2 "
            End If

            If chkTipoProduto2.Value Then
                If tmpTipoProduto <> "" Then
                    tmpTipoProduto = tmpTipoProduto & " OR "
                End If
                tmpTipoProduto = tmpTipoProduto & " tpMaterial = 3 "
            End If

            glbSQL = glbSQL & " AND (" & tmpTipoProduto & ")"

            'criando ORDER BY caso optOrdemMaterial0.value = true
            If optOrdemMaterial0.Value Then
                ' Grouping lists all non-aggregated columns. Product order sorts by product code
                ' descending; otherwise the sort is by location code descending.
                glbSQL = glbSQL & " GROUP BY Produto.tpMaterial, Produto.cdMaterial, Produto.daMaterial, "
                glbSQL = glbSQL & " Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, Produto.cdUnidadeMedida "
                glbSQL = glbSQL & ", Year(Movimento.dtMovimento)"
                glbSQL = glbSQL & " ORDER BY Produto.cdMaterial DESC"
            Else
                glbSQL = glbSQL & " GROUP BY Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, "
                glbSQL = glbSQL & " Produto.tpMaterial, Produto.cdMaterial, Produto.daMaterial, Produto.cdUnidadeMedida "
                glbSQL = glbSQL & ", Year(Movimento.dtMovimento)"
                glbSQL = glbSQL & " ORDER BY Localizacao.cdLocalizacao DESC"
            End If


            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, DB_OPEN_DYNASET, glbPlataforma, CLocal) Then
                Exit Sub
            End If

            If optOrdemMaterial0.Value Then
                locOrdemSelecao = "MATERIAL"
            Else
                locOrdemSelecao = "REQUISITANTE"
            End If

            ' The order string and 'C' are passed unchanged; the array this fills is what
            ' trgConsumoMaterial_Fetch reads.
            subMontaTGConsumoMaterial(CLocal, locConsumoMaterial, locOrdemSelecao, "C")

            ' Rows equals the upper bound since element 0 is not displayed.
            trgConsumoMaterial.Rows = VB6ArrayMethods.UBound6(locConsumoMaterial, 1)

            'EFETUANDO A ORDENACAO UTILIZANDO A FUNCAO DO SUGRID
            If optOrdemMaterial0.Value Then
                ' Sorting is set on column 4 (product description, per Fetch) or on column 2
                ' (requesting location). It goes through late binding on an SUForm and through the
                ' Column object otherwise.
                If TypeOf Me.Form Is SUCtl.SUForm Then
                    CObj(trgConsumoMaterial).ColumnOrder(4) = 2
                Else
                    trgConsumoMaterial.Column(4).Order = 2
                End If
            Else
                If TypeOf Me.Form Is SUCtl.SUForm Then
                    CObj(trgConsumoMaterial).ColumnOrder(2) = 2
                Else
                    trgConsumoMaterial.Column(2).Order = 2
                End If
            End If
            ' Refreshes after the row count and sort setting change, so the grid fetches its cells
            ' again.
            trgConsumoMaterial.Refresh(0)

            ' Selects the first row only when rows exist.
            If trgConsumoMaterial.Rows > 0 Then
                trgConsumoMaterial.RowIndex = 1
            End If

        Catch ex As System.Exception

            SU.supSMsgBox(SU.supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Prepares the screen: arrays start with one element, fields get their defaults through
    ''' InicializaCampos, labels and button permissions are set, tab captions are stored, the
    ''' criteria tab is shown, and the quantity columns of both grids get the quantity mask.
    ''' </summary>
    Sub Form_Load()

        Try

            'centralizando a tela
            supCentralizaForm(Me.Form)

            ' Both arrays must exist with UBound 0 before any Fetch or double-click handler reads
            ' them.
            ReDim locConsumoMaterial(0)
            ReDim locConsumoClasse(0)

            'inicializando variaveis
            InicializaCampos()

            'Transformando fundo dos labels em transparente
            supTornaLabelTransparente(Me.Form)

            'Iniciar os botoes do formulário
            supAtribuiPermissaoBotoes(Me.Form)

            'Inicializando variavel com as paginas do SSTAB
            ReDim locTabItens(3)

            locTabItens(1) = ("C&ritérios de seleção")
            locTabItens(2) = ("&Produto")
            locTabItens(3) = ("&Classificação")

            'exibir o critérios de seleção
            picCriterios.Enabled = True
            picMaterial.Enabled = False
            picClassificacao.Enabled = False
            picConsulta.Tab = 0
            picCriterios.Visible = True
            picMaterial.Visible = False
            picClassificacao.Visible = False

            ' Product grid columns 6 to 9 hold quantities (requested, delivered, pending
            ' difference, returned, per trgConsumoMaterial_Fetch), so they share the quantity
            ' mask.
            trgConsumoMaterial.Column(6).Mask = glbMascaraQtdeMaterial.Mascara
            trgConsumoMaterial.Column(7).Mask = glbMascaraQtdeMaterial.Mascara
            trgConsumoMaterial.Column(8).Mask = glbMascaraQtdeMaterial.Mascara
            trgConsumoMaterial.Column(9).Mask = glbMascaraQtdeMaterial.Mascara

            ' Classification grid columns 5 to 8 hold the same four quantities one column earlier,
            ' since this grid has no product code column.
            trgConsumoClasse.Column(5).Mask = glbMascaraQtdeMaterial.Mascara
            trgConsumoClasse.Column(6).Mask = glbMascaraQtdeMaterial.Mascara
            trgConsumoClasse.Column(7).Mask = glbMascaraQtdeMaterial.Mascara
            trgConsumoClasse.Column(8).Mask = glbMascaraQtdeMaterial.Mascara

        Catch ex As System.Exception

            SU.supSMsgBox(SU.supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Clears the form on the first paint only; locPrimeiraVez keeps later repaints from wiping the
    ''' user's input.
    ''' </summary>
    Sub Form_Paint()

        Try

            If locPrimeiraVez = True Then
                locPrimeiraVez = False
                supLimpaForm(Me.Form)
            End If

        Catch ex As System.Exception

            SU.supSMsgBox(SU.supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Puts every criterion back to its default and re-enables what sbbButtonBar_Consulta and
    ''' mskCdMaterial_Leave disabled. The defaults are no location, class or product, consumption
    ''' material only, ordering by location, and monthly totals. It also empties both arrays and
    ''' grids. Form_Load and Limpa call it.
    ''' </summary>
    Private Sub InicializaCampos()

        Try

            'inicializando os campos

            mskcdLocalReduzido.Clear()
            loccdLocalizacao = ""
            lbldsLocal.Caption = ""
            lbldaMaterial.Caption = ""
            ' Ordering by location (option 1) is the default.
            optOrdemMaterial0.Value = False
            optOrdemMaterial1.Value = True
            optTipoValores0.Value = True
            optTipoValores1.Value = False
            mskcdClasseReduzido.Clear()
            locCdClassificacao = ""
            lbldsClassificacao.Caption = ""
            mskcdMaterial.Clear()
            chkTipoProduto0.Value = 1
            chkTipoProduto1.Value = 0
            chkTipoProduto2.Value = 0

            'atribuindo true para as checkbox caso estejam iniciando false causando erros
            mskcdLocalReduzido.Enabled = True
            ' The Consulta button is re-enabled here and nowhere else after a query disabled it.
            sbbButtonBar.Buttons("Consulta").Enabled = True
            mskcdMaterial.Enabled = True
            mskdtInicio.Enabled = True
            mskdtFim.Enabled = True
            optOrdemMaterial0.Enabled = True
            optOrdemMaterial1.Enabled = True
            mskcdClasseReduzido.Enabled = True
            chkTipoProduto0.Enabled = True
            chkTipoProduto1.Enabled = True
            chkTipoProduto2.Enabled = True

            'colocando data inicial e data final do mes vigente para mostrar os produtos daqui a uma data
            If String.IsNullOrEmpty(mskdtInicio.Text) Then
                ' Dates are filled only when empty, so dates typed earlier survive a Limpa. The
                ' default start is the first day of the current month.
                mskdtInicio.Text = "01/" & VB6Methods.Format6(Now, "mm/yyyy", 0, 0)
            End If
            If String.IsNullOrEmpty(mskdtFim.Text) Then
                ' The default end is the last day of the start's month: one month later, minus one
                ' day. Example: day 01 of month 4 gives day 30 of month 4.
                mskdtFim.Text = VB6VariantMethods.DateAdd6("d", -1, VB6VariantMethods.DateAdd6("m", 1, mskdtInicio.FormattedText))
            End If

            'limpando as grids marcando as quantidades das linhas e lixando a array que a alimenta
            ReDim locConsumoMaterial(0)
            ' Row counts go to 0 together with the arrays, so no Fetch asks for an element that no
            ' longer exists.
            trgConsumoMaterial.Rows = 0
            trgConsumoMaterial.Refresh(0)


            ReDim locConsumoClasse(0)
            trgConsumoClasse.Rows = 0
            trgConsumoClasse.Refresh(0)

            'desabilitando as grids
            trgConsumoMaterial.Enabled = False
            ' The grids stay disabled until sbbButtonBar_Consulta enables them, which also stops
            ' picConsulta_Click from focusing an empty grid.
            trgConsumoClasse.Enabled = False

        Catch ex As System.Exception

            SU.supSMsgBox(SU.supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Resolves the short class number against the classification table of the first checked box.
    ''' The lookup returns '' when nothing is found. Otherwise the text after the first space is the
    ''' description, and when the first character is 'S' the characters between it and the first
    ''' space become locCdClassificacao. Example: 'S123 ABC' gives code '123' and caption 'ABC'; any
    ''' other first character clears the code.
    ''' </summary>
    Sub mskcdClasseReduzido_Leave()

        Dim locCampoPK As String = ""

        Try

            'controle de foco do campo classificação reduzida
            If Not supValidaCampo(mskcdClasseReduzido) Then Exit Sub

            ' An empty field is accepted and leaves the previous caption and locCdClassificacao
            ' untouched.
            If String.IsNullOrEmpty(mskcdClasseReduzido.Text) Then Exit Sub

            'consistência de classificação
            lbldsClassificacao.Caption = ""
            If mskcdClasseReduzido.Text <> "" Then

                If chkTipoProduto0.Value Then
                    locCampoPK = funProcuraClassificacao_CM(mskcdClasseReduzido.Text)
                ElseIf chkTipoProduto1.Value Then
                    locCampoPK = funProcuraClassificacaoBens(mskcdClasseReduzido.Text)
                ElseIf chkTipoProduto2.Value Then
                    locCampoPK = funProcuraClassificacaoObras(mskcdClasseReduzido.Text)
                End If

                ' An unknown class keeps focus in the field and leaves locCdClassificacao as it
                ' was.
                If locCampoPK = "" Then
                    SU.supSMsgBox("Classificação não cadastrada!", vbOKOnly + vbExclamation)
                    supVoltaCampo(mskcdClasseReduzido)
                    Exit Sub
                Else
                    If Left(locCampoPK, 1) = "S" Then
                        locCdClassificacao = Mid(locCampoPK, 2, InStr(locCampoPK, " ") - 2)
                        lbldsClassificacao.Caption = Right(locCampoPK, VB6Methods.Len6(locCampoPK) - InStr(locCampoPK, " "))
                    Else
                        locCdClassificacao = ""
                        lbldsClassificacao.Caption = Right(locCampoPK, VB6Methods.Len6(locCampoPK) - InStr(locCampoPK, " "))
                    End If
                End If
            End If

        Catch ex As System.Exception

            SU.supSMsgBox(SU.supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

    End Sub

    Sub mskcdLocalReduzido_Leave()

        Dim locCampoPK As String = ""

        Try

            'controle de foco do campo localizacao reduzida
            If Not supValidaCampo(mskcdLocalReduzido) Then Exit Sub

            'consistência de localização
            lbldsLocal.Caption = ""
            If mskcdLocalReduzido.Text <> "" Then
                ' The lookup year is taken from the start field's formatted text.
                locCampoPK = funProcuraLocalizacao_CM(mskcdLocalReduzido.Text, CShort(Year(CDate(mskdtInicio.FormattedText))), "TODOS")
                If locCampoPK = "" Then
                    SU.supSMsgBox("Órgão requisitante não cadastrado!", vbOKOnly + vbExclamation)
                    supVoltaCampo(mskcdLocalReduzido)
                    Exit Sub
                Else
                    ' A leading 'S' yields a full code for prefix filtering; any other first
                    ' character leaves only the description.
                    If Left(locCampoPK, 1) = "S" Then
                        loccdLocalizacao = Mid(locCampoPK, 2, InStr(locCampoPK, " ") - 2)
                        lbldsLocal.Caption = Right(locCampoPK, VB6Methods.Len6(locCampoPK) - InStr(locCampoPK, " "))
                    Else
                        loccdLocalizacao = ""
                        lbldsLocal.Caption = Right(locCampoPK, VB6Methods.Len6(locCampoPK) - InStr(locCampoPK, " "))
                    End If
                End If
            End If

        Catch ex As System.Exception

            SU.supSMsgBox(SU.supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Accepts an empty or zero code without checks. Otherwise the product's tpMaterial must match
    ''' a checked box, and funProcuraDaProduto must find its description within the typed class. On
    ''' success the product, class and type fields are locked, so the product cannot drift from the
    ''' criteria it was checked against, until InicializaCampos unlocks them.
    ''' </summary>
    Sub mskCdMaterial_Leave()

        Try

            Dim locTpMaterial As Short

            If Not supValidaCampo(mskcdMaterial) Then Exit Sub

            'Verificando se o campo código de material está em branco
            If String.IsNullOrEmpty(mskcdMaterial.Text) Or Val(mskcdMaterial.Text) = 0 Then
                Exit Sub
            End If


            'verificanco se o produto selecionado pertence ao tipo de produto correto
            locTpMaterial = funProcuraTpMaterial(mskcdMaterial.Text)

            ' Example: a product of tpMaterial 2 is rejected here while box 1 is unchecked. A
            ' tpMaterial other than 1, 2 or 3 passes straight on to the description lookup.
            If locTpMaterial = 1 And chkTipoProduto0.Value = 0 Then
                SU.supSMsgBox("Produto não é do tipo selecionado.", vbOKOnly + vbExclamation)
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            ElseIf locTpMaterial = 2 And chkTipoProduto1.Value = 0 Then
                SU.supSMsgBox("Produto não é do tipo selecionado.", vbOKOnly + vbExclamation)
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            ElseIf locTpMaterial = 3 And chkTipoProduto2.Value = 0 Then
                SU.supSMsgBox("Produto não é do tipo selecionado.", vbOKOnly + vbExclamation)
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If

            ' Val of an empty class field is 0, and 0 is passed on as the class.
            lbldaMaterial.Caption = funProcuraDaProduto(mskcdMaterial.Text, locTpMaterial, Val(mskcdClasseReduzido.Text))

            If lbldaMaterial.Caption = "" Then
                SU.supSMsgBox("Produto não cadastrado ou não pertence a esta classificação!", vbOKOnly + vbExclamation)
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            Else
                'nao permitindo alterações depois de informar um recebimento
                mskcdMaterial.Enabled = False
                mskcdClasseReduzido.Enabled = False
                chkTipoProduto0.Enabled = False
                chkTipoProduto1.Enabled = False
                chkTipoProduto2.Enabled = False
            End If

        Catch ex As System.Exception

            SU.supSMsgBox(SU.supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Rechecks the end field when the user leaves it. In monthly mode it must be a full date,
    ''' which refreshes locdtFim and is compared with the start. In average mode it must be a
    ''' month/year value, and a failure returns focus to the field.
    ''' </summary>
    Sub mskdtFim_Leave()

        Try

            'controle de foco da data final
            If Not supValidaCampo(mskdtFim) Then GoTo FimSubRotina

            If optTipoValores0.Value Then
                If Not supValidaData(mskdtFim, locdtFim) Then GoTo FimSubRotina
                funComparaData(mskdtInicio, mskdtFim)
            ElseIf optTipoValores1.Value Then
                If Not funConsisteMesAno(mskdtFim.Text) Then
                    SU.supSMsgBox("Período inválido !", vbOKOnly + vbExclamation)
                    'Retornando o foco
                    supVoltaCampo(mskdtFim)
                End If
            End If

        Catch ex As System.Exception

            SU.supSMsgBox(SU.supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

FimSubRotina:
        Exit Sub

    End Sub

    ''' <summary>
    ''' Rechecks the start field when the user leaves it. In monthly mode this refreshes locdtInicio
    ''' through supValidaData; in average mode it checks the month/year and returns focus on
    ''' failure.
    ''' </summary>
    Sub MskDtInicio_Leave()

        Try

            If Not supValidaCampo(mskdtInicio) Then GoTo FimSubRotina

            If optTipoValores0.Value Then
                If Not supValidaData(mskdtInicio, locdtInicio) Then GoTo FimSubRotina
            ElseIf optTipoValores1.Value Then
                If Not funConsisteMesAno(mskdtInicio.Text) Then
                    SU.supSMsgBox("Período inválido !", vbOKOnly + vbExclamation)
                    'Retornando o foco
                    supVoltaCampo(mskdtInicio)
                End If
            End If

        Catch ex As System.Exception

            SU.supSMsgBox(SU.supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

FimSubRotina:
        Exit Sub

    End Sub


    ''' <summary>
    ''' Switches both date fields to full dates: dd/mm/yyyy masks of length 10, with the start on
    ''' the first of the current month and the end on its last day. Errors go to TrataErro, which
    ''' reports the error and leaves.
    ''' </summary>
    Sub optTipoValores0_Click()

        On Error GoTo TrataErro

        '  inicilaizando os campos da data inicial e final de acordo com o tipo mensal

        mskdtInicio.Clear()
        mskdtInicio.Mask = "dd/mm/yyyy"
        mskdtInicio.MaxLength = 10

        mskdtFim.Clear()
        mskdtFim.Mask = "dd/mm/yyyy"
        mskdtFim.MaxLength = 10

        mskdtInicio.Text = "01/" & VB6Methods.Format6(Now, "mm/yyyy", 0, 0)
        ' The last day of the month is the first day plus one month, minus one day.
        mskdtFim.Text = VB6VariantMethods.DateAdd6("d", -1, VB6VariantMethods.DateAdd6("m", 1, VB6Methods.CDate6(mskdtInicio.FormattedText)))


FimSubRotina:
        Exit Sub

TrataErro:

        SU.supSMsgBox(SU.supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)
        Exit Sub
        Resume

    End Sub

    ''' <summary>
    ''' Switches both fields to month/year input (MM/YYYY, length 7) and fills each with the current
    ''' month and year as six digits. Both fields start on the same month, so the default average
    ''' covers one month and locqtMeses comes out as 1.
    ''' </summary>
    Sub optTipoValores1_Click()

        On Error GoTo TrataErro

        'inicilaizando os campos da data inicial e final de acordo com o tipo media mensal
        mskdtInicio.Clear()
        mskdtInicio.Mask = "MM/YYYY"
        mskdtInicio.MaxLength = 7

        mskdtFim.Clear()
        mskdtFim.Mask = "MM/YYYY"
        mskdtFim.MaxLength = 7

        mskdtInicio.Text = VB6Methods.Format6(Now, "mmyyyy", 0, 0)
        mskdtFim.Text = VB6Methods.Format6(Month(Now), "00", 0, 0) & Year(Now)

FimSubRotina:
        Exit Sub

TrataErro:

        SU.supSMsgBox(SU.supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)
        Exit Sub
        Resume

    End Sub

    ''' <summary>
    ''' Both grids share supTGCellChange for cell changes and supTGGotFocus on entry.
    ''' </summary>
    Sub trgConsumoClasse_CellChange()

        Try

            'controlando a utilização do box de numeric up down da grid

            supTGCellChange(trgConsumoClasse)

        Catch ex As System.Exception

            SU.supSMsgBox(SU.supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

    End Sub


    ''' <summary>
    ''' Supplies grid cells on demand from locConsumoClasse. Grid row r reads element UBound + 1 -
    ''' r, so with UBound 5, row 1 shows element 5 and row 5 shows element 1; with rows numbered 1
    ''' to Rows, element 0 is not read. Column 7 is computed; the others copy record fields.
    ''' </summary>
    Sub trgConsumoClasse_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgConsumoClasse.Fetch

        Try

            Select Case col

                Case 2
                    Value = locConsumoClasse(VB6ArrayMethods.UBound6(locConsumoClasse, 1) + 1 - Row).Requisitante

                Case 3
                    Value = locConsumoClasse(VB6ArrayMethods.UBound6(locConsumoClasse, 1) + 1 - Row).Classificacao

                Case 4
                    Value = locConsumoClasse(VB6ArrayMethods.UBound6(locConsumoClasse, 1) + 1 - Row).dsUnidadeMedida

                Case 5
                    Value = locConsumoClasse(VB6ArrayMethods.UBound6(locConsumoClasse, 1) + 1 - Row).qtdeRequisitada

                Case 6
                    Value = locConsumoClasse(VB6ArrayMethods.UBound6(locConsumoClasse, 1) + 1 - Row).qtdeEntregue

                Case 7
                    ' Pending quantity: requested minus delivered, left blank when the two are
                    ' equal. Example: '10' requested and '7' delivered give 3, formatted with the
                    ' quantity mask. Val drives the zero test and CDec the subtraction.
                    If Val(locConsumoClasse(VB6ArrayMethods.UBound6(locConsumoClasse, 1) + 1 - Row).qtdeRequisitada) - Val(locConsumoClasse(VB6ArrayMethods.UBound6(locConsumoClasse, 1) + 1 - Row).qtdeEntregue) = 0 Then
                        Value = ""
                    Else
                        Value = VB6Methods.Format6(CDec(locConsumoClasse(VB6ArrayMethods.UBound6(locConsumoClasse, 1) + 1 - Row).qtdeRequisitada) - CDec(locConsumoClasse(VB6ArrayMethods.UBound6(locConsumoClasse, 1) + 1 - Row).qtdeEntregue), glbMascaraQtdeMaterial.Mascara, 0, 0)
                    End If

                Case 8
                    Value = locConsumoClasse(VB6ArrayMethods.UBound6(locConsumoClasse, 1) + 1 - Row).qtdeDevolvida

                Case 9
                    Value = locConsumoClasse(VB6ArrayMethods.UBound6(locConsumoClasse, 1) + 1 - Row).Valor

            End Select

        Catch ex As System.Exception

            SU.supSMsgBox(SU.supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

    End Sub

    'controlando a utilização do box de numeric up down da grid
    Sub trgConsumoClasse_Enter()

        Try

            supTGGotFocus(trgConsumoClasse)

        Catch ex As System.Exception

            SU.supSMsgBox(SU.supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

    End Sub

    'controlando a utilização do box de numeric up down da grid
    Sub trgConsumoMaterial_CellChange()

        Try

            supTGCellChange(trgConsumoMaterial)

        Catch ex As System.Exception

            SU.supSMsgBox(SU.supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the product detail only for a double-click in column 4, the description, on a row with
    ''' a product code. The grid row is mapped to the array by the same reversed index as Fetch.
    ''' </summary>
    Sub trgConsumoMaterial_DblClick()

        Try

            If locConsumoMaterial(VB6ArrayMethods.UBound6(locConsumoMaterial, 1) + 1 - trgConsumoMaterial.RowIndex).cdMaterial = "" Then
                Exit Sub
            End If

            If trgConsumoMaterial.ColumnIndex = 4 Then
                subMaterialModal(CInt(locConsumoMaterial(VB6ArrayMethods.UBound6(locConsumoMaterial, 1) + 1 - trgConsumoMaterial.RowIndex).cdMaterial), 0)
            End If

        Catch ex As System.Exception

            SU.supSMsgBox(SU.supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Same reversed row mapping as the classification grid. Column 3 adds the product code, so the
    ''' quantities and the computed pending column (8) sit one position later.
    ''' </summary>
    Sub trgConsumoMaterial_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgConsumoMaterial.Fetch

        Try

            Select Case col

                Case 2
                    Value = locConsumoMaterial(VB6ArrayMethods.UBound6(locConsumoMaterial, 1) + 1 - Row).Requisitante

                Case 3
                    Value = locConsumoMaterial(VB6ArrayMethods.UBound6(locConsumoMaterial, 1) + 1 - Row).cdMaterial

                Case 4
                    Value = locConsumoMaterial(VB6ArrayMethods.UBound6(locConsumoMaterial, 1) + 1 - Row).daMaterial

                Case 5
                    Value = locConsumoMaterial(VB6ArrayMethods.UBound6(locConsumoMaterial, 1) + 1 - Row).dsUnidadeMedida

                Case 6
                    Value = locConsumoMaterial(VB6ArrayMethods.UBound6(locConsumoMaterial, 1) + 1 - Row).qtdeRequisitada

                Case 7
                    Value = locConsumoMaterial(VB6ArrayMethods.UBound6(locConsumoMaterial, 1) + 1 - Row).qtdeEntregue

                Case 8
                    If Val(locConsumoMaterial(VB6ArrayMethods.UBound6(locConsumoMaterial, 1) + 1 - Row).qtdeRequisitada) - Val(locConsumoMaterial(VB6ArrayMethods.UBound6(locConsumoMaterial, 1) + 1 - Row).qtdeEntregue) = 0 Then
                        Value = ""
                    Else
                        Value = VB6Methods.Format6(CDec(locConsumoMaterial(VB6ArrayMethods.UBound6(locConsumoMaterial, 1) + 1 - Row).qtdeRequisitada) - CDec(locConsumoMaterial(VB6ArrayMethods.UBound6(locConsumoMaterial, 1) + 1 - Row).qtdeEntregue), glbMascaraQtdeMaterial.Mascara, 0, 0)
                    End If

                Case 9
                    Value = locConsumoMaterial(VB6ArrayMethods.UBound6(locConsumoMaterial, 1) + 1 - Row).qtdeDevolvida

                Case 10
                    Value = locConsumoMaterial(VB6ArrayMethods.UBound6(locConsumoMaterial, 1) + 1 - Row).Valor

            End Select

        Catch ex As System.Exception

            SU.supSMsgBox(SU.supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Entering the product grid goes through supTGGotFocus, like the classification grid.
    ''' </summary>
    Sub trgConsumoMaterial_Enter()

        Try

            supTGGotFocus(trgConsumoMaterial)

        Catch ex As System.Exception

            SU.supSMsgBox(SU.supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

    End Sub

End Class
