' Drives a grid dialog where a material's received quantity is split into rows, each with a
' quantity and an empenho number, and then saved. The caller sets the public properties;
' glfListaEmpenhoMaterial then holds the grid's data. Fetch reads from it, and the validate and
' button events write into it, turning the grid's 1-based row into a 0-based list index. Limpa
' rebuilds the list from EmpenhoMaterial. Grava checks the numbers first, then the total quantity,
' before saving and closing. All empenho lookups share one glfConsultaEmpenhos, whose MsgRetorno
' is read after a failed call.
Imports [AS].Comum
Imports CM.Comum
Imports SULibrary
Imports SUControls

Public Class clrEmpenhoMaterial : Inherits SUControlador

    Public WithEvents sbbButtonBar As ISUButtonBar
    Public WithEvents trgEmpenhosMaterial As ISUGrid

    Private glfListaEmpenhoMaterial As New List(Of clsEmpenhoMaterial)
    Private glfConsultaEmpenhos As New clsConsultaEmpenhos
    ''' <summary>
    ''' Set True by Form_Load and cleared by the first Form_Paint, so supLimpaForm runs once per
    ''' load and not on every repaint.
    ''' </summary>
    Private glfPrimeiraVez As Boolean

    Public Property IntegradoCP As Boolean
    Public Property cdMaterial As Integer
    Public Property dsMaterial As String
    Public Property qtdeEmpenho As Decimal
    Public Property dtMovimento As Date
    Public Property cdUG As Int16
    Public Property cdFornecedor As Integer
    Public Property ConsultaEmpenho As Boolean
    Public Property nrEmpenho As String
    Public Property EmpenhoMaterial As List(Of clsEmpenhoMaterial)

    Public Sub New(ByVal parForm As ISUForm)

        'Chamada ao construtor padrao
        MyBase.New(parForm)

        'Primeira vez
        glfPrimeiraVez = False

    End Sub

    Public Sub trgEmpenhosMaterial_ButtonClick()

        Try

            ' The lookup is refused outright when the integration flag is off, whichever column
            ' was clicked.
            If Not IntegradoCP Then
                supSMsgBox(String.Format("Consulta permitida somente quando a integração com {0} estiver ativa a partir de 2013.", "GARMETIX CP"), MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            Select Case trgEmpenhosMaterial.ColumnIndex

                Case 4                                       'Empenhos 

                    ' The year of dtMovimento, with the UG and supplier, scopes the lookup; a
                    ' False return leaves the reason in MsgRetorno.
                    If Not glfConsultaEmpenhos.AbreConsulta(Convert.ToInt16(Year(dtMovimento)), cdUG, cdFornecedor) Then
                        supSMsgBox(glfConsultaEmpenhos.MsgRetorno, MsgBoxStyle.Exclamation)
                        Exit Sub
                    End If

                    ' An empty selection means the user closed the lookup without choosing, so the
                    ' row keeps its number.
                    If Not String.IsNullOrWhiteSpace(glfConsultaEmpenhos.EmpenhoSelecionado) Then
                        ' RowIndex is 1-based while the list is 0-based, so grid row 1 writes list
                        ' item 0.
                        glfListaEmpenhoMaterial(trgEmpenhosMaterial.RowIndex - 1).nrEmpenho = glfConsultaEmpenhos.FormataEmpenhoAnoSel()
                        ' Sends Tab without waiting, so focus leaves the cell after the chosen
                        ' number is stored.
                        SendKeys("{TAB}", False)
                    End If

            End Select

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try

    End Sub


    Public Sub trgEmpenhosMaterial_RowDelete(ByVal Row As Integer)

        'Exclui a linha selecionada 
        subEmpExcluiLinha(glfListaEmpenhoMaterial, trgEmpenhosMaterial)

    End Sub

    Public Sub trgEmpenhosMaterial_RowInsert(ByVal Row As Integer)

        ' A False return from the row helper triggers a full save attempt, with the same
        ' validation and form close as the button.
        If Not funEmpIncluiNovaLinha(glfListaEmpenhoMaterial, trgEmpenhosMaterial, cdMaterial, dsMaterial, qtdeEmpenho) Then
            sbbButtonBar_Grava()
        End If

    End Sub

    Public Sub trgEmpenhosMaterial_CellValidate(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgEmpenhosMaterial.CellValidate

        Try

            Select Case col

                Case 3
                    If Not String.IsNullOrWhiteSpace(Value) Then
                        ' Column 3 is the row quantity, checked against the received total
                        ' qtdeEmpenho and the other rows.
                        subEmpVerificaQtdeDigitada(glfListaEmpenhoMaterial, Value, Row, qtdeEmpenho)
                    End If


                Case 4                                       'Nr. Empenho
                    If Not String.IsNullOrWhiteSpace(Value) Then

                        subEmpVerificaEmpenhoDigitado(glfListaEmpenhoMaterial, Value, dtMovimento, Row)

                        'Se for GARMETIX CP e bloqueia demais integrações, verificar se empenho existe no GARMETIX CP
                        If IntegradoCP And ConsultaEmpenho Then

                            'Verificar se existe empenho para UG e Fornecedor
                            If Not glfConsultaEmpenhos.ExisteEmpenhoIntegrado(Convert.ToInt16(TryParseInteger(Mid(Value, InStr(Value, "/") + 1, 4), 0)), cdUG, cdFornecedor, Value) Then
                                ' Clearing the cell text, the list item and setting Cancel
                                ' together rejects the entry, so the row shows an empty number.
                                Value = ""
                                glfListaEmpenhoMaterial(Row - 1).nrEmpenho = String.Empty
                                Cancel = True
                                supSMsgBox(String.Format("Número de empenho não cadastrado no {0}. É necessário informar um Empenho existente no {1} quando a integração estiver ativa.", "GARMETIX CP", "GARMETIX CP"), MsgBoxStyle.Exclamation)
                                supVoltaCampo(trgEmpenhosMaterial)
                                Exit Sub
                            End If

                            'Verificar se empenho esta integrado, foi enviado para o CP e emitido na integração
                            If Not glfConsultaEmpenhos.ValidaEmissaoEmpenhoIntegrado(Convert.ToInt16(TryParseInteger(Mid(Value, InStr(Value, "/") + 1, 4), 0)), cdUG, cdFornecedor, Value, dtMovimento) Then
                                Value = ""
                                glfListaEmpenhoMaterial(Row - 1).nrEmpenho = String.Empty
                                Cancel = True
                                supSMsgBox(glfConsultaEmpenhos.MsgRetorno, MsgBoxStyle.Exclamation)
                                supVoltaCampo(trgEmpenhosMaterial)
                                Exit Sub
                            End If

                        End If

                    End If

            End Select

        Catch
            ' A bare Catch reports the error from the VB Err object.
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try

    End Sub

    Public Sub trgEmpenhosMaterial_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgEmpenhosMaterial.Fetch

        Try

            ' The grid asks cell by cell, so every displayed value comes from the list item at Row
            ' - 1.
            With glfListaEmpenhoMaterial(Row - 1)

                'Formata a coluna 
                Select Case col

                    Case 1
                        ' Format "0" shows the material code as a plain integer with no
                        ' separators.
                        Value = Format(.cdMaterial, "0")

                    Case 2
                        Value = .dsMaterial

                    Case 3
                        ' Uses the same quantity mask that Form_Load puts on column 3, so shown
                        ' and edited values match.
                        Value = Format(.qtdeEmpenho, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.tmQuantidade))

                    Case 4
                        Value = .nrEmpenho
                End Select

            End With

        Catch

            supSMsgBox(supRetornaErroTraduzido(Err), MsgBoxStyle.Critical)

        End Try

    End Sub

    'Verifica a existencia no  nr_empenho para os itens do grid
    Private Function ValidaNrEmpenho() As Boolean

        ValidaNrEmpenho = False

        Try

            'Validando para permitir gravação caso o usuario nao queira informar o empenho NULO aceita
            For liCnt = 0 To glfListaEmpenhoMaterial.Count - 1
                ' The row number (index + 1) is appended to the helper's message so the user can
                ' find the bad row. The first failing row stops the loop. An empty list passes.
                If Not funEmpValidaNrEmpenho(glfListaEmpenhoMaterial(liCnt).nrEmpenho, $"{Environment.NewLine}Linha: {liCnt + 1}") Then
                    Exit Function
                End If

            Next

            ValidaNrEmpenho = True

            Exit Function

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)

        End Try


    End Function

    Private Function ValidaQtdeEmpenho() As Boolean

        ValidaQtdeEmpenho = False

        Try

            'Valida a Qtde Empenhada 
            If glfListaEmpenhoMaterial.Sum(Function(x) x.qtdeEmpenho) > qtdeEmpenho Then
                supSMsgBox("A soma das quantidades é maior que a quantidade recebida.", MsgBoxStyle.Exclamation)
                Exit Function
            End If

            ValidaQtdeEmpenho = True

            Exit Function

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)

        End Try

    End Function

    Private Function ValidaCampos() As Boolean

        ValidaCampos = False

        Try

            'Valida Nr empenho 
            If Not ValidaNrEmpenho() Then
                Exit Function
            End If

            'Valida Qtde Empenhada
            If Not ValidaQtdeEmpenho() Then
                Exit Function
            End If

            ValidaCampos = True

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)

        End Try

    End Function

    Public Sub sbbButtonBar_Grava()

        Try

            'Valida Campos 
            If Not ValidaCampos() Then
                Exit Sub
            End If

            'Grava 
            subEmpGravaMaterial(cdMaterial, qtdeEmpenho, nrEmpenho, EmpenhoMaterial, glfListaEmpenhoMaterial)


            'Fecha o Form 
            supFechaForm(Form)


        Catch

            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)

        End Try

    End Sub


    Public Sub sbbButtonBar_Limpa()

        Try

            'Limpar o Grid
            glfListaEmpenhoMaterial.Clear()
            ' Zeroing Rows before the refresh stops Fetch from indexing into the just-cleared
            ' list.
            trgEmpenhosMaterial.Rows = 0
            trgEmpenhosMaterial.Refresh(0)

            'Carrega o Grid 
            subEmpCarregaGrid(cdMaterial, dsMaterial, qtdeEmpenho, trgEmpenhosMaterial, EmpenhoMaterial, glfListaEmpenhoMaterial)

            'Configura o Grid
            trgEmpenhosMaterial.Column(4).HelpButton = ConsultaEmpenho

            'Habilita o Grava 
            sbbButtonBar.Buttons("Grava").Enabled = True

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try

    End Sub

    Public Sub Form_Load()

        Try

            'Marca esta como primeira vez 
            glfPrimeiraVez = True

            'Inicialização de form
            supAtribuiIcone(Me.Form)

            'Inicialização de form
            supCentralizaForm(Me.Form)

            'Formata o qtde Empenhada 
            trgEmpenhosMaterial.Column(3).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.tmQuantidade)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err), MsgBoxStyle.Critical)

        End Try

    End Sub

    Public Sub Form_Paint()

        ' Resetting the flag before supLimpaForm means later paints skip the clear.
        If glfPrimeiraVez Then
            glfPrimeiraVez = False
            supLimpaForm(Me.Form)
        End If

    End Sub


End Class
'12345678901234567890123456789012345678901234567890123456789012345678901234567890
'        1         2         3         4         5         6         7         8
'1234567890123456789012345678901234567890123456789012345678901234567890123456789
'        10        20        30        40        50        60        70        80
