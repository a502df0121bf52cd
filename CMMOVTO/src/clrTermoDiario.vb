' Shows and edits the opening and closing terms and page number stored for the current inventory
' in ParametrosInventario. Form_Load marks the form with the "#LIMPAR#" tag, and the first
' Form_Paint clears that tag, clears the form and fills the fields from the database, so the data
' loads once and not on every repaint. Both term fields share one Return-key counter that is reset
' on entering each field and caps typed line breaks at 15. Leaving the opening term copies it into
' an empty closing term.
Imports SULibrary
Imports [AS].Comum
Imports CM.Comum

Public Class clrTermoDiario
    Inherits SULibrary.SUControlador

#Region " ** Variaveis Locais ** "
    ''' <summary>
    ''' Recordset used only inside Form_Paint and closed there after the fields are read.
    ''' </summary>
    Private snpTermo As VBLibrary.DAORecordset
    ''' <summary>
    ''' Counts Return keys typed since the current term field was entered; shared by both term
    ''' fields.
    ''' </summary>
    Private locNrEnters As Int16
#End Region

#Region " ** Comandos Nativos do Uniflex ** "
    Public Shadows Sub sbbButtonBar_Limpa()
        On Error GoTo TrataErro
        txtTermoAbertura.Clear()
        txtTermoEncerramento.Clear()
        supVoltaCampo(txtTermoAbertura)
        Exit Sub
TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    Public Shadows Sub Form_Load()
        On Error GoTo TrataErro 'DO NOT REMOVE

        supTornaLabelTransparente(Form)
        supAtribuiPermissaoBotoes(Form)
        funMudaHelp(Form)
        supCentralizaForm(Form)

        ' The tag tells Form_Paint to load once; it is cleared on first paint.
        Form.Tag = "#LIMPAR#"
        Form.Enabled = True

        Exit Sub 'DO NOT REMOVE
TrataErro: 'DO NOT REMOVE
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)  'DO NOT REMOVE THIS LINE
    End Sub

    Public Shadows Sub Form_Paint()
        On Error GoTo TrataErro 'DO NOT REMOVE

        If Form.Tag = "#LIMPAR#" Then
            Form.Tag = ""
            supLimpaForm(Form)

            glbSQL = "select * from ParametrosInventario where cdInventario = " & glbcdInventario
            ' If the recordset cannot be opened, the fields stay empty and the caption below is
            ' not updated.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, supRecordsetConexaoLeitura, glbPlataforma, snpTermo) Then Exit Sub

            ' With no row for this inventory, the fields keep the values left by supLimpaForm; &
            ' "" turns null columns into empty text.
            If Not snpTermo.EOF Then
                txtTermoAbertura.Text = snpTermo("dsTermoAbertura").Value & ""
                txtTermoEncerramento.Text = snpTermo("dsTermoEncerramento").Value & ""
                mskNrPagina.Text = snpTermo("nrPagina").Value & ""
            End If

            snpTermo.Close()

            ' A code of zero selects the plural caption; text that CDbl cannot convert raises an
            ' error handled by TrataErro.
            If CDbl(mskcdAlmoxarifado.Text) = 0 Then
                Label8.Caption = "@5 - Almoxarifados do Inventário"
            Else
                Label8.Caption = "@5 - Almoxarifado do Inventário"
            End If
        End If

        Exit Sub 'DO NOT REMOVE
TrataErro: 'DO NOT REMOVE
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)  'DO NOT REMOVE THIS LINE
    End Sub

    Public Shadows Sub mskNrPagina_Leave()
        On Error GoTo TrataErro
        supValidaCampo(mskNrPagina)
        Exit Sub
TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    Public Shadows Sub txtTermoAbertura_Enter()
        On Error GoTo TrataErro 'DO NOT REMOVE

        locNrEnters = 0

        Exit Sub
TrataErro:  'DO NOT REMOVE THIS LINE
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    Public Shadows Sub txtTermoAbertura_KeyPress(ByRef KeyAscii As Short)
        On Error GoTo TrataErro 'DO NOT REMOVE
        If KeyAscii = vbKeyReturn Then locNrEnters += 1

        ' Example: the 16th Return typed since entering the field shows the message and KeyAscii =
        ' 0 discards the key, as does every later Return in that visit.
        If KeyAscii = vbKeyReturn AndAlso locNrEnters > 15 Then
            supSMsgBox("Termo Não pode ter mais do que 15 linhas.", vbExclamation)
            KeyAscii = 0
        End If

        Exit Sub
TrataErro:  'DO NOT REMOVE THIS LINE
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    Public Shadows Sub txtTermoAbertura_Leave()
        On Error GoTo TrataErro 'DO NOT REMOVE

        ' Only an empty closing term is overwritten, so closing text the user already typed is
        ' kept.
        If String.IsNullOrEmpty(txtTermoEncerramento.Text) = True Then txtTermoEncerramento.Text = txtTermoAbertura.Text

        Exit Sub
TrataErro:  'DO NOT REMOVE THIS LINE
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    Public Shadows Sub txtTermoEncerramento_Enter()
        On Error GoTo TrataErro 'DO NOT REMOVE
        ' Resetting here gives each field its own count of 15, since the counter is shared.
        locNrEnters = 0

        Exit Sub
TrataErro:  'DO NOT REMOVE THIS LINE
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    Public Shadows Sub txtTermoEncerramento_KeyPress(ByRef KeyAscii As Short)
        On Error GoTo TrataErro 'DO NOT REMOVE

        If KeyAscii = vbKeyReturn Then locNrEnters += 1

        If KeyAscii = vbKeyReturn AndAlso locNrEnters > 15 Then
            supSMsgBox("Termo Não pode ter mais do que 15 linhas.", vbCritical)
            KeyAscii = 0
        End If

        Exit Sub
TrataErro:  'DO NOT REMOVE THIS LINE
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub
#End Region

#Region " ** Construtores / Destrutores ** "
    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub
#End Region

#Region " ** Controls ** "
    ''' <summary>
    ''' Bound to the form's controls by the hosting form; they must be set before the handlers run.
    ''' </summary>
    Public Property mskcdAlmoxarifado As SUControls.ISUMask

    Public Property msknrLivro As SUControls.ISUMask

    Public Property mskNrPagina As SUControls.ISUMask

    Public Property txtTermoEncerramento As SUControls.ISUMask

    Public Property txtTermoAbertura As SUControls.ISUMask

    Public Property sbbButtonBar As SUControls.ISUButtonBar

    Public Property Label8 As SUControls.ISULabel
#End Region
End Class
