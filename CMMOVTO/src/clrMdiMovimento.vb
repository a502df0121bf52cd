' Menu controller for a stock-movement MDI window: each public handler answers one menu item or
' status-bar panel and opens the matching screen. The handlers all read the shared mnuMenu
' property, so the caller must assign the clicked item to it before invoking a handler. Most go
' through funTrataMenu, which checks authorization, loads the function's permissions and logs the
' access, and only when it returns True do they hand supAbreForm a lambda that shows the form. A
' few handlers set a global between the gate and the opening. A timer handler sends a trivial
' query to the database connections once three minutes have passed.
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SULibrary.modSUFORMS
Imports [AS].Comum.modXLIB
Imports [AS].Comum.modTrataErrosCompat
Imports SUControls

Public Class clrMdiMovimento
    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' Backing field for the menu item the handlers act on. It is passed unchanged to the
    ''' authorization, permission, log and form-opening calls, so it must hold the item being
    ''' handled before any handler runs.
    ''' </summary>
    Private _mnuMenu As SUControls.ISUMenu

    Public Property mnuMenu() As SUControls.ISUMenu
        Get
            mnuMenu = _mnuMenu
        End Get
        Set(ByVal Value As SUControls.ISUMenu)
            _mnuMenu = Value
        End Set
    End Property

    ''' <summary>
    ''' Only forwards the owning form to SUControlador. No menu is assigned here, so mnuMenu stays
    ''' Nothing until a caller sets it.
    ''' </summary>
    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    Public Sub mnuAcertoData_Click()

        Try
            ' Most handlers follow this shape. The form is only referenced inside the lambda, so
            ' nothing about it is touched when the gate returns False.
            If funTrataMenu(mnuMenu) = False Then Exit Sub
            supAbreForm(mnuMenu, Sub() frmAcertoDataValidade.Show(0, Nothing))
        Catch e As Exception
            ' Inside a Catch, VB fills the Err object with the caught exception, so the translated
            ' message describes e even though e is never read. The same pattern closes nearly
            ' every handler below.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub mnuAltReqPen_Click()

        Try
            If funTrataMenu(mnuMenu) = False Then Exit Sub
            supAbreForm(mnuMenu, Sub() frmAlteraReqPendente.Show(0, Nothing))
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub mnuBaixaInservivel_Click()

        Try

            If funTrataMenu(mnuMenu) = False Then Exit Sub
            supAbreForm(mnuMenu, Sub() frmBaixaInservivel.Show(0, Nothing))
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub mnuConferencia_Click()

        Try
            If funTrataMenu(mnuMenu) = False Then Exit Sub
            supAbreForm(mnuMenu, Sub() frmConferencia.Show(0, Nothing))
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub mnuManutValor_Click()

        Try
            ' Checks authorization and logs directly instead of using funTrataMenu, so
            ' supLePermissoesFuncao is never called before this screen opens.
            If supVerificaAutorizacao(mnuMenu, "") = False Then Exit Sub
            supLog(mnuMenu, "")
            supAbreForm(mnuMenu, Sub() frmManuValorCompra.Show(0, Nothing))
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub mnuCancelRecebeTr_Click()
        Try
            If funTrataMenu(mnuMenu) = False Then Exit Sub
            supAbreForm(mnuMenu, Sub() frmCancelaRecebimentoTransferencia.Show(0, Nothing))
        Catch e As Exception
            ' Unlike the other handlers, a failure here goes to ExibeException rather than to the
            ' translated message box.
            ExibeException(Nothing)

        End Try
    End Sub
    Public Sub mnuRecebeTransferencia_Click()
        Try
            If funTrataMenu(mnuMenu) = False Then Exit Sub
            supAbreForm(mnuMenu, Sub() frmConfirmaTransferencia.Show(0, Nothing))
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub mnuSolicitaTransferencia_Click()
        Try
            If funTrataMenu(mnuMenu) = False Then Exit Sub
            supAbreForm(mnuMenu, Sub() frmSolicitaTransferencia.Show(0, Nothing))

        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub mnuSolicitaTransf_Click()
        Try
            If funTrataMenu(mnuMenu) = False Then Exit Sub

            ' Copies the menu item's help context id into a global after the gate passes and
            ' before the form opens, so it is already in place while the form loads.
            ' mnuSolicitaTransferencia opens the same form without this step and leaves whatever
            ' id was stored last.
            glbContextIDFuncao = mnuMenu.HelpContextID

            supAbreForm(mnuMenu, Sub() frmSolicitaTransferencia.Show(0, Nothing))
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Gate shared by most handlers. It returns True only when authorization passes and both the
    ''' permission read and the log write complete. A denial returns the initial False without a
    ''' message. An error in any step jumps to TrataErro, shows the translated message and also
    ''' returns False, so callers simply exit.
    ''' </summary>
    Public Function funTrataMenu(ByVal pMenu As Object) As Boolean
        On Error GoTo TrataErro
        funTrataMenu = False
        If supVerificaAutorizacao(pMenu, "") = False Then Exit Function
        supLePermissoesFuncao(pMenu)
        supLog(pMenu, "")
        funTrataMenu = True
        Exit Function
TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Function
        Resume
    End Function
    Public Sub mnuAcerto_Click()
        Try
            If funTrataMenu(mnuMenu) = False Then Exit Sub
            supAbreForm(mnuMenu, Sub() frmAcertoVenc.Show(0, Nothing))
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub mnuDefinicaoRelatorios_Click()
        Try
            If funTrataMenu(mnuMenu) = False Then Exit Sub
            ' Opens the form directly with mode 1, the VB6 value for modal display, instead of
            ' going through supAbreForm with mode 0 as the other screens do.
            frmDefinicaoRelatorio.Show(1, Nothing)
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub mnuDevNota_Click()
        Try
            If funTrataMenu(mnuMenu) = False Then Exit Sub
            supAbreForm(mnuMenu, Sub() frmDevolucaoNota.Show(0, Nothing))
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub mnuDevRequisicao_Click()
        Try
            If funTrataMenu(mnuMenu) = False Then Exit Sub
            supAbreForm(mnuMenu, Sub() frmDevolucaoRequisicao.Show(0, Nothing))
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub mnuDigNota_Click()
        Try
            If funTrataMenu(mnuMenu) = False Then Exit Sub
            supAbreForm(mnuMenu, Sub() frmNota.Show(0, Nothing))
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub mnuDoacao_Click()
        Try
            If funTrataMenu(mnuMenu) = False Then Exit Sub
            supAbreForm(mnuMenu, Sub() frmDoacao.Show(0, Nothing))
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub mnuDReqAFcetil_Click()
        Try
            If funTrataMenu(mnuMenu) = False Then Exit Sub
            supAbreForm(mnuMenu, Sub() frmRequisicaoAF.Show(0, Nothing))
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub mnuDReqBens_Click()
        Try
            If funTrataMenu(mnuMenu) = False Then Exit Sub
            supAbreForm(mnuMenu, Sub() frmRequisicaoBens.Show(0, Nothing))
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub mnuDReqMaterial_Click()
        Try
            If funTrataMenu(mnuMenu) = False Then Exit Sub
            ' Set only after the gate passes and before the form opens. Nothing here resets it, so
            ' the value remains for any later reader; mnuEntrega stores the same value.
            glbParametro = "GARTATOR"
            supAbreForm(mnuMenu, Sub() frmRequisicao.Show(0, Nothing))
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub mnuDReqObras_Click()
        Try
            If funTrataMenu(mnuMenu) = False Then Exit Sub
            supAbreForm(mnuMenu, Sub() frmRequisicaoObras.Show(0, Nothing))
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub mnuEntrega_Click()
        Try
            If funTrataMenu(mnuMenu) = False Then Exit Sub
            glbParametro = "GARTATOR"
            supAbreForm(mnuMenu, Sub() frmEntregaMaterial.Show(0, Nothing))
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub mnuEntregaAFcetil_Click()
        Try
            If funTrataMenu(mnuMenu) = False Then Exit Sub
            supAbreForm(mnuMenu, Sub() frmEntregaMaterialAF.Show(0, Nothing))
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub mnuEquivalenciaFontes_Click()
        Try
            If funTrataMenu(mnuMenu) = False Then Exit Sub
            ' Same direct mode-1 opening as mnuDefinicaoRelatorios, bypassing supAbreForm.
            frmEquivalenciaFontes.Show(1, Nothing)
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub mnuImplantaSaldo_Click()
        Try
            If funTrataMenu(mnuMenu) = False Then Exit Sub
            supAbreForm(mnuMenu, Sub() frmSaldo.Show(0, Nothing))
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub mnuInventarioAlmoxarifado_Click()
        Try
            If funTrataMenu(mnuMenu) = False Then Exit Sub
            supAbreForm(mnuMenu, Sub() frmInventario.Show(0, Nothing))
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub mnuPedBens_Click()
        Try
            If funTrataMenu(mnuMenu) = False Then Exit Sub
            supAbreForm(mnuMenu, Sub() frmPedidoBens.Show(0, Nothing))
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub mnuPedMaterial_Click()
        Try
            If funTrataMenu(mnuMenu) = False Then Exit Sub
            supAbreForm(mnuMenu, Sub() frmPedido.Show(0, Nothing))
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub mnuPedObras_Click()
        Try
            If funTrataMenu(mnuMenu) = False Then Exit Sub
            supAbreForm(mnuMenu, Sub() frmPedidoObras.Show(0, Nothing))
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub mnuRecepcaoBens_Click()
        Try
            If funTrataMenu(mnuMenu) = False Then Exit Sub
            supAbreForm(mnuMenu, Sub() frmNotaBens.Show(0, Nothing))
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub mnuRecepcaoObras_Click()
        Try
            If funTrataMenu(mnuMenu) = False Then Exit Sub
            supAbreForm(mnuMenu, Sub() frmNotaObras.Show(0, Nothing))
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub mnuTransfere_Click()
        Try
            If funTrataMenu(mnuMenu) = False Then Exit Sub

            ' As in mnuSolicitaTransf, the help context id is published before frmTransferencia
            ' opens.
            glbContextIDFuncao = mnuMenu.HelpContextID

            supAbreForm(mnuMenu, Sub() frmTransferencia.Show(0, Nothing))
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub mnuTransfereGlobal_Click()
        Try
            If funTrataMenu(mnuMenu) = False Then Exit Sub

            supAbreForm(mnuMenu, Sub() frmTransferenciaGlobal.Show(0, Nothing))
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub mnuTransfereLocalFisico_Click()
        Try
            If funTrataMenu(mnuMenu) = False Then Exit Sub

            supAbreForm(mnuMenu, Sub()
                                     ' Builds a fresh instance rather than using the default form,
                                     ' so the operation type and the MDI child flag are set before
                                     ' Show displays it.
                                     Dim lodForm As New frmTransferenciaLocalFisico
                                     With lodForm
                                         .TipoOperacao = "LOCALFISICO"
                                         .MDIChild = True
                                         .Show(0, Nothing)
                                     End With
                                 End Sub)
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub mnuVisualizacaoRelatorios_Click()
        Try
            Dim lodImpressao As SULibrary.clsImpressao = New SULibrary.clsImpressao
            ' Only authorization and logging precede the report viewer; no permissions are read
            ' for this item. The printing object is created first and its reference is dropped
            ' after the viewer call returns.
            If supVerificaAutorizacao(mnuMenu, "") = False Then Exit Sub
            supLog(mnuMenu, "")
            lodImpressao.ApresentaVisualizacaoRelatorio()
            lodImpressao = Nothing
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub timDataHora_Timer()
        ' Static keeps the last check time across ticks. It starts as the default Date, which the
        ' first branch treats as unset.
        Static timDataHoraTag As Date
        Try
            ' Platform 1 never issues a query. On any other platform, the first tick only records
            ' the time.
            If glbPlataforma <> 1 Then

                If timDataHoraTag = Nothing Then
                    timDataHoraTag = Now
                ElseIf VBLibrary.VB6VariantMethods.DateDiff6("n", timDataHoraTag, Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) >= 3 Then
                    If glbPlataforma = 2 Then
                        ' The recordset result is ignored; the call only makes the server answer a
                        ' trivial query.
                        If supCreateRecordset("SELECT @@VERSION", 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.tpUpDownSnapShot, glbPlataforma) Then
                        End If
                    ElseIf glbPlataforma = 3 Then
                        ' The two connections each receive the same trivial query, one after the
                        ' other.
                        glbDataBaseODBC.Execute("SELECT * FROM DUAL", 64)
                        glbDataBaseODBCLC.Execute("SELECT * FROM DUAL", 64)
                    End If
                    ' The reset also runs when the platform is neither 2 nor 3, so the
                    ' three-minute window restarts without any query being sent.
                    timDataHoraTag = Now
                End If
            End If
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mnuParamUsuario_Click()
        ' Reuses the status-bar panel path with the "Almox" name, so this menu item and that panel
        ' open the same parameters screen.
        stbMDI_PanelClick("Almox")
    End Sub

    Public Sub stbMDI_PanelClick(ByVal name As String)
        Try
            ' Any other panel name falls through and does nothing.
            If name = "Almox" Or name = "OrgaoPadrao" Then
                ' Repeats funTrataMenu's steps inline. Errors here reach the Catch below instead
                ' of funTrataMenu's own handler, and a denial exits without a message.
                If supVerificaAutorizacao(mnuMenu, "") = False Then Exit Sub
                supLePermissoesFuncao(mnuMenu)
                supLog(mnuMenu, "")
                supAbreForm(mnuMenu, Sub()
                                         FrmParametrosUsuario.Show(0, Nothing)
                                         ' Raises the default form instance above the other
                                         ' windows after it is shown.
                                         FrmParametrosUsuario.BringToFront()
                                     End Sub)

            End If
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

End Class
