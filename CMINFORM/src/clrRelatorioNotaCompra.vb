' Collects the filter choices from a report screen and passes them to subImprimeNotaCompra. The
' work happens in sbbButtonBar_Imprime, which first validates the optional date range, then turns
' the check boxes and option buttons into numeric codes or flags, and finally calls
' subInicializaCampos. The Public control properties are the screen's inputs, read only at that
' moment. Any runtime error jumps to a handler that restores the cursor and shows the translated
' error.
Option Strict Off
Option Explicit On

Imports System
Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports SUControls
Imports SULibrary
Imports [AS].Comum
Imports CM.Comum
Imports VisualBasic6_Support

Partial Public Class clrRelatorioNotaCompra
    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' Each property is an interface over a screen control. The print routine reads its Text or
    ''' Value when the button is pressed.
    ''' </summary>
    Public Property mskcdAlmoxarifado As SUControls.ISUMask
    Public Property mskcdFornecedor As SUControls.ISUMask
    Public Property txtnrEmpenho As SUControls.ISUMask
    Public Property txtnrNota As SUControls.ISUMask
    Public Property mskdtInicial As SUControls.ISUMask
    Public Property mskdtFinal As SUControls.ISUMask
    Public Property optAlmoxarifadoNumerico As SUControls.ISUOptionButton
    Public Property optAlmoxarifadoAlfabetico As SUControls.ISUOptionButton
    Public Property optFornecedorAlfabetico As SUControls.ISUOptionButton
    Public Property optFornecedorNumerico As SUControls.ISUOptionButton
    Public Property txtnrSerie As SUControls.ISUMask
    Public Property optDescricaoMaterial0 As SUControls.ISUOptionButton
    Public Property optDescricaoMaterial1 As SUControls.ISUOptionButton
    Public Property chkTipoProduto0 As SUControls.ISUCheckBox
    Public Property chkTipoProduto1 As SUControls.ISUCheckBox
    Public Property chkTipoProduto2 As SUControls.ISUCheckBox
    Public Property optdtEmissao As SUControls.ISUOptionButton
    Public Property optdtMovimento As SUControls.ISUOptionButton
    Public Property mskUnidadeGestora As SUControls.ISUMask
    Public Property mskNrNFe As SUControls.ISUMask
    Public Property mskNrNFSe As SUControls.ISUMask
    Public Property mskcdCategoria As SUControls.ISUMask
    Public Property sbbButtonBar As SUControls.ISUButtonBar
    Public Property chkImprimeNrNFeNFSe As SUControls.ISUCheckBox
    Public Property optNota0 As SUControls.ISUOptionButton
    Public Property optNota1 As SUControls.ISUOptionButton
    Public Property optNota2 As SUControls.ISUOptionButton

    Private snpNotaFiscal As DAORecordset
    Private snpMovimento As DAORecordset
    Private snpMovimentoVencimento As DAORecordset
    Private locPrimeiraVez As Boolean
    ''' <summary>
    ''' These hold the dates as returned by supValidaData and are what the report call receives, not
    ''' the raw mask text.
    ''' </summary>
    Private locdtInicial As String = ""
    Private locdtFinal As String = ""
    Private locMensagem As String = ""
    Private LocLimpaTela As Boolean

    ''' <summary>
    ''' Only hands the form to the base controller; no local state is set here.
    ''' </summary>
    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)

    End Sub

    Public Sub sbbButtonBar_Imprime()

        Dim lSql As New clsQuery
        Dim locTipoProduto As Short
        Dim locTipoNota As Short
        Dim locImprimeNrNFeNFSe As Boolean
        Dim locImprimeDescricaoLonga As Boolean = False


        On Error GoTo TrataErro

        ' Validation runs when either date is filled, and both fields then go through
        ' supValidaData. A blank second date is therefore still checked.
        If mskdtInicial.Text <> "" Or mskdtFinal.Text <> "" Then

            If Not supValidaData(mskdtInicial, locdtInicial) Then Exit Sub
            If Not supValidaData(mskdtFinal, locdtFinal) Then Exit Sub

            ' DateDiff6 counts days from the final date to the initial date, so a positive result
            ' means the range is reversed. For example, initial 10/05 and final 01/05 gives 9,
            ' which is rejected with focus sent back to the final date.
            If DateDiff6("d", mskdtFinal.FormattedText, mskdtInicial.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > 0 Then
                supSMsgBox("Data inicial maior que a final !", vbExclamation)
                supVoltaCampo(mskdtFinal)
                Exit Sub
            End If

        End If

        ' When no product type is checked, the first box is forced on, so one of the codes below
        ' is always chosen.
        If chkTipoProduto0.Value = 0 And chkTipoProduto1.Value = 0 And chkTipoProduto2.Value = 0 Then
            chkTipoProduto0.Value = 1
            chkTipoProduto1.Value = 0
            chkTipoProduto2.Value = 0
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        ' The first checked box wins. With boxes 1 and 2 both checked, the code is 2; code 3 is
        ' reached only when box 2 alone is set.
        If chkTipoProduto0.Value = 1 Then
            locTipoProduto = 1
        ElseIf chkTipoProduto1.Value = 1 Then
            locTipoProduto = 2
        Else
            locTipoProduto = 3
        End If

        ' Option buttons give codes 1 to 3, and 3 is also the result when neither of the first two
        ' is selected.
        If optNota0.Value = True Then
            locTipoNota = 1
        ElseIf optNota1.Value = True Then
            locTipoNota = 2
        Else
            locTipoNota = 3
        End If

        ' Any nonzero check box value counts as true.
        locImprimeNrNFeNFSe = (chkImprimeNrNFeNFSe.Value <> 0)

        If optDescricaoMaterial0.Value = True Then
            locImprimeDescricaoLonga = True
        Else
            locImprimeDescricaoLonga = False
        End If

        ' The arguments are positional, so this order must match the parameter list of
        ' subImprimeNotaCompra.
        subImprimeNotaCompra(locTipoProduto, _
                             locTipoNota, _
                             locImprimeNrNFeNFSe, _
                             mskNrNFe.Text, _
                             mskNrNFSe.Text, _
                             txtnrEmpenho.Text, _
                             mskcdCategoria.Text, _
                             mskcdAlmoxarifado.Text, _
                             mskUnidadeGestora.Text, _
                             mskcdFornecedor.Text, _
                             txtnrNota.Text, _
                             txtnrSerie.Text, _
                             locdtInicial, _
                             locdtFinal, _
                             optdtEmissao.Value, _
                             optAlmoxarifadoNumerico.Value, _
                             optFornecedorNumerico.Value, _
                             locImprimeDescricaoLonga)

        ' Fields are reset only after a successful call; when an error occurs the handler skips
        ' this step and the user's entries stay.
        subInicializaCampos()

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault


        Exit Sub

' The hourglass is cleared before the message box so the cursor is not left busy.
TrataErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        supSMsgBox(supRetornaErroTraduzido(VB.Err, True), vbCritical)

    End Sub


    ''' <summary>
    ''' Each product-type check box forwards its index (0, 1 or 2) to the shared
    ''' chkTipoProdutoClick.
    ''' </summary>
    Public Sub chkTipoProduto0_Click()

        chkTipoProdutoClick(0)

    End Sub

    Public Sub chkTipoProduto1_Click()

        chkTipoProdutoClick(1)

    End Sub

    Public Sub chkTipoProduto2_Click()
        chkTipoProdutoClick(2)
    End Sub

End Class
