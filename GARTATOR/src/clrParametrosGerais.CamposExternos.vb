Option Strict Off
Option Explicit On

Imports [AS].Comum
Imports CM.Comum
Imports SULibrary
Imports SULibrary.modSULIB
Imports SUControls

Partial Public Class clrParametrosGerais
    Inherits SULibrary.SUControlador

#Region "Propriedades"
    Public WithEvents optExiste As ISUOptionButton
    Public WithEvents optNaoExiste As ISUOptionButton

    'Abas
    Public WithEvents picPagina1 As ISUPictureBox
    Public WithEvents picPagina2 As ISUPictureBox
    Public WithEvents picPagina3 As ISUPictureBox
    Public WithEvents picPagina4 As ISUPictureBox
    Public WithEvents picPagina5 As ISUPictureBox
    Public WithEvents picPagina6 As ISUPictureBox
    Public WithEvents picPaginaImpressao As ISUPictureBox
    Public WithEvents lblnmRequisicao As ISULabel
    Public WithEvents lblnmRequisicaoBens As ISULabel
    Public WithEvents lblnmRequisicaoObras As ISULabel
    Public WithEvents lblnmTransferencia As ISULabel
#End Region

#Region "Campos Externos"

    Public Sub mskcdRequisicao_Leave()
        Try
            If Not modSULIB.supValidaCampo(mskcdRequisicao) Then Exit Sub

            ' Val keeps only the leading number, so "0012" becomes "12" and "abc" becomes "0"
            ' before the lookup.
            mskcdRequisicao.Text = Val(mskcdRequisicao.Text)
            'UPGRADE_WARNING: Couldn't resolve default property of object lblnmRequisicao.Caption. Click for more: 'ms-help://MS.VSCC.v120/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            lblnmRequisicao.Caption = ""
            ' This test is on zero, as in the other three handlers, so a code of 0 does not go on
            ' to the lookup.
            If CDbl(mskcdRequisicao.Text) = 0 Then Exit Sub

            'UPGRADE_WARNING: Couldn't resolve default property of object lblnmRequisicao.Caption. Click for more: 'ms-help://MS.VSCC.v120/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            lblnmRequisicao.Caption = funProcuraNmRelatorio(mskcdRequisicao.Text, "R")
            'UPGRADE_WARNING: Couldn't resolve default property of object lblnmRequisicao.Caption. Click for more: 'ms-help://MS.VSCC.v120/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If lblnmRequisicao.Caption = "" Then
                supSMsgBox("Formulário não cadastrado.", vbExclamation)
                supVoltaCampo(mskcdRequisicao)
            End If
        Catch excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub

    Public Sub mskcdRequisicaoBens_Leave()
        Try
            If Not modSULIB.supValidaCampo(mskcdRequisicaoBens) Then Exit Sub

            mskcdRequisicaoBens.Text = Val(mskcdRequisicaoBens.Text)
            'UPGRADE_WARNING: Couldn't resolve default property of object lblnmRequisicaoBens.Caption. Click for more: 'ms-help://MS.VSCC.v120/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            lblnmRequisicaoBens.Caption = ""
            ' A zero code means no form is set. The label stays blank and no lookup runs.
            If CDbl(mskcdRequisicaoBens.Text) = 0 Then Exit Sub

            'UPGRADE_WARNING: Couldn't resolve default property of object lblnmRequisicaoBens.Caption. Click for more: 'ms-help://MS.VSCC.v120/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            lblnmRequisicaoBens.Caption = funProcuraNmRelatorio(mskcdRequisicaoBens.Text, "R")
            'UPGRADE_WARNING: Couldn't resolve default property of object lblnmRequisicaoBens.Caption. Click for more: 'ms-help://MS.VSCC.v120/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If lblnmRequisicaoBens.Caption = "" Then
                supSMsgBox("Formulário não cadastrado !", vbExclamation)
                supVoltaCampo(mskcdRequisicaoBens)
            End If
        Catch excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub

    Public Sub mskcdRequisicaoObras_Leave()
        Try
            If Not modSULIB.supValidaCampo(mskcdRequisicaoObras) Then Exit Sub

            mskcdRequisicaoObras.Text = Val(mskcdRequisicaoObras.Text)
            'UPGRADE_WARNING: Couldn't resolve default property of object lblnmRequisicaoObras.Caption. Click for more: 'ms-help://MS.VSCC.v120/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            lblnmRequisicaoObras.Caption = ""
            If CDbl(mskcdRequisicaoObras.Text) = 0 Then Exit Sub

            'UPGRADE_WARNING: Couldn't resolve default property of object lblnmRequisicaoObras.Caption. Click for more: 'ms-help://MS.VSCC.v120/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            lblnmRequisicaoObras.Caption = funProcuraNmRelatorio(mskcdRequisicaoObras.Text, "R")
            'UPGRADE_WARNING: Couldn't resolve default property of object lblnmRequisicaoObras.Caption. Click for more: 'ms-help://MS.VSCC.v120/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If lblnmRequisicaoObras.Caption = "" Then
                supSMsgBox("Formulário não cadastrado !", vbExclamation)
                supVoltaCampo(mskcdRequisicaoObras)
            End If
        Catch excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub

    Public Sub mskcdTransferencia_Leave()
        Try
            If Not modSULIB.supValidaCampo(mskcdTransferencia) Then Exit Sub

            mskcdTransferencia.Text = Val(mskcdTransferencia.Text)
            'UPGRADE_WARNING: Couldn't resolve default property of object lblnmTransferencia.Caption. Click for more: 'ms-help://MS.VSCC.v120/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            lblnmTransferencia.Caption = ""
            If CDbl(mskcdTransferencia.Text) = 0 Then Exit Sub

            'UPGRADE_WARNING: Couldn't resolve default property of object lblnmTransferencia.Caption. Click for more: 'ms-help://MS.VSCC.v120/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            lblnmTransferencia.Caption = funProcuraNmRelatorio(mskcdTransferencia.Text, "T")
            'UPGRADE_WARNING: Couldn't resolve default property of object lblnmTransferencia.Caption. Click for more: 'ms-help://MS.VSCC.v120/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If lblnmTransferencia.Caption = "" Then
                supSMsgBox("Formulário não cadastrado !", vbExclamation)
                supVoltaCampo(mskcdTransferencia)
                'UPGRADE_WARNING: Couldn't resolve default property of object lblnmTransferencia.Caption. Click for more: 'ms-help://MS.VSCC.v120/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                lblnmTransferencia.Caption = ""
            End If
        Catch excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub

