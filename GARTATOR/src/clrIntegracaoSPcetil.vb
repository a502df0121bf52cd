' A settings form controller that lets the user enable an integration and choose a path for the
' file the path dialog labels SPcetil.INI. Form_Load fills the GARMETIX name into captions and
' sets a first-paint flag, so the first Paint calls subLimpaForm to read saved parameters from
' IntegraParametrosCMSP. The checkbox shows or hides the path frame. The path button hands the
' shared glbPathDatabase global to a picker dialog and restores it afterwards. Form_Unload closes
' any open recordsets.
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports SULibrary
Imports SUControls
Imports [AS].Comum
Imports CM.Comum
Imports VBLibrary
Partial Public Class clrIntegracaoSPcetil
    Inherits SUControlador

    Public Property chkUtilizaIntegracao As ISUCheckBox
    Public Property txtdsCaminho As ISUMask
    Public Property fraUtilizaIntegracao As ISUFrame
    Public Property sbbButtonBar As ISUButtonBar
    Public Property glfMsgIntegracao As Boolean
    Private snpIntegracaoCM As DAORecordset
    Private snpIntegracaoSP As DAORecordset

    ''' <summary>
    ''' Set in Form_Load and cleared on the first Paint, so saved values load once rather than on
    ''' every repaint.
    ''' </summary>
    Private locPrimeiraVez As Boolean
    Private glbNomeBaseSP As String = ""

    '------------------------------------------------------------------------------------------
    'CM - SP 
    'SOMENTE GARMETIX
    Public Sub chkUtilizaIntegracao_Click()
        Try
            ' Value 1 means checked; any other value hides the path frame.
            If chkUtilizaIntegracao.Value = 1 Then
                fraUtilizaIntegracao.Visible = True
            Else
                fraUtilizaIntegracao.Visible = False
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub txtdsCaminho_ButtonClick()
        Try

            VB6Methods.DoEvents6()
            glbParametro = ""
            ' The current glbPathDatabase is saved in glbParametro because the dialog returns its
            ' choice through the same global; both exit paths restore it, leaving the global
            ' unchanged.
            glbParametro = glbPathDatabase
            Dim frm = New frmPathDatabase()
            frm.lblNmBanco.Text = "SPcetil.INI"
            frm.Show(1)
            supFechaForm(frm)

            ' An empty global after the dialog is taken as no selection, and the field keeps its
            ' old text.
            If glbPathDatabase = "" Then
                glbPathDatabase = glbParametro
                Exit Sub
            End If

            txtdsCaminho.Text = glbPathDatabase
            glbPathDatabase = glbParametro
            ' Moves focus onward as if the user pressed Tab.
            SendKeys("{TAB}", False)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Private Sub subLimpaForm()
        Try
            chkUtilizaIntegracao.Enabled = True
            ' The form is reset before loading, so a missing row leaves the box unchecked and the
            ' frame hidden.
            chkUtilizaIntegracao.Value = False
            fraUtilizaIntegracao.Visible = False

            'pega os dados da Integra com CM e SP
            glbSQL = "SELECT * FROM IntegraParametrosCMSP"
            If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Suplementar, glbPlataforma, snpIntegracaoCM) Then
                If snpIntegracaoCM.EOF Then
                    ' With no row in the table, focus returns to the checkbox.
                    supVoltaCampo(chkUtilizaIntegracao)
                Else
                    ' Only the first row is read, and only idIntegracao 2 checks the box and fills
                    ' the path; other values leave the reset state.
                    If snpIntegracaoCM("idIntegracao").Value = 2 Then
                        chkUtilizaIntegracao.Value = 1
                        txtdsCaminho.Text = snpIntegracaoCM("dsCaminho").Value
                    End If

                End If

                snpIntegracaoCM.Close()
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    '------------------------------------------------------------------------------------------

    Public Sub New(parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    Public Sub Form_Load()
        Try

            ' String.Format fills a {0} placeholder in the caption with GARMETIX; a caption
            ' without one is unchanged.
            Form.Text = String.Format(Form.Text, "GARMETIX")
            chkUtilizaIntegracao.Text = String.Format(chkUtilizaIntegracao.Text, "GARMETIX")

            funMudaHelp(Form)
            supAtribuiPermissaoBotoes(Form)
            supCentralizaForm(Form)

            locPrimeiraVez = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub Form_Paint()
        Try

            If locPrimeiraVez Then
                locPrimeiraVez = False
                subLimpaForm()
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub Form_Unload(ByRef Cancel As Short)
        Try
            If snpIntegracaoCM IsNot Nothing Then
                snpIntegracaoCM.Close()
            End If

            If snpIntegracaoSP IsNot Nothing Then
                snpIntegracaoSP.Close()
            End If

        Catch ex As Exception
            supTrataErro(Err, Nothing)
        End Try
    End Sub

    Public Sub txtdsCaminho_Leave()
        Try
            ' If validation fails, the field is not marked as filled.
            If Not supValidaCampo(txtdsCaminho) Then
                Exit Sub
            End If

            supCampoPreenchido(txtdsCaminho)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

End Class
