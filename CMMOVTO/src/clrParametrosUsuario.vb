' Drives the form where the user views and changes three defaults: warehouse, requesting organ
' (location) and project. Form_Load copies the global defaults into the three masks and looks up
' their descriptions. Each ButtonClick opens a lookup, copies the chosen code into its mask and
' sends TAB, so the matching Leave handler validates the code just as it would a typed one. The
' Leave handlers check that the code exists; the warehouse and organ handlers also check access
' and return focus on the first failure. sbbButtonBar_Grava writes the values back to the globals
' and to the glbPerfil profile, then saves and reloads the profile.
Option Strict Off
Option Explicit On

Imports System.Math
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports CM.Comum
Imports CM.Comum.modCMLIB
Imports CM.Comum.modCMSQL
Imports CM.Comum.clsAlmoxarifado
Imports CM.Comum.modMENUS
Imports [AS].Comum.modPROCURA
Imports [AS].Comum.modXLIB
Imports SUControls

Public Class clrParametrosUsuario
    Inherits SUControlador
    ''' <summary>
    ''' Shown when the warehouse has no description, both on load and when the field is left empty.
    ''' </summary>
    Public Const Almoxarifado_Nao_Parametrizado As String = "Almoxarifado não parametrizado"
    Public Property sbbButtonBar As ISUButtonBar
    Public Property mskcdAlmoxarifado As ISUMask
    Public Property mskcdLocalReduzido As ISUMask
    Public Property mskcdProjeto As ISUMask
    Public Sub Form_Load()
        Dim objAlmoxarifado As New clsAlmoxarifado

        supAtribuiPermissaoBotoes(Form)
        supTornaLabelTransparente(Form)

        Form.Text = String.Format("Parâmetros do Usuário {0}", glbnmUsuario)

        ' A failing lookup jumps to the Catch, so the fields after it keep whatever they held
        ' before.
        Try
            mskcdAlmoxarifado.Text = CStr(glbcdAlmoxarifadoPadrao)

            Call objAlmoxarifado.Inicializa(glbcdAlmoxarifadoPadrao)

            ' A Nothing description after Inicializa is treated as an unconfigured default rather
            ' than as an error.
            If objAlmoxarifado.dsAlmoxarifado Is Nothing Then
                mskcdAlmoxarifado.Description = Almoxarifado_Nao_Parametrizado
            Else
                mskcdAlmoxarifado.Description = objAlmoxarifado.dsAlmoxarifado
            End If
            objAlmoxarifado = Nothing

            mskcdLocalReduzido.Text = CStr(glbcdOrgaoPadrao)
            ' The lookup result starts with one marker character that mskcdLocalReduzido_Leave
            ' tests for "S". Mid from position 2 keeps only the name, so an empty result gives an
            ' empty description, which is replaced below.
            mskcdLocalReduzido.Description = Mid(funProcuraLocalizacao_CM(glbcdOrgaoPadrao, 0, "TODOS"), 2)

            If mskcdLocalReduzido.Description = "" Then
                mskcdLocalReduzido.Description = "Não parametrizado"
            End If

            mskcdProjeto.Text = CStr(glbcdProjetoPadrao)
            mskcdProjeto.Description = funProcuraDsProjeto(glbcdProjetoPadrao)
            If mskcdProjeto.Description = "" Then
                mskcdProjeto.Description = "Não parametrizado"
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskcdAlmoxarifado_ButtonClick()
        Try
            Call funConsultaTabela(62, "", False)

            ' Only a non-empty glbItemSelect counts as a selection, so an empty one leaves the
            ' mask unchanged.
            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = glbItemSelect
                ' TAB moves focus out of the mask, which fires mskcdAlmoxarifado_Leave and
                ' validates the chosen code.
                Call SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskcdAlmoxarifado_Leave()
        Dim objAlmoxarifado As New clsAlmoxarifado
        Dim dsMotivo As String

        Try
            If supValidaCampo(mskcdAlmoxarifado) = False Then
                Exit Sub
            End If

            ' An empty field is accepted as having no default warehouse; sbbButtonBar_Grava then
            ' stores Val("") = 0.
            If String.IsNullOrEmpty(mskcdAlmoxarifado.Text) Then
                mskcdAlmoxarifado.Description = Almoxarifado_Nao_Parametrizado
                Exit Sub
            End If

            ' CShort raises an error for non-numeric text or values above 32767, and that error
            ' goes to the Catch.
            Call objAlmoxarifado.Inicializa(CShort((mskcdAlmoxarifado.Text)))
            If objAlmoxarifado.EOF Then
                supSMsgBox("Almoxarifado não cadastrado.", vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If

            ' Checks run in this order: existence, user access, then the transfer-warehouse rule.
            ' The first failure shows a message and puts focus back on the field.
            If funPermissaoAlmoxarifado(CShort((mskcdAlmoxarifado.Text))) = False Then
                supSMsgBox("Acesso não permitido a este almoxarifado.", vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If

            ' dsMotivo is passed in and then shown as the message when the call returns True.
            If objAlmoxarifado.EhAlmoxarifaTransferencia(dsMotivo) Then
                supSMsgBox(dsMotivo, vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If

            ' The description changes only after every check has passed, so a rejected code keeps
            ' the old description.
            mskcdAlmoxarifado.Description = objAlmoxarifado.dsAlmoxarifado
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskcdLocalReduzido_ButtonClick()
        Try
            ' The current year goes into glbParametro before the lookup; the same year is passed
            ' later to funUsuarioXOrgaoVerificaPermissao.
            glbParametro = Year(Now)
            Call funConsultaTabela(53, "", False)

            If glbItemSelect <> "" Then
                mskcdLocalReduzido.Text = glbItemSelect
                Call SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskcdLocalReduzido_Leave()
        Dim strLocalizacao As String

        Try
            If supValidaCampo(mskcdLocalReduzido) = False Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(mskcdLocalReduzido.Text) Then
                mskcdLocalReduzido.Description = "Não parâmetrizado"
                Exit Sub
            End If

            ' The unstripped result is kept because its first character is tested below, after Mid
            ' has removed it from the description.
            strLocalizacao = funProcuraLocalizacao_CM(CInt(mskcdLocalReduzido.Text), 0, "TODOS")
            mskcdLocalReduzido.Description = Mid(strLocalizacao, 2)

            ' An empty name after stripping the marker means the organ code was not found.
            If mskcdLocalReduzido.Description = "" Then
                supSMsgBox("Órgão Requisitante não cadastrado.", vbExclamation)
                supVoltaCampo(mskcdLocalReduzido)
                Exit Sub
            End If

            '14/12/2009
            ' Se for um local sintético, não pode deixar o almoxarifado trabalhar;
            If Microsoft.VisualBasic.Left(strLocalizacao, 1) = "S" Then
                supSMsgBox("Não é possível utilizar Órgão Requisitante sintético.", vbExclamation)
                supVoltaCampo(mskcdLocalReduzido)
                Exit Sub
            End If

            ' Access is checked for this organ code together with the current year, passed as
            ' text.
            If Not funUsuarioXOrgaoVerificaPermissao(CInt(mskcdLocalReduzido.Text), CStr(Year(Now))) Then
                'Usuário sem permissão para o uso do órgão requisitante
                supSMsgBox("Usuário " & glbnmUsuario & " sem permissão para uso deste Órgão Requisitante.", vbExclamation)
                supVoltaCampo(mskcdLocalReduzido)
                Exit Sub
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskcdProjeto_ButtonClick()
        Try
            Call funConsultaTabela(19, "", False)

            If glbItemSelect <> "" Then
                mskcdProjeto.Text = glbItemSelect
                Call SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskcdProjeto_Leave()
        Try
            If supValidaCampo(mskcdProjeto) = False Then
                Exit Sub
            End If

            ' An empty project code is accepted as having no default project.
            If String.IsNullOrEmpty(mskcdProjeto.Text) Then
                mskcdProjeto.Description = "Não parâmetrizado"
                Exit Sub
            End If

            ' CShort limits the project code to the Short range; larger values go to the Catch.
            mskcdProjeto.Description = funProcuraDsProjeto(CShort(mskcdProjeto.Text))

            If mskcdProjeto.Description = "" Then
                supSMsgBox("Projeto não cadastrado.", vbExclamation)
                supVoltaCampo(mskcdProjeto)
                Exit Sub
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub sbbButtonBar_Grava()
        ' The save button is disabled while saving; the Finally block enables it again on every
        ' exit, including the Exit Sub calls.
        sbbButtonBar.Buttons("Grava").Enabled = False

        Try
            ' Val turns empty or non-numeric text into 0, so a cleared field saves as 0. CShort
            ' overflow above 32767 goes to the Catch before anything is stored.
            glbcdAlmoxarifadoPadrao = CShort(Val(mskcdAlmoxarifado.Text))
            glbcdOrgaoPadrao = CShort(Val(mskcdLocalReduzido.Text))
            glbcdProjetoPadrao = CShort(Val(mskcdProjeto.Text))

            ' A failed Configura only shows a message; the remaining keys, Grava and the reload
            ' still run.
            If Not glbPerfil.Configura("Almoxarifado_padrao", "global", mskcdAlmoxarifado.Text) Then
                supSMsgBox("Erro na gravação do parâmentro.", vbExclamation)
            End If

            If Not glbPerfil.Configura("Orgao_padrao", "global", mskcdLocalReduzido.Text) Then
                supSMsgBox("Erro na gravação do parâmentro.", vbExclamation)
            End If

            If Not glbPerfil.Configura("Projeto_Padrao", "global", mskcdProjeto.Text) Then
                supSMsgBox("Erro na gravação do parâmentro.", vbExclamation)
            End If

            ' The profile is saved first and then reloaded for the current user under "global", so
            ' the in-memory profile matches what was stored.
            Call glbPerfil.Grava(sbbButtonBar.Menu)
            Call glbPerfil.Inicializa(glbCdUsuario, "global")

            ' Only in the desktop environment is the main status bar refreshed and the form
            ' closed; elsewhere the form stays open.
            If supAmbienteDesktop() Then
                ' Atualizar dados na tela principal...
                mdiPrincipal.Atualiza_StatusBar()

                supFechaForm(Form)
            End If

            Exit Sub
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        Finally
            sbbButtonBar.Buttons("Grava").Enabled = True
        End Try
    End Sub

    Public Sub Form_Paint()

    End Sub

    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

End Class