#End Region

#Region "Validação"

    Public Sub mskcdUF_Leave()
        Try
            If Not supValidaCampo(mskcdUF) Then
                Exit Sub
            End If

            ' A zero or non-numeric state counts as no state. The country is not checked and the
            ' municipality is cleared.
            If Val(mskcdUF.Text) <> 0 Then
                ' The state lookup is keyed by country, so the country is checked first and its
                ' error is reported against the country field.
                If Not funConsistePais(mskcdPais.Text) Then
                    supSMsgBox("País não informado.", vbExclamation)
                    supVoltaCampo(mskcdPais)
                    Exit Sub
                End If

                If Not funConsisteUF(mskcdPais.Text, mskcdUF.Text) Then
                    ' This handler shows no message of its own when funConsisteUF fails.
                    Exit Sub
                End If
                ' Both texts go through CInt. A code beyond the Integer range, such as 3000000000,
                ' throws OverflowException and ends in the Catch message.
                mskcdUF.Description = funProcurasgUF(CInt(mskcdPais.Text), CInt(mskcdUF.Text), False)
                If mskcdUF.Description = "" Then
                    supSMsgBox("Unidade Federativa não cadastrada.", vbExclamation)
                    supVoltaCampo(mskcdUF)
                    Exit Sub
                End If
            Else
                mskcdMunicipio.Clear()
            End If

            ' A municipality belongs to a state, so any code that differs from loccdUF clears it.
            ' A stored 35 against a new 0 clears it, and 35 against 35 keeps it.
            If Val(mskcdUF.Text) <> loccdUF Then
                mskcdMunicipio.Clear()
            End If
            Exit Sub
        Catch excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try
    End Sub

#End Region

#Region "Funções Adicionais"

    Private Sub picPaginaPrincipal_MouseUp(ByVal Button As Short, ByVal Shift As Short, ByVal x As Single, ByVal Y As Single)
        Dim locPagina As Short
        On Error GoTo TrataErro
        ' Only the value 9999 in Button makes Shift the page number. Any other button leaves locPagina at
        ' 0, which matches Case 0 and changes nothing.
        If Button = 9999 Then
            'Para uso do evento não faça nada só coloque o parametro Shift 
            locPagina = Shift
        End If

        ' Page numbers do not match control names above 3: 4 shows picPaginaImpressao, 5 shows
        ' picPagina4, 6 shows picPagina5 and 7 shows picPagina6. Each case must set all seven
        ' pages so that exactly one stays visible.
        Select Case locPagina
            Case 1
                picPagina1.Visible = True
                picPagina2.Visible = False
                picPagina3.Visible = False
                picPagina4.Visible = False
                picPagina5.Visible = False
                picPagina6.Visible = False
                picPaginaImpressao.Visible = False
                If optExiste.Value Then
                    ' Page 1 focuses whichever of the two option buttons is selected. Only pages 1
                    ' and 2 move the focus.
                    supVoltaCampo(optExiste)
                Else
                    supVoltaCampo(optNaoExiste)
                End If
            Case 2
                picPagina1.Visible = False
                picPagina2.Visible = True
                picPagina3.Visible = False
                picPagina4.Visible = False
                picPagina5.Visible = False
                picPagina6.Visible = False
                picPaginaImpressao.Visible = False
                supVoltaCampo(mskcdRequisicao)
            Case 3
                picPagina1.Visible = False
                picPagina2.Visible = False
                picPagina3.Visible = True
                picPagina4.Visible = False
                picPagina5.Visible = False
                picPagina6.Visible = False
                picPaginaImpressao.Visible = False
            Case 4
                picPagina1.Visible = False
                picPaginaImpressao.Visible = True
                picPagina2.Visible = False
                picPagina3.Visible = False
                picPagina4.Visible = False
                picPagina5.Visible = False
                picPagina6.Visible = False
            Case 5
                picPagina1.Visible = False
                picPagina2.Visible = False
                picPagina3.Visible = False
                picPagina4.Visible = True
                picPagina5.Visible = False
                picPagina6.Visible = False
                picPaginaImpressao.Visible = False
            Case 6
                picPagina1.Visible = False
                picPagina2.Visible = False
                picPagina3.Visible = False
                picPagina4.Visible = False
                picPagina5.Visible = True
                picPaginaImpressao.Visible = False
                picPagina6.Visible = False
            Case 7
                picPagina1.Visible = False
                picPagina2.Visible = False
                picPagina3.Visible = False
                picPagina4.Visible = False
                picPagina5.Visible = False
                picPaginaImpressao.Visible = False
                picPagina6.Visible = True
            ' Zero, or any value outside 1 to 7, leaves the visibility of every page as it was.
            Case 0
            Case Else
        End Select

        Exit Sub
TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub
#End Region
End Class
