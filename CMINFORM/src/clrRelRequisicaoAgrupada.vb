' Drives a form that prints, grouped by warehouse, the requisitions that moved one chosen material
' in a date range. The lookup buttons and Leave handlers validate the management unit, warehouse,
' material and dates, and keep locdtInicial and locdtFinal filled. cmdRequisicoes_Click then
' queries the matching requisitions and loads them as fixed-width rows into lstRequisicoes,
' locking the filters and enabling printing. sbbButtonBar_Imprime parses the selected rows back
' into locTabRequisicoes and prints a header per warehouse, with subImprimeItens printing that
' warehouse's movement lines. After printing, subInicializaCampos resets the form to its filter
' stage with the current month as the default period.
Option Strict Off
Option Explicit On

Imports VBLibrary
Imports CM.Comum
Imports [AS].Comum
Imports SULibrary
Imports SUControls
Imports VisualBasic6_Support

Public Class clrRelRequisicaoAgrupada
    Inherits SUControlador

    ''' <summary>
    ''' The handlers below use these properties as the form's controls; none of them is assigned
    ''' inside this class.
    ''' </summary>
    Public Property mskcdAlmoxarifado As ISUMask
    Public Property mskcdMaterial As ISUMask
    Public Property mskdtInicial As ISUMask
    Public Property mskdtFinal As ISUMask
    Public Property lstRequisicoes As ISUListBox
    Public Property mskUnidadeGestora As ISUMask
    Public Property sbbButtonBar As ISUButtonBar
    Public Property cmdRequisicoes As ISUCommandButton
    Public Property fraAlmox As ISUFrame
    Public Property fraPeriodo As ISUFrame
    Public Property fraSelecao As ISUFrame
    Public Property lbldsAlmoxarifado As ISULabel
    Public Property lbldaMaterial As ISULabel
    Public Property lblTitulo As ISULabel

    ''' <summary>
    ''' Report header text; Form_Load sets it to the client name and sbbButtonBar_Imprime rebuilds
    ''' it with the period added.
    ''' </summary>
    Dim locCabecalho As String = ""
    ''' <summary>
    ''' Filled by supValidaData from the date fields, both in the date Leave handlers and again in
    ''' cmdRequisicoes_Click; the values bound the SQL date filter and appear in the printed header.
    ''' </summary>
    Dim locdtInicial As String = ""
    Dim locdtFinal As String = ""
    Dim locValorTotal As Decimal
    Dim locValorRequisitante As Decimal
    ''' <summary>
    ''' Selected requisitions for printing; ReDim (0) leaves index 0 empty, so entries start at 1
    ''' and every loop over it runs from 1 to UBound.
    ''' </summary>
    Dim locTabRequisicoes() As typtabRequisicoes

    ''' <summary>
    ''' Receives the message text that fugValidaAlmoxarifadoPorUGInformada reports, so it can be
    ''' shown to the user.
    ''' </summary>
    Dim glfMensagem As String = ""

    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    Public Sub mskcdAlmoxarifado_ButtonClick()

        Try

            ' When a management unit is filled in, its code is passed through glbCondicaoSQL so
            ' the warehouse lookup can be restricted by it.
            If mskUnidadeGestora.Text <> "" Then
                glbCondicaoSQL = Trim(mskUnidadeGestora.Text)
            End If

            Call funConsultaTabela(16, "", False)

            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = glbItemSelect
                ' Sending TAB moves focus out of the field, so its Leave handler validates the
                ' picked value just like a typed one.
                Call SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub mskCdMaterial_ButtonClick()

        Try

            Call funConsultaTabela(12, "", False)

            If glbItemSelect <> "" Then
                mskcdMaterial.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                Call SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub mskUnidadeGestora_ButtonClick()

        Try

            ' Widens the unit lookup with an OR clause so units whose code is above 9990 are also
            ' listed.
            glbCondicaoSQL = "OR UG.cdUnidadeGestora > 9990"

            Call funConsultaTabela(78, "", False)

            ' Unlike the other lookups, this one tests the shared selection for Null instead of
            ' comparing it with an empty string.
            If Not IsNull(glbItemSelect) Then
                mskUnidadeGestora.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                Call SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub mskUnidadeGestora_Leave()

        Try

            If Not supValidaCampo(mskUnidadeGestora) Then
                Exit Sub
            End If

            ' A filled unit must both exist and be allowed for the current user; either failure
            ' returns focus to the field.
            If mskUnidadeGestora.Text <> "" Then

                If Not funValidaUnidadeGestora(Val(mskUnidadeGestora.Text), True) Then
                    Call supVoltaCampo(mskUnidadeGestora)
                    Exit Sub
                End If

                If Not fugValidaPermissaoUG(glbCdUsuario, Trim(mskUnidadeGestora.Text), True) Then
                    Call supVoltaCampo(mskUnidadeGestora)
                    Exit Sub
                End If

                mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(mskUnidadeGestora.Text)
                ' Once accepted, the unit field stays locked; only subInicializaCampos (via Limpa)
                ' enables it again.
                mskUnidadeGestora.Enabled = False

            Else

                ' A blank unit means no unit filter, shown as "Todas".
                mskUnidadeGestora.Description = "Todas"

            End If

            Call supVoltaCampo(mskcdAlmoxarifado)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Prints the selected list rows, grouped by warehouse code, and then clears the form.
    ''' </summary>
    Public Sub sbbButtonBar_Imprime()

        Dim locAchou As Short
        Dim locI, locPos As Short
        Dim locCdAlmoxarifado As Short
        Dim locCdAlmoxAnt As Short
        Dim locStr, locStrRequisitante As String
        Dim locLinha As Short
        Dim i As Short

        On Error GoTo Trata_Erro

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        ' Discards the previous print's entries; index 0 stays unused.
        ReDim locTabRequisicoes(0)

        For i = 0 To lstRequisicoes.ListCount - 1

            If lstRequisicoes.Selected(i) = True Then
                locStr = lstRequisicoes.List(i)
                ' Parses a row built by cmdRequisicoes_Click, e.g. "3-CENTRAL... | 0042... | SETOR
                ' X...": the text before the first "-" gives code 3, the text between the two "|"
                ' trimmed gives "0042", and the text after the second "|" becomes Requisitante
                ' (still with its leading space).
                locPos = InStr(locStr, "-")
                ' Under Option Strict Off, the code substring is converted implicitly to Short; a
                ' non-numeric prefix raises an error that goes to Trata_Erro.
                locCdAlmoxarifado = Mid$(locStr, 1, locPos - 1)
                locPos = InStr(locStr, "|")
                locStr = Mid$(locStr, locPos + 1, VB6Methods.Len6(locStr) - locPos)
                locPos = InStr(locStr, "|")
                locStrRequisitante = Right(locStr, VB6Methods.Len6(locStr) - locPos)
                locStr = Mid$(locStr, 1, locPos - 1)
                locStr = Trim(locStr)

                ReDim Preserve locTabRequisicoes(VB6ArrayMethods.UBound6(locTabRequisicoes, 1) + 1)
                locTabRequisicoes(VB6ArrayMethods.UBound6(locTabRequisicoes, 1)).cdAlmoxarifado = locCdAlmoxarifado
                locTabRequisicoes(VB6ArrayMethods.UBound6(locTabRequisicoes, 1)).nrRequisicao = locStr
                locTabRequisicoes(VB6ArrayMethods.UBound6(locTabRequisicoes, 1)).Requisitante = locStrRequisitante

                ' Short flag set to True (-1); it stays 0 if no row is selected, which triggers
                ' the warning below.
                locAchou = True

            End If

        Next i

        If locAchou <> True Then
            Call supSMsgBox("Selecione ao menos uma requisição para impressão!", vbExclamation)
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If

        locCabecalho = "<@" & glbGenericas.NomeCliente & "@>"
        locCabecalho = locCabecalho & " <@" & locdtInicial & " até " & locdtFinal & "@>"

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        ' The cursor is reset first; if supInicializaRelatorio returns False, printing is
        ' abandoned with the default cursor.
        If Not supInicializaRelatorio(46, locCabecalho, Nothing) Then
            Exit Sub
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        ' -1 marks that no warehouse group has been opened yet, so the first code change only
        ' prints a header and no items.
        locLinha = -1

        ' Prints a header at each change of warehouse code and the items of the group just left.
        ' For codes 3,3,5 the loop prints header 3 at the first entry, then items of 3 and header
        ' 5 at the third entry, and the call after the loop prints items of 5. Rows arrive grouped
        ' because the list query orders by warehouse.
        For locI = 1 To VB6ArrayMethods.UBound6(locTabRequisicoes, 1)

            If locTabRequisicoes(locI).cdAlmoxarifado <> locCdAlmoxAnt Then
                If locLinha <> 0 Then
                    locLinha = 0
                Else
                    Call subImprimeItens(locCdAlmoxAnt)
                End If
                locStr = ""
                Call supImprimeLinha(locStr, "")
                locStr = "Almoxarifado: " & locTabRequisicoes(locI).cdAlmoxarifado & " - " & funProcuraDsAlmoxarifado(locTabRequisicoes(locI).cdAlmoxarifado)
                Call supImprimeLinha(locStr, "")
                locCdAlmoxAnt = locTabRequisicoes(locI).cdAlmoxarifado
            End If

        Next locI

        ' Closes the last group, which the loop itself never prints.
        Call subImprimeItens(locCdAlmoxAnt)

        Call supFinalizaRelatorio(Nothing)

        ' Printing resets the form, so a new search is needed before printing again.
        Call sbbButtonBar_Limpa()

        Exit Sub
Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume

    End Sub

    Public Sub sbbButtonBar_Limpa()

        Try

            Call subInicializaCampos()
            Call supVoltaCampo(mskUnidadeGestora)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Loads lstRequisicoes with requisitions that moved the chosen material, after checking the
    ''' material and period.
    ''' </summary>
    Public Sub cmdRequisicoes_Click()

        Dim locRst As DAORecordset
        Dim locStr As String
        Dim locStrNrRequisicao As String
        Dim locLocal As String

        On Error GoTo Trata_Erro

        locStr = ""
        locStrNrRequisicao = ""
        locLocal = ""

        ' Material is mandatory; warehouse and dates are optional filters.
        If Not supCampoPreenchido(mskcdMaterial) Then
            Exit Sub
        End If

        ' A reversed period just stops here with no message; the date Leave handlers already warn
        ' about it.
        If mskdtInicial.Text <> "" And mskdtFinal.Text <> "" Then

            If VB6Methods.CDate6(mskdtFinal.FormattedText) < VB6Methods.CDate6(mskdtInicial.FormattedText) Then
                Exit Sub
            End If

        End If

        ' Re-running supValidaData refreshes locdtInicial and locdtFinal, which the SQL below
        ' reads.
        If mskdtInicial.Text <> "" Then
            If Not supValidaData(mskdtInicial, locdtInicial) Then Exit Sub
        End If

        If mskdtFinal.Text <> "" Then
            If Not supValidaData(mskdtFinal, locdtFinal) Then Exit Sub
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        ' Joins each movement to its requisition by warehouse and document number. It keeps only
        ' movements of this material whose nrRequisicao is a single space and whose date matches
        ' the requisition's.
        glbSQL = "SELECT Requisicao.cdAlmoxarifado, Requisicao.nrRequisicao, Requisicao.cdLocalReduzido "
        glbSQL = glbSQL & " , Year(Movimento.dtMovimento) as dtAno"
        glbSQL = glbSQL & " FROM Movimento "
        glbSQL = glbSQL & " INNER JOIN Requisicao ON "
        glbSQL = glbSQL & " Requisicao.cdAlmoxarifado = Movimento.cdAlmoxarifado "
        glbSQL = glbSQL & " AND Requisicao.nrRequisicao = Movimento.nrDocumento "
        glbSQL = glbSQL & " WHERE Movimento.nrRequisicao = ' '"
        glbSQL = glbSQL & " AND Movimento.dtMovimento = Requisicao.dtMovimento"
        ' CInt raises an error on a non-numeric material code, which is handled in Trata_Erro.
        glbSQL = glbSQL & " AND Movimento.cdMaterial = " & CInt(mskcdMaterial.Text)

        If Val(mskcdAlmoxarifado.Text) > 0 Then
            glbSQL = glbSQL & " AND Requisicao.cdAlmoxarifado = " & CInt(mskcdAlmoxarifado.Text)
        End If

        If mskdtInicial.Text <> "" Then
            ' Dates go out as #mm/dd/yyyy# literals, the Jet/Access SQL date syntax, whatever the
            ' display format.
            glbSQL = glbSQL & " AND Requisicao.dtMovimento >= #" & VB6Methods.Format6(locdtInicial, "mm/dd/yyyy", 0, 0) & "# "
        End If

        If mskdtFinal.Text <> "" Then
            glbSQL = glbSQL & " AND Requisicao.dtMovimento <= #" & VB6Methods.Format6(locdtFinal, "mm/dd/yyyy", 0, 0) & "# "
        End If

        ' Users limited by organ, and not allowed the full report, only see requisitions whose
        ' local is in the list funUsuarioXOrgaoSQLF2 returns.
        If (glbInControlaUsuarioOrgao And (Not funUsuarioXOrgaoInRelatorioTotal(True))) Then
            glbSQL = glbSQL & " AND Requisicao.cdLocalReduzido IN " & funUsuarioXOrgaoSQLF2("")
        End If

        ' Ordering by warehouse keeps each warehouse's rows together, which the grouping in
        ' sbbButtonBar_Imprime depends on.
        glbSQL = glbSQL & " ORDER BY Requisicao.cdAlmoxarifado, Requisicao.nrRequisicao"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, locRst) Then
            Exit Sub
        End If

        If locRst.EOF Then

            Call supSMsgBox("Não existem Requisições para a seleção!", vbExclamation)
            Call locRst.Close()
            locRst = Nothing

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

            ' With no rows, the whole form is cleared after the warning.
            Call supLimpaForm(Me.Form)

            Exit Sub

        End If

        Do While Not locRst.EOF

            locStr = locRst("cdAlmoxarifado").Value & "-" & Trim(Left([AS].Comum.funProcuraDsAlmoxarifado(locRst("cdAlmoxarifado").Value), 23))
            locStrNrRequisicao = Trim(locRst("nrRequisicao").Value)

            ' The local description is looked up using the year of the movement date as well as
            ' the local code.
            locLocal = Trim(Left(funProcuraDsLocal(locRst("cdLocalReduzido").Value, locRst("dtAno").Value), 50))

            ' Row layout: "code-description" cut and padded to 25, " | ", number padded to 15, " |
            ' ", local padded to 50. sbbButtonBar_Imprime parses this back by the "-" and "|"
            ' separators.
            Call lstRequisicoes.AddItem(Mid(locStr, 1, 25) & VB6Methods.String6(25 - VB6Methods.Len6(Mid(locStr, 1, 25)), " ") & " | " & locStrNrRequisicao & VB6Methods.String6(15 - VB6Methods.Len6(locStrNrRequisicao), " ") & " | " & locLocal & VB6Methods.String6(50 - VB6Methods.Len6(locLocal), " "), -1)

            Call locRst.MoveNext()

        Loop

        Call locRst.Close()
        locRst = Nothing

        'Habilita os botões necessarios
        fraAlmox.Enabled = False
        ' Filters are locked and the selection frame is opened, so the list cannot drift from the
        ' filters it was built with until Limpa resets it.
        fraPeriodo.Enabled = False
        fraSelecao.Enabled = True
        cmdRequisicoes.Enabled = False
        ' This is the only place that enables printing.
        sbbButtonBar.Buttons("Imprime").Enabled = True

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub
Trata_Erro:
        ' Closes the recordset before reporting the error, if one was opened.
        If Not locRst Is Nothing Then Call locRst.Close()
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume

    End Sub


    Public Sub Form_Load()

        Try

            Call supTornaLabelTransparente(Me.Form)

            Call funMudaHelp(Me.Form)

            Call supCentralizaForm(Me.Form)

            Call supAtribuiPermissaoBotoes(Me.Form)

            Call subInicializaCampos()

            ' Initial header holds just the client name.
            locCabecalho = "<@" & glbGenericas.NomeCliente & "@>"

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub mskcdAlmoxarifado_Leave()

        Try

            If Not supValidaCampo(mskcdAlmoxarifado) Then
                Exit Sub
            End If

            If Not supCampoPreenchido(mskcdAlmoxarifado) Then
                Exit Sub
            End If

            ' A nonzero warehouse must belong to the chosen unit; the check is skipped when no
            ' unit is given.
            If mskUnidadeGestora.Text <> "" And Val(mskcdAlmoxarifado.Text) <> 0 Then
                If Not fugValidaAlmoxarifadoPorUGInformada(mskcdAlmoxarifado.Text, mskUnidadeGestora.Text, glfMensagem) Then
                    Call supSMsgBox(glfMensagem, vbExclamation)
                    Call supVoltaCampo(mskcdAlmoxarifado)
                    Exit Sub
                End If
            End If

            If Val(mskcdAlmoxarifado.Text) > 0 Then

                lbldsAlmoxarifado.Caption = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)

                If Not funPermissaoAlmoxarifado(mskcdAlmoxarifado.Text) Then
                    Call supSMsgBox("M0002 - Acesso não permitido a este almoxarifado!", vbExclamation)
                    Call supVoltaCampo(mskcdAlmoxarifado)
                    Exit Sub
                End If

            Else
                lbldsAlmoxarifado.Caption = "Todos"
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub mskCdMaterial_Leave()

        Try

            If Not supValidaCampo(mskcdMaterial) Then
                Exit Sub
            End If

            If Not supCampoPreenchido(mskcdMaterial) Then
                Exit Sub
            End If

            lbldaMaterial.Caption = funProcuraDaProduto(mskcdMaterial.Text, 0, 0)

            ' An empty description is taken to mean the product code does not exist.
            If lbldaMaterial.Caption = "" Then
                Call supSMsgBox("Produto não cadastrado!", vbExclamation)
                Call supVoltaCampo(mskcdMaterial)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub mskdtFinal_Leave()

        Try

            If Not supValidaCampo(mskdtFinal) Then
                Exit Sub
            End If

            If mskdtFinal.Text <> "" Then

                If Not supValidaData(mskdtFinal, locdtFinal) Then
                    Exit Sub
                End If

                If mskdtInicial.Text <> "" Then

                    ' The final date is compared only when both dates are filled; a reversed range
                    ' sends focus back to the final date.
                    If VB6Methods.CDate6(mskdtFinal.FormattedText) < VB6Methods.CDate6(mskdtInicial.FormattedText) Then
                        Call supSMsgBox("O período final deve ser maior que o inicial!", vbExclamation)
                        Call supVoltaCampo(mskdtFinal)
                    End If

                End If

            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub mskdtInicial_Leave()

        Try

            If Not supValidaCampo(mskdtInicial) Then
                Exit Sub
            End If

            If mskdtInicial.Text <> "" Then

                If Not supValidaData(mskdtInicial, locdtInicial) Then
                    Exit Sub
                End If

                If mskdtFinal.Text <> "" Then

                    ' Mirror of the check in mskdtFinal_Leave, returning focus to the initial
                    ' date.
                    If VB6Methods.CDate6(mskdtInicial.FormattedText) > VB6Methods.CDate6(mskdtFinal.FormattedText) Then
                        Call supSMsgBox("O período inicial deve ser menor que o final!", vbExclamation)
                        Call supVoltaCampo(mskdtInicial)
                    End If

                End If

            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Prints the column header and then one line per movement of the chosen material for each
    ''' stored requisition of the given warehouse.
    ''' </summary>
    Private Sub subImprimeItens(ByVal pcdAlmoxarifado As Short)

        Dim locRst As DAORecordset
        Dim locI As Short
        Dim locStr As String

        Dim locLinha As String
        ' The column captions line up with the fixed widths used to build each line below.
        locLinha = "Requisicao      Data Movto Material                                 Unid.      Quantidade  Requisitante                    V I S T O"

        On Error GoTo Trata_Erro

        Call supImprimeLinha("", "")
        Call supImprimeLinha(locLinha, "<N>")
        Call supImprimeLinha("", "")

        For locI = 1 To VB6ArrayMethods.UBound6(locTabRequisicoes, 1)

            ' Checked before each requisition, so a cancelled report stops between queries.
            If glbRelatorioCancelado = True Then
                Exit Sub
            End If

            If locTabRequisicoes(locI).cdAlmoxarifado = pcdAlmoxarifado Then

                glbSQL = "SELECT Requisicao.dtMovimento as DataMovimento, Movimento.* "
                glbSQL = glbSQL & " FROM Movimento INNER JOIN Requisicao ON "
                glbSQL = glbSQL & " Requisicao.cdAlmoxarifado = Movimento.cdAlmoxarifado "
                glbSQL = glbSQL & " AND Requisicao.nrRequisicao = Movimento.nrDocumento "
                glbSQL = glbSQL & " WHERE Movimento.cdAlmoxarifado = " & locTabRequisicoes(locI).cdAlmoxarifado
                ' Single quotes in the number are doubled so the SQL literal stays intact.
                glbSQL = glbSQL & " AND Movimento.nrDocumento = '" & Replace(locTabRequisicoes(locI).nrRequisicao, "'", "''") & "'"
                ' Uses the same single-space nrRequisicao and material filters as the list query,
                ' so printed lines match the listed requisitions.
                glbSQL = glbSQL & " AND Movimento.nrRequisicao = ' '"
                glbSQL = glbSQL & " AND Movimento.cdMaterial = " & CInt(mskcdMaterial.Text)

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, locRst) Then
                    Exit Sub
                End If

                Do While Not locRst.EOF

                    locStr = locRst("nrDocumento").Value
                    ' Document number padded to 16 characters, then the date in dd/mm/yyyy plus a
                    ' space (11 more), then the six-digit material code plus a space.
                    locStr = locStr & VB6Methods.String6(16 - VB6Methods.Len6(locRst("nrDocumento").Value), " ")
                    locStr = locStr & VB6Methods.Format6(locRst("DataMovimento").Value, "dd/mm/yyyy", 0, 0) & " "
                    locStr = locStr & VB6Methods.Format6(locRst("cdMaterial").Value, "000000", 0, 0) & " "
                    locStr = locStr & Left(funProcuradsMaterial(locRst("cdMaterial").Value), 35)
                    ' Description cut to 35 characters and padded to 37, leaving two spaces before
                    ' the unit abbreviation.
                    locStr = locStr & VB6Methods.String6(37 - VB6Methods.Len6(Left(funProcuradsMaterial(locRst("cdMaterial").Value), 35)), " ")
                    locStr = locStr & funProcuraSgUnidadeMedidaMaterial(locRst("cdMaterial").Value)
                    ' Right-aligns the formatted quantity in 16 characters; for example, a
                    ' 6-character value gets 10 leading spaces.
                    locStr = locStr & VB6Methods.String6(16 - VB6Methods.Len6(VB6Methods.Format6(locRst("qtdeRequisitada").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0)), " ")
                    locStr = locStr & VB6Methods.Format6(locRst("qtdeRequisitada").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0)
                    ' Requisitante holds the local text parsed from the list row, trimmed and cut
                    ' to 30, then padded to 32.
                    locStr = locStr & "  " & Trim(Left(locTabRequisicoes(locI).Requisitante, 30))
                    locStr = locStr & VB6Methods.String6(32 - VB6Methods.Len6(Trim(Left(locTabRequisicoes(locI).Requisitante, 30))), " ")
                    ' Twenty underscores fill the "V I S T O" column as a blank line for a
                    ' signature.
                    locStr = locStr & VB6Methods.String6(20, "_")

                    Call supImprimeLinha(locStr, "")

                    Call locRst.MoveNext()

                Loop

                Call locRst.Close()

            End If

        Next locI

        Exit Sub
Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume

    End Sub

    Private Sub subInicializaCampos()
        Try
            mskcdAlmoxarifado.Clear()
            lbldsAlmoxarifado.Caption = ""
            mskcdMaterial.Clear()
            lbldaMaterial.Caption = ""
            mskdtInicial.Clear()
            mskdtFinal.Clear()
            mskUnidadeGestora.Clear()
            lstRequisicoes.Clear()

            ' Back to filter mode: printing and the selection frame are disabled, and the filter
            ' frames and search button are enabled.
            sbbButtonBar.Buttons("Imprime").Enabled = False

            fraAlmox.Enabled = True
            mskdtInicial.Enabled = True
            mskdtFinal.Enabled = True
            cmdRequisicoes.Enabled = True
            fraSelecao.Enabled = False
            mskUnidadeGestora.Enabled = True
            fraPeriodo.Enabled = True

            If String.IsNullOrEmpty(mskdtInicial.Text) Then
                ' The default period starts on the first day of the current month.
                mskdtInicial.Text = "01" & "/" & VB6Methods.Format6(Now(), "mm/yyyy", 0, 0)
            End If

            If String.IsNullOrEmpty(mskdtFinal.Text) Then
                ' The default end is the start plus one month minus one day, i.e. the month's last
                ' day. For February in a leap year, 01/02 becomes 01/03 and then 29/02.
                mskdtFinal.Text = CStr(VB6VariantMethods.DateAdd6("d", -1, VB6VariantMethods.DateAdd6("m", 1, mskdtInicial.FormattedText)))
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try
    End Sub
End Class
