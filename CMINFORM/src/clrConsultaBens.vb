' Looks up a fixed-asset product (tpMaterial = 2) by code and shows its description, abbreviation,
' reduced class, unit of measure and block flag. Form_Load resets the controls, and Form_Paint
' clears the form once, on the first paint only. The code field's button picks a code from a
' lookup and tabs on. Leaving the field checks that the code exists as an asset. Consulta fills
' the labels and locks the code field and button. Limpa unlocks them and clears everything for a
' new lookup.
#Region "Option Explicit"
Option Explicit On
#End Region

Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports [AS].Comum.modPROCURA
Imports [AS].Comum.modXLIB
Imports VisualBasic6_Support
Imports VBLibrary

Public Class clrConsultaBens
    Inherits SULibrary.SUControlador


    ''' <summary>
    ''' Used as a Boolean flag: -1 (True) from Form_Load until the first Form_Paint sets it to 0.
    ''' </summary>
    Private locPrimeiraVez As Short

    '=========================================================================
    Public Property mskcdProduto As SUControls.ISUMask
    Public Property sbbButtonBar As SUControls.ISUButtonBar
    Public Property lbldsProduto As SUControls.ISULabel
    Public Property lbldaProduto As SUControls.ISULabel
    Public Property lbldsClassificacao As SUControls.ISULabel
    Public Property lbldsUnidadeMedida As SUControls.ISULabel
    Public Property chkBloqueio As SUControls.ISUCheckBox

#Region "Button Click"

    '--------------------------------------------------------------------
    Public Sub sbbButtonBar_Consulta()
        Dim locRsProd As VBLibrary.DAORecordset
        If supCampoPreenchido(mskcdProduto) Then
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

            ' Val reads only leading numeric characters, so "12a" queries code 12 and non-numeric
            ' text queries 0; the result is concatenated into the SQL as a literal.
            glbSQL = "SELECT * FROM Produto WHERE cdMaterial = " & CLng(Val(mskcdProduto.Text))
            glbSQL = glbSQL & " AND tpMaterial = 2"

            ' Labels are filled only when the recordset opens and holds a row.
            If (supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.SSUMA_RECORDSET_OPEN_KEYSET, glbPlataforma, locRsProd)) Then
                ' EOF straight after opening means no row matched, either because the code is
                ' absent or because it is not tpMaterial 2. The pointer is restored and the
                ' recordset closed before leaving.
                If locRsProd.EOF Then
                    supSMsgBox("Produto não cadastrado ou não é Bem Patrimonial.", vbExclamation)
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                    locRsProd.Close()
                    Exit Sub
                End If
                lbldsProduto.Caption = CStr(locRsProd.Fields("dsMaterial").Value)
                lbldaProduto.Caption = CStr(locRsProd.Fields("daMaterial").Value)
                lbldsClassificacao.Caption = funProcuraClasseRedBens(CInt(locRsProd.Fields("cdClasseReduzido").Value))
                lbldsUnidadeMedida.Caption = funProcuraDsUnidadeMedida(CShort(locRsProd.Fields("cdUnidadeMedida").Value))
                ' A null inBloqueio counts as 0 and leaves the box unchecked; any nonzero value
                ' checks it.
                chkBloqueio.Value = IIf(CBool(If(IsNull(locRsProd.Fields("inBloqueio")), 0, locRsProd.Fields("inBloqueio").Value)), SUControls.SUValueCheckBoxEnum.SUChecked, SUControls.SUValueCheckBoxEnum.SUUnChecked)

                ' Locking the code and the button keeps the shown data tied to one product until
                ' Limpa re-enables them through InicializaObjetos.
                sbbButtonBar.Buttons.Item("Consulta").Enabled = False
                mskcdProduto.Enabled = False

                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                locRsProd.Close()
            End If
        End If

    End Sub


    '--------------------------------------------------------------------
    Public Sub mskcdProduto_ButtonClick()
        Try

            ' funConsultaTabela leaves the chosen code in glbItemSelect; an empty value means
            ' nothing was picked, and the field is left unchanged.
            Call funConsultaTabela(41, "", False)
            If (glbItemSelect = "") Then
            Else
                mskcdProduto.Text = CStr(glbItemSelect)
                ' Tabbing away fires mskcdProduto_Leave, so a picked code is validated the same
                ' way as a typed one.
                SendKeys("{TAB}", False)
            End If

        Catch err_mskcdProduto_ButtonClick As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    '--------------------------------------------------------------------
    Public Sub sbbButtonBar_Limpa()
        Try

            InicializaObjetos()

            supVoltaCampo(mskcdProduto)

        Catch err_sbbButtonBar_Limpa As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

#End Region

#Region "Form"

    '-----------------------------------------------------------------
    Public Sub Form_Load()
        Try

            ' -1 is True, so the first Form_Paint clears the form.
            locPrimeiraVez = -1

            Call funMudaHelp(Form)

            'Centraliza o Form na Tela
            Call supCentralizaForm(Form)

            Call InicializaObjetos()

            Call supAtribuiPermissaoBotoes(Form)

        Catch err_Form_Load As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    '-----------------------------------------------------------------
    Public Sub Form_Paint()
        Try

            ' Only the first paint clears the form; later repaints keep what the user typed.
            If locPrimeiraVez Then
                locPrimeiraVez = 0
                supLimpaForm(Form)
            End If

        Catch err_Form_Paint As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

#End Region

#Region "Rotinas"

    '--------------------------------------------------------------------
    Private Sub InicializaObjetos()
        Try

            ' Undoes the locking done by a successful Consulta.
            sbbButtonBar.Buttons.Item("Consulta").Enabled = True
            mskcdProduto.Enabled = True
            mskcdProduto.Clear()
            lbldsProduto.Caption = ""
            lbldaProduto.Caption = ""
            lbldsClassificacao.Caption = ""
            lbldsUnidadeMedida.Caption = ""
            chkBloqueio.Checked = False

        Catch err_InicializaObjetos As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

#End Region

    Public Sub mskcdProduto_Leave()
        On Error GoTo TrataErro

        ' If validation fails, the handler stops without looking up the description.
        If supValidaCampo(mskcdProduto) = False Then
            Exit Sub
        End If

        If supCampoPreenchido(mskcdProduto) Then

            ' CInt converts the raw text here, unlike the Val used in Consulta, so non-numeric
            ' text raises an error that goes to TrataErro. An empty description means the product
            ' was not found as type 2.
            lbldsProduto.Caption = funProcuraDsProduto(CInt(mskcdProduto.Text), 2)
            If lbldsProduto.Caption = "" Then
                supSMsgBox("Produto não cadastrado ou não é Bem Patrimonial.", vbExclamation)
                supVoltaCampo(mskcdProduto)
            Else
                ' On success, focus moves to the button bar, ready for Consulta.
                supVoltaCampo(sbbButtonBar)
            End If

        End If

        Exit Sub

TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub
    '--------------------------------------------------------------------
    Sub New(ByVal parForm As SUControls.ISUForm)
        ' Passes the form to the SUControlador base constructor.
        MyBase.New(parForm)
    End Sub

End Class
