' Handles focus-leave events for a consumption-quota form, turning a typed quantity or value into
' a new entry. Each handler runs a chain of guard checks and returns at the first one that fails.
' Only when every check passes does it call IncluiNovaLinha and clear the field that triggered it.
' Any exception is caught and shown as a translated critical message box rather than passed up to
' the form.
Partial Public Class clrCotasConsumo
    Inherits SULibrary.SUControlador


#Region "Variaveis de uso geral"

    Private locLocalizacaoPai As String = ""

    Private locLocal As String = ""
    Private locClasse As String = ""

    Private locString As String = ""


#End Region

    Public WithEvents chkTodosMeses As SUControls.ISUCheckBox

    Public WithEvents lblReduzido As SUControls.ISULabel

    Public WithEvents Label1 As SUControls.ISULabel

    Public WithEvents picPagina1 As SUControls.ISUPictureBox

    Public WithEvents picPagina2 As SUControls.ISUPictureBox

    Public WithEvents picPagina3 As SUControls.ISUPictureBox

    Public WithEvents picPagina4 As SUControls.ISUPictureBox

    Public WithEvents tgrHistorico As SUControls.ISUGrid

    Public WithEvents chkTodosMaterial As SUControls.ISUCheckBox

    Public WithEvents chkTodosClassificacao As SUControls.ISUCheckBox


    ''' <summary>
    ''' Passes the owning form to the base controller, which the handlers depend on to reach the
    ''' form's controls.
    ''' </summary>
    Public Sub New(ByVal parForm As SUControls.ISUForm)

        MyBase.New(parForm)

    End Sub


#Region "Procedimentos"

    ''' <summary>
    ''' Only validates the location description. Nothing else follows whether the check passes or
    ''' fails.
    ''' </summary>
    Public Sub TxtDsLocalizacao_Leave()
        Try

            If (SULibrary.modSULIB.supValidaCampo((txtdsLocalizacao))) = False Then Exit Sub

        Catch
            SULibrary.modSULIB.supSMsgBox(SULibrary.modSULIB.supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub txtQuantidade_Leave()
        Try

            ' Val gives 0 for blank or non-numeric text, such as "" or "abc", so no line is added
            ' without a product code.
            If Val(mskcdProduto.Text) = 0 Then Exit Sub

            ' A result of 0 is treated as a failed check. The checks run in order: quantity valid,
            ' product filled, then quantity filled.
            If SULibrary.modSULIB.supValidaCampo(txtQuantidade) = 0 Then Exit Sub

            If SULibrary.modSULIB.supCampoPreenchido(mskcdProduto) = 0 Then Exit Sub

            If SULibrary.modSULIB.supCampoPreenchidoTab(txtQuantidade, picPaginaPrincipal, 0) = 0 Then Exit Sub

            IncluiNovaLinha()

            ' Clearing after adding leaves the field empty for the next entry.
            txtQuantidade.Clear()

        Catch
            SULibrary.modSULIB.supSMsgBox(SULibrary.modSULIB.supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub


    Public Sub txtValor_Leave()
        Try

            ' Trim means a classification code made only of spaces also counts as blank.
            If Trim(TxtCdClassificacao.Text) = "" Then Exit Sub

            If SULibrary.modSULIB.supValidaCampo(txtValor) = 0 Then Exit Sub

            If SULibrary.modSULIB.supCampoPreenchido(txtValor) = 0 Then Exit Sub

            ' Reached only when the classification is present and the value is both valid and
            ' filled.
            IncluiNovaLinha()

            txtValor.Clear()

        Catch
            SULibrary.modSULIB.supSMsgBox(SULibrary.modSULIB.supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

#End Region

End Class
