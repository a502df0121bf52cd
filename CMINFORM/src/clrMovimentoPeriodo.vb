' Drives the form for a stock-movement-by-period report, keeping its filter fields and
' operation-type checkboxes consistent before the report is run. The click handlers for the twelve
' operation boxes funnel into AtualizaChkTodas, so that "Todas" stands for either no box or every
' box checked. Lookup buttons open a search through funConsultaTabela and read the chosen code
' back from the shared glbItemSelect, sometimes first setting glbCondicaoSQL to narrow the search.
' The management unit must be confirmed first: its Leave handler checks the user's permission,
' locks the field and moves focus to the warehouse, whose lookup is then filtered by that unit.
Option Explicit On
Imports [AS].Comum.modXLIB
Imports cm.comum.modCMUG
Imports VBLibrary.VB6Functions
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6Constants
Imports SULibrary.modSULIB

Imports CM.Comum

Partial Public Class clrMovimentoPeriodo
	Inherits SULibrary.SUControlador

    ''' <summary>
    ''' Filter and option controls of the form, exposed through the SUControls interfaces so the
    ''' handlers below read and set them by Value, Text, Enabled and Description.
    ''' </summary>
    Public Property mskcdAlmoxarifado As SUControls.ISUMask
    Public Property mskcdMaterial As SUControls.ISUMask
    Public Property mskdtInicial As SUControls.ISUMask
    Public Property mskdtFinal As SUControls.ISUMask
    Public Property chkTodas As SUControls.ISUCheckBox
    Public Property chkImplantacaoSaldo As SUControls.ISUCheckBox
    Public Property chkDevRequisicao As SUControls.ISUCheckBox
    Public Property chkTransferenciaEntrada As SUControls.ISUCheckBox
    Public Property chkNota As SUControls.ISUCheckBox
    Public Property chkAcertoEntrada As SUControls.ISUCheckBox
    Public Property chkRequisicao As SUControls.ISUCheckBox
    Public Property chkAplicacaoImediata As SUControls.ISUCheckBox
    Public Property chkDevNota As SUControls.ISUCheckBox
    Public Property chkTransferenciaSaida As SUControls.ISUCheckBox
    Public Property chkAcertoSaida As SUControls.ISUCheckBox
    Public Property mskcdClasseReduzido As SUControls.ISUMask
    Public Property chkNotaDoacao As SUControls.ISUCheckBox
    Public Property chkBaixaInserviveis As SUControls.ISUCheckBox
    Public Property chkImprimeNrNFe As SUControls.ISUCheckBox
    Public Property mskUnidadeGestora As SUControls.ISUMask
    Public Property sbbButtonBar As SUControls.ISUButtonBar
    Public Property chkexibir_total_08_casas_decimais As SUControls.ISUCheckBox
    Public Property ChkExibir_Ajuste_Saldo_Lotes As SUControls.ISUCheckBox
	Dim snpMovimento As VBLibrary.DAORecordset
	''' <summary>
	''' Short-typed flags and counters kept at class level, next to the recordset and the text
	''' buffers below.
	''' </summary>
	Dim locPrimeiraVez, locQuebraAlmoxarifado, locQuebraOperacao, locFezQuebra, locImprimeTitulo, locIndice, locLike As Short
	Dim locnrDocumento As String = ""
	Dim locnrDocumentoAnt As String = ""
	Dim locLinha As String = ""
	Dim locnrSerieAnt As String = ""
	Dim locLinhaData As String = ""
	Dim locClassificacao As String = ""
	Dim glfTemAlmoxarifadoTransferencia As Boolean
    ''' <summary>
    ''' Parallel accumulators for quantities and values, with a separate array for grand totals
    ''' beside each per-group one; they are declared without bounds, so they hold nothing until
    ''' sized with ReDim.
    ''' </summary>
    Dim locQtdeOperacao() As Decimal
    Dim locQtdeOperacaoTotal() As Decimal
    Dim locValoroperacao() As Decimal
    Dim locValorOperacaoTotal() As Decimal
    Dim locQuantidade() As Integer
    Dim locQuantidadeTotal() As Integer
    Dim locSaldo() As typSaldos
    Dim locSaldoMaterial() As typSaldos
    Dim locQuantidadeListada As Short
    Dim locQuantidadeMovimento As Decimal
    Dim locValorMovimento As Decimal
    Dim locData, locQuebraData As Date
    ''' <summary>
    ''' Printed legend that maps each operation letter to its label; the long run of spaces pushes
    ''' the final entry onto its own position in the printed block.
    ''' </summary>
    Private Const locLinhaOperacao As String = "(" & "A" & ") IMPLANTACAO DE SALDO ....." & "(" & "B" & ") REQUISIÇÃO ..............." & "(" & "C" & ") APLICAÇÃO IMEDIATA ......." & "(" & "D" & ") DEVOLUÇÃO DE REQUISIÇÃO .." & "(" & "E" & ") DEVOLUÇÃO DE NOTA ........" & "(" & "F" & ") TRANSFERÊNCIA SAÍDA ......" & "(" & "G" & ") TRANSFERÊNCIA ENTRADA ...." & "(" & "H" & ") NOTA - COMPRA............." & "(" & "I" & ") ACERTO ENTRADA ..........." & "(" & "J" & ") ACERTO SAÍDA ............." & "(" & "H" & ") NOTA - DOAÇÃO............." & "(" & "L" & ") AJUSTE SALDO ENTRE LOTES.." & "                                                                                          " & "(" & "K" & ") BAIXA DE INSERVÍVEL......."
    Private Const locLinhaTotalEntrada As String = "                  " & "ENTRADAS (" & "A" & " + " & "D" & " + " & "G" & " + " & "H" & " + " & "I" & ") ......."
    ''' <summary>
    ''' Label for the exits total, which adds operations B, C, E, F, J and K from the legend.
    ''' </summary>
    Private Const locLinhaTotalSaida As String = "                  " & "SAIDAS   (" & "B" & " + " & "C" & " + " & "E" & " + " & "F" & " + " & "J" & " + " & "K" & ") ..."
    Dim locTotalNotas As Decimal
    Dim LocNrNFEAnt As String = ""
    Dim glfCheckboxes As List(Of SUControls.ISUCheckBox)
    ''' <summary>
    ''' Hands the form to SUControlador, which exposes it to the handlers as Me.Form.
    ''' </summary>
    Public Sub New(parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub
	''' <summary>
	''' Keeps "Todas" and the twelve operation boxes mutually exclusive. The first test compares the
	''' Boolean Or of all twelve with 0, so it holds only when no box is checked, and then "Todas"
	''' is set. When all twelve are checked they are cleared and "Todas" is set, so the two
	''' selections mean the same thing. In any other mix "Todas" is cleared.
	''' </summary>
	Private Sub AtualizaChkTodas()
        Try
            If ((chkAcertoEntrada.Value = 1) Or (chkAcertoSaida.Value = 1) Or (chkAplicacaoImediata.Value = 1) Or (chkDevNota.Value = 1) Or (chkDevRequisicao.Value = 1) Or (chkImplantacaoSaldo.Value = 1) Or (chkNota.Value = 1) Or (chkRequisicao.Value = 1) Or (chkTransferenciaEntrada.Value = 1) Or (chkTransferenciaSaida.Value = 1) Or (chkNotaDoacao.Value = 1) Or (chkBaixaInserviveis.Value = 1)) = 0 Then
                chkTodas.Value = 1
            ElseIf (chkAcertoEntrada.Value = 1) And (chkAcertoSaida.Value = 1) And (chkAplicacaoImediata.Value = 1) And (chkDevNota.Value = 1) And (chkDevRequisicao.Value = 1) And (chkImplantacaoSaldo.Value = 1) And (chkNota.Value = 1) And (chkRequisicao.Value = 1) And (chkTransferenciaEntrada.Value = 1) And (chkTransferenciaSaida.Value = 1) And (chkNotaDoacao.Value = 1) And (chkBaixaInserviveis.Value = 1) Then
                chkTodas.Value = 1
                chkAcertoEntrada.Value = 0
                chkAcertoSaida.Value = 0
                chkAplicacaoImediata.Value = 0
                chkDevNota.Value = 0
                chkDevRequisicao.Value = 0
                chkImplantacaoSaldo.Value = 0
                chkNota.Value = 0
                chkRequisicao.Value = 0
                chkTransferenciaEntrada.Value = 0
                chkTransferenciaSaida.Value = 0
                chkNotaDoacao.Value = 0
                chkBaixaInserviveis.Value = 0
            Else
                If chkTodas.Value = 1 Then chkTodas.Value = 0
            End If
        Catch ex As Exception
            SULibrary.modSULIB.supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub
    ''' <summary>
    ''' Prints a single line: sixteen spaces, the label, and the last stored NF-e number broken by
    ''' the mask into eleven space-separated groups of four characters. If LocNrNFEAnt is empty,
    ''' only the label is printed.
    ''' </summary>
    Private Sub SubImprimeNrNFE()
        Dim prnLinha As String = Space(16) & "NUM.DA NF-e: "
        If LocNrNFEAnt <> "" Then
            prnLinha = prnLinha & Format6(LocNrNFEAnt, "@@@@ @@@@ @@@@ @@@@ @@@@ @@@@ @@@@ @@@@ @@@@ @@@@ @@@@", 0, 0)
        End If

        SULibrary.modSUPRINT.supImprimeLinha(prnLinha, "")
    End Sub
	Sub chkAcertoEntrada_Click()
        Try
            ' Runs only when this checkbox is the form's active control, so Value changes made
            ' from code while another control has focus do not re-run the sync.
            If Me.Form.ActiveControl6 IsNot chkAcertoEntrada Then Exit Sub
            ' Only checking a box triggers the sync; unchecking leaves "Todas" as it was, so
            ' clearing the last checked box does not turn "Todas" back on.
            If chkAcertoEntrada.Value = 1 Then AtualizaChkTodas()
        Catch ex As Exception
            SULibrary.modSULIB.supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
	Sub chkAcertoSaida_Click()
        Try
            If Me.Form.ActiveControl6 IsNot chkAcertoSaida Then Exit Sub
            If chkAcertoSaida.Value = 1 Then AtualizaChkTodas()
        Catch ex As Exception
            SULibrary.modSULIB.supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
	Sub chkAplicacaoImediata_Click()
        Try
            If Me.Form.ActiveControl6 IsNot chkAplicacaoImediata Then Exit Sub
            If chkAplicacaoImediata.Value = 1 Then AtualizaChkTodas()
        Catch ex As Exception
            SULibrary.modSULIB.supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
	Sub chkBaixaInserviveis_Click()
        Try
            If Me.Form.ActiveControl6 IsNot chkBaixaInserviveis Then Exit Sub
            If chkBaixaInserviveis.Value = 1 Then AtualizaChkTodas()
        Catch ex As Exception
            SULibrary.modSULIB.supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
	Sub chkDevNota_Click()
        Try
            If Me.Form.ActiveControl6 IsNot chkDevNota Then Exit Sub
            If chkDevNota.Value = 1 Then AtualizaChkTodas()
        Catch ex As Exception
            SULibrary.modSULIB.supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
	Sub chkDevRequisicao_Click()
        Try
            If Me.Form.ActiveControl6 IsNot chkDevRequisicao Then Exit Sub
            If chkDevRequisicao.Value = 1 Then AtualizaChkTodas()
        Catch ex As Exception
            SULibrary.modSULIB.supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
	Sub chkImplantacaoSaldo_Click()
        Try
            If Me.Form.ActiveControl6 IsNot chkImplantacaoSaldo Then Exit Sub
            If chkImplantacaoSaldo.Value = 1 Then AtualizaChkTodas()
        Catch ex As Exception
            SULibrary.modSULIB.supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
	Sub chkNota_Click()
        Try
            If Me.Form.ActiveControl6 IsNot chkNota Then Exit Sub
            ' Printing the NF-e number only makes sense for notes, so its option is enabled when
            ' this box is checked, and cleared and disabled when it is unchecked.
            If chkNota.Value = 1 Then
                AtualizaChkTodas()
                If chkImprimeNrNFe.Enabled = False Then chkImprimeNrNFe.Enabled = True
            Else
                chkImprimeNrNFe.Value = 0
                chkImprimeNrNFe.Enabled = False
            End If
        Catch ex As Exception
            SULibrary.modSULIB.supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Sub chkNotaDoacao_Click()
        Try
            If Me.Form.ActiveControl6 IsNot chkNotaDoacao Then Exit Sub
            If chkNotaDoacao.Value = 1 Then AtualizaChkTodas()
        Catch ex As Exception
            SULibrary.modSULIB.supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
	Sub chkRequisicao_Click()
        Try
            If Me.Form.ActiveControl6 IsNot chkRequisicao Then Exit Sub
            If chkRequisicao.Value = 1 Then AtualizaChkTodas()
        Catch ex As Exception
            SULibrary.modSULIB.supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
	''' <summary>
	''' Has no active-control guard. Checking "Todas" clears all twelve operation boxes, and
	''' unchecking it changes nothing else.
	''' </summary>
	Sub chkTodas_Click()
        Try
            If chkTodas.Value = 1 Then
                chkAcertoEntrada.Value = 0
                chkAcertoSaida.Value = 0
                chkAplicacaoImediata.Value = 0
                chkDevNota.Value = 0
                chkDevRequisicao.Value = 0
                chkImplantacaoSaldo.Value = 0
                chkNota.Value = 0
                chkRequisicao.Value = 0
                chkTransferenciaEntrada.Value = 0
                chkTransferenciaSaida.Value = 0
                chkBaixaInserviveis.Value = 0
                chkNotaDoacao.Value = 0
            End If
        Catch ex As Exception
            SULibrary.modSULIB.supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
	Sub chkTransferenciaEntrada_Click()
        Try
            If Me.Form.ActiveControl6 IsNot chkTransferenciaEntrada Then Exit Sub
            If chkTransferenciaEntrada.Value = 1 Then AtualizaChkTodas()
        Catch ex As Exception
            SULibrary.modSULIB.supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
	Sub chkTransferenciaSaida_Click()
        Try
            If Me.Form.ActiveControl6 IsNot chkTransferenciaSaida Then Exit Sub
            If chkTransferenciaSaida.Value = 1 Then AtualizaChkTodas()
        Catch ex As Exception
            SULibrary.modSULIB.supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
	Sub mskcdAlmoxarifado_ButtonClick()
        Try
            ' The warehouse lookup reads its filter from the shared glbCondicaoSQL, so it is set
            ' to the chosen management unit before the search opens; an empty unit passes an empty
            ' condition.
            glbCondicaoSQL = Trim(mskUnidadeGestora.Text)
            funConsultaTabela(16, "", False)
            ' An empty glbItemSelect means the search was closed without a choice, and the field
            ' is then left untouched.
            If glbItemSelect <> "" Then
                ' seleciona e traz valores
                mskcdAlmoxarifado.Text = glbItemSelect
                ' Sends a Tab keystroke so focus leaves the field just as if the user had tabbed
                ' out after typing the code.
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            SULibrary.modSULIB.supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
	Sub mskcdClasseReduzido_ButtonClick()
        Try
            funConsultaTabela(6, "", False)
            If glbItemSelect <> "" Then
                mskcdClasseReduzido.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            SULibrary.modSULIB.supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
	Sub mskcdMaterial_ButtonClick()
        Try
            funConsultaTabela(12, "", False)
            If glbItemSelect <> "" Then
                mskcdMaterial.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            SULibrary.modSULIB.supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
	Sub mskUnidadeGestora_ButtonClick()
        Try

            ' Widens lookup 78 with an extra OR clause, so units whose code is above 9990 are also
            ' listed.
            glbCondicaoSQL = "OR UG.cdUnidadeGestora > 9990"

            Call funConsultaTabela(78, "", False)

            ' This lookup tests glbItemSelect for Null rather than for an empty string, and resets
            ' it to Null after use so that a stale choice is not read back the next time.
            If Not IsNull(glbItemSelect) Then
                ' seleciona e traz valores
                mskUnidadeGestora.Text = glbItemSelect
                glbItemSelect = VBLibrary.VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            SULibrary.modSULIB.supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
	Sub mskUnidadeGestora_Leave()
        Try

            ' If the field fails its standard validation, the handler stops here, and the unit
            ' stays editable with focus left where it was.
            If supValidaCampo(mskUnidadeGestora) = False Then Exit Sub

            If mskUnidadeGestora.Text <> "" Then
                ' A typed unit must be one the current user has permission for; otherwise focus
                ' returns to the unit field and nothing below runs.
                If fugValidaPermissaoUG(glbCdUsuario, Trim(mskUnidadeGestora.Text), True) = False Then
                    call supVoltaCampo(mskUnidadeGestora)
                    Exit Sub
                End If
                mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(mskUnidadeGestora.Text)
            Else
                mskUnidadeGestora.Description = "Todos"
            End If

            ' Locks the unit once it is accepted, so the warehouse lookup, which filters on this
            ' field, always uses the unit that was validated.
            mskUnidadeGestora.Enabled = False

            call supVoltaCampo(mskcdAlmoxarifado)

        Catch ex As Exception
            SULibrary.modSULIB.supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
End Class
