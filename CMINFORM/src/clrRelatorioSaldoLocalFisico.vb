Option Strict Off
Option Explicit On

Imports SULibrary

Public Class clrRelatorioSaldoLocalFisico
    Inherits SULibrary.SUControlador
    ''' <summary>
    ''' Report rows gathered across all warehouses for one print run. It is reset to a single
    ''' element on load, on clear and at the start of each print, and rows are read from index 1
    ''' upward.
    ''' </summary>
    Private locLocalFisico() As Global.CM.Comum.typLocalFisicoMaterial
    ''' <summary>
    ''' Holds True (-1) from Form_Load until the first paint, so the form is cleared only once.
    ''' </summary>
    Private locPrimeiraVez As Short

    ''' <summary>
    ''' Receives the explanatory text from the warehouse-per-unit check in mskcdAlmoxarifado_Leave,
    ''' so that text can be shown to the user.
    ''' </summary>
    Private glfMensagem As String = ""

    Public Property mskcdAlmoxarifado() As SUControls.ISUMask
        Get
            Return _mskcdAlmoxarifado
        End Get
        Set(ByVal value As SUControls.ISUMask)
            _mskcdAlmoxarifado = value
        End Set
    End Property

    ''' <summary>
    ''' When a management unit is filled, it is passed as the lookup condition so the warehouse
    ''' lookup can be narrowed by it. A chosen code is copied into the field, the shared selection
    ''' is reset, and TAB moves focus on so mskcdAlmoxarifado_Leave validates it.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_ButtonClick()
        Try
            If mskUnidadeGestora.Text <> "" Then
                [AS].Comum.modXLIB.glbCondicaoSQL = Trim(mskUnidadeGestora.Text)
            End If

            ' Opens the shared table lookup for the numeric table identifier given; the chosen key
            ' comes back through glbItemSelect.
            [AS].Comum.modXLIB.funConsultaTabela(16, "", False)
            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = glbItemSelect
                glbItemSelect = VBLibrary.VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If
        Catch
            supSMsgBox(supRetornaErroTraduzido([Err], True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' The extra condition also lists units with codes of 9990 or more, alongside whatever the
    ''' lookup shows by default.
    ''' </summary>
    Public Sub mskUnidadeGestora_ButtonClick()
        Try
            [AS].Comum.modXLIB.glbCondicaoSQL = "OR cdUnidadeGestora >= 9990"
            [AS].Comum.modXLIB.funConsultaTabela(78, "", False)

            If Not IsNull(glbItemSelect) Then
                mskUnidadeGestora.Text = glbItemSelect
                glbItemSelect = VBLibrary.VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If
        Catch
            supSMsgBox(supRetornaErroTraduzido([Err], True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the typed management unit: it must exist, and the current user must have
    ''' permission for it. On either failure focus is returned to the field. On success the field
    ''' shows the unit's description and is locked until InicializaCampos enables it again.
    ''' </summary>
    Public Sub mskUnidadeGestora_Leave()
        On Error GoTo problema

        If Not supValidaCampo(mskUnidadeGestora) Then
            Exit Sub
        End If

        If mskUnidadeGestora.Text <> "" Then
            If Not Global.CM.Comum.modCMUG.funValidaUnidadeGestora(Val(mskUnidadeGestora.Text), True) Then
                supVoltaCampo(mskUnidadeGestora)
                Exit Sub
            End If

            If Not Global.CM.Comum.modCMUG.fugValidaPermissaoUG(glbCdUsuario, Trim(mskUnidadeGestora.Text), True) Then
                supVoltaCampo(mskUnidadeGestora)
                Exit Sub
            End If


            mskUnidadeGestora.Description = Global.CM.Comum.modCMUG.FunRetornaDsUnidadeGestora(mskUnidadeGestora.Text)
            mskUnidadeGestora.Enabled = False
        Else
            ' An empty unit means no unit filter; funImprimeLocalFisico then falls back to all
            ' warehouses the user is permitted.
            mskUnidadeGestora.Description = "Todas"
        End If

        Exit Sub

problema:
        supSMsgBox(supRetornaErroTraduzido([Err], True), vbCritical)
        Exit Sub
        Resume
    End Sub

    ''' <summary>
    ''' Unlike the other lookups, the selection is formatted with the physical-location mask before
    ''' it is shown, so it matches what manual entry through supDigitaMascara produces.
    ''' </summary>
    Public Sub txtcdLocalFisico_ButtonClick()
        Try
            [AS].Comum.modXLIB.funConsultaTabela(45, "", False)
            If glbItemSelect <> "" Then
                txtcdLocalFisico.Text = supEditaMascara(glbItemSelect, Global.CM.Comum.modCMLIB.glbMascLocalFisico)
                SendKeys("{TAB}", False)
            End If
        Catch
            supSMsgBox(supRetornaErroTraduzido([Err], True), vbCritical)
        End Try
    End Sub

    Public Sub mskcdMaterial_ButtonClick()
        Try
            [AS].Comum.modXLIB.funConsultaTabela(12, "", False)
            If glbItemSelect <> "" Then
                mskcdMaterial.Text = glbItemSelect
                glbItemSelect = VBLibrary.VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If
        Catch
            supSMsgBox(supRetornaErroTraduzido([Err], True), vbCritical)
        End Try
    End Sub

    Public Sub sbbButtonBar_Imprime()
        Dim parTipoConsulta As String = ""

        Try
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

            If mskcdMaterial.Text <> "" Then
                If txtcdLocalFisico.Text <> "" Then
                    parTipoConsulta = "MATERIALLOCALFISICO"
                Else
                    parTipoConsulta = "MATERIAL"
                End If
            ElseIf txtcdLocalFisico.Text <> "" Then
                parTipoConsulta = "LOCALFISICO"
            Else
                parTipoConsulta = "TODOS"
            End If

            ' A successful print (True, stored as -1) clears the fields for a new request; any
            ' other result leaves the entries in place so they can be corrected.
            If funImprimeLocalFisico(parTipoConsulta) = True Then
                sbbButtonBar_Limpa()
                VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            Else
                VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            End If
        Catch
            supSMsgBox(supRetornaErroTraduzido([Err], True), vbCritical)
        End Try
    End Sub

    Public Sub sbbButtonBar_Limpa()
        Try
            InicializaCampos()
        Catch
            supSMsgBox(supRetornaErroTraduzido([Err], True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Centres the form and prepares its labels and button permissions. It also arms locPrimeiraVez
    ''' so that Form_Paint clears the fields on the first paint only.
    ''' </summary>
    Public Sub Form_Load()
        Try
            supCentralizaForm(MyBase.Form)
            ReDim locLocalFisico(0)
            supTornaLabelTransparente(MyBase.Form)
            supAtribuiPermissaoBotoes(MyBase.Form)
            locPrimeiraVez = True
        Catch
            supSMsgBox(supRetornaErroTraduzido([Err], True), vbCritical)
        End Try
    End Sub

    Public Sub Form_Paint()
        Try
            If locPrimeiraVez = True Then
                locPrimeiraVez = False
                supLimpaForm(MyBase.Form)
            End If
        Catch
            supSMsgBox(supRetornaErroTraduzido([Err], True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 on any early exit, including a failed query, no warehouses found or no balances
    ''' found. It returns True only after the report has been opened, filled and finalized.
    ''' </summary>
    Private Function funImprimeLocalFisico(ByVal parTipoConsulta As String) As Short
        '******************************************************************************
        'Função.....: funImprimeLocalFisico
        'Objetivo...: Imprime as áreas do órgão
        '******************************************************************************
        Dim rdbLocFisico As VBLibrary.DAORecordset
        Dim rdbAlmoxarifado As VBLibrary.DAORecordset
        Dim locDsLocalFisico As String = ""
        Dim locIndice As Short
        Dim locIndLista As Short
        funImprimeLocalFisico = 0
        ReDim locLocalFisico(0)
        Try
            ' The first query finds each distinct management unit and warehouse pair that has
            ' balance rows, joined only to warehouse records with idSituacao of -1.
            glbSQL = "SELECT A.cdUnidadeGestora, S.cdAlmoxarifado  "
            glbSQL = glbSQL & " FROM SaldoLocalFisico S INNER JOIN ALMOXARIFADO A"
            glbSQL = glbSQL & " ON S.cdAlmoxarifado = A.cdAlmoxarifado"
            glbSQL = glbSQL & " AND A.idSituacao = -1"
            glbSQL = glbSQL & " AND A.dtVigencia = (SELECT TOP 1 dtVigencia FROM ALMOXARIFADO AA"
            glbSQL = glbSQL & "                                            WHERE AA.cdAlmoxarifado = A.cdAlmoxarifado"
            glbSQL = glbSQL & "                                              AND AA.idSituacao = -1)"

            ' Only one filter applies, chosen in this order: an explicit warehouse code; a filled
            ' unit below "9990", limited to warehouses the user is permitted in that unit; or
            ' every warehouse the user is permitted.
            If mskcdAlmoxarifado.Text <> "" Then
                glbSQL = glbSQL & " WHERE S.cdAlmoxarifado = " & CLng(mskcdAlmoxarifado.Text)
            ElseIf (mskUnidadeGestora.Text < "9990") And (mskUnidadeGestora.Text <> "") Then
                glbSQL = glbSQL & " WHERE S.cdAlmoxarifado IN "
                glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado"
                glbSQL = glbSQL & " WHERE cdUsuario = " & CStr(glbCdUsuario)
                glbSQL = glbSQL & "   AND cdUnidadeGestora = " & CLng(mskUnidadeGestora.Text) & ")"
            Else
                glbSQL = glbSQL & " WHERE S.cdAlmoxarifado IN "
                glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado"
                glbSQL = glbSQL & " WHERE cdUsuario = " & CStr(glbCdUsuario) & ")"
            End If

            ' GROUP BY collapses the many balance rows to one per warehouse. The descending order
            ' sets the order in which warehouses are visited in the loop below.
            glbSQL = glbSQL & " GROUP BY A.cdUnidadeGestora, S.cdAlmoxarifado ORDER BY S.cdAlmoxarifado DESC"

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, rdbAlmoxarifado) Then
                Exit Function
            End If

            ' With no warehouse rows there is nothing to report, so the form is cleared and 0 is
            ' returned.
            If rdbAlmoxarifado.EOF Then
                supSMsgBox(("Não há dados para Impressão."), vbExclamation)
                supLimpaForm(MyBase.Form)
                Exit Function
            End If

            ' Index 1 is the starting slot, and locIndLista starts at 1. Both are handed to the
            ' shared fill routine, which is given the running index for each warehouse.
            ReDim locLocalFisico(1)

            locIndLista = 1
            While Not (rdbAlmoxarifado.EOF)
                ' The per-warehouse query sums quantity and value for each location, level, nature
                ' and material combination. The WHERE clause requires a balance row for this
                ' warehouse, so only locations holding stock are returned.
                glbSQL = "SELECT ALMOXARIFADO.cdUnidadeGestora, LocalFisico.cdLocalFisico, LocalFisico.cdLocalFisicoReduzido, "
                glbSQL = glbSQL & "LocalFisico.nrNivel, LocalFisico.inNatureza, "
                glbSQL = glbSQL & "SaldoLocalFisico.cdMaterial, "
                glbSQL = glbSQL & "SUM(SaldoLocalFisico.sldQuantidade) AS SaldoQtdade, "
                glbSQL = glbSQL & "SUM(SaldoLocalFisico.sldValor) AS SaldoValor "
                glbSQL = glbSQL & "FROM LocalFisico LEFT JOIN SaldoLocalFisico ON "
                glbSQL = glbSQL & "LocalFisico.cdLocalFisicoReduzido = SaldoLocalFisico.cdLocalFisicoReduzido "
                glbSQL = glbSQL & " LEFT JOIN ALMOXARIFADO"
                glbSQL = glbSQL & "   ON SALDOLOCALFISICO.cdAlmoxarifado = ALMOXARIFADO.cdAlmoxarifado"
                glbSQL = glbSQL & "  AND ALMOXARIFADO.idSituacao = -1"
                glbSQL = glbSQL & "  AND ALMOXARIFADO.dtVigencia = (SELECT TOP 1 dtVigencia FROM ALMOXARIFADO AA"
                glbSQL = glbSQL & "                                                        WHERE AA.cdAlmoxarifado = ALMOXARIFADO.cdAlmoxarifado"
                glbSQL = glbSQL & "                                                          AND AA.idSituacao = -1)"
                glbSQL = glbSQL & "WHERE (SaldoLocalFisico.cdAlmoxarifado = " & rdbAlmoxarifado("cdAlmoxarifado").Value
                glbSQL = glbSQL & " AND LocalFisico.cdLocalFisicoReduzido = SaldoLocalFisico.cdLocalFisicoReduzido "

                ' The material filter is added when the query type includes a material, i.e.
                ' "MATERIAL" or "MATERIALLOCALFISICO".
                If parTipoConsulta = "MATERIAL" Or parTipoConsulta = "MATERIALLOCALFISICO" Then
                    glbSQL = glbSQL & " AND SaldoLocalFisico.cdMaterial = " & CLng(mskcdMaterial.Text)
                End If

                ' The location filter is a prefix match on the unmasked code, using the '*'
                ' wildcard, so a parent location also brings in its sub-locations. Single quotes
                ' are doubled so the code stays inside the string literal.
                If parTipoConsulta = "LOCALFISICO" Or parTipoConsulta = "MATERIALLOCALFISICO" Then
                    glbSQL = glbSQL & " AND LocalFisico.cdLocalFisico LIKE '"
                    glbSQL = glbSQL & Replace(supTiraMascara(Me.txtcdLocalFisico.Text, glbErro), "'", "''") & "*'"
                End If

                glbSQL = glbSQL & ") GROUP BY ALMOXARIFADO.cdUnidadeGestora, LocalFisico.cdLocalFisico, "
                glbSQL = glbSQL & "LocalFisico.cdLocalFisicoReduzido, LocalFisico.nrNivel, "
                glbSQL = glbSQL & "LocalFisico.inNatureza, SaldoLocalFisico.cdMaterial "
                glbSQL = glbSQL & "ORDER BY LocalFisico.cdLocalFisico DESC, SaldoLocalFisico.cdMaterial DESC"

                ' If this query fails, the warehouse recordset is closed before returning 0.
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, rdbLocFisico) Then
                    rdbAlmoxarifado.Close()
                    Exit Function
                End If
                ' A warehouse that returns no rows adds nothing; the others are still listed.
                If rdbLocFisico.RecordCount > 0 Then 'loop para verificar se o local físico já foi guardado em array
                    Global.CM.Comum.modCMLIB.subMontaTrueGridLocalFisico(rdbLocFisico, locLocalFisico, rdbAlmoxarifado("cdAlmoxarifado").Value, locIndLista, rdbLocFisico("cdUnidadeGestora").Value)
                End If

                rdbLocFisico.Close()

                rdbAlmoxarifado.MoveNext()
            End While
            ' If no warehouse returned rows, nothing is printed. The form is cleared and the
            ' function returns 0.
            If VBLibrary.VB6ArrayMethods.UBound6(locLocalFisico, 1) <= 1 Then
                supSMsgBox(("Não há saldo para este material!"), vbExclamation)
                supLimpaForm(MyBase.Form)
                rdbAlmoxarifado.Close()
                Exit Function
            End If
            ' The normal pointer is restored while the report setup runs; the hourglass comes back
            ' only once printing starts.
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

            ' Opens the report for the numeric report identifier given, with the customer name as
            ' the header parameter. If it does not open, no lines are written and 0 is returned.
            If supInicializaRelatorio(38, Parametros_Cab(), Nothing) Then

                VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

                ' Walks the array from its top index down to 1, so rows come out in the reverse of
                ' their array order. The run stops early if the user cancels the report.
                For locIndice = VBLibrary.VB6ArrayMethods.UBound6(locLocalFisico, 1) To 1 Step -1
                    If glbRelatorioCancelado Then
                        Exit For
                    End If

                    ' After each page break the column heading and a blank line are printed again.
                    If glbSaltouPagina = True Then
                        supImprimeLinha(("Unidade Gestora/Almoxarifado/Local Físico                          Quantidade             Valor"), "<N>")
                        supImprimeLinha((""), "")
                    End If

                    ' Builds a fixed-width line: the location text is cut or padded to 60
                    ' characters, the quantity is right-aligned in 17 and the value in 18. For
                    ' example, a value of 1234.5 formats as "1234.50" (7 characters), so 11 spaces
                    ' go before it.
                    locDsLocalFisico = Left(locLocalFisico(locIndice).LocalFisico, 60) & VBLibrary.VB6Methods.String6(60 - VBLibrary.VB6Methods.Len6(Left(locLocalFisico(locIndice).LocalFisico, 60)), " ")
                    locDsLocalFisico = locDsLocalFisico & VBLibrary.VB6Methods.String6(17 - VBLibrary.VB6Methods.Len6(VBLibrary.VB6Methods.Format6(locLocalFisico(locIndice).sldQuantidade, [AS].Comum.modXLIB.glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.FormatoLocaFisico), 0, 0)), " ")
                    locDsLocalFisico = locDsLocalFisico & VBLibrary.VB6Methods.Format6(locLocalFisico(locIndice).sldQuantidade, [AS].Comum.modXLIB.glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.FormatoLocaFisico), 0, 0)
                    locDsLocalFisico = locDsLocalFisico & VBLibrary.VB6Methods.String6(18 - VBLibrary.VB6Methods.Len6(VBLibrary.VB6Methods.Format6(locLocalFisico(locIndice).sldValor, "0.00", 0, 0)), " ")
                    locDsLocalFisico = locDsLocalFisico & VBLibrary.VB6Methods.Format6(locLocalFisico(locIndice).sldValor, "0.00", 0, 0)
                    supImprimeLinha(locDsLocalFisico, "")
                Next
                supFinalizaRelatorio(Nothing)

                funImprimeLocalFisico = True
            End If
            rdbLocFisico.Close()
            rdbAlmoxarifado.Close()
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

            ' After any run that reaches this point, printed or not, the fields are reset.
            sbbButtonBar_Limpa()

        Catch
            supSMsgBox(supRetornaErroTraduzido([Err], True), vbCritical)
        End Try
    End Function

    ''' <summary>
    ''' Puts the form back into its initial state. It clears every filter and description,
    ''' re-enables the fields locked during entry, empties the report array and returns focus to the
    ''' management unit field.
    ''' </summary>
    Private Sub InicializaCampos()
        '******************************************************************************
        'Subrotina..: InicializaCampos
        'Objetivo...: Inicializa os campos do Local de Entrega
        '******************************************************************************
        Try

            mskcdAlmoxarifado.Clear()
            lbldaMaterial.Caption = ""
            mskcdMaterial.Clear()
            lbldsAlmoxarifado.Caption = ""
            txtcdLocalFisico.Clear()

            lbldsLocalFisico.Caption = ""
            sbbButtonBar.Buttons("Imprime").Enabled = True
            mskcdMaterial.Enabled = True
            mskcdAlmoxarifado.Enabled = True
            ReDim locLocalFisico(0)

            mskUnidadeGestora.Clear()
            mskUnidadeGestora.Enabled = True
            ' Outside the desktop environment the location mask is assigned to the control itself.
            If supAmbienteDesktop() = False Then
                txtcdLocalFisico.Mask = Global.CM.Comum.modCMLIB.glbMascLocalFisico
            End If
            supVoltaCampo(mskUnidadeGestora)
        Catch
            supSMsgBox(supRetornaErroTraduzido([Err], True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' DoEvents lets pending UI messages be processed before validation starts.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_Leave()
        '******************************************************************************
        'Subrotina..: mskcdAlmoxarifado_Leave
        'Objetivo...: Estabelece o código e o nome do Almoxarifado a ser divulgado
        '******************************************************************************
        Try
            VBLibrary.VB6Methods.DoEvents6()
            If Not supValidaCampo(mskcdAlmoxarifado) Then
                Exit Sub
            End If

            ' An empty or zero code means all warehouses.
            If (String.IsNullOrEmpty(mskcdAlmoxarifado.Text)) Or (Val(mskcdAlmoxarifado.Text) = 0) Then
                lbldsAlmoxarifado.Caption = "Todos"
            Else
                ' The warehouse is checked against the unit only when a unit has been entered; the
                ' helper fills glfMensagem with the reason for a refusal.
                If mskUnidadeGestora.Text <> "" And Val(mskcdAlmoxarifado.Text) <> 0 Then
                    If Not Global.CM.Comum.modCMUG.fugValidaAlmoxarifadoPorUGInformada(mskcdAlmoxarifado.Text, mskUnidadeGestora.Text, glfMensagem) Then
                        supSMsgBox(glfMensagem, vbExclamation)
                        supVoltaCampo(mskcdAlmoxarifado)
                        Exit Sub
                    End If
                End If

                ' An empty description is treated as "warehouse not found". The user's permission
                ' is checked only after the warehouse is known to exist.
                lbldsAlmoxarifado.Caption = [AS].Comum.modXLIB.funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)
                If lbldsAlmoxarifado.Caption = "" Then
                    supSMsgBox(("Almoxarifado não cadastrado."), vbExclamation)
                    supVoltaCampo(mskcdAlmoxarifado)
                    Exit Sub
                Else
                    If Not (Global.CM.Comum.modCMLIB.funPermissaoAlmoxarifado(mskcdAlmoxarifado.Text)) Then
                        supSMsgBox(("M0002 - Acesso não permitido a este almoxarifado!"), vbExclamation)
                        supVoltaCampo(mskcdAlmoxarifado)
                        Exit Sub
                    End If
                End If
            End If
        Catch
            supSMsgBox(supRetornaErroTraduzido([Err], True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Accepts an empty or zero code as all materials. Otherwise the product must exist and its
    ''' type must be 1; if not, focus goes back to the field.
    ''' </summary>
    Public Sub mskcdMaterial_Leave()
        '******************************************************************************
        'Subrotina..: mskcdMaterial_Leave
        'Objetivo...: Estabelece o código e o nome do Produto a ser divulgado
        '******************************************************************************
        Try
            If Not supValidaCampo(Me.mskcdMaterial) Then
                Exit Sub
            End If

            If (String.IsNullOrEmpty(mskcdMaterial.Text)) Or (Val(mskcdMaterial.Text) = 0) Then
                lbldaMaterial.Caption = "Todos"
            Else
                lbldaMaterial.Caption = [AS].Comum.modXLIB.funProcuraDaProduto(mskcdMaterial.Text, 1, 0)
                If lbldaMaterial.Caption = "" Then
                    supSMsgBox(("Produto não cadastrado."), vbExclamation)
                    supVoltaCampo(mskcdMaterial)
                    Exit Sub
                Else
                    If [AS].Comum.modPROCURA.funProcuraTpMaterial(mskcdMaterial.Text) <> 1 Then
                        supSMsgBox(("Produto não é material de consumo."), vbExclamation)
                        supVoltaCampo(mskcdMaterial)
                        Exit Sub
                    End If
                End If
            End If
        Catch
            supSMsgBox(supRetornaErroTraduzido([Err], True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Wraps the customer name in "&lt;@ ... @&gt;" as the report header parameter passed to
    ''' supInicializaRelatorio.
    ''' </summary>
    Private Function Parametros_Cab() As String
        Try
            Return "<@" & glbGenericas.NomeCliente & "@> "
        Catch
            supSMsgBox(supRetornaErroTraduzido([Err], True), vbCritical)
        End Try
    End Function

    Public Sub txtcdLocalFisico_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        '******************************************************************************
        'Subrotina..: txtcdLocalFisico_KeyDown
        'Objetivo...: Tratamento esperclar de algumas teclas, como a delete
        '******************************************************************************
        Try
            'Trata Delete
            If KeyCode = Keys.Delete Then
                ' Zeroing KeyCode cancels the Delete key. A substitute character is then sent with
                ' SendKeys, so the edit passes through the keystroke path of this masked field.
                KeyCode = 0
                SendKeys(CStr(VBLibrary.VB6VariantMethods.Chr6(255)), False)
            End If
        Catch
            supSMsgBox(supRetornaErroTraduzido([Err], True), vbCritical)
        End Try
    End Sub

    Public Sub txtcdLocalFisico_KeyPress(ByRef KeyAscii As Short)
        Try
            ' Every typed key goes through the shared mask routine with the physical-location
            ' mask, so the text stays in masked form.
            supDigitaMascara((Me.txtcdLocalFisico), KeyAscii, Global.CM.Comum.modCMLIB.glbMascLocalFisico)
        Catch
            supSMsgBox(supRetornaErroTraduzido([Err], True), vbCritical)
        End Try
    End Sub

    Public Sub txtcdLocalFisico_Leave()
        Dim locCodLocFisicoFiltro As Short
        Dim rdbLocFisico As VBLibrary.DAORecordset
        Try
            If Not supValidaCampo(Me.txtcdLocalFisico) Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(txtcdLocalFisico.Text) Then
                lbldsLocalFisico.Caption = "Todos"
            Else
                ' The typed code is completed with "0" to the full mask before lookup, so a
                ' partial entry is matched as a full code, and the field shows the completed
                ' value.
                txtcdLocalFisico.Text = supCompletaMascara((Me.txtcdLocalFisico.Text), Global.CM.Comum.modCMLIB.glbMascLocalFisico, "0")

                glbSQL = "SELECT * FROM LocalFisico "
                ' Unlike the report's prefix match, this is an exact match on the unmasked code,
                ' used to confirm the location exists and to show its description.
                glbSQL = glbSQL & " WHERE LocalFisico.cdLocalFisico = '" & Replace(supTiraMascara(Me.txtcdLocalFisico.Text, locCodLocFisicoFiltro), "'", "''") & "'"

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, rdbLocFisico) Then
                    Exit Sub
                End If

                If rdbLocFisico.EOF Then
                    supSMsgBox("Local Físico não cadastrado!", vbExclamation)
                    rdbLocFisico.Close()
                    supVoltaCampo(txtcdLocalFisico)
                    Exit Sub
                End If

                lbldsLocalFisico.Caption = rdbLocFisico("dsLocalFisico").Value
                rdbLocFisico.Close()
            End If
        Catch
            supSMsgBox(supRetornaErroTraduzido([Err], True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the owning form to the base controller; the sup* helpers reach it through
    ''' MyBase.Form.
    ''' </summary>
    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub

#Region "Controles"
    ''' <summary>
    ''' Backing fields for the control properties below. The form assigns them, and the handlers
    ''' above use them to read filters and show descriptions.
    ''' </summary>
    Private _mskcdAlmoxarifado As SUControls.ISUMask
    Private _mskcdMaterial As SUControls.ISUMask
    Private _txtcdLocalFisico As SUControls.ISUMask
    Private _mskUnidadeGestora As SUControls.ISUMask
    Private _sbbButtonBar As SUControls.ISUButtonBar

    Private _lbldaMaterial As SUControls.ISULabel
    Private _lbldsAlmoxarifado As SUControls.ISULabel
    Private _lbldsLocalFisico As SUControls.ISULabel


    Public Property mskcdMaterial As SUControls.ISUMask
        Get
            Return _mskcdMaterial
        End Get
        Set(ByVal value As SUControls.ISUMask)
            _mskcdMaterial = value
        End Set
    End Property
    Public Property txtcdLocalFisico As SUControls.ISUMask
        Get
            Return _txtcdLocalFisico
        End Get
        Set(ByVal value As SUControls.ISUMask)
            _txtcdLocalFisico = value
        End Set
    End Property
    Public Property mskUnidadeGestora As SUControls.ISUMask
        Get
            Return _mskUnidadeGestora
        End Get
        Set(ByVal value As SUControls.ISUMask)
            _mskUnidadeGestora = value
        End Set
    End Property
    Public Property sbbButtonBar As SUControls.ISUButtonBar
        Get
            Return _sbbButtonBar
        End Get
        Set(ByVal value As SUControls.ISUButtonBar)
            _sbbButtonBar = value
        End Set
    End Property
    Public Property lbldaMaterial As SUControls.ISULabel
        Get
            Return _lbldaMaterial
        End Get
        Set(ByVal value As SUControls.ISULabel)
            _lbldaMaterial = value
        End Set
    End Property
    Public Property lbldsAlmoxarifado As SUControls.ISULabel
        Get
            Return _lbldsAlmoxarifado
        End Get
        Set(ByVal value As SUControls.ISULabel)
            _lbldsAlmoxarifado = value
        End Set
    End Property
    Public Property lbldsLocalFisico As SUControls.ISULabel
        Get
            Return _lbldsLocalFisico
        End Get
        Set(ByVal value As SUControls.ISULabel)
            _lbldsLocalFisico = value
        End Set
    End Property

#End Region

End Class
