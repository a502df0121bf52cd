' Forwards each report and help menu click on the main MDI window to the shared controller, and
' handles two side tasks: walking a native menu tree into a text file and periodically querying
' the open database connections. Every click handler follows the same two steps: it stores the
' clicked item in Controlador.mnuMenu and then calls the controller method of the same name, so
' the controller can see which item started the action. The menu walk recurses through submenus
' and writes one indented line per item to the open file FNum. The timer routine keeps the time of
' its last query in glfHoraUltimaConsulta between ticks.
Imports SULibrary
Imports [AS].Comum

Partial Class mdiPrincipal
    Inherits SUControls.SUMdiForm
    Implements SULibrary.ISUFormControlado(Of clrMdiInformacao)

    'Requerido pelo Windows Form Designer

    Private glfHoraUltimaConsulta As Object


    '-----------------------------------------------------------------------------------------------------------
    '--- Rotinas acionadas por Menus -------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------------------------------

    Private Sub mnuRelatorioAgencia_Click() Handles mnuRelatorioAgencia.Click
        ' The assignment must come before the call, because the controller method runs right away
        ' and may read mnuMenu. Any new handler should keep this order.
        Controlador.mnuMenu = mnuRelatorioAgencia
        Controlador.mnuRelatorioAgencia_Click()
    End Sub

    Private Sub mnuRelatorioBanco_Click() Handles mnuRelatorioBanco.Click
        Controlador.mnuMenu = mnuRelatorioBanco
        Controlador.mnuRelatorioBanco_Click()
    End Sub

    Private Sub mnuLivroRazao_Click() Handles mnuLivroRazao.Click
        Controlador.mnuMenu = mnuLivroRazao
        Controlador.mnuLivroRazao_Click()
    End Sub

    Private Sub mnuRelConsumoLote_Click() Handles mnuRelConsumoLote.Click
        Controlador.mnuMenu = mnuRelConsumoLote
        Controlador.mnuRelConsumoLote_Click()
    End Sub


    Private Sub mnuRelRequisiAgrupada_Click() Handles mnuRelRequisiAgrupada.Click
        Controlador.mnuMenu = mnuRelRequisiAgrupada
        Controlador.mnuRelRequisiAgrupada_Click()
    End Sub


    Private Sub mnuRelRequisicao_Click() Handles mnuRelRequisicao.Click
        Controlador.mnuMenu = mnuRelRequisicao
        Controlador.mnuRelRequisicao_Click()
    End Sub

    Private Sub mnuRequisicaoR_Click() Handles mnuRequisicaoR.Click
        Controlador.mnuMenu = mnuRequisicaoR
        Controlador.mnuRequisicaoR_Click()
    End Sub

    Private Sub mnuREstoqueMaximo_Click() Handles mnuREstoqueMaximo.Click
        Controlador.mnuMenu = mnuREstoqueMaximo
        Controlador.mnuREstoqueMaximo_Click()
    End Sub


    Private Sub mnuRFolha_Click() Handles mnuRFolha.Click
        Controlador.mnuMenu = mnuRFolha
        Controlador.mnuRFolha_Click()
    End Sub

    Private Sub mnuRForMaterial_Click() Handles mnuRForMaterial.Click
        Controlador.mnuMenu = mnuRForMaterial
        Controlador.mnuRForMaterial_Click()
    End Sub

    Private Sub mnuRFornecedor_Click() Handles mnuRFornecedor.Click
        Controlador.mnuMenu = mnuRFornecedor
        Controlador.mnuRFornecedor_Click()
    End Sub


    Private Sub mnuRHistoricoPreco_Click() Handles mnuRHistoricoPreco.Click
        Controlador.mnuMenu = mnuRHistoricoPreco
        Controlador.mnuRHistoricoPreco_Click()
    End Sub

    Private Sub mnuRInventario_Click() Handles mnuRInventario.Click
        Controlador.mnuMenu = mnuRInventario
        Controlador.mnuRInventario_Click()
    End Sub

    Private Sub mnuRLocalFisico_Click() Handles mnuRLocalFisico.Click
        Controlador.mnuMenu = mnuRLocalFisico
        Controlador.mnuRLocalFisico_Click()
    End Sub

    Private Sub mnuRLocalizacao_Click() Handles mnuRLocalizacao.Click
        Controlador.mnuMenu = mnuRLocalizacao
        Controlador.mnuRLocalizacao_Click()
    End Sub

    Private Sub mnuRLogradouro_Click() Handles mnuRLogradouro.Click
        Controlador.mnuMenu = mnuRLogradouro
        Controlador.mnuRLogradouro_Click()
    End Sub

    Private Sub mnuRMaterial_Click() Handles mnuRMaterial.Click
        Controlador.mnuMenu = mnuRMaterial
        Controlador.mnuRMaterial_Click()
    End Sub

    Private Sub mnuRMaterialF_Click() Handles mnuRMaterialF.Click
        Controlador.mnuMenu = mnuRMaterialF
        Controlador.mnuRMaterialF_Click()
    End Sub

    Private Sub mnuRMaterialVenc_Click() Handles mnuRMaterialVenc.Click
        Controlador.mnuMenu = mnuRMaterialVenc
        Controlador.mnuRMaterialVenc_Click()
    End Sub

    Private Sub mnuRMotivoMovimentacao_Click() Handles mnuRMotivoMovimentacao.Click
        Controlador.mnuMenu = mnuRMotivoMovimentacao
        Controlador.mnuRMotivoMovimentacao_Click()
    End Sub

    Private Sub mnuRMunicipio_Click() Handles mnuRMunicipio.Click
        Controlador.mnuMenu = mnuRMunicipio
        Controlador.mnuRMunicipio_Click()
    End Sub

    Private Sub mnuRNota_Click() Handles mnuRNota.Click
        Controlador.mnuMenu = mnuRNota
        Controlador.mnuRNota_Click()
    End Sub

    Private Sub mnuRObras_Click() Handles mnuRObras.Click
        Controlador.mnuMenu = mnuRObras
        Controlador.mnuRObras_Click()
    End Sub


    Private Sub mnuRPais_Click() Handles mnuRPais.Click
        Controlador.mnuMenu = mnuRPais
        Controlador.mnuRPais_Click()
    End Sub

    Private Sub mnuRPedido_Click() Handles mnuRPedido.Click
        Controlador.mnuMenu = mnuRPedido
        Controlador.mnuRPedido_Click()
    End Sub

    Private Sub mnuRPedidoMaterial_Click() Handles mnuRPedidoMaterial.Click
        Controlador.mnuMenu = mnuRPedidoMaterial
        Controlador.mnuRPedidoMaterial_Click()
    End Sub


    Private Sub mnuRPeriodo_Click() Handles mnuRPeriodo.Click
        Controlador.mnuMenu = mnuRPeriodo
        Controlador.mnuRPeriodo_Click()
    End Sub

    Private Sub mnuRPosicaoLogradouro_Click() Handles mnuRPosicaoLogradouro.Click
        Controlador.mnuMenu = mnuRPosicaoLogradouro
        Controlador.mnuRPosicaoLogradouro_Click()
    End Sub

    Private Sub mnuRProdutoSMovimento_Click() Handles mnuRProdutoSMovimento.Click
        Controlador.mnuMenu = mnuRProdutoSMovimento
        Controlador.mnuRProdutoSMovimento_Click()
    End Sub

    Private Sub mnuRProjeto_Click() Handles mnuRProjeto.Click
        Controlador.mnuMenu = mnuRProjeto
        Controlador.mnuRProjeto_Click()
    End Sub

    Private Sub mnuRSaldoLocalFisico_Click() Handles mnuRSaldoLocalFisico.Click
        Controlador.mnuMenu = mnuRSaldoLocalFisico
        Controlador.mnuRSaldoLocalFisico_Click()
    End Sub

    Private Sub mnuRSaldoMedio_Click() Handles mnuRSaldoMedio.Click
        Controlador.mnuMenu = mnuRSaldoMedio
        Controlador.mnuRSaldoMedio_Click()
    End Sub

    Private Sub mnuRSAlmoxarifado_Click() Handles mnuRSAlmoxarifado.Click
        Controlador.mnuMenu = mnuRSAlmoxarifado
        Controlador.mnuRSAlmoxarifado_Click()
    End Sub

    Private Sub mnuRSMaterial_Click() Handles mnuRSMaterial.Click
        Controlador.mnuMenu = mnuRSMaterial
        Controlador.mnuRSMaterial_Click()
    End Sub

    Private Sub mnuRSugestao_Click() Handles mnuRSugestao.Click
        Controlador.mnuMenu = mnuRSugestao
        Controlador.mnuRSugestao_Click()
    End Sub

    Private Sub mnuRSVirtual_Click() Handles mnuRSVirtual.Click
        Controlador.mnuMenu = mnuRSVirtual
        Controlador.mnuRSVirtual_Click()
    End Sub


    Private Sub mnuRTipoLogradouro_Click() Handles mnuRTipoLogradouro.Click
        Controlador.mnuMenu = mnuRTipoLogradouro
        Controlador.mnuRTipoLogradouro_Click()
    End Sub

    Private Sub mnuRUnidadeFederacao_Click() Handles mnuRUnidadeFederacao.Click
        Controlador.mnuMenu = mnuRUnidadeFederacao
        Controlador.mnuRUnidadeFederacao_Click()
    End Sub


    Private Sub mnuRUnidadeMedida_Click() Handles mnuRUnidadeMedida.Click
        Controlador.mnuMenu = mnuRUnidadeMedida
        Controlador.mnuRUnidadeMedida_Click()
    End Sub

    Private Sub mnuRValLocal_Click() Handles mnuRValLocal.Click
        Controlador.mnuMenu = mnuRValLocal
        Controlador.mnuRValLocal_Click()
    End Sub

    ''' <summary>
    ''' The About item goes through the same controller path as the report items, so this region is
    ''' not limited to reports.
    ''' </summary>
    Private Sub mnuSobre_Click() Handles mnuSobre.Click
        Controlador.mnuMenu = mnuSobre
        Controlador.mnuSobre_Click()
    End Sub

    Private Sub mnuTransferenciaR_Click() Handles mnuTransferenciaR.Click
        Controlador.mnuMenu = mnuTransferenciaR
        Controlador.mnuTransferenciaR_Click()
    End Sub

    Private Sub mnuVisualizacaoRelatorios_Click() Handles mnuVisualizacaoRelatorios.Click
        Controlador.mnuMenu = mnuVisualizacaoRelatorios
        Controlador.mnuVisualizacaoRelatorios_Click()
    End Sub

    '-----------------------------------------------------------------------------------------------------------
    '--- Procedimentos Adicionais ----------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------------------------------

    Private Sub ProcuraNíveisInferiores(ByVal lochWndMenu As Integer, ByVal locNível As Integer)

        ' Positions and indexes are Short. A menu or control list larger than Short's range would
        ' overflow these counters.
        Dim locPosicao As Short
        Dim locControle As Short
        Dim loTextoItem As VBLibrary.VB6FixedString
        ' The API call fills this fixed 50-character buffer in place. Only the text before the
        ' first null character is kept afterwards.
        loTextoItem = New VBLibrary.VB6FixedString(50)

        Try

            ' The nesting depth in locNível sets the indentation, and each recursive call handles
            ' one submenu level.
            For locPosicao = 0 To GetMenuItemCount(lochWndMenu)

                ' MF_BYPOSITION makes locPosicao a zero-based position, not a command id. The 50
                ' passed as the maximum length matches the size of the fixed string, so longer
                ' captions are cut short.
                If GetMenuString(lochWndMenu, locPosicao, loTextoItem.Value, 50, MF_BYPOSITION) > 0 Then
                    ' glbSQL is reused here as a line buffer. Each level adds five spaces before
                    ' the caption, cut at the null terminator. For example, an item named "Saldo"
                    ' at level 2 becomes ten spaces followed by "Saldo".
                    glbSQL = Space(locNível * 5) & Mid(loTextoItem.Value, 1, InStr(loTextoItem.Value, vbNullChar) - 1)
                    ' Controls6 is searched for a menu control whose caption, indented the same
                    ' way, matches exactly. Only the first match adds its Tag, giving a line such
                    ' as "          Saldo - X". Items with no match are written without a suffix.
                    For locControle = 0 To Controls6.Count - 1
                        If TypeOf Controls6.Item(locControle) Is VBLibrary.VB6Menu Then
                            If (Space((locNível * 5)) & Controls6.Item(locControle).Caption) = glbSQL Then
                                glbSQL = glbSQL & (" - " & Controls6.Item(locControle).Tag)
                                Exit For
                            End If
                        End If
                    Next locControle
                    ' One line is written for each item that has a caption, so a parent's line
                    ' always comes before the lines of its submenu.
                    VBLibrary.VB6FileMethods.FilePrintLine6(FNum, glbSQL)
                    ' The buffer is reset so that the next item's read starts from an empty
                    ' string.
                    loTextoItem.Value = ""
                End If
                ' A positive handle means the item at this position opens a submenu. That submenu
                ' is then walked one level deeper, which yields depth-first output.
                If GetSubMenu(lochWndMenu, locPosicao) > 0 Then
                    ProcuraNíveisInferiores(GetSubMenu(lochWndMenu, locPosicao), locNível + 1)
                End If
            Next locPosicao

        Catch ex As Exception

            ' The Try wraps the whole loop, so an error ends the walk of this level only. If this
            ' call was recursive, the caller's loop carries on with its next position.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' This routine only does work outside development runs and when glbPlataforma is not 1. When
    ''' it does run, it queries the database at most once every three minutes.
    ''' </summary>
    Private Sub timDataHora_Timer()

        On Error GoTo Tratar_Erro
        ' If the command line contains "#DESENVOLVIMENTO", the whole routine is skipped.
        If InStr(Command(), "#DESENVOLVIMENTO") <= 0 Then
            If glbPlataforma <> 1 Then
                ' On the first tick the field has not been set yet. That tick only records the
                ' current time, and no query runs.
                If glfHoraUltimaConsulta = "" Then
                    glfHoraUltimaConsulta = Now
                Else
                    ' DateDiff with "n" counts whole minutes. For example, with a last query at
                    ' 10:00, a tick at 10:02 gives 2 and does nothing, while a tick at 10:03 gives
                    ' 3 and runs the query.
                    If VBLibrary.VB6VariantMethods.DateDiff6("n", glfHoraUltimaConsulta, Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) >= 3 Then
                        If glbPlataforma = 2 Then
                            ' The If has no body, so the result is not used. Only the round trip
                            ' over glbDataBaseODBC matters here.
                            If supCreateRecordset("SELECT @@VERSION", 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma) Then
                            End If
                        ElseIf glbPlataforma = 3 Then
                            ' Platform 3 sends a trivial query on both connections,
                            ' glbDataBaseODBC and glbDataBaseODBCLC, and discards the results.
                            Call glbDataBaseODBC.Execute("SELECT * FROM DUAL", 64)
                            Call glbDataBaseODBCLC.Execute("SELECT * FROM DUAL", 64)
                        End If

                        ' The timestamp is reset even for platforms other than 2 or 3, where no
                        ' query was sent. The next check then waits another three minutes.
                        glfHoraUltimaConsulta = Now
                    End If
                End If
            End If
        End If
        ' Exit Sub keeps normal flow from falling into the error block below.
        Exit Sub

