' Queries a project's material consumption over a period and shows it in two grids: one row per
' project and product, and one row per project and classification. sbbButtonBar_Consulta validates
' the period and runs a grouped requisition query only to check that any movement matches. It then
' sets the month divisor locqtMeses and calls ConsultaMaterial and ConsultaClassificacao, which
' each rebuild the shared glbSQL and fill locProjetoMaterial and locProjetoClasse. The grids pull
' cells from those arrays through their Fetch handlers, reading from the last element backwards.
' The three product-type boxes choose the tpMaterial filter, the classification table and the
' operation codes, and the Leave handlers fill locCdClassificacao and the labels that the queries
' read later.
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports [AS].Comum
Imports [AS].Comum.modXLIB
Imports [AS].Comum.modPROCURA
Imports SULibrary.modSUGRID
Imports SULibrary.modSUSQL
Imports SULibrary.modSULIB
Imports CM.Comum
Imports CM.Comum.modCMLIB
Imports SUControls

''' <summary>
''' Screen controller built on SUControlador around the ISUForm given to New. The WithEvents fields
''' hold the controls whose events the handlers below receive, and the private fields carry state
''' between the criteria handlers, the query methods and the grid callbacks.
''' </summary>
Public Class clrConsultaConsumoProjeto
    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' Tab captions, filled at indices 1 to 3 in Form_Load; index 0 stays empty.
    ''' </summary>
    Private locTabItens() As String
    ''' <summary>
    ''' Result rows for the classification grid, filled by subMontaTGProjetoClasse. Form_Load and
    ''' InicializaCampos size it to the single element 0. The grid's row count is set to the upper
    ''' bound, so element 0 never appears as a row.
    ''' </summary>
    Private locProjetoClasse() As typProjetoClasse
    ''' <summary>
    ''' Result rows for the product grid, filled by subMontaTGProjetoMaterial and read by
    ''' trgProjetoMaterial_Fetch and trgProjetoMaterial_DblClick. Element 0 is never shown, for the
    ''' same reason as locProjetoClasse.
    ''' </summary>
    Private locProjetoMaterial() As typProjetoMaterial
    ''' <summary>
    ''' Period start used in the date filters of all three queries and in the month count. In month
    ''' mode sbbButtonBar_Consulta sets it to the first day of the start month; in day mode it is
    ''' passed to supValidaData together with mskdtInicio.
    ''' </summary>
    Private locdtInicio As String = ""
    ''' <summary>
    ''' Period end, the counterpart of locdtInicio; in month mode it becomes the last day of the end
    ''' month.
    ''' </summary>
    Private locdtFim As String = ""
    ''' <summary>
    ''' Divisor for every summed quantity and value in ConsultaMaterial and ConsultaClassificacao.
    ''' It is 1 in day mode, so totals are shown as they are, and the inclusive month count in month
    ''' mode, so the figures become monthly averages.
    ''' </summary>
    Private locqtMeses As Short
    ''' <summary>
    ''' Nonzero (-1) when at most one product type is checked, 0 otherwise; the default 0 holds
    ''' until a type box handler runs. sbbButtonBar_Consulta reads it to decide whether the
    ''' classification grid and panel are enabled.
    ''' </summary>
    Private glbConsultaClasse As Short
    ''' <summary>
    ''' Classification code taken from the lookup in mskcdClasseReduzido_Leave when the result
    ''' starts with S. When it is set, the queries match classifications whose code begins with it;
    ''' when it is empty, they match the reduced class number typed in mskcdClasseReduzido.
    ''' </summary>
    Private locCdClassificacao As String = ""
    ''' <summary>
    ''' Lets Form_Paint clear the form only on the first paint.
    ''' </summary>
    Private locPrimeiraVez As Boolean = True
    Public WithEvents mskcdProjeto As ISUMask
    Public WithEvents mskcdMaterial As ISUMask
    Public WithEvents mskcdClasseReduzido As ISUMask
    Public WithEvents mskdtInicio As ISUMask
    Public WithEvents mskdtFim As ISUMask
    Public WithEvents trgProjetoMaterial As ISUGrid
    Public WithEvents trgProjetoClasse As ISUGrid
    Public WithEvents picConsulta As ISUSSTab
    Public WithEvents picCriterios As ISUPictureBox
    Public WithEvents picMaterial As ISUPictureBox
    Public WithEvents picClassificacao As ISUPictureBox
    Public WithEvents sbbButtonBar As ISUButtonBar
    Public WithEvents lbldsProjeto As ISULabel
    Public WithEvents lbldaMaterial As ISULabel
    Public WithEvents lbldsClassificacao As ISULabel
    ''' <summary>
    ''' optOrdemMaterial0 selects the MATERIAL ordering in both grids and optOrdemMaterial1 the
    ''' PROJETO one; InicializaCampos selects optOrdemMaterial1.
    ''' </summary>
    Public WithEvents optOrdemMaterial0 As ISUOptionButton
    Public WithEvents optOrdemMaterial1 As ISUOptionButton
    ''' <summary>
    ''' optTipoValores0 is day mode (dd/mm/yyyy fields, plain totals) and optTipoValores1 is month
    ''' mode (mm/yyyy fields, totals divided by the number of months).
    ''' </summary>
    Public WithEvents optTipoValores1 As ISUOptionButton
    Public WithEvents optTipoValores0 As ISUOptionButton
    ''' <summary>
    ''' The three boxes stand for tpMaterial 1, 2 and 3 in every query. When more than one is
    ''' checked, the first checked box in the order 0, 1, 2 decides which classification table,
    ''' lookup table and operation codes are used.
    ''' </summary>
    Public WithEvents chkTipoProduto0 As ISUCheckBox
    Public WithEvents chkTipoProduto1 As ISUCheckBox
    Public WithEvents chkTipoProduto2 As ISUCheckBox
    Public WithEvents picConsulta_TabPage0 As ISUControl
    Public WithEvents picConsulta_TabPage1 As ISUControl
    Public WithEvents picConsulta_TabPage2 As ISUControl

    ''' <summary>
    ''' Each box's click goes to the shared handler, which recounts all three boxes, so it does not
    ''' matter which one fired.
    ''' </summary>
    Public Sub chkTipoProduto0_Click() Handles chkTipoProduto0.Click
        chkTipoProduto_Click(chkTipoProduto0)
    End Sub

    Public Sub chkTipoProduto1_Click() Handles chkTipoProduto1.Click
        chkTipoProduto_Click(chkTipoProduto1)
    End Sub

    Public Sub chkTipoProduto2_Click() Handles chkTipoProduto2.Click
        chkTipoProduto_Click(chkTipoProduto2)
    End Sub
    Private Sub chkTipoProduto_Click(ByVal chkTipoProduto As ISUCheckBox)
        Try

            ' Counts the checked boxes; the count decides whether the single class field can still
            ' apply.
            Dim locContadorOpcoes As Short = 0

            If chkTipoProduto0.Value Then
                locContadorOpcoes += 1
            End If

            If chkTipoProduto1.Value Then
                locContadorOpcoes += 1
            End If

            If chkTipoProduto2.Value Then
                locContadorOpcoes += 1
            End If

            ' Each type keeps its classification codes in its own table. So with two or more types
            ' checked, the class field is cleared and disabled and the classification tab is skipped. -1 is VB
            ' True, read by the If tests in sbbButtonBar_Consulta.
            If locContadorOpcoes > 1 Then
                mskcdClasseReduzido.Clear()
                locCdClassificacao = ""
                lbldsClassificacao.Caption = ""
                mskcdClasseReduzido.Enabled = False
                glbConsultaClasse = 0
            Else
                ' Zero checked boxes also land here; sbbButtonBar_Consulta and
                ' mskCdMaterial_ButtonClick check box 0 before querying in that case.
                mskcdClasseReduzido.Enabled = True
                glbConsultaClasse = -1
            End If


        Catch ex As Exception
            ' Like most handlers in this class, errors are shown as a translated message built
            ' from VB.Err and are not rethrown, so the screen stays in whatever state it had
            ' reached.
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Shows only the panel that matches the selected tab. supVoltaCampo is called on a result grid
    ''' only when that grid is enabled, which happens once sbbButtonBar_Consulta has run a query.
    ''' </summary>
    Public Sub picConsulta_Click()

        Try

            ' Criterios
            Select Case picConsulta.Tab
                Case 0
                    ' Criterios de seleção
                    picCriterios.Visible = True
                    picMaterial.Visible = False
                    picClassificacao.Visible = False

                Case 1
                    ' Produto
                    picCriterios.Visible = False
                    picMaterial.Visible = True
                    picClassificacao.Visible = False
                    If trgProjetoMaterial.Enabled Then
                        supVoltaCampo(trgProjetoMaterial)
                    End If

                Case 2
                    ' Classificação
                    picCriterios.Visible = False
                    picMaterial.Visible = False
                    picClassificacao.Visible = True
                    If trgProjetoClasse.Enabled Then
                        supVoltaCampo(trgProjetoClasse)
                    End If

            End Select

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), vbCritical)

        End Try


    End Sub

    Public Sub sbbButtonBar_Consulta()

        Dim locRst As DAORecordset = Nothing
        Dim parTipoConsulta As String = ""
        Dim sqlTipoProduto As String = ""

        Try
            'checando campos obrigatorios
            If optTipoValores0.Value Then
                If supValidaData(mskdtInicio, locdtInicio) = False Then
                    Exit Sub
                End If
                If supValidaData(mskdtFim, locdtFim) = False Then
                    Exit Sub
                Else
                    If funComparaData(mskdtInicio, mskdtFim) = True Then Exit Sub
                End If
            Else
                ' Month mode: both fields must pass funConsisteMesAno; the first one that fails
                ' gets the message and the focus.
                If optTipoValores1.Value Then
                    If Not funConsisteMesAno(mskdtInicio.Text) Then
                        supSMsgBox("Período inválido !", vbExclamation)
                        supVoltaCampo(mskdtInicio)
                        Exit Sub
                    Else
                        If Not funConsisteMesAno(mskdtFim.Text) Then
                            supSMsgBox("Período inválido !", vbExclamation)
                            supVoltaCampo(mskdtFim)
                            Exit Sub
                        Else
                            ' Puts day 01 in front of the month/year text, so the start becomes
                            ' the first day of the start month.
                            locdtInicio = CStr(VB6Methods.CDate6("01" & "/" & VB6Methods.Format6(mskdtInicio.Text, "##/####", 0, 0)))
                            ' The first day of the end month, plus one month, minus one day, gives
                            ' the last day of the end month whatever its length. For month 02 of a
                            ' leap year, day 01 of month 03 minus one day is day 29 of month 02.
                            locdtFim = CStr(VB6VariantMethods.DateAdd6("d", -1, VB6VariantMethods.DateAdd6("m", 1, VB6Methods.CDate6("01" & "/" & VB6Methods.Format6(mskdtFim.Text, "##/####", 0, 0)))))
                        End If
                    End If
                End If
            End If
            'determinando o tipo de produto detalhando
            If chkTipoProduto0.Value = 0 And chkTipoProduto1.Value = 0 And chkTipoProduto2.Value = 0 Then
                chkTipoProduto0.Value = 1
                chkTipoProduto1.Value = 0
                chkTipoProduto2.Value = 0
            End If

            ' Hourglass while the queries run; each exit after this point, including the error
            ' path, puts the default pointer back.
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
            trgProjetoMaterial.Enabled = True

            ' The classification grid is enabled only when a single type is in play, that is when
            ' glbConsultaClasse is nonzero.
            If glbConsultaClasse Then
                trgProjetoClasse.Enabled = True
            End If

            'MONTANDO TGPROJETOMATERIAL (TGPRODUTO)
            If mskcdMaterial.Text <> "" Then
                parTipoConsulta = "MATERIAL"
            Else
                If mskcdClasseReduzido.Text <> "" Then
                    parTipoConsulta = "CLASSIFICACAO"
                Else
                    parTipoConsulta = "TODOS"
                End If
            End If

            glbSQL = "SELECT Requisicao.nrRequisicao FROM Movimento, Produto, Requisicao "
            glbSQL = glbSQL & " WHERE Movimento.cdMaterial = Produto.cdMaterial"
            glbSQL = glbSQL & " AND (Requisicao.nrRequisicao = Movimento.nrDocumento OR"
            glbSQL = glbSQL & " Requisicao.nrRequisicao = Movimento.nrRequisicao)"
            glbSQL = glbSQL & " AND Movimento.cdOrgaoReduzido = Requisicao.cdLocalReduzido"

            ' MATERIAL: all five operation codes and the single product, whatever its
            ' classification. Val turns non-numeric text into 0.
            If parTipoConsulta = "MATERIAL" Then
                glbSQL = "SELECT Requisicao.nrRequisicao FROM Movimento, Produto, Requisicao "
                glbSQL = glbSQL & " WHERE Movimento.cdMaterial = Produto.cdMaterial"
                glbSQL = glbSQL & " AND (Requisicao.nrRequisicao = Movimento.nrDocumento OR"
                glbSQL = glbSQL & " Requisicao.nrRequisicao = Movimento.nrRequisicao)"
                glbSQL = glbSQL & " AND Movimento.cdOrgaoReduzido = Requisicao.cdLocalReduzido"
                glbSQL = glbSQL & " AND Movimento.cdOperacao IN (1, 2, 3, 10, 11) "
                glbSQL = glbSQL & " AND Produto.cdMaterial = " & Val(mskcdMaterial.Text)

            Else
                If parTipoConsulta = "TODOS" Then
                    glbSQL = "SELECT Requisicao.nrRequisicao FROM Movimento, Produto, Requisicao "
                    glbSQL = glbSQL & " WHERE Movimento.cdMaterial = Produto.cdMaterial"
                    glbSQL = glbSQL & " AND (Requisicao.nrRequisicao = Movimento.nrDocumento OR"
                    glbSQL = glbSQL & " Requisicao.nrRequisicao = Movimento.nrRequisicao)"
                    glbSQL = glbSQL & " AND Movimento.cdOrgaoReduzido = Requisicao.cdLocalReduzido"
                    glbSQL = glbSQL & " AND Movimento.cdOperacao IN (1, 2, 3, 10, 11) "

                ElseIf chkTipoProduto0.Value = 1 Then
                    'material de consumo
                    glbSQL = "SELECT Requisicao.nrRequisicao FROM Movimento, Produto, Requisicao, Classificacao"
                    glbSQL = glbSQL & " WHERE Movimento.cdMaterial = Produto.cdMaterial"
                    glbSQL = glbSQL & " AND (Requisicao.nrRequisicao = Movimento.nrDocumento OR"
                    glbSQL = glbSQL & " Requisicao.nrRequisicao = Movimento.nrRequisicao)"
                    glbSQL = glbSQL & " AND Produto.cdClasseReduzido = Classificacao.cdClasseReduzido"
                    glbSQL = glbSQL & " AND Movimento.cdOrgaoReduzido = Requisicao.cdLocalReduzido"
                    glbSQL = glbSQL & " AND Movimento.cdOperacao IN (1,  2, 3, 10, 11)"

                    ' A code from the lookup filters by prefix: supTiraMascara strips its mask,
                    ' and * is the LIKE wildcard in this SQL dialect. Without such a code, the
                    ' exact reduced class number from the field is used.
                    If locCdClassificacao <> "" Then
                        glbSQL = glbSQL & " AND Classificacao.cdClassificacao LIKE """ & supTiraMascara(locCdClassificacao, glbErro) & "*"""
                    Else
                        glbSQL = glbSQL & " AND Classificacao.cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)
                    End If

                ElseIf chkTipoProduto1.Value = 1 Then
                    'bens patrimoniais
                    glbSQL = "SELECT Requisicao.nrRequisicao FROM Movimento, Produto, Requisicao, Classificacao_Bens"
                    glbSQL = glbSQL & " WHERE Movimento.cdMaterial = Produto.cdMaterial"
                    glbSQL = glbSQL & " AND (Requisicao.nrRequisicao = Movimento.nrDocumento OR"
                    glbSQL = glbSQL & " Requisicao.nrRequisicao = Movimento.nrRequisicao)"
                    glbSQL = glbSQL & " AND Produto.cdClasseReduzido = Classificacao_Bens.cdClasseReduzido"
                    glbSQL = glbSQL & " AND Movimento.cdOrgaoReduzido = Requisicao.cdLocalReduzido"
                    glbSQL = glbSQL & " AND Movimento.cdOperacao IN (1,  2, 3, 10, 11)"

                    If locCdClassificacao <> "" Then
                        glbSQL = glbSQL & " AND Classificacao_Bens.cdClassificacao LIKE """ & supTiraMascara(locCdClassificacao, glbErro) & "*"""
                    Else
                        glbSQL = glbSQL & " AND Classificacao_Bens.cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)
                    End If

                ElseIf chkTipoProduto2.Value = 1 Then
                    glbSQL = "SELECT Requisicao.nrRequisicao FROM Movimento, Produto, Requisicao, Classificacao_Obras"
                    glbSQL = glbSQL & " WHERE Movimento.cdMaterial = Produto.cdMaterial"
                    glbSQL = glbSQL & " AND (Requisicao.nrRequisicao = Movimento.nrDocumento OR"
                    glbSQL = glbSQL & " Requisicao.nrRequisicao = Movimento.nrRequisicao)"
                    glbSQL = glbSQL & " AND Produto.cdClasseReduzido = Classificacao_Obras.cdClasseReduzido "
                    glbSQL = glbSQL & " AND Movimento.cdOrgaoReduzido = Requisicao.cdLocalReduzido"
                    glbSQL = glbSQL & " AND Movimento.cdOperacao IN (1,  2, 3, 10, 11) "

                    If locCdClassificacao <> "" Then
                        glbSQL = glbSQL & " AND Classificacao_Obras.cdClassificacao LIKE """ & supTiraMascara(locCdClassificacao, glbErro) & "*"""
                    Else
                        glbSQL = glbSQL & " AND Classificacao_Obras.cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)
                    End If

                End If

            End If

            ' Filters shared by every kind: project, period and warehouse. Dates are written as
            ' mm/dd/yyyy between # signs, the date literal form of this dialect, and are added
            ' only when the field has text. The subquery keeps movements from warehouses listed
            ' for glbCdUsuario in PermissaoAlmoxarifado, plus warehouse 0.
            If mskcdProjeto.Text <> "" Then
                glbSQL = glbSQL & " AND Requisicao.cdProjeto = " & Val(mskcdProjeto.Text)
            End If
            If mskdtInicio.Text <> "" Then
                glbSQL = glbSQL & " AND Movimento.dtMovimento >= #" & VB6Methods.Format6(locdtInicio, "mm/dd/yyyy", 0, 0) & "#"
            End If
            If mskdtFim.Text <> "" Then
                glbSQL = glbSQL & " AND Movimento.dtMovimento <= #" & VB6Methods.Format6(locdtFim, "mm/dd/yyyy", 0, 0) & "#"
            End If
            glbSQL = glbSQL & " AND (Movimento.cdAlmoxarifado IN "
            glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
            glbSQL = glbSQL & " WHERE cdUsuario = " & glbCdUsuario & ")"
            glbSQL = glbSQL & " OR Movimento.cdALmoxarifado = 0)"

            ' Montando a clausula sqlTipoProduto
            sqlTipoProduto = ""
            If chkTipoProduto0.Value = 1 Then
                If sqlTipoProduto <> "" Then
                    sqlTipoProduto = sqlTipoProduto & " OR "
                End If
                sqlTipoProduto = sqlTipoProduto & " tpMaterial = 1 "
            End If
            If chkTipoProduto1.Value = 1 Then
                If sqlTipoProduto <> "" Then
                    sqlTipoProduto = sqlTipoProduto & " OR "
                End If
                sqlTipoProduto = sqlTipoProduto & " tpMaterial = 2 "
            End If
            If chkTipoProduto2.Value = 1 Then
                If sqlTipoProduto <> "" Then
                    sqlTipoProduto = sqlTipoProduto & " OR "
                End If
                sqlTipoProduto = sqlTipoProduto & " tpMaterial = 3 "
            End If

            glbSQL = glbSQL & " AND (" & sqlTipoProduto & ")"
            ' One row per requisition; this recordset is used only to see whether anything
            ' matches.
            glbSQL = glbSQL & " GROUP BY Requisicao.nrRequisicao"

            ' When the recordset cannot be built, the method stops with the cursor restored and
            ' the grids untouched.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, locRst) Then
                VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub
            End If

            ' No matching requisition: show a message, close the recordset, reset the form through
            ' supLimpaForm, and stop before the grids are rebuilt.
            If locRst.EOF Then
                supSMsgBox("Não existe consumo para a seleção!", vbExclamation)
                locRst.Close()
                VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                supLimpaForm(Me.Form)
                Exit Sub
            Else
                locRst.Close()
            End If

            If optTipoValores0.Value Then
                locqtMeses = 1
            Else
                If optTipoValores1.Value Then
                    ' Inclusive month count from locdtInicio to locdtFim. Start month 03 and end
                    ' month 05 of the same year give DateDiff 2, plus 1 is 3, so every sum is
                    ' divided by 3.
                    locqtMeses = VB6VariantMethods.DateDiff6("m", locdtInicio, locdtFim, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) + 1
                End If
            End If

            ' Montando o TIPO MATERIAL
            ConsultaMaterial(parTipoConsulta)

            ' Montando a CLASSIFICACAO
            ConsultaClassificacao(parTipoConsulta)


            'Bloqueando os campos apos a consulta
            sbbButtonBar.Buttons("Consulta").Enabled = False
            mskcdProjeto.Enabled = False
            mskcdMaterial.Enabled = False
            mskdtInicio.Enabled = False
            mskdtFim.Enabled = False
            optOrdemMaterial1.Enabled = False
            optOrdemMaterial0.Enabled = False
            chkTipoProduto0.Enabled = False
            chkTipoProduto1.Enabled = False
            chkTipoProduto2.Enabled = False
            mskcdClasseReduzido.Enabled = False
            picCriterios.Enabled = False

            ' Habilitando o picture de MATERIAL
            picMaterial.Enabled = True

            ' The classification panel follows the same glbConsultaClasse test as the grid.
            If glbConsultaClasse Then
                picClassificacao.Enabled = True
            Else
                picClassificacao.Enabled = False
            End If

            ' Passando o foco para o tab de produto
            picConsulta.Tab = 1
            picCriterios.Visible = False
            picMaterial.Visible = True
            picClassificacao.Visible = False

            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Catch ex As Exception
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the classification lookup for the first checked type, using table numbers 6, 39 and 40
    ''' for boxes 0, 1 and 2. A non-empty glbItemSelect afterwards is copied into the field and
    ''' reset to Null6, so a later check does not see a stale choice. A Tab keystroke then moves
    ''' focus on from the field.
    ''' </summary>
    Public Sub mskcdClasseReduzido_ButtonClick()
        Try
            If chkTipoProduto0.Value = 1 Then
                funConsultaTabela(6, "", False)
            ElseIf chkTipoProduto1.Value = 1 Then
                funConsultaTabela(39, "", False)
            ElseIf chkTipoProduto2.Value = 1 Then
                funConsultaTabela(40, "", False)
            End If

            If CBool(glbItemSelect <> "") Then
                mskcdClasseReduzido.Text = CStr(glbItemSelect)
                glbItemSelect = VB6VariantMethods.Null6
                modRotinas.SendKeys("{TAB}", False)
            End If
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the product lookup (table 44) with a statement built here. The list is limited to the
    ''' checked types and, when a class number is typed, to that class. As in sbbButtonBar_Consulta,
    ''' box 0 is checked when no box is.
    ''' </summary>
    Public Sub mskCdMaterial_ButtonClick()
        Dim sqlTipoProduto As String = ""
        Try

            If chkTipoProduto0.Value = 0 And chkTipoProduto1.Value = 0 And chkTipoProduto2.Value = 0 Then
                chkTipoProduto0.Value = 1
                chkTipoProduto1.Value = 0
                chkTipoProduto2.Value = 0
            End If

            ' The Tipo column labels tpMaterial 1 and 2 by name and any other value as the third
            ' type; rows come ordered by type, then description.
            glbSQL = "SELECT iif (tpMaterial = 1, 'Material de Consumo', "
            glbSQL = glbSQL & " iif (tpMaterial = 2, 'Bens Patrimoniais', "
            glbSQL = glbSQL & " 'Obras e Serviços')) as Tipo, "
            glbSQL = glbSQL & " cdMaterial, daMaterial FROM Produto "
            glbSQL = glbSQL & " WHERE ("
            sqlTipoProduto = ""
            If chkTipoProduto0.Value = 1 Then
                If sqlTipoProduto <> "" Then
                    sqlTipoProduto = sqlTipoProduto & " OR "
                End If

                sqlTipoProduto = sqlTipoProduto & " tpMaterial = 1 "
            End If

            If chkTipoProduto1.Value = 1 Then
                If sqlTipoProduto <> "" Then
                    sqlTipoProduto = sqlTipoProduto & " OR "
                End If

                sqlTipoProduto = sqlTipoProduto & " tpMaterial = 2 "
            End If

            If chkTipoProduto2.Value = 1 Then
                If sqlTipoProduto <> "" Then
                    sqlTipoProduto = sqlTipoProduto & " OR "
                End If

                sqlTipoProduto = sqlTipoProduto & " tpMaterial = 3 "
            End If

            ' With class 12 typed and only box 0 checked, this yields '( tpMaterial = 1 ) AND
            ' cdClasseReduzido = 12', which the next step closes inside the WHERE parentheses.
            If mskcdClasseReduzido.Text <> "" AndAlso sqlTipoProduto <> "" Then
                sqlTipoProduto = "(" & sqlTipoProduto & ") AND cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)
            End If

            glbSQL = glbSQL & sqlTipoProduto & ")"

            glbSQL = glbSQL & " AND daMaterial @ ORDER BY tpMaterial, daMaterial"

            Call funConsultaTabela(44, "", False)

            If CBool(glbItemSelect <> "") Then
                mskcdMaterial.Text = CStr(glbItemSelect)
                glbItemSelect = VB6VariantMethods.Null6
                modRotinas.SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Project lookup (table 19), with the same glbItemSelect hand-back as the class lookup.
    ''' </summary>
    Public Sub mskcdProjeto_ButtonClick()
        'Chama modal
        Try

            funConsultaTabela(19, "", False)

            If CBool(glbItemSelect <> "") Then
                mskcdProjeto.Text = CStr(glbItemSelect)
                glbItemSelect = VB6VariantMethods.Null6
                modRotinas.SendKeys("{TAB}", False)
            End If
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the screen back into criteria entry. The criteria panel is enabled and shown on tab 0,
    ''' the result panels are disabled, InicializaCampos resets the fields and result arrays, and
    ''' focus goes to the project code.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        Try

            picCriterios.Enabled = True
            picMaterial.Enabled = False
            picClassificacao.Enabled = False

            ' Tratando a exibição do picConsulta
            picConsulta.Tab = 0
            picCriterios.Visible = True
            picMaterial.Visible = False
            picClassificacao.Visible = False

            InicializaCampos()
            supVoltaCampo(mskcdProjeto)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), vbCritical)
        End Try


    End Sub

    ''' <summary>
    ''' Fills the classification grid with one row per project, classification and unit of measure.
    ''' The first checked box picks the classification table and the operation codes (1, 2 and 3 for
    ''' box 0, 10 for box 1, 11 for box 2). Every checked box adds its tpMaterial test,
    ''' parTipoConsulta adds the product or class filter, and all sums are divided by locqtMeses.
    ''' </summary>
    Private Sub ConsultaClassificacao(ByVal parTipoConsulta As String)

        Dim locRst As DAORecordset = Nothing
        Dim strTipoConsulta As String = ""
        Dim sqlTipoProduto As String = ""

        Try

            ' The SELECT, the join and the GROUP BY each test the boxes in the same order, so all
            ' three name the same classification table.
            glbSQL = "SELECT Requisicao.cdProjeto, "
            If chkTipoProduto0.Value <> 0 Then
                glbSQL = glbSQL & " Classificacao.cdClassificacao , Classificacao.dsClassificacao, "
            ElseIf chkTipoProduto1.Value <> 0 Then
                glbSQL = glbSQL & " Classificacao_Bens.cdClassificacao, Classificacao_Bens.dsClassificacao, "
            ElseIf chkTipoProduto2.Value <> 0 Then
                glbSQL = glbSQL & " Classificacao_Obras.cdClassificacao, Classificacao_Obras.dsClassificacao, "
            End If
            glbSQL = glbSQL & " Produto.cdUnidadeMedida, "
            ' Quantities are averaged per month: 90 units requested over a 3-month period shows as
            ' 30. In day mode the divisor is 1.
            glbSQL = glbSQL & " (SUM(Movimento.qtdeRequisitada)/" & locqtMeses & ") " & " AS qtdeRequisitada, "
            glbSQL = glbSQL & " (SUM(Movimento.qtdeEntrada)/" & locqtMeses & ") " & " AS qtdeDevolvida, "
            glbSQL = glbSQL & " (SUM(Movimento.qtdeSaida)/" & locqtMeses & ") " & " AS qtdeEntregue, "
            ' Valor sums, per movement, the entry quantity minus the exit quantity times the unit
            ' cost. A movement with 0 in and 4 out at cost 2.5 adds -10, so exits make the value
            ' negative.
            glbSQL = glbSQL & " (SUM((Movimento.qtdeEntrada * Movimento.vlCustoItem) - "
            glbSQL = glbSQL & " (Movimento.qtdeSaida * Movimento.vlCustoItem))/" & locqtMeses & ") " & " AS Valor "
            glbSQL = glbSQL & " FROM Movimento, Produto, Requisicao"
            If chkTipoProduto0.Value <> 0 Then
                glbSQL = glbSQL & ", Classificacao WHERE Produto.cdClasseReduzido ="
                glbSQL = glbSQL & " Classificacao.cdClasseReduzido AND"
            ElseIf chkTipoProduto1.Value <> 0 Then
                glbSQL = glbSQL & ", Classificacao_Bens WHERE Produto.cdClasseReduzido ="
                glbSQL = glbSQL & " Classificacao_Bens.cdClasseReduzido AND"
            ElseIf chkTipoProduto2.Value <> 0 Then
                glbSQL = glbSQL & ", Classificacao_Obras WHERE Produto.cdClasseReduzido ="
                glbSQL = glbSQL & " Classificacao_Obras.cdClasseReduzido AND"
            Else
                glbSQL = glbSQL & " WHERE"
            End If
            glbSQL = glbSQL & " Movimento.cdMaterial = Produto.cdMaterial"
            ' A requisition matches a movement in the same warehouse whose document number or
            ' requisition number equals the requisition number.
            glbSQL = glbSQL & " AND (Requisicao.cdAlmoxarifado = Movimento.cdALmoxarifado"
            glbSQL = glbSQL & " AND (Requisicao.nrRequisicao = Movimento.nrDocumento"
            glbSQL = glbSQL & " OR Requisicao.nrRequisicao = Movimento.nrRequisicao)) AND"

            ' Operation codes here are limited to the first checked type, whereas the existence
            ' check in sbbButtonBar_Consulta accepts all five.
            If chkTipoProduto0.Value <> 0 Then
                glbSQL = glbSQL & " Movimento.cdOperacao IN (1,  2, 3) "

            ElseIf chkTipoProduto1.Value <> 0 Then
                glbSQL = glbSQL & " Movimento.cdOperacao IN (10) "
            ElseIf chkTipoProduto2.Value <> 0 Then
                glbSQL = glbSQL & " Movimento.cdOperacao IN (11) "
            End If

            glbSQL = glbSQL & " AND (Requisicao.cdAlmoxarifado IN "
            glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
            glbSQL = glbSQL & " WHERE cdUsuario = " & glbCdUsuario & ")"
            glbSQL = glbSQL & " OR Requisicao.cdAlmoxarifado = 0) "

            If parTipoConsulta = "MATERIAL" Then
                glbSQL = glbSQL & " AND Produto.cdMaterial = " & Val(mskcdMaterial.Text)
            Else
                If parTipoConsulta = "CLASSIFICACAO" Then
                    If chkTipoProduto0.Value <> 0 Then
                        'material de consumo
                        If locCdClassificacao <> "" Then
                            glbSQL = glbSQL & " AND Classificacao.cdClassificacao LIKE """ & supTiraMascara(locCdClassificacao, glbErro) & "*"""
                        Else
                            glbSQL = glbSQL & " AND Classificacao.cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)
                        End If

                    ElseIf chkTipoProduto1.Value <> 0 Then
                        'bens patrimoniais
                        If locCdClassificacao <> "" Then
                            glbSQL = glbSQL & " AND Classificacao_Bens.cdClassificacao LIKE """ & supTiraMascara(locCdClassificacao, glbErro) & "*"""
                        Else
                            glbSQL = glbSQL & " AND Classificacao_Bens.cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)
                        End If

                    ElseIf chkTipoProduto2.Value <> 0 Then
                        'obras e serviços
                        If locCdClassificacao <> "" Then
                            glbSQL = glbSQL & " AND Classificacao_Obras.cdClassificacao LIKE """ & supTiraMascara(locCdClassificacao, glbErro) & "*"""
                        Else
                            glbSQL = glbSQL & " AND Classificacao_Obras.cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)
                        End If

                    End If

                End If

            End If

            If mskcdProjeto.Text <> "" Then
                glbSQL = glbSQL & " AND Requisicao.cdProjeto = " & Val(mskcdProjeto.Text)
            End If
            If mskdtInicio.Text <> "" Then
                glbSQL = glbSQL & " AND Movimento.dtMovimento >= #" & VB6Methods.Format6(locdtInicio, "mm/dd/yyyy", 0, 0) & "#"
            End If
            If mskdtFim.Text <> "" Then
                glbSQL = glbSQL & " AND Movimento.dtMovimento <= #" & VB6Methods.Format6(locdtFim, "mm/dd/yyyy", 0, 0) & "#"
            End If

            ' Montando a clausula sqlTipoProduto
            sqlTipoProduto = ""
            If chkTipoProduto0.Value <> 0 Then
                If sqlTipoProduto <> "" Then
                    sqlTipoProduto = sqlTipoProduto & " OR "
                End If
                sqlTipoProduto = sqlTipoProduto & " tpMaterial = 1 "
            End If
            If chkTipoProduto1.Value <> 0 Then
                If sqlTipoProduto <> "" Then
                    sqlTipoProduto = sqlTipoProduto & " OR "
                End If
                sqlTipoProduto = sqlTipoProduto & " tpMaterial = 2 "
            End If
            If chkTipoProduto2.Value <> 0 Then
                If sqlTipoProduto <> "" Then
                    sqlTipoProduto = sqlTipoProduto & " OR "
                End If
                sqlTipoProduto = sqlTipoProduto & " tpMaterial = 3 "
            End If

            glbSQL = glbSQL & " AND (" & sqlTipoProduto & ")"

            ' Material ordering sorts by classification code, then project; project ordering is
            ' the other way round, and both are descending. The GROUP BY lists every column of the
            ' SELECT that is not summed.
            If optOrdemMaterial0.Value Then
                glbSQL = glbSQL & " GROUP BY Requisicao.cdProjeto, "
                If chkTipoProduto0.Value <> 0 Then
                    glbSQL = glbSQL & "Classificacao.cdClassificacao , Classificacao.dsClassificacao, "
                ElseIf chkTipoProduto1.Value <> 0 Then
                    glbSQL = glbSQL & "Classificacao_Bens.cdClassificacao , Classificacao_Bens.dsClassificacao, "
                ElseIf chkTipoProduto2.Value <> 0 Then
                    glbSQL = glbSQL & "Classificacao_Obras.cdClassificacao , Classificacao_Obras.dsClassificacao, "
                End If
                glbSQL = glbSQL & "Produto.cdUnidadeMedida "
                glbSQL = glbSQL & "ORDER BY "
                If chkTipoProduto0.Value <> 0 Then
                    glbSQL = glbSQL & "Classificacao.cdClassificacao DESC, "
                ElseIf chkTipoProduto1.Value <> 0 Then
                    glbSQL = glbSQL & "Classificacao_Bens.cdClassificacao DESC, "
                ElseIf chkTipoProduto2.Value <> 0 Then
                    glbSQL = glbSQL & "Classificacao_Obras.cdCLassificacao DESC, "
                End If
                glbSQL = glbSQL & " Requisicao.cdProjeto DESC"
            Else
                glbSQL = glbSQL & " GROUP BY Requisicao.cdProjeto, "
                If chkTipoProduto0.Value <> 0 Then
                    glbSQL = glbSQL & "Classificacao.cdClassificacao, Classificacao.dsClassificacao, "
                ElseIf chkTipoProduto1.Value <> 0 Then
                    glbSQL = glbSQL & "Classificacao_Bens.cdClassificacao, Classificacao_Bens.dsClassificacao, "
                ElseIf chkTipoProduto2.Value <> 0 Then
                    glbSQL = glbSQL & "Classificacao_Obras.cdClassificacao, Classificacao_Obras.dsClassificacao, "
                End If
                glbSQL = glbSQL & "Produto.cdUnidadeMedida "
                glbSQL = glbSQL & "ORDER BY Requisicao.cdProjeto DESC, "
                If chkTipoProduto0.Value <> 0 Then
                    glbSQL = glbSQL & "Classificacao.cdClassificacao DESC"
                ElseIf chkTipoProduto1.Value <> 0 Then
                    glbSQL = glbSQL & "Classificacao_Bens.cdClassificacao DESC"
                ElseIf chkTipoProduto2.Value <> 0 Then
                    glbSQL = glbSQL & "Classificacao_Obras.cdClassificacao DESC"
                End If
            End If

            ' If the recordset cannot be built, the method returns and the grid keeps its previous
            ' rows.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, locRst) Then
                Exit Sub
            End If

            If optOrdemMaterial0.Value Then
                strTipoConsulta = "MATERIAL"
            Else
                strTipoConsulta = "PROJETO"
            End If
            ' The last argument is the type number of the first checked box (1, 2 or 3), or 0 when
            ' no box is checked.
            subMontaTGProjetoClasse(locRst, locProjetoClasse, strTipoConsulta, If(chkTipoProduto0.Value <> 0, 1, If(chkTipoProduto1.Value <> 0, 2, If(chkTipoProduto2.Value <> 0, 3, 0))))
            ' The row count is the array's upper bound, so element 0 is left out;
            ' trgProjetoClasse_Fetch maps rows back from the end of the array.
            trgProjetoClasse.Rows = VB6ArrayMethods.UBound6(locProjetoClasse, 1)
            If optOrdemMaterial0.Value Then
                trgProjetoClasse.ColumnOrder(2) = 3
            Else
                trgProjetoClasse.ColumnOrder(2) = 2
            End If
            trgProjetoClasse.Refresh(0)
            ' The first row is selected only when the query produced rows.
            If trgProjetoClasse.Rows > 0 Then
                trgProjetoClasse.RowIndex = 1
            End If


        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), vbCritical)

        End Try

    End Sub

    Private Sub ConsultaMaterial(ByVal parTipoConsulta As String)

        Dim locRst As DAORecordset = Nothing
        Dim strTipoConsulta As String = ""
        Dim sqlTipoProduto As String = ""

        Try


            glbSQL = "SELECT Requisicao.cdProjeto, Produto.cdMaterial, "
            glbSQL = glbSQL & " Produto.tpMaterial, Produto.daMaterial, Produto.cdUnidadeMedida, "
            glbSQL = glbSQL & " (SUM(Movimento.qtdeRequisitada)/" & locqtMeses & ") " & " AS qtdeRequisitada, "
            glbSQL = glbSQL & " (SUM(Movimento.qtdeEntrada)/" & locqtMeses & ") " & " AS qtdeDevolvida, "
            glbSQL = glbSQL & " (SUM(Movimento.qtdeSaida)/" & locqtMeses & ") " & " AS qtdeEntregue, "
            glbSQL = glbSQL & " (SUM((Movimento.qtdeEntrada * Movimento.vlCustoItem) - "
            glbSQL = glbSQL & " (Movimento.qtdeSaida * Movimento.vlCustoItem))/" & locqtMeses & ") " & " AS Valor "
            glbSQL = glbSQL & " FROM Movimento, Produto, Requisicao "

            If parTipoConsulta = "MATERIAL" Then
                glbSQL = glbSQL & " WHERE Movimento.cdOperacao IN (1,  2, 3, 10, 11)"
                glbSQL = glbSQL & " AND Produto.cdMaterial = " & Val(mskcdMaterial.Text)
                glbSQL = glbSQL & " AND"
            ElseIf parTipoConsulta = "TODOS" Then
                glbSQL = glbSQL & " WHERE Movimento.cdOperacao IN (1,  2, 3, 10, 11) AND"
            Else
                If chkTipoProduto0.Value <> 0 Then
                    glbSQL = glbSQL & ", Classificacao WHERE"
                    glbSQL = glbSQL & " Produto.cdClasseReduzido = Classificacao.cdClasseReduzido "
                    glbSQL = glbSQL & " AND Movimento.cdOperacao IN (1,  2, 3) "
                    If locCdClassificacao <> "" Then
                        glbSQL = glbSQL & " AND Classificacao.cdClassificacao LIKE """ & supTiraMascara(locCdClassificacao, glbErro) & "*"""
                        glbSQL = glbSQL & " AND"
                    Else
                        glbSQL = glbSQL & " AND Classificacao.cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)
                        glbSQL = glbSQL & " AND"
                    End If

                ElseIf chkTipoProduto1.Value <> 0 Then
                    glbSQL = glbSQL & ", Classificacao_Bens WHERE"
                    glbSQL = glbSQL & " Produto.cdClasseReduzido = Classificacao_Bens.cdClasseReduzido "
                    glbSQL = glbSQL & " AND Movimento.cdOperacao IN (10) "
                    If locCdClassificacao <> "" Then
                        glbSQL = glbSQL & " AND Classificacao_Bens.cdClassificacao LIKE """ & supTiraMascara(locCdClassificacao, glbErro) & "*"""
                        glbSQL = glbSQL & " AND"
                    Else
                        glbSQL = glbSQL & " AND Classificacao_Bens.cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)
                        glbSQL = glbSQL & " AND"
                    End If
                ElseIf chkTipoProduto2.Value <> 0 Then
                    glbSQL = glbSQL & ", Classificacao_Obras WHERE"
                    glbSQL = glbSQL & " Produto.cdClasseReduzido = Classificacao_Obras.cdClasseReduzido "
                    glbSQL = glbSQL & " AND Movimento.cdOperacao IN (11) "
                    If locCdClassificacao <> "" Then
                        glbSQL = glbSQL & " AND Classificacao_Obras.cdClassificacao LIKE """ & supTiraMascara(locCdClassificacao, glbErro) & "*"""
                        glbSQL = glbSQL & " AND"
                    Else
                        glbSQL = glbSQL & " AND Classificacao_Obras.cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)
                        glbSQL = glbSQL & " AND"
                    End If
                Else
                    ' No box checked: a bare WHERE, followed directly by the common conditions.
                    glbSQL = glbSQL & " WHERE"
                End If

            End If

            ' Common joins: the movement's product, a requisition in the same warehouse matched by
            ' document or requisition number, and Movimento.cdOrgaoReduzido equal to
            ' Requisicao.cdLocalReduzido.
            glbSQL = glbSQL & " Movimento.cdMaterial = Produto.cdMaterial"
            glbSQL = glbSQL & " AND (Requisicao.cdAlmoxarifado = Movimento.cdAlmoxarifado"
            glbSQL = glbSQL & " AND (Requisicao.nrRequisicao = Movimento.nrDocumento"
            glbSQL = glbSQL & " OR Requisicao.nrRequisicao = Movimento.nrRequisicao))"
            glbSQL = glbSQL & " AND Movimento.cdOrgaoReduzido = Requisicao.cdLocalReduzido"


            glbSQL = glbSQL & " AND (Requisicao.cdAlmoxarifado IN "
            glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
            glbSQL = glbSQL & " WHERE cdUsuario = " & glbCdUsuario & ")"
            glbSQL = glbSQL & " OR Requisicao.cdAlmoxarifado = 0) "

            If mskcdProjeto.Text <> "" Then
                glbSQL = glbSQL & " AND Requisicao.cdProjeto = " & Val(mskcdProjeto.Text)
            End If
            If mskdtInicio.Text <> "" Then
                glbSQL = glbSQL & " AND Movimento.dtMovimento >= #" & VB6Methods.Format6(locdtInicio, "mm/dd/yyyy", 0, 0) & "#"
            End If
            If mskdtFim.Text <> "" Then
                glbSQL = glbSQL & " AND Movimento.dtMovimento <= #" & VB6Methods.Format6(locdtFim, "mm/dd/yyyy", 0, 0) & "#"
            End If

            ' Montando a clausula sqlTipoProduto
            sqlTipoProduto = ""
            If chkTipoProduto0.Value <> 0 Then
                If sqlTipoProduto <> "" Then
                    sqlTipoProduto = sqlTipoProduto & " OR "
                End If
                sqlTipoProduto = sqlTipoProduto & " tpMaterial = 1 "
            End If
            If chkTipoProduto1.Value <> 0 Then
                If sqlTipoProduto <> "" Then
                    sqlTipoProduto = sqlTipoProduto & " OR "
                End If
                sqlTipoProduto = sqlTipoProduto & " tpMaterial = 2 "
            End If
            If chkTipoProduto2.Value <> 0 Then
                If sqlTipoProduto <> "" Then
                    sqlTipoProduto = sqlTipoProduto & " OR "
                End If
                sqlTipoProduto = sqlTipoProduto & " tpMaterial = 3 "
            End If

            glbSQL = glbSQL & " AND (" & sqlTipoProduto & ")"

            ' Material ordering sorts by product code, then project; project ordering is the
            ' reverse, and both are descending.
            If optOrdemMaterial0.Value Then
                glbSQL = glbSQL & " GROUP BY Requisicao.cdProjeto, Produto.tpMaterial, Produto.cdMaterial, Produto.daMaterial, "
                glbSQL = glbSQL & "Produto.cdUnidadeMedida "
                glbSQL = glbSQL & "ORDER BY Produto.cdMaterial DESC, Requisicao.cdProjeto DESC"
            Else
                glbSQL = glbSQL & " GROUP BY Requisicao.cdProjeto, Produto.tpMaterial, Produto.cdMaterial, "
                glbSQL = glbSQL & "Produto.daMaterial, Produto.cdUnidadeMedida "
                glbSQL = glbSQL & "ORDER BY Requisicao.cdProjeto DESC, Produto.cdMaterial DESC"
            End If


            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, locRst) Then
                Exit Sub
            End If

            If optOrdemMaterial0.Value Then
                strTipoConsulta = "MATERIAL"
            Else
                strTipoConsulta = "PROJETO"
            End If
            ' strTipoConsulta passes the chosen ordering on to subMontaTGProjetoMaterial.
            subMontaTGProjetoMaterial(locRst, locProjetoMaterial, strTipoConsulta)
            ' Using the upper bound as the row count leaves element 0 out, which matches the
            ' reverse mapping in trgProjetoMaterial_Fetch.
            trgProjetoMaterial.Rows = VB6ArrayMethods.UBound6(locProjetoMaterial, 1)
            If optOrdemMaterial0.Value Then
                trgProjetoMaterial.ColumnOrder(4) = 2
            Else
                trgProjetoMaterial.ColumnOrder(2) = 2
            End If

            trgProjetoMaterial.Refresh(0)
            If trgProjetoMaterial.Rows > 0 Then
                trgProjetoMaterial.RowIndex = 1
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Sets up the screen once. The form is centred, the result arrays hold only element 0 so the
    ''' grids start with no rows, the tab captions are stored, and the criteria panel is shown on
    ''' tab 0.
    ''' </summary>
    Public Sub Form_Load()
        Try
            supCentralizaForm(Me.Form)

            ReDim locProjetoMaterial(0)
            ReDim locProjetoClasse(0)
            supTornaLabelTransparente(Me.Form)

            supAtribuiPermissaoBotoes(Me.Form)

            ReDim locTabItens(3)

            locTabItens(1) = "C&ritérios de seleção"
            locTabItens(2) = "&Produto"
            locTabItens(3) = "&Classificação"

            picCriterios.Enabled = True
            picMaterial.Enabled = False
            picClassificacao.Enabled = False

            ' Tratando a exibição do picConsulta
            picConsulta.Tab = 0
            picCriterios.Visible = True
            picMaterial.Visible = False
            picClassificacao.Visible = False

            'Campos formatados do tgProduto
            trgProjetoMaterial.Column(6).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.MascaraQtdeDecimal)
            trgProjetoMaterial.Column(7).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.MascaraQtdeDecimal)
            trgProjetoMaterial.Column(8).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.MascaraQtdeDecimal)
            trgProjetoMaterial.Column(9).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.MascaraQtdeDecimal)

            'Campos formatados do tgClassificacao
            trgProjetoClasse.Column(5).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.MascaraQtdeDecimal)
            trgProjetoClasse.Column(6).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.MascaraQtdeDecimal)
            trgProjetoClasse.Column(7).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.MascaraQtdeDecimal)
            trgProjetoClasse.Column(8).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.MascaraQtdeDecimal)

        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Only on the first paint does supLimpaForm clear the form. The flag is turned off before the
    ''' call, so later paints skip it even if the call fails.
    ''' </summary>
    Public Sub Form_Paint()

        Try

            If locPrimeiraVez Then
                locPrimeiraVez = False
                supLimpaForm(Me.Form)
            End If

        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Resets every criterion to its default: empty project and material, project ordering, day
    ''' mode, only box 0 checked, empty class, all criteria enabled, and both grids emptied. Outside
    ''' the desktop environment the option and checkbox handlers are called directly, so the date
    ''' masks and the class-field state are applied.
    ''' </summary>
    Private Sub InicializaCampos()
        Try

            mskcdProjeto.Clear()
            lbldsProjeto.Caption = ""
            mskcdMaterial.Clear()
            lbldaMaterial.Caption = ""
            mskdtInicio.Clear()
            mskdtFim.Clear()
            optOrdemMaterial0.Value = False
            optOrdemMaterial1.Value = True
            optTipoValores0.Value = True
            optTipoValores1.Value = False
            chkTipoProduto0.Value = 1
            chkTipoProduto1.Value = 0
            chkTipoProduto2.Value = 0
            If supAmbienteDesktop = False Then
                optTipoValores0_Click()
                chkTipoProduto0_Click()
            End If
            mskcdClasseReduzido.Clear()
            locCdClassificacao = ""
            lbldsClassificacao.Caption = ""

            mskcdProjeto.Enabled = True
            sbbButtonBar.Buttons("Consulta").Enabled = True
            mskcdMaterial.Enabled = True
            mskdtInicio.Enabled = True
            mskdtFim.Enabled = True
            optOrdemMaterial0.Enabled = True
            optOrdemMaterial1.Enabled = True
            chkTipoProduto0.Enabled = True
            chkTipoProduto1.Enabled = True
            chkTipoProduto2.Enabled = True
            mskcdClasseReduzido.Enabled = True

            ' The default period is the current month, from day 01 to its last day; the end is
            ' worked out as in month mode of sbbButtonBar_Consulta, so a month 04 gives day 01 to
            ' day 30.
            mskdtInicio.Text = "01" & "/" & VB6Methods.Format6(Now, "mm/yyyy", 0, 0)
            mskdtFim.Text = CStr(VB6VariantMethods.DateAdd6("d", -1, VB6VariantMethods.DateAdd6("m", 1, VB6Methods.CDate6(mskdtInicio.FormattedText))))

            ' Inicializando o trgProdutos
            ReDim locProjetoMaterial(0)
            trgProjetoMaterial.Rows = 0
            trgProjetoMaterial.Refresh(0)

            ' Inicializando o trgClassificacao
            ReDim locProjetoClasse(0)
            trgProjetoClasse.Rows = 0
            trgProjetoClasse.Refresh(0)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the typed reduced class number in the table of the first checked type and shows its
    ''' description. An empty lookup result means the class does not exist, and focus returns to the
    ''' field.
    ''' </summary>
    Public Sub mskcdClasseReduzido_Leave()

        Dim parRetorno As String = ""

        Try

            If Not supValidaCampo(mskcdClasseReduzido) Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(mskcdClasseReduzido.Text) Then
                Exit Sub
            End If

            lbldsClassificacao.Caption = ""

            If mskcdClasseReduzido.Text <> "" Then
                If chkTipoProduto0.Value <> 0 Then
                    ' Material de Consumo
                    parRetorno = funProcuraClassificacao_CM(mskcdClasseReduzido.Text)
                ElseIf chkTipoProduto1.Value <> 0 Then
                    ' Bens Patrimoniais
                    parRetorno = funProcuraClassificacaoBens(mskcdClasseReduzido.Text)
                ElseIf chkTipoProduto2.Value <> 0 Then
                    ' Obras e Serviços
                    parRetorno = funProcuraClassificacaoObras(mskcdClasseReduzido.Text)
                End If

                If parRetorno = "" Then
                    supSMsgBox("Classificação não cadastrada!", VB.vbExclamation)
                    supVoltaCampo(mskcdClasseReduzido)
                    Exit Sub
                Else
                    ' A result that starts with S carries a classification code between that
                    ' letter and the first space. For 'S1.2.3 ABC', Mid from position 2 for 7 - 2
                    ' = 5 characters gives '1.2.3', and the caption is 'ABC'. Any other result
                    ' clears locCdClassificacao, so the queries fall back to the exact reduced
                    ' number, and only the text after the first space is shown.
                    If VB.Left(parRetorno, 1) = "S" Then
                        locCdClassificacao = Mid(parRetorno, 2, InStr(parRetorno, " ") - 2)
                        lbldsClassificacao.Caption = Right(parRetorno, VB6Methods.Len6(parRetorno) - InStr(parRetorno, " "))
                    Else
                        locCdClassificacao = ""
                        lbldsClassificacao.Caption = Right(parRetorno, VB6Methods.Len6(parRetorno) - InStr(parRetorno, " "))
                    End If
                End If
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Checks a typed product code; a blank or zero code is ignored. A product whose type from
    ''' funProcuraTpMaterial (1, 2 or 3) has its box unchecked is rejected with a message, though
    ''' the code stays in the field. The description is then looked up with the type and the class
    ''' number; no description means the product is missing or outside the class, and focus returns
    ''' to the field.
    ''' </summary>
    Public Sub mskCdMaterial_Leave()

        Dim locTpMaterial As Short

        Try

            If Not supValidaCampo(mskcdMaterial) Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(mskcdMaterial.Text) Or Val(mskcdMaterial.Text) = 0 Then
                Exit Sub
            End If

            locTpMaterial = funProcuraTpMaterial(mskcdMaterial.Text)
            If locTpMaterial = 1 And chkTipoProduto0.Value = 0 Then
                supSMsgBox("Produto não é do tipo selecionado.", VB.vbExclamation)
                Exit Sub
            ElseIf locTpMaterial = 2 And chkTipoProduto1.Value = 0 Then
                supSMsgBox("Produto não é do tipo selecionado.", VB.vbExclamation)
                Exit Sub
            ElseIf locTpMaterial = 3 And chkTipoProduto2.Value = 0 Then
                supSMsgBox("Produto não é do tipo selecionado.", VB.vbExclamation)
                Exit Sub
            End If

            lbldaMaterial.Caption = funProcuraDaProduto(mskcdMaterial.Text, locTpMaterial, CInt(Val(mskcdClasseReduzido.Text)))
            If lbldaMaterial.Caption = "" Then
                supSMsgBox("Produto não cadastrado ou não pertence a esta classificação!", VB.vbExclamation)
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            Else
                ' Once the product is confirmed, the product and class fields are locked so the
                ' pair stays consistent until InicializaCampos enables them again.
                mskcdMaterial.Enabled = False
                mskcdClasseReduzido.Enabled = False
            End If

        Catch E As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the project description for the typed code. An unknown code gets a message and the
    ''' focus back; a known one locks the field until the next reset.
    ''' </summary>
    Public Sub mskcdProjeto_Leave()
        Try

            If Not supValidaCampo(mskcdProjeto) Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(mskcdProjeto.Text) Then
                Exit Sub
            End If

            lbldsProjeto.Caption = funProcuraDsProjeto(mskcdProjeto.Text)

            If lbldsProjeto.Caption = "" Then
                supSMsgBox("Projeto não cadastrado.", VB.vbExclamation)
                supVoltaCampo(mskcdProjeto)
            Else
                mskcdProjeto.Enabled = False
            End If


        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Validates the end field for the current mode as the user leaves it. In day mode it also
    ''' compares with the start through funComparaData. In month mode only the format is checked,
    ''' and locdtFim is worked out later in sbbButtonBar_Consulta.
    ''' </summary>
    Public Sub mskdtFim_Leave()
        Try
            If Not supValidaCampo(mskdtFim) Then Exit Sub

            If optTipoValores0.Value Then
                If supValidaData(mskdtFim, locdtFim) = False Then
                    Exit Sub
                End If
                If funComparaData(mskdtInicio, mskdtFim) = True Then
                    Exit Sub
                End If
            Else
                If optTipoValores1.Value Then
                    If Not funConsisteMesAno(mskdtFim.Text) Then
                        supSMsgBox("Período inválido !", vbExclamation)
                        supVoltaCampo(mskdtFim)
                        Exit Sub
                    End If
                End If
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Start-field counterpart of mskdtFim_Leave, without the comparison, which runs when leaving
    ''' the end field and again on Consulta.
    ''' </summary>
    Public Sub MskDtInicio_Leave()
        Try
            If Not supValidaCampo(mskdtInicio) Then Exit Sub

            If optTipoValores0.Value Then
                If supValidaData(mskdtInicio, locdtInicio) = False Then
                    Exit Sub
                End If

            Else
                If optTipoValores1.Value Then
                    If Not funConsisteMesAno(mskdtInicio.Text) Then
                        supSMsgBox("Período inválido !", vbExclamation)
                        supVoltaCampo(mskdtInicio)
                        Exit Sub
                    End If
                End If
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), vbCritical)
        End Try


    End Sub

    ''' <summary>
    ''' The wrappers pass 0 or 1 so the shared handler knows which mode was picked.
    ''' </summary>
    Public Sub optTipoValores0_Click()
        optTipoValores_Click(optTipoValores0, 0)
    End Sub

    Public Sub optTipoValores1_Click()
        optTipoValores_Click(optTipoValores1, 1)
    End Sub

    ''' <summary>
    ''' Switches both period fields between day mode (mask dd/mm/yyyy) and month mode (mask
    ''' mm/yyyy). The fields are cleared before the mask changes and refilled with the current
    ''' month, so switching starts from a valid one-month period.
    ''' </summary>
    Public Sub optTipoValores_Click(ByVal optTipoValores As ISUOptionButton, ByVal Index As Integer)
        Try

            If Index = 0 Then
                mskdtInicio.Clear()
                mskdtInicio.Mask = "dd/mm/yyyy"
                mskdtInicio.MaxLength = 12
                mskdtFim.Clear()
                mskdtFim.Mask = "dd/mm/yyyy"
                mskdtFim.MaxLength = 12
                mskdtInicio.Text = "01" & "/" & VB6Methods.Format6(Now, "mm/yyyy", 0, 0)
                mskdtFim.Text = CStr(VB6VariantMethods.DateAdd6("d", -1, VB6VariantMethods.DateAdd6("m", 1, VB6Methods.CDate6(mskdtInicio.FormattedText))))
            ElseIf Index = 1 Then
                mskdtInicio.Clear()
                mskdtInicio.Mask = "mm/yyyy"
                mskdtInicio.MaxLength = 7
                mskdtFim.Clear()
                mskdtFim.Mask = "mm/yyyy"
                mskdtFim.MaxLength = 7
                ' Both month fields get the current month: month 4 becomes '04' through the '00'
                ' format, followed by the year, so locqtMeses starts at 1.
                mskdtInicio.Text = VB6Methods.Format6(Now, "mmyyyy", 0, 0)
                mskdtFim.Text = VB6Methods.Format6(Month(Now), "00", 0, 0) & Year(Now)
            End If

        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), vbCritical)
        End Try
    End Sub


    ''' <summary>
    ''' Grid events are passed, together with the grid itself, to the shared supTG helpers.
    ''' </summary>
    Public Sub trgProjetoClasse_CellChange()
        Try

            supTGCellChange(Me.trgProjetoClasse)

        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Supplies one cell on demand. Grid row r maps to array element UBound + 1 - r: with upper
    ''' bound 4, row 1 reads element 4 and row 4 reads element 1, so element 0 is never read for a
    ''' valid row. Columns 2 to 9 come from the row; column 1 gets nothing here.
    ''' </summary>
    Public Sub trgProjetoClasse_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgProjetoClasse.Fetch

        Try

            ' Passa para o grid as informações necessárias contidas na matriz 
            ' de requisições
            Select Case col
                Case 2
                    Value = locProjetoClasse(VB6ArrayMethods.UBound6(locProjetoClasse, 1) + 1 - Row).Projeto
                Case 3
                    Value = locProjetoClasse(VB6ArrayMethods.UBound6(locProjetoClasse, 1) + 1 - Row).Classificacao
                Case 4
                    Value = locProjetoClasse(VB6ArrayMethods.UBound6(locProjetoClasse, 1) + 1 - Row).dsUnidadeMedida
                Case 5
                    Value = locProjetoClasse(VB6ArrayMethods.UBound6(locProjetoClasse, 1) + 1 - Row).qtdeRequisitada
                Case 6
                    Value = locProjetoClasse(VB6ArrayMethods.UBound6(locProjetoClasse, 1) + 1 - Row).qtdeEntregue
                Case 7
                    ' Pending quantity is requested minus delivered: '10' and '7' show 3, and an
                    ' exact balance shows a blank cell instead of 0.
                    Value = If(Val(locProjetoClasse(VB6ArrayMethods.UBound6(locProjetoClasse, 1) + 1 - Row).qtdeRequisitada) - Val(locProjetoClasse(VB6ArrayMethods.UBound6(locProjetoClasse, 1) + 1 - Row).qtdeEntregue) = 0, "", VB6Methods.Str6(Val(locProjetoClasse(VB6ArrayMethods.UBound6(locProjetoClasse, 1) + 1 - Row).qtdeRequisitada) - Val(locProjetoClasse(VB6ArrayMethods.UBound6(locProjetoClasse, 1) + 1 - Row).qtdeEntregue)))
                Case 8
                    Value = locProjetoClasse(VB6ArrayMethods.UBound6(locProjetoClasse, 1) + 1 - Row).qtdeDevolvida
                Case 9
                    Value = locProjetoClasse(VB6ArrayMethods.UBound6(locProjetoClasse, 1) + 1 - Row).Valor
            End Select

        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), vbCritical)
        End Try

    End Sub


    Public Sub trgProjetoClasse_Enter()
        Try

            supTGGotFocus(Me.trgProjetoClasse)

        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), vbCritical)
        End Try
    End Sub


    Public Sub trgProjetoMaterial_CellChange()
        Try

            supTGCellChange(Me.trgProjetoMaterial)

        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' A double-click on the description column (4) opens subMaterialModal for that row's product,
    ''' using the same reverse row mapping as the Fetch handler. Rows without a product code are
    ''' ignored.
    ''' </summary>
    Public Sub trgProjetoMaterial_DblClick()
        Try

            If locProjetoMaterial(VB6ArrayMethods.UBound6(locProjetoMaterial, 1) + 1 - trgProjetoMaterial.RowIndex).cdMaterial = "" Then
                Exit Sub
            End If

            If Me.trgProjetoMaterial.ColumnIndex = 4 Then
                Call subMaterialModal(CInt(locProjetoMaterial(VB6ArrayMethods.UBound6(locProjetoMaterial, 1) + 1 - trgProjetoMaterial.RowIndex).cdMaterial), 0)
            End If

        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Same reverse row mapping as trgProjetoClasse_Fetch, with columns 2 to 10: project, product
    ''' code, description, unit, then the quantities and Valor.
    ''' </summary>
    Public Sub trgProjetoMaterial_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgProjetoMaterial.Fetch

        Try

            Select Case col
                Case 2
                    Value = locProjetoMaterial(VB6ArrayMethods.UBound6(locProjetoMaterial, 1) + 1 - Row).Projeto
                Case 3
                    Value = locProjetoMaterial(VB6ArrayMethods.UBound6(locProjetoMaterial, 1) + 1 - Row).cdMaterial
                Case 4
                    Value = locProjetoMaterial(VB6ArrayMethods.UBound6(locProjetoMaterial, 1) + 1 - Row).daMaterial
                Case 5
                    Value = locProjetoMaterial(VB6ArrayMethods.UBound6(locProjetoMaterial, 1) + 1 - Row).dsUnidadeMedida
                Case 6
                    Value = locProjetoMaterial(VB6ArrayMethods.UBound6(locProjetoMaterial, 1) + 1 - Row).qtdeRequisitada
                Case 7
                    Value = locProjetoMaterial(VB6ArrayMethods.UBound6(locProjetoMaterial, 1) + 1 - Row).qtdeEntregue
                Case 8
                    ' Pending quantity is computed as in the classification grid and left blank
                    ' when it is zero.
                    Value = If(Val(locProjetoMaterial(VB6ArrayMethods.UBound6(locProjetoMaterial, 1) + 1 - Row).qtdeRequisitada) - Val(locProjetoMaterial(VB6ArrayMethods.UBound6(locProjetoMaterial, 1) + 1 - Row).qtdeEntregue) = 0, "", VB6Methods.Str6(Val(locProjetoMaterial(VB6ArrayMethods.UBound6(locProjetoMaterial, 1) + 1 - Row).qtdeRequisitada) - Val(locProjetoMaterial(VB6ArrayMethods.UBound6(locProjetoMaterial, 1) + 1 - Row).qtdeEntregue)))
                Case 9
                    Value = locProjetoMaterial(VB6ArrayMethods.UBound6(locProjetoMaterial, 1) + 1 - Row).qtdeDevolvida
                Case 10
                    Value = locProjetoMaterial(VB6ArrayMethods.UBound6(locProjetoMaterial, 1) + 1 - Row).Valor
            End Select

        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), vbCritical)
        End Try

    End Sub


    Public Sub trgProjetoMaterial_Enter()
        Try

            supTGGotFocus(Me.trgProjetoMaterial)

        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(VB.Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the form to the SUControlador base constructor.
    ''' </summary>
    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub
End Class
