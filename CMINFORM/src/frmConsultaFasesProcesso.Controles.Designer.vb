Partial Class frmConsultaFasesProcesso
    Inherits SUControls.SUForm

    Implements SULibrary.ISUFormControlado(Of clrConsultaFasesProcesso)

    Public Function CriaAssociaControlador() As clrConsultaFasesProcesso Implements SULibrary.ISUFormControlado(Of clrConsultaFasesProcesso).CriaAssociaControlador
        Return New clrConsultaFasesProcesso(Me) With {.txtnrPedido = txtnrPedido, _
                                                        .picPaginaPrincipal = picPaginaPrincipal, _
                                                        .trgPedido = trgPedido, _
                                                        .picPagina1 = picPagina1, _
                                                        .picPagina2 = picPagina2, _
                                                        .picPagina3 = picPagina3, _
                                                        .picPagina4 = picPagina4, _
                                                        .sbbButtonBar = sbbButtonBar, _
                                                        .lbldsPedido = lbldsPedido, _
                                                        .picPagina0 = picPagina0, _
                                                        .chkDispensavel12 = chkDispensavel12, _
                                                        .chkDispensavel13 = chkDispensavel13, _
                                                        .chkDispensavel14 = chkDispensavel14, _
                                                        .chkDispensavel16 = chkDispensavel16, _
                                                        .chkDispensavel50 = chkDispensavel50, _
                                                        .chkDispensavel22 = chkDispensavel22, _
                                                        .chkDispensavel23 = chkDispensavel23, _
                                                        .chkDispensavel24 = chkDispensavel24, _
                                                        .mskdtDispensavel12 = mskdtDispensavel12, _
                                                        .mskdtDispensavel13 = mskdtDispensavel13, _
                                                        .mskdtDispensavel14 = mskdtDispensavel14, _
                                                        .mskdtDispensavel16 = mskdtDispensavel16, _
                                                        .mskdtDispensavel50 = mskdtDispensavel50, _
                                                        .mskdtDispensavel22 = mskdtDispensavel22, _
                                                        .mskdtDispensavel23 = mskdtDispensavel23, _
                                                        .mskdtDispensavel24 = mskdtDispensavel24, _
                                                        .mskdtLicitatorio15 = mskdtLicitatorio15, _
                                                        .mskdtLicitatorio16 = mskdtLicitatorio16, _
                                                        .mskdtLicitatorio21 = mskdtLicitatorio21, _
                                                        .mskdtLicitatorio30 = mskdtLicitatorio30, _
                                                        .mskdtLicitatorio41 = mskdtLicitatorio41, _
                                                        .mskdtLicitatorio42 = mskdtLicitatorio42, _
                                                        .mskdtLicitatorio43 = mskdtLicitatorio43, _
                                                        .mskdtLicitatorio44 = mskdtLicitatorio44, _
                                                        .mskdtLicitatorio17 = mskdtLicitatorio17, _
                                                        .mskdtLicitatorio45 = mskdtLicitatorio45, _
                                                        .mskdtLicitatorio46 = mskdtLicitatorio46, _
                                                        .mskdtLicitatorio50 = mskdtLicitatorio50, _
                                                        .mskdtLicitatorio22 = mskdtLicitatorio22, _
                                                        .mskdtLicitatorio23 = mskdtLicitatorio23, _
                                                        .mskdtLicitatorio24 = mskdtLicitatorio24, _
                                                        .chkDispensa12 = chkDispensa12, _
                                                        .chkDispensa13 = chkDispensa13, _
                                                        .chkDispensa14 = chkDispensa14, _
                                                        .chkDispensa16 = chkDispensa16, _
                                                        .chkDispensa50 = chkDispensa50, _
                                                        .chkDispensa51 = chkDispensa51, _
                                                        .chkDispensa52 = chkDispensa52, _
                                                        .mskdtDispensa12 = mskdtDispensa12, _
                                                        .mskdtDispensa13 = mskdtDispensa13, _
                                                        .mskdtDispensa14 = mskdtDispensa14, _
                                                        .mskdtDispensa16 = mskdtDispensa16, _
                                                        .mskdtDispensa50 = mskdtDispensa50, _
                                                        .mskdtDispensa51 = mskdtDispensa51, _
                                                        .mskdtDispensa52 = mskdtDispensa52, _
                                                        .chkInexigibilidade12 = chkInexigibilidade12, _
                                                        .chkInexigibilidade13 = chkInexigibilidade13, _
                                                        .chkInexigibilidade14 = chkInexigibilidade14, _
                                                        .chkInexigibilidade16 = chkInexigibilidade16, _
                                                        .chkInexigibilidade50 = chkInexigibilidade50, _
                                                        .chkInexigibilidade22 = chkInexigibilidade22, _
                                                        .chkInexigibilidade51 = chkInexigibilidade51, _
                                                        .chkInexigibilidade52 = chkInexigibilidade52, _
                                                        .mskdtInexigibilidade12 = mskdtInexigibilidade12, _
                                                        .mskdtInexigibilidade13 = mskdtInexigibilidade13, _
                                                        .mskdtInexigibilidade14 = mskdtInexigibilidade14, _
                                                        .mskdtInexigibilidade16 = mskdtInexigibilidade16, _
                                                        .mskdtInexigibilidade50 = mskdtInexigibilidade50, _
                                                        .mskdtInexigibilidade22 = mskdtInexigibilidade22, _
                                                        .mskdtInexigibilidade51 = mskdtInexigibilidade51, _
                                                        .mskdtInexigibilidade52 = mskdtInexigibilidade52, _
                                                        .chkLicitatorio15 = chkLicitatorio15, _
                                                        .chkLicitatorio16 = chkLicitatorio16, _
                                                        .chkLicitatorio21 = chkLicitatorio21, _
                                                        .chkLicitatorio30 = chkLicitatorio30, _
                                                        .chkLicitatorio41 = chkLicitatorio41, _
                                                        .chkLicitatorio42 = chkLicitatorio42, _
                                                        .chkLicitatorio43 = chkLicitatorio43, _
                                                        .chkLicitatorio44 = chkLicitatorio44, _
                                                        .chkLicitatorio17 = chkLicitatorio17, _
                                                        .chkLicitatorio45 = chkLicitatorio45, _
                                                        .chkLicitatorio46 = chkLicitatorio46, _
                                                        .chkLicitatorio50 = chkLicitatorio50, _
                                                        .chkLicitatorio22 = chkLicitatorio22, _
                                                        .chkLicitatorio23 = chkLicitatorio23, _
                                                        .chkLicitatorio24 = chkLicitatorio24, _
                                                        .lbldsTipoProcesso1 = lbldsTipoProcesso1, _
                                                        .lblnrPedido1 = lblnrPedido1, _
                                                        .lbldtPedido1 = lbldtPedido1, _
                                                        .lblnrPesquisa1 = lblnrPesquisa1, _
                                                        .lblnrProcesso1 = lblnrProcesso1, _
                                                        .lbldsTipoProcesso2 = lbldsTipoProcesso2, _
                                                        .lblnrPedido2 = lblnrPedido2, _
                                                        .lbldtPedido2 = lbldtPedido2, _
                                                        .lblnrPesquisa2 = lblnrPesquisa2, _
                                                        .lblnrProcesso2 = lblnrProcesso2, _
                                                        .lbldsTipoProcesso3 = lbldsTipoProcesso3, _
                                                        .lblnrPedido3 = lblnrPedido3, _
                                                        .lbldtPedido3 = lbldtPedido3, _
                                                        .lblnrPesquisa3 = lblnrPesquisa3, _
                                                        .lblnrProcesso3 = lblnrProcesso3, _
                                                        .lbldsTipoProcesso4 = lbldsTipoProcesso4, _
                                                        .lblnrPedido4 = lblnrPedido4, _
                                                        .lbldtPedido4 = lbldtPedido4, _
                                                        .lblnrPesquisa4 = lblnrPesquisa4, _
                                                        .lblnrProcesso4 = lblnrProcesso4, _
                                                        .lblnrModalidade4 = lblnrModalidade4}
    End Function

    'IDE Control Initialization...
    Public WithEvents txtnrPedido As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents picPaginaPrincipal As SUControls.SUTab
    Public WithEvents picPagina0 As SUControls.SUPictureBox
    Public WithEvents trgPedido As SUControls.SUGrid
    Public WithEvents picPagina4 As SUControls.SUPictureBox
    Public WithEvents mskdtLicitatorio22 As SUControls.SUMask
    Public WithEvents chkLicitatorio50 As SUControls.SUCheckBox
    Public WithEvents chkLicitatorio22 As SUControls.SUCheckBox
    Public WithEvents mskdtLicitatorio50 As SUControls.SUMask
    Public WithEvents mskdtLicitatorio46 As SUControls.SUMask
    Public WithEvents mskdtLicitatorio21 As SUControls.SUMask
    Public WithEvents chkLicitatorio42 As SUControls.SUCheckBox
    Public WithEvents chkLicitatorio43 As SUControls.SUCheckBox
    Public WithEvents chkLicitatorio44 As SUControls.SUCheckBox
    Public WithEvents chkLicitatorio17 As SUControls.SUCheckBox
    Public WithEvents chkLicitatorio45 As SUControls.SUCheckBox
    Public WithEvents chkLicitatorio46 As SUControls.SUCheckBox
    Public WithEvents chkLicitatorio30 As SUControls.SUCheckBox
    Public WithEvents mskdtLicitatorio42 As SUControls.SUMask
    Public WithEvents mskdtLicitatorio30 As SUControls.SUMask
    Public WithEvents mskdtLicitatorio43 As SUControls.SUMask
    Public WithEvents mskdtLicitatorio17 As SUControls.SUMask
    Public WithEvents mskdtLicitatorio44 As SUControls.SUMask
    Public WithEvents mskdtLicitatorio45 As SUControls.SUMask
    Public WithEvents mskdtLicitatorio16 As SUControls.SUMask
    Public WithEvents mskdtLicitatorio15 As SUControls.SUMask
    Public WithEvents mskdtLicitatorio41 As SUControls.SUMask
    Public WithEvents chkLicitatorio41 As SUControls.SUCheckBox
    Public WithEvents chkLicitatorio21 As SUControls.SUCheckBox
    Public WithEvents chkLicitatorio16 As SUControls.SUCheckBox
    Public WithEvents chkLicitatorio15 As SUControls.SUCheckBox
    Public WithEvents mskdtLicitatorio24 As SUControls.SUMask
    Public WithEvents chkLicitatorio24 As SUControls.SUCheckBox
    Public WithEvents mskdtLicitatorio23 As SUControls.SUMask
    Public WithEvents chkLicitatorio23 As SUControls.SUCheckBox
    Public WithEvents lblnrModalidade4 As SUControls.SULabel
    Public WithEvents lblnrProcesso4 As SUControls.SULabel
    Public WithEvents lbldsTipoProcesso4 As SUControls.SULabel
    Public WithEvents lblnrPesquisa4 As SUControls.SULabel
    Public WithEvents lbldtPedido4 As SUControls.SULabel
    Public WithEvents lblnrPedido4 As SUControls.SULabel
    Public WithEvents picPagina3 As SUControls.SUPictureBox
    Public WithEvents chkInexigibilidade52 As SUControls.SUCheckBox
    Public WithEvents chkInexigibilidade51 As SUControls.SUCheckBox
    Public WithEvents chkInexigibilidade22 As SUControls.SUCheckBox
    Public WithEvents chkInexigibilidade12 As SUControls.SUCheckBox
    Public WithEvents chkInexigibilidade13 As SUControls.SUCheckBox
    Public WithEvents chkInexigibilidade14 As SUControls.SUCheckBox
    Public WithEvents chkInexigibilidade16 As SUControls.SUCheckBox
    Public WithEvents chkInexigibilidade50 As SUControls.SUCheckBox
    Public WithEvents mskdtInexigibilidade50 As SUControls.SUMask
    Public WithEvents mskdtInexigibilidade16 As SUControls.SUMask
    Public WithEvents mskdtInexigibilidade13 As SUControls.SUMask
    Public WithEvents mskdtInexigibilidade14 As SUControls.SUMask
    Public WithEvents mskdtInexigibilidade12 As SUControls.SUMask
    Public WithEvents mskdtInexigibilidade22 As SUControls.SUMask
    Public WithEvents mskdtInexigibilidade51 As SUControls.SUMask
    Public WithEvents mskdtInexigibilidade52 As SUControls.SUMask
    Public WithEvents lblnrPedido3 As SUControls.SULabel
    Public WithEvents lbldtPedido3 As SUControls.SULabel
    Public WithEvents lblnrPesquisa3 As SUControls.SULabel
    Public WithEvents lbldsTipoProcesso3 As SUControls.SULabel
    Public WithEvents lblnrProcesso3 As SUControls.SULabel
    Public WithEvents picPagina2 As SUControls.SUPictureBox
    Public WithEvents chkDispensa51 As SUControls.SUCheckBox
    Public WithEvents chkDispensa52 As SUControls.SUCheckBox
    Public WithEvents chkDispensa50 As SUControls.SUCheckBox
    Public WithEvents chkDispensa16 As SUControls.SUCheckBox
    Public WithEvents chkDispensa14 As SUControls.SUCheckBox
    Public WithEvents chkDispensa13 As SUControls.SUCheckBox
    Public WithEvents chkDispensa12 As SUControls.SUCheckBox
    Public WithEvents mskdtDispensa12 As SUControls.SUMask
    Public WithEvents mskdtDispensa14 As SUControls.SUMask
    Public WithEvents mskdtDispensa13 As SUControls.SUMask
    Public WithEvents mskdtDispensa16 As SUControls.SUMask
    Public WithEvents mskdtDispensa50 As SUControls.SUMask
    Public WithEvents mskdtDispensa52 As SUControls.SUMask
    Public WithEvents mskdtDispensa51 As SUControls.SUMask
    Public WithEvents lblnrPedido2 As SUControls.SULabel
    Public WithEvents lbldtPedido2 As SUControls.SULabel
    Public WithEvents lblnrPesquisa2 As SUControls.SULabel
    Public WithEvents lbldsTipoProcesso2 As SUControls.SULabel
    Public WithEvents lblnrProcesso2 As SUControls.SULabel
    Public WithEvents picPagina1 As SUControls.SUPictureBox
    Public WithEvents chkDispensavel24 As SUControls.SUCheckBox
    Public WithEvents chkDispensavel23 As SUControls.SUCheckBox
    Public WithEvents chkDispensavel12 As SUControls.SUCheckBox
    Public WithEvents chkDispensavel13 As SUControls.SUCheckBox
    Public WithEvents chkDispensavel14 As SUControls.SUCheckBox
    Public WithEvents chkDispensavel16 As SUControls.SUCheckBox
    Public WithEvents chkDispensavel22 As SUControls.SUCheckBox
    Public WithEvents chkDispensavel50 As SUControls.SUCheckBox
    Public WithEvents mskdtDispensavel50 As SUControls.SUMask
    Public WithEvents mskdtDispensavel16 As SUControls.SUMask
    Public WithEvents mskdtDispensavel22 As SUControls.SUMask
    Public WithEvents mskdtDispensavel13 As SUControls.SUMask
    Public WithEvents mskdtDispensavel14 As SUControls.SUMask
    Public WithEvents mskdtDispensavel12 As SUControls.SUMask
    Public WithEvents mskdtDispensavel23 As SUControls.SUMask
    Public WithEvents mskdtDispensavel24 As SUControls.SUMask
    Public WithEvents lblnrPedido1 As SUControls.SULabel
    Public WithEvents lbldtPedido1 As SUControls.SULabel
    Public WithEvents lblnrPesquisa1 As SUControls.SULabel
    Public WithEvents lbldsTipoProcesso1 As SUControls.SULabel
    Public WithEvents lblnrProcesso1 As SUControls.SULabel
    Public WithEvents lbldsPedido As SUControls.SULabel

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        InitializeComponent()
        Me.ObjectIsInitializing = False
    End Sub

    Private Sub Form_Load()
        Controlador.Form_Load()
    End Sub

    Private Sub Form_Paint()
        Controlador.Form_Paint()
    End Sub

    Private Sub picPaginaPrincipal_Click(ByRef PreviousTab As Short) Handles picPaginaPrincipal.Click

        Controlador.picPaginaPrincipal_Click()

    End Sub

    Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta
        Controlador.sbbButtonBar_Consulta()
    End Sub

    Private Sub txtnrPedido_ClickButton() Handles txtnrPedido.ButtonClick
        Controlador.txtnrPedido_ButtonClick()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    Private Sub trgPedido_Click() Handles trgPedido.Click
        Controlador.trgPedido_Click()
    End Sub

    Private Sub trgPedido_Leave() Handles trgPedido.Leave
        Controlador.trgPedido_Leave()
    End Sub

    Private Sub txtnrPedido_Leave() Handles txtnrPedido.Leave
        Controlador.txtnrPedido_Leave()
    End Sub

    Private Sub trgPedido_FetchUnBound(ByRef Row As Integer, ByRef Col As Short, ByRef Bookmark As Object, ByRef Value As String) Handles trgPedido.FetchUnBound
        Controlador.trgPedido_FetchUnBound(Row, Col, Bookmark, Value)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