Tratar_Erro:
        ' The error is translated into a message before it is shown as critical.
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        ' Resume Next continues with the statement after the failing one, so the message is shown
        ' once for each failing statement.
        Resume Next

    End Sub


    ''' <summary>
    ''' This handler's name does not match its menu item. The controller method called is the one
    ''' named after the handler (SuMenu5), not after mnu20TCERJ.
    ''' </summary>
    Private Sub SuMenu5_Click() Handles mnu20TCERJ.Click
        Controlador.mnuMenu = mnu20TCERJ
        Controlador.SuMenu5_Click()
    End Sub

    ''' <summary>
    ''' As above, mnu21TCERJ is sent to the controller method SuMenu2_Click.
    ''' </summary>
    Private Sub SuMenu2_Click() Handles mnu21TCERJ.Click
        Controlador.mnuMenu = mnu21TCERJ
        Controlador.SuMenu2_Click()
    End Sub

    ''' <summary>
    ''' mnu22_26TCERJ is sent to the controller method SuMenu3_Click.
    ''' </summary>
    Private Sub SuMenu3_Click() Handles mnu22_26TCERJ.Click
        Controlador.mnuMenu = mnu22_26TCERJ
        Controlador.SuMenu3_Click()
    End Sub

    ''' <summary>
    ''' The two TCERJ_2017 items use the usual rule, where the controller method has the same name
    ''' as the handler.
    ''' </summary>
    Private Sub mnuTCERJ_2017_Click() Handles mnuTCERJ_2017.Click
        Controlador.mnuMenu = mnuTCERJ_2017
        Controlador.mnuTCERJ_2017_Click()
    End Sub

    Private Sub mnuAnexosTCERJ_2017_Click() Handles mnuAnexosTCERJ_2017.Click
        Controlador.mnuMenu = mnuAnexosTCERJ_2017
        Controlador.mnuAnexosTCERJ_2017_Click()
    End Sub

    Private Sub mnuRelConsumoCentroC_Click() Handles mnuRelConsumoCentroC.Click
        Controlador.mnuMenu = mnuRelConsumoCentroC
        Controlador.mnuRelConsumoCentroC_Click()
    End Sub

    ''' <summary>
    ''' There is no Handles clause here, so this method does not run when the form is activated
    ''' unless it is attached elsewhere.
    ''' </summary>
    Private Sub mdiPrincipal_Activated(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

        Catch ex As Exception
            ' Any exception would be passed to ExibeException with Nothing instead of the caught
            ' object.
            ExibeException(Nothing)
        End Try
    End Sub

    #Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

    ''' <summary>
    ''' Disposal follows the designer pattern: the components container is released only when
    ''' disposing is True, which means explicit disposal and not finalization.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                ' The components container may never have been created, so the check avoids
                ' calling Dispose on Nothing.
                If Not components Is Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            ' The base Dispose sits in Finally, so it runs even if releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
    #End Region

End Class
