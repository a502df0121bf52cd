' Controller for a form that edits one clsCargo record, held in glfCargo and shared by all
' handlers. Form_Load calls Inicializa with 0 and hides Grava and Exclui. The first paint clears
' the form. Leaving the code field looks up the record and makes Grava visible. Grava and Exclui
' call Limpa only when they succeed. Load, paint, save and delete show any exception as a
' translated critical message box.
Imports [AS].Comum
Imports SULibrary

Public Class clrCadastroCargo

    Inherits SULibrary.SUControlador

    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' Set in Form_Load so that Form_Paint clears the form on the first paint only, not on every
    ''' repaint.
    ''' </summary>
    Private locPrimeiraVez As Boolean

    Public Property sbbButtonBar As SUControls.ISUButtonBar
    Public Property txtDescricao As SUControls.ISUMask
    Public Property mskCodigo As SUControls.ISUMask

    Private glfCargo As New Global.CM.Comum.clsCargo

    Public Sub Form_Load()

        Try
            locPrimeiraVez = True

            glfCargo.Inicializa(0)
            funMudaHelp(Me.Form)
            supTornaLabelTransparente(Me.Form)
            supAtribuiPermissaoBotoes(Me.Form)
            ' Both buttons stay hidden until mskCodigo_Leave has handled a code.
            Me.sbbButtonBar.Buttons("Exclui").Visible = False
            Me.sbbButtonBar.Buttons("Grava").Visible = False
            supCentralizaForm(Me.Form)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try

    End Sub

    Public Sub Form_Paint()

        Try

            If locPrimeiraVez Then
                locPrimeiraVez = False
                supLimpaForm(Me.Form)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try

    End Sub

    Public Sub sbbButtonBar_Grava()
        Try
            ' Returns without saving when the description is not filled in.
            If Not supCampoPreenchido(Me.txtDescricao) Then Exit Sub
            glfCargo.Descricao = Me.txtDescricao.Text

            ' The form is reset only when Grava returns True; otherwise the typed values stay on
            ' screen.
            If glfCargo.Grava() Then sbbButtonBar_Limpa()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)

        End Try
    End Sub

    ''' <summary>
    ''' This method has no Try block of its own. It puts the screen back to its start state and
    ''' zeroes both ID and Codigo on the held record.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()

        Me.sbbButtonBar.Buttons("Grava").Visible = False
        Me.sbbButtonBar.Buttons("Exclui").Visible = False
        Me.mskCodigo.Enabled = True
        Me.mskCodigo.Clear()
        Me.txtDescricao.Clear()
        glfCargo.ID = 0
        glfCargo.Codigo = 0
        Call supVoltaCampo(Me.mskCodigo)

    End Sub

    Public Sub mskCodigo_ButtonClick()

        Dim loc_Codigo As Integer

        ' Only a positive result is written to the field; zero or a negative value leaves the
        ' typed text unchanged.
        loc_Codigo = glfCargo.ConsultaF2()

        If loc_Codigo > 0 Then
            Me.mskCodigo.Text = loc_Codigo.ToString()
        End If

    End Sub

    Public Sub mskCodigo_Leave()

        If Not supValidaCampo(Me.mskCodigo) Then Exit Sub

        ' Empty text becomes 0 before the lookup. For example, "15" gives CInt 15, then
        ' RetornaID(15), and that ID goes to Inicializa.
        If glfCargo.Inicializa(glfCargo.RetornaID(CInt(IIf(String.IsNullOrEmpty(Me.mskCodigo.Text), 0, Me.mskCodigo.Text)))) Then
            Me.txtDescricao.Text = glfCargo.Descricao
            Me.sbbButtonBar.Buttons("Exclui").Visible = True
        Else
            ' An unknown non-empty code gives a warning and returns focus to the field with Grava
            ' still hidden. An empty code falls through, so Grava becomes available without a
            ' lookup.
            If Not String.IsNullOrEmpty(Me.mskCodigo.Text) Then
                supMsgBox("Cargo não cadastrado.", MsgBoxStyle.Exclamation, "")
                Call supVoltaCampo(Me.mskCodigo)
                Exit Sub
            End If
        End If

        ' The code field stays locked until Limpa enables it again.
        Me.mskCodigo.Enabled = False
        Me.sbbButtonBar.Buttons("Grava").Visible = True

    End Sub

    Public Sub sbbButtonBar_Exclui()
        Try
            ' As with Grava, the reset happens only when Exclui returns True.
            If glfCargo.Exclui() Then sbbButtonBar_Limpa()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)

        End Try

    End Sub

End Class
