' Handles the entry, exit and lookup-button events for the key fields of a purchase-note screen:
' authorization year and number, fiscal operation code, manufacturer, warehouse, supplier,
' location, material and electronic invoice number. Lookup buttons prepare a search, either
' through shared glb* globals or a numeric query argument, then read the user's choice back from
' glbItemSelect and send TAB to move focus on. Leave handlers first run supValidaCampo, then check
' the code against the database and use supVoltaCampo to send focus back when the check fails.
' Each handler catches its own exceptions and shows them in a message box instead of letting them
' propagate.
Option Strict Off
Option Explicit On

Imports VBLibrary
Imports VBLibrary.VB6FileSystem
Imports VBLibrary.Vb6File
Imports SULibrary
Imports SUControls
Imports [AS].Comum
Imports [AS].Comum.modPROCURA
Imports CM.Comum
Imports CM.Comum.modCMLIB

Partial Public Class clrNota
    Inherits SUControlador

    Public Sub mskAnoAutorizacao_Enter()
        Try
            ' A stored year in glfAnoAutorizacao takes priority; only when it is zero is the year
            ' taken from the issue date, and only if that field is filled.
            If glfAnoAutorizacao <> 0 Then
                mskAnoAutorizacao.Text = glfAnoAutorizacao
            ElseIf supCampoPreenchido(mskdtEmissao) Then
                ' CDate parses the issue date text, so a filled but malformed date throws here and
                ' ends up in the catch's error message.
                mskAnoAutorizacao.Text = Year(CDate(mskdtEmissao.Text))
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskAnoAutorizacao_Leave()
        Try
            If supValidaCampo(mskAnoAutorizacao) = False Then Exit Sub
            supCampoPreenchido(mskAnoAutorizacao)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    '
    'Local para pesquisar o Codigo de Operacao Fiscal
    '
    Public Sub mskcdCFOP_ButtonClick()
        Try
            'Atribui as variaveis com a pesquisa
            glbTituloConsulta = "Código de Operação Fiscal"
            ' The search receives none of its query details as arguments, so table, columns,
            ' headers, returned column and SQL are all set in these globals before
            ' supConsultaTabela is called.
            glbNomeTabela = "OperacaoFiscal"
            glbCampo = "cdCFOP dsCFOP"
            glbNomeColunas = "[Código] [Descrição]"
            glbTamanhoColunas = ""
            glbRetorno = "cdCFOP"

            glbSQL = "Select cdCFOP, dsCFOP from OperacaoFiscal order by cdCFOP"
            ' Platform 1 uses an empty connect string, and any other platform passes the ODBC
            ' database's connect string.
            If glbPlataforma = 1 Then
                glbConnect = ""
            Else
                glbConnect = glbDataBaseODBC.Connect
            End If
            supConsultaTabela("", Nothing)

            ' An empty selection means nothing was chosen, and the field keeps its current value.
            If glbItemSelect <> "" Then

                mskcdCFOP.Text = glbItemSelect
                ' Clearing the shared selection keeps a later lookup from seeing this value as its
                ' own result.
                glbItemSelect = Null6
                SendKeys("{TAB}", False)

            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    'cod de operacao fiscal
    Private Function ValidaCdCFOP() As Boolean
        ' The result starts False and becomes True only when the field is empty or the code is
        ' found, so an empty code counts as valid.
        ValidaCdCFOP = False
        Dim rsTabela As DAORecordset
        Try
            If mskcdCFOP.Text <> "" Then
                ' Val turns the text into a number for the SQL, so "5102" becomes 5102 and
                ' non-numeric text such as "ab" becomes 0.
                glbSQL = "SELECT cdCFOP FROM OperacaoFiscal WHERE cdCFOP = " _
                    & Val(mskcdCFOP.Text)
                ' When the recordset cannot be created, no lookup is made and the function still
                ' reaches the True assignment.
                If supCreateRecordset(glbSQL, _
                                      Nothing, _
                                      glbDatabase, _
                                      glbDataBaseODBC, _
                                      TipoRecordset.[Snapshot] Or TipoRecordset.[ForwardOnly], _
                                      glbPlataforma, _
                                      rsTabela) Then
                    With rsTabela
                        Try
                            If .EOF Then
                                supSMsgBox("Operação não cadastrada.")
                                supVoltaCampo(mskcdCFOP)
                                Exit Function
                            End If
                        Finally
                            ' The Finally block closes the recordset on every path, including the
                            ' Exit Function taken when the code is missing.
                            .Close()
                        End Try
                    End With
                End If
            End If
            ValidaCdCFOP = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True))
        End Try
    End Function

    '
    'valida codigo de cfop
    '
    Public Sub mskcdCFOP_Leave()
        Try
            If supValidaCampo(mskcdCFOP) = False Then Exit Sub

            ' The Boolean result is not used here; ValidaCdCFOP shows its own message and returns
            ' focus itself.
            ValidaCdCFOP()
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    '
    'Chama consulta a tabela Fabricante
    '
    Public Sub MskCdFabricante_ButtonClick()
        Try
            'Atribui as variaveis com a pesquisa
            funConsultaTabela(65, "", False)

            ' As with the other lookups, an empty selection leaves the field unchanged.
            If glbItemSelect <> "" Then

                mskcdFabricante.Text = glbItemSelect
                SendKeys("{TAB}", False)

            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    'cod de fabricante
    Private Function ValidaCdFabricante() As Boolean
        ValidaCdFabricante = False
        Try
            If mskcdFabricante.Text <> "" Then
                ' The manufacturer name is stored as the field's description, and an empty name is
                ' treated as an unknown code.
                mskcdFabricante.Description = funProcuraNmFabricante(mskcdFabricante.Text)
                If mskcdFabricante.Description = "" Then
                    supSMsgBox("Fabricante não cadastrado.", vbExclamation)
                    supVoltaCampo(mskcdFabricante)
                    Exit Function
                End If
            End If
            ValidaCdFabricante = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    Public Sub MskCdFabricante_Leave()
        Try
            'valida campo
            If supValidaCampo(mskcdFabricante) = False Then
                Exit Sub
            End If

            ' Emptying the code also clears the description left over from an earlier
            ' manufacturer.
            If String.IsNullOrEmpty(mskcdFabricante.Text) Then
                mskcdFabricante.Description = ""
            End If

            If ValidaCdFabricante() Then

                If mskcdFabricante.Text <> "" Then
                    ' This checks whether the manufacturer is linked to the current material, and
                    ' an empty material code becomes 0 through Val.
                    glbSQL = "SELECT * FROM FabricanteMaterial WHERE cdFabricante = " & Val(mskcdFabricante.Text)
                    glbSQL = glbSQL & " AND cdMaterial = " & Val(mskcdMaterial.Text)

                    Dim rsMatFab As New VBLibrary.DAORecordset

                    If supCreateRecordset(glbSQL, Nothing, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, rsMatFab) = False Then
                        supVoltaCampo(mskcdFabricante)
                        Exit Sub
                    End If

                    ' EOF is read before Close so the recordset is released before the modal
                    ' dialog may open.
                    Dim blnSemVinculo As Boolean = rsMatFab.EOF
                    rsMatFab.Close()

                    If blnSemVinculo Then
                        ' 36 is vbQuestion (32) plus vbYesNo (4), and MSGBOX_DEFBUTTON2 makes No
                        ' the default button.
                        If supFMsgBox("Este Fabricante não está vinculado a este material. Deseja vincular?", 36 + MSGBOX_DEFBUTTON2) = vbYes Then
                            Dim FrmVinculaFab As clrVinculaFabricante

                            ' The link dialog opens with the material and manufacturer codes and
                            ' descriptions already filled in; the link is not checked again after
                            ' the dialog closes.
                            FrmVinculaFab = supInicializaFormModal(Of frmVinculaFabricante, clrVinculaFabricante)()
                            FrmVinculaFab.mskcdMaterial.Text = mskcdMaterial.Text
                            FrmVinculaFab.mskcdMaterial.Description = lbldaMaterial.Caption
                            FrmVinculaFab.mskcdFabricante.Text = mskcdFabricante.Text
                            FrmVinculaFab.mskcdFabricante.Description = mskcdFabricante.Description
                            supAbreFormModal(FrmVinculaFab)
                        End If
                    End If

                    ' The manufacturer's existence was already confirmed by ValidaCdFabricante, so
                    ' here only a failure to create the recordset sends focus back.
                    glbSQL = "SELECT * FROM Fabricante WHERE cdFabricante = " & Val(mskcdFabricante.Text)

                    Dim rsFabricante As New DAORecordset

                    If Not supCreateRecordset(glbSQL, Nothing, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, rsFabricante) Then
                        supVoltaCampo(mskcdFabricante)
                    Else
                        rsFabricante.Close()
                    End If

                End If
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True))
        End Try
    End Sub

    Public Sub mskNrAutorizacao_ButtonClick()
        Try
            ' An authorization number can only be looked up once the authorization year is filled.
            If supCampoPreenchido(mskAnoAutorizacao) = False Then Exit Sub
            ' If locPedido contains an entry that matches the year filter, the order number
            ' becomes mandatory, and the number lookup is abandoned until it is filled.
            If locPedido.Exists(AddressOf clsPedido.FilterByAno) And String.IsNullOrEmpty(txtnrPedido.Text) Then
                supSMsgBox("Este campo tem conteúdo obrigatório.")
                mskNrAutorizacao.Clear()
                ' The mouse pointer is reset to default before focus goes back to the order field.
                Screen6.MousePointer = Constants.vbDefault
                supVoltaCampo(txtnrPedido)
                Exit Sub
            End If
            ' The number is chosen from warehouse, unit, supplier, order and the numeric year, and
            ' the result overwrites the field.
            mskNrAutorizacao.Text = funNotaNrAutorizacaoClickButton(mskcdAlmoxarifado.Text, glfCDUG, mskcdFornecedor.Text, txtnrPedido.Text, 3, "CONSUMOPORUG", Val(mskAnoAutorizacao.Text))
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True))
        End Try
    End Sub

    Public Sub mskcdAlmoxarifado_ButtonClick()
        Try
            funConsultaTabela(62, "", False)

            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    '
    'Consulta a tabela Fornecedor
    '
    Public Sub mskcdFornecedor_ButtonClick()
        Try
            'Atribui as variaveis com a pesquisa
            glfFornecedor = New clsFornecedor
            ' A new clsFornecedor is created on each click and kept in the shared glfFornecedor.
            glfFornecedor.ConsultaF2(Me.Form)

            If glbItemSelect <> "" Then

                mskcdFornecedor.Text = glbItemSelect
                glbItemSelect = Null6
                SendKeys("{TAB}", False)

            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskcdLocalReduzido_ButtonClick()
        Try
            ' The location search is limited by the movement date's year, passed through
            ' glbParametro; an empty or invalid date throws and is reported.
            glbParametro = Year(mskdtMovimento.FormattedText)
            'Atribui as variaveis com a pesquisa
            funConsultaTabela(53, "", False)

            If glbItemSelect <> "" Then

                mskcdLocalReduzido.Text = glbItemSelect
                SendKeys("{TAB}", False)

            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskCdMaterial_ButtonClick()
        Try
            ' The material search is filtered by note type, warehouse, supplier, instrument type,
            ' unit and the order held in locPedido.
            Call clsNotaCompraService.ConsultaF2Material(Me.Form, _
                                           enumTipoNotaCompra.CONSUMOPORUG, _
                                           mskcdAlmoxarifado.Text, _
                                           mskcdFornecedor.Text, _
                                           enuTpInstrumentoContratual.AutorizacaoFornecimento, _
                                           glfCDUG, _
                                           locPedido)

            If glbItemSelect <> "" Then
                mskcdMaterial.Text = glbItemSelect
                glbItemSelect = Null6
                SendKeys("{TAB}", False)
            End If
        Catch
            ExibeException(Nothing)
        End Try
    End Sub

    Public Sub mskNrAutorizacao_Enter()
        Try
            ' Any nonzero pending number is treated as True, copied into the field once, then
            ' reset to 0 so later entries leave the field alone.
            If glfnrAutorizacao Then
                mskNrAutorizacao.Text = glfnrAutorizacao
                glfnrAutorizacao = 0
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskNrNFe_ButtonClick()
        Try
            ' The invoice query is built from the note type and a comma-separated list of the
            ' supplier and warehouse address types, and it is placed in glbSQL before the search
            ' runs.
            glbSQL = fugRetornaSQLConsultaNFE(enumTipoNotaCompra.CONSUMOPORUG, enuTpEndereco.Fornecedor & "," & enuTpEndereco.Almoxarifado)
            funConsultaTabela(85, "", False)
            If glbItemSelect <> "" Then
                mskNrNFe.Text = glbItemSelect
                glbItemSelect = Null6
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
End Class
