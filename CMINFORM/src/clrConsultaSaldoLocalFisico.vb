' Drives a query screen that lists stock balances per physical location, filtered by management
' unit, almoxarifado, material and physical-location code. Each filter field has a lookup button
' that fills the field from the shared glbItemSelect and then sends TAB, so the field's Leave
' handler validates it and loads its description. The Consulta button picks a query type from
' which of material and location are filled and calls funConsultaClassificacao. That function
' queries balances almoxarifado by almoxarifado and fills the array locLocalFisico. The grid holds
' no data of its own here: its Fetch handler reads every cell from that array, so the array and
' the grid's Rows are changed together. Limpa restores the editable state that a successful query
' locks.
Option Strict Off
Option Explicit On

Imports System.Data.SqlTypes
Imports CM.Comum.modCMLIB
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SULibrary.modSUGRID

Public Class clrConsultaSaldoLocalFisico
    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' Backs the grid cells. InicializaCampos and funConsultaClassificacao reset it with ReDim (0)
    ''' and also empty the grid. Form_Load only sizes it so that UBound works before any query runs.
    ''' </summary>
    Private locLocalFisico() As Global.CM.Comum.typLocalFisicoMaterial

    ''' <summary>
    ''' A Short used as a VB flag. Form_Load sets it to -1 (True), and Form_Paint sets it to 0 after
    ''' clearing the form once, so later repaints leave the user's input alone.
    ''' </summary>
    Private locPrimeiraVez As Short 'Indica se é a primeira vez que está sendo dado
    'o paint no form
    Private locMensagem As String = ""

    ''' <summary>
    ''' Only the Fetch handler below is wired with Handles; the other handlers are public subs named
    ''' after their control and event.
    ''' </summary>
    Public WithEvents mskcdAlmoxarifado As SUControls.ISUMask
    Public WithEvents mskcdMaterial As SUControls.ISUMask
    Public WithEvents txtcdLocalFisico As SUControls.ISUMask
    Public WithEvents trgSaldoLocalFisico As SUControls.ISUGrid
    Public WithEvents mskUnidadeGestora As SUControls.ISUMask
    Public WithEvents sbbButtonBar As SUControls.ISUButtonBar
    Public WithEvents lbldaMaterial As SUControls.ISULabel
    Public WithEvents lbldsAlmoxarifado As SUControls.ISULabel
    Public WithEvents lbldsLocalFisico As SUControls.ISULabel

    ''' <summary>
    ''' The form passed in goes to the base controller, and the handlers reach it through Me.Form.
    ''' </summary>
    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' Lookup 78 fills glbItemSelect. It is tested with IsNull because every lookup handler resets
    ''' it to Null after use.
    ''' </summary>
    Public Sub mskUnidadeGestora_ButtonClick( )

        Try

            'Chama a rotina de Consulta 
            Global.AS.Comum.modXLIB.funConsultaTabela(78, "", False)

            'Verifica se alguma Unidade foi retornada 
            If Not IsNull(SULibrary.modSULIB.glbItemSelect) Then

                'Carrega o código da Unidade que foi retornado 
                mskUnidadeGestora.Text = SULibrary.modSULIB.glbItemSelect
                ' Resetting to Null keeps the next lookup from reading this value as a fresh
                ' selection.
                SULibrary.modSULIB.glbItemSelect = VBLibrary.VB6VariantMethods.Null6

                'Simula um TAB para que o sistema dispare os eventos 
                'de validação do campo para carregar a descrição 
                modRotinas.SendKeys("{TAB}", False)
            End If

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub mskUnidadeGestora_Leave()

        Try
            'Verifica se o campo foi preenchido 
            If supValidaCampo(mskUnidadeGestora) Then
                ' An empty unit still reaches the Enabled = False below, so leaving the field
                ' blank also locks it until InicializaCampos enables it again.
                If mskUnidadeGestora.Text <> "" Then

                    'Verifica a permissão do usuario preencher com a Unidade escolhida 
                    If Not Global.CM.Comum.modCMUG.fugValidaPermissaoUG(glbCdUsuario, Trim(mskUnidadeGestora.Text), True) Then
                        ' When permission is denied, focus goes back and the exit skips locking
                        ' the field, so the user can enter another unit.
                        supVoltaCampo(mskUnidadeGestora)
                        Exit Sub
                    End If

                    'Carrega a descrição da Unidade 
                    mskUnidadeGestora.Description = Global.CM.Comum.modCMUG.FunRetornaDsUnidadeGestora(mskUnidadeGestora.Text)

                End If
                'Desabilita o controle 
                mskUnidadeGestora.Enabled = False

            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub


    ''' <summary>
    ''' Only material and location decide the query type. Unit and almoxarifado are applied by
    ''' funConsultaClassificacao to its first query in every case. Example: material 123 with no
    ''' location gives MATERIAL.
    ''' </summary>
    Public Sub sbbButtonBar_Consulta( )
        Dim strTipoConsulta As String = ""

        Try
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

            If mskcdMaterial.Text <> "" Then
                If txtcdLocalFisico.Text <> "" Then
                    strTipoConsulta = "MATERIALLOCALFISICO"
                Else
                    strTipoConsulta = "MATERIAL"
                End If
            Else
                If txtcdLocalFisico.Text <> "" Then
                    strTipoConsulta = "LOCALFISICO"
                Else
                    strTipoConsulta = "TODOS"
                End If
            End If
            trgSaldoLocalFisico.Enabled = True


            ' The function returns only 0 or -1. Not on a Short is bitwise, so only those two
            ' values behave as false and true in this test.
            If Not funConsultaClassificacao(strTipoConsulta) Then

                VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
                supSMsgBox("Não existe saldo para a seleção!", vbExclamation)
                ' A query with no rows clears the whole form, filters included, not just the grid.
                supLimpaForm(Me.Form)

                Exit Sub
            Else
                supVoltaCampo(trgSaldoLocalFisico)
                ' After a successful query, the filters and the Consulta button stay disabled
                ' until Limpa calls InicializaCampos.
                sbbButtonBar.Buttons("Consulta").Enabled = False
                mskcdMaterial.Enabled = False
                mskcdAlmoxarifado.Enabled = False
                txtcdLocalFisico.Enabled = False

            End If

            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Catch
            ' The cursor is reset on the error path too, because an exception skips the normal
            ' reset after the If.
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub


    Public Sub mskcdAlmoxarifado_ButtonClick( )
        Try

            ' The trimmed unit code is handed to the almoxarifado lookup through the shared
            ' glbCondicaoSQL before the call.
            Global.AS.Comum.modXLIB.glbCondicaoSQL = Trim(mskUnidadeGestora.Text)

            ' Chamando rotina de ajuda
            Global.AS.Comum.modXLIB.funConsultaTabela(16, "", False)

            ' Apresentando o item escolhido.
            If glbItemSelect <> "" Then

                mskcdAlmoxarifado.Text = glbItemSelect

                glbItemSelect = VBLibrary.VB6VariantMethods.Null6

                ' Incluindo teclas "TAB" para a validação do campo.
                modRotinas.SendKeys("{TAB}", False)

            End If

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub txtcdLocalFisico_ButtonClick()
        Try

            Global.AS.Comum.modXLIB.funConsultaTabela(45, "", False)

            If glbItemSelect <> "" Then

                ' The code returned by the lookup is formatted with the same location mask that
                ' KeyPress enforces on typed input.
                txtcdLocalFisico.Text = supEditaMascara(glbItemSelect, Global.CM.Comum.modCMLIB.glbMascLocalFisico)

                glbItemSelect = VBLibrary.VB6VariantMethods.Null6

                modRotinas.SendKeys("{TAB}", False)

            End If

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskcdMaterial_ButtonClick()
        Try
            Global.AS.Comum.modXLIB.funConsultaTabela(12, "", False)

            ' Apresentando o item escolhido.
            If glbItemSelect <> "" Then

                mskcdMaterial.Text = glbItemSelect

                glbItemSelect = VBLibrary.VB6VariantMethods.Null6

                ' Incluindo teclas "TAB" para a validação do campo.
                modRotinas.SendKeys("{TAB}", False)

            End If

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub sbbButtonBar_Limpa()
        Try
            InicializaCampos()

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub Form_Load()
        Try
            Global.AS.Comum.modXLIB.funMudaHelp(Me.Form)

            supCentralizaForm(Me.Form)

            ' A one-slot array lets UBound and Fetch work before any query has run.
            ReDim locLocalFisico(0)

            supTornaLabelTransparente(Me.Form)


            supAtribuiPermissaoBotoes(Me.Form)

            ' Setando a variavel
            locPrimeiraVez = -1

            'O controle MaskEdBox em Web reconhece apenas a máscara "?" o que muda 
            'é apenas a interpretação da mesma para Desktop e para Web.
            'Dessa forma para Web é necessário definir a máscara através de código.
            If Not supAmbienteDesktop() Then
                txtcdLocalFisico.Mask = Global.CM.Comum.modCMLIB.glbMascLocalFisico
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try


    End Sub

    Public Sub Form_Paint()

        ' locPrimeiraVez is a Short set to -1 in Form_Load. With Option Strict Off, comparing it
        ' with True matches -1, so the first paint clears the form and then sets the flag to 0.
        Try
            'Verifica se é a primeirs vez
            If locPrimeiraVez = True Then

                ' Limpando a variável
                locPrimeiraVez = 0
                supLimpaForm(Me.Form)

            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub


    ''' <summary>
    ''' Returns -1 only when locLocalFisico has grown past index 1. It returns 0 on no rows, on a
    ''' failed recordset and on an exception, so the caller treats every failure as no balance. It
    ''' runs one query for the almoxarifados with balance, then one query per almoxarifado for its
    ''' location balances, handing each result with the array to subMontaTrueGridLocalFisico.
    ''' </summary>
    Private Function funConsultaClassificacao(ByVal parTipoConsulta As String) As Short

        Dim rdoSaldoLocalFisico As VBLibrary.DAORecordset
        Dim rdoLocalFisico As VBLibrary.DAORecordset     'Local Físico
        Dim shtLocalFisico As Short 'Indice do Saldo do Local Físico

        Try

            funConsultaClassificacao = 0

            'Inicialização dos Arrays
            ReDim locLocalFisico(0)


            ' The grid is emptied first so that a failed or empty query leaves no rows from an
            ' earlier search.
            trgSaldoLocalFisico.Rows = 0
            trgSaldoLocalFisico.Refresh(0)

            'Carregando todos os almoxarifados com saldo
            glbSQL = "SELECT SLF.cdalmoxarifado "
            glbSQL = glbSQL & " FROM SaldoLocalFisico SLF, Almoxarifado AL "
            ' The GROUP BY added below reduces this to one row per almoxarifado code.
            glbSQL = glbSQL & " WHERE SLF.cdAlmoxarifado = AL.cdAlmoxarifado"

            'Descobrindo os almoxarifados acessíveis para o usuário a que o material pediu
            glbSQL = glbSQL & " AND (SLF.cdAlmoxarifado IN"
            glbSQL = glbSQL & "  (SELECT PermissaoAlmoxarifado.cdAlmoxarifado FROM PermissaoAlmoxarifado"
            glbSQL = glbSQL & "   WHERE PermissaoAlmoxarifado.cdUsuario = " & CStr(glbCdUsuario) & ")"
            ' Rows with almoxarifado code 0 are kept whatever the user's permissions.
            glbSQL = glbSQL & "   OR SLF.cdAlmoxarifado = 0)"

            'Verifica se Unidade Gestora foi informada
            If Trim(mskUnidadeGestora.Text) <> "" Then
                ' Val turns the masked text into a number, so the code enters the SQL as a numeric
                ' literal, and text Val cannot read gives 0.
                glbSQL = glbSQL & " AND AL.cdUnidadeGestora = " & Val(mskUnidadeGestora.Text)
            End If

            'verifica se o almoxarifado foi selecionado
            If mskcdAlmoxarifado.Text <> "" Then
                glbSQL = glbSQL & " AND SLF.cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
            End If

            ' Almoxarifados come out in descending code order, and the loop hands their locations
            ' to the grid builder in that order.
            glbSQL = glbSQL & " GROUP BY SLF.cdAlmoxarifado ORDER BY SLF.cdAlmoxarifado DESC"

            ' supCreateRecordset reports success and returns the recordset through its last
            ' argument; only its Else branch acts.
            If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.Dynaset, glbPlataforma, rdoSaldoLocalFisico) Then
            Else

                funConsultaClassificacao = 0
                Exit Function
            End If
            ' If no permitted almoxarifado has a balance, the result is 0 and the caller shows its
            ' no-balance message.
            If rdoSaldoLocalFisico.EOF Then

                rdoSaldoLocalFisico.Close()
                funConsultaClassificacao = 0

                Exit Function
            End If

            ' Before the loop the array gets slots 0 and 1, and the running index starts at 1.
            ' Neither is reset between almoxarifados here, so whatever each pass adds stays for
            ' the grid.
            ReDim locLocalFisico(1)

            'Percorrendo todos os almoxarifados com saldo do material
            shtLocalFisico = 1


            Do While Not rdoSaldoLocalFisico.EOF

                'Carrega os Local(is) Físico(s) de cada Almoxarifado
                glbSQL = "SELECT LocalFisico.cdLocalFisico, LocalFisico.cdLocalFisicoReduzido,"
                glbSQL = glbSQL & " LocalFisico.nrNivel, LocalFisico.inNatureza,"
                glbSQL = glbSQL & " SaldoLocalFisico.cdMaterial,"
                glbSQL = glbSQL & " SUM(SaldoLocalFisico.sldQuantidade) AS SaldoQtdade,"
                glbSQL = glbSQL & " SUM(SaldoLocalFisico.sldValor) AS SaldoValor"

                ' Platform 3 gets the (+) outer join and single-quoted literals. Every other
                ' platform gets LEFT JOIN and a double-quoted S built with Chr(34). Both branches
                ' leave one parenthesis open, which the next shared line closes.
                If glbPlataforma = 3 Then
                    glbSQL = glbSQL & " FROM LocalFisico, SaldoLocalFisico"
                    glbSQL = glbSQL & " WHERE LocalFisico.cdLocalFisicoReduzido = SaldoLocalFisico.cdLocalFisicoReduzido(+)"

                    glbSQL = glbSQL & " AND (LocalFisico.inNatureza = 'S'"
                Else
                    glbSQL = glbSQL & " FROM LocalFisico LEFT JOIN SaldoLocalFisico ON"
                    glbSQL = glbSQL & " LocalFisico.cdLocalFisicoReduzido = SaldoLocalFisico.cdLocalFisicoReduzido "
                    glbSQL = glbSQL & " WHERE (LocalFisico.inNatureza = " & Chr(34) & "S" & Chr(34)
                End If

                ' The current almoxarifado code is read from the outer recordset on each pass.
                glbSQL = glbSQL & " OR SaldoLocalFisico.cdAlmoxarifado = " & rdoSaldoLocalFisico("cdAlmoxarifado").Value & ")"
                glbSQL = glbSQL & " AND LocalFisico.inNatureza = 'A'"
                glbSQL = glbSQL & " AND LocalFisico.cdLocalFisicoReduzido = SaldoLocalFisico.cdLocalFisicoReduzido"

                If parTipoConsulta = "MATERIAL" Or parTipoConsulta = "MATERIALLOCALFISICO" Then
                    glbSQL = glbSQL & " AND SaldoLocalFisico.cdMaterial = " & Val(mskcdMaterial.Text)
                End If

                If parTipoConsulta = "LOCALFISICO" Or parTipoConsulta = "MATERIALLOCALFISICO" Then
                    ' Single quotes in the unmasked code are doubled so the text stays inside the
                    ' SQL literal, and * is appended after it as the tail of the LIKE pattern.
                    glbSQL = glbSQL & " AND LocalFisico.cdLocalFisico LIKE '" & Replace(supTiraMascara(txtcdLocalFisico.Text, glbErro), "'", "''") & "*'"
                End If

                ' Each grouped row is one location and material, with its summed quantity and
                ' value.
                glbSQL = glbSQL & " GROUP BY LocalFisico.cdLocalFisico, "
                glbSQL = glbSQL & " LocalFisico.cdLocalFisicoReduzido, LocalFisico.nrNivel, "
                glbSQL = glbSQL & " LocalFisico.inNatureza, SaldoLocalFisico.cdMaterial "
                glbSQL = glbSQL & " ORDER BY LocalFisico.cdLocalFisico DESC"




                If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.Dynaset, glbPlataforma, rdoLocalFisico) Then

                Else

                    ' On failure the outer recordset is closed before returning 0.
                    rdoSaldoLocalFisico.Close()
                    funConsultaClassificacao = 0
                    Exit Function
                End If

                'Monta o TrueGrid com o saldo do Local Físico
                If (rdoLocalFisico.RecordCount > 0) Then

                    ' Empty location sets are skipped, so an almoxarifado with no matching rows
                    ' adds nothing.
                    Global.CM.Comum.modCMLIB.subMontaTrueGridLocalFisico(rdoLocalFisico, locLocalFisico, rdoSaldoLocalFisico("cdAlmoxarifado").Value, shtLocalFisico, -1)
                End If

                rdoLocalFisico.Close()

                'Movimenta para o próximo Almoxarifado
                rdoSaldoLocalFisico.MoveNext()

            Loop

            rdoSaldoLocalFisico.Close()

            ' Success requires the array to have grown beyond index 1. The grid then gets UBound +
            ' 1 rows, so UBound 5 gives 6 rows, and the cursor is placed on row 1.
            If UBound(locLocalFisico) > 1 Then
                trgSaldoLocalFisico.Rows = UBound(locLocalFisico) + 1
                trgSaldoLocalFisico.Refresh(0)
                If (trgSaldoLocalFisico.Rows > 0) Then
                    trgSaldoLocalFisico.RowIndex = 1
                End If
                funConsultaClassificacao = -1
            End If


        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            ' Errors are shown here and reported as 0, so the caller then also shows its
            ' no-balance message and clears the form.
            funConsultaClassificacao = 0
        End Try

    End Function

    ''' <summary>
    ''' Restores the state before a query. It clears every filter and its description, re-enables
    ''' the fields and the Consulta button that a query or the unit Leave disabled, empties the
    ''' array and the grid, and returns focus to the unit field.
    ''' </summary>
    Private Sub InicializaCampos()
        Try
            mskUnidadeGestora.Clear()
            mskUnidadeGestora.Enabled = True
            mskcdMaterial.Clear()
            lbldaMaterial.Caption = ""
            mskcdAlmoxarifado.Clear()
            lbldsAlmoxarifado.Caption = ""
            txtcdLocalFisico.Clear()
            lbldsLocalFisico.Caption = ""

            sbbButtonBar.Buttons("Consulta").Enabled = True
            mskcdMaterial.Enabled = True
            mskcdAlmoxarifado.Enabled = True
            txtcdLocalFisico.Enabled = True

            ReDim locLocalFisico(0)

            trgSaldoLocalFisico.Rows = 0
            trgSaldoLocalFisico.Refresh(0)

            trgSaldoLocalFisico.Enabled = True

            supVoltaCampo(mskUnidadeGestora)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskcdAlmoxarifado_Leave()
        Try
            ' DoEvents lets queued events run before the field is validated.
            VBLibrary.VB6Methods.DoEvents6()

            If Not supValidaCampo(mskcdAlmoxarifado) Then
                Exit Sub
            End If


            If String.IsNullOrEmpty(mskcdAlmoxarifado.Text) Then
                lbldsAlmoxarifado.Caption = "Todos"
            Else
                locMensagem = ""
                ' When a unit is filled and its text contains no 9999, the almoxarifado is
                ' validated against that unit, and the reason comes back in locMensagem. Otherwise
                ' only the existence of the almoxarifado's description is checked.
                If Not String.IsNullOrEmpty(mskUnidadeGestora.Text) AndAlso InStr(mskUnidadeGestora.Text, "9999", CompareMethod.Binary) = 0 Then
                    If Not Global.CM.Comum.modCMUG.fugValidaAlmoxarifadoPorUGInformada(mskcdAlmoxarifado.Text, mskUnidadeGestora.Text, locMensagem) Then
                        supSMsgBox(locMensagem, vbExclamation)
                        supVoltaCampo(mskcdAlmoxarifado)

                        Exit Sub
                    End If
                    lbldsAlmoxarifado.Caption = Global.AS.Comum.modXLIB.funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)
                Else

                    lbldsAlmoxarifado.Caption = Global.AS.Comum.modXLIB.funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)

                    If lbldsAlmoxarifado.Caption = "" Then
                        supSMsgBox("Almoxarifado não cadastrado.", vbExclamation)
                        supVoltaCampo(mskcdAlmoxarifado)
                        Exit Sub
                    End If
                End If

                ' Permission is checked after either branch, so an almoxarifado that exists but is
                ' not permitted still sends focus back.
                If Not Global.CM.Comum.modCMLIB.funPermissaoAlmoxarifado(mskcdAlmoxarifado.Text) Then
                    supSMsgBox("M0002 - Acesso não permitido a este almoxarifado!", vbExclamation)
                    supVoltaCampo(mskcdAlmoxarifado)
                End If
            End If
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskcdMaterial_Leave()
        Try

            If Not supValidaCampo(mskcdMaterial) Then
                Exit Sub
            End If


            ' Empty text, or any text Val reads as 0 such as 000, means all materials.
            If String.IsNullOrEmpty(mskcdMaterial.Text) Or Val(mskcdMaterial.Text) = 0 Then
                lbldaMaterial.Caption = "Todos"
            Else

                lbldaMaterial.Caption = Global.AS.Comum.modXLIB.funProcuraDaProduto(mskcdMaterial.Text, 1, 0)

                If lbldaMaterial.Caption = "" Then
                    supSMsgBox("Produto não cadastrado.", vbExclamation)
                    supVoltaCampo(mskcdMaterial)
                    Exit Sub
                End If

                ' Only product type 1 is accepted; the message names it consumable material.
                If Global.AS.Comum.modPROCURA.funProcuraTpMaterial(mskcdMaterial.Text) <> 1 Then
                    supSMsgBox("Produto não é material de consumo.", vbExclamation)
                    supVoltaCampo(mskcdMaterial)
                End If

            End If


        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub trgSaldoLocalFisico_CellChange()
        Try

            supTGCellChange(trgSaldoLocalFisico)

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Cells are read from the array back to front: Row maps to index UBound - Row + 1. With UBound
    ''' 4, row 1 shows entry 4 and row 4 shows entry 1. Columns other than 2 to 4 get no value here.
    ''' </summary>
    Public Sub trgSaldoLocalFisico_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgSaldoLocalFisico.Fetch

        Try


            Select Case col

                Case 2
                    Value = locLocalFisico(UBound(locLocalFisico) - Row + 1).LocalFisico


                Case 3

                    Value = locLocalFisico(UBound(locLocalFisico) - Row + 1).sldQuantidade

                Case 4

                    Value = locLocalFisico(UBound(locLocalFisico) - Row + 1).sldValor

            End Select


        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub trgSaldoLocalFisico_Enter()
        Try

            supTGGotFocus(trgSaldoLocalFisico)

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub txtcdLocalFisico_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        Try

            ' Zeroing KeyCode cancels the control's own Delete handling, and character 255 is sent
            ' in its place for the masked field to receive.
            If KeyCode = Keys.Delete Then
                KeyCode = 0
                modRotinas.SendKeys(CStr(VBLibrary.VB6VariantMethods.Chr6(255)), False)
            End If

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub txtcdLocalFisico_KeyPress(ByRef KeyAscii As Short)
        Try
            ' Each typed key is checked against the location mask, the same mask used to format
            ' lookup results.
            supDigitaMascara(txtcdLocalFisico, KeyAscii, Global.CM.Comum.modCMLIB.glbMascLocalFisico)

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub txtcdLocalFisico_Leave()

        Try
            If Not supValidaCampo(txtcdLocalFisico) Then
                Exit Sub
            End If

            ' An empty code means no location filter, so no lookup is done.
            If String.IsNullOrEmpty(txtcdLocalFisico.Text) Then
                Exit Sub
            End If

            ' The typed code is padded with 0 to the full mask. The field keeps the padded text,
            ' so the Consulta prefix filter later uses the full code.
            txtcdLocalFisico.Text = supCompletaMascara(txtcdLocalFisico.Text, Global.CM.Comum.modCMLIB.glbMascLocalFisico, "0")

            glbSQL = "SELECT * FROM LocalFisico "
            ' Exact match on the unmasked code, with single quotes doubled.
            glbSQL = glbSQL & " WHERE LocalFisico.cdLocalFisico = '" & Replace(supTiraMascara(txtcdLocalFisico.Text, glbErro), "'", "''") & "'"

            Dim rdoLocalFisico As VBLibrary.DAORecordset
            If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.Dynaset, glbPlataforma, rdoLocalFisico) Then
            Else
                Exit Sub
            End If
            ' An unknown code returns focus to the field, and the recordset is closed before
            ' leaving.
            If rdoLocalFisico.EOF Then
                supSMsgBox("Local Físico não cadastrado!", vbExclamation)
                supVoltaCampo(txtcdLocalFisico)
                rdoLocalFisico.Close()
                Exit Sub
            End If

            lbldsLocalFisico.Caption = rdoLocalFisico("dsLocalFisico").Value
            rdoLocalFisico.Close()

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

End Class
