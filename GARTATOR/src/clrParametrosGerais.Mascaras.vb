' Handles the input and navigation events of a general-parameters screen: moving focus when a tab
' is left, a grid of receipt-note order numbers per warehouse, the masked classification-code
' fields, CNPJ validation and a state lookup. Five mask fields share one pattern: the matching
' Converte field's Change handler rewrites its text into the mask field, KeyPress limits typing to
' one remembered mask letter, a dot or backspace, and Leave passes the text to funConsisteMasc.
' Every handler except txtUF_KeyPress catches errors and shows them translated in a critical
' message box.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Imports VBLibrary
Imports SULibrary
Imports SULibrary.modSULIB
Imports SUControls


Partial Public Class clrParametrosGerais
	Inherits SUControlador
	
    ''' <summary>
    ''' Quoted, comma-separated list that is pasted as-is into the IN clause of the state lookup, so
    ''' only these 27 codes can be picked.
    ''' </summary>
    Private Const UF_VALIDA As String = "'AC','AL','AM','AP','BA','CE','DF','ES','GO','MA','MG','MS','MT','PA','PB','PE','PI','PR','RJ','RN','RO','RR','RS','SC','SE','SP','TO'"

    ''' <summary>
    ''' Control references are typed by interface and declared WithEvents so the class can receive
    ''' their events.
    ''' </summary>
    Public WithEvents txtVlArredondamentoNota As ISUMask
    Public WithEvents optNaoImprimeRequisicao As ISUOptionButton
    Public WithEvents chkControlaUsuarioOrgao As ISUCheckBox
    Public WithEvents txtCNPJ As ISUMask
    Public WithEvents txtUF As ISUMask
    Public WithEvents txtMaterialConsumo As ISUMask
    Public WithEvents txtOrgao As ISUMask
    Public WithEvents txtLocalFisico As ISUMask
    Public WithEvents txtBensPatr As ISUMask
    Public WithEvents txtObrasServico As ISUMask
    Public WithEvents txtEntidade As ISUMask
    Public WithEvents TxtConverteOrgao As ISUMask
    Public WithEvents TxtConverteBens As ISUMask
    Public WithEvents TxtConverteObras As ISUMask
    Public WithEvents TxtConverteLocalFisico As ISUMask
    Public WithEvents txtConverteMat As ISUMask

    ''' <summary>
    ''' Puts focus back on the first control of the active tab. The desktop branch handles only tabs
    ''' 2 and 4. The other branch handles 0, 1, 2, 3, 5, 6 and 7, so tab 4 gets no focus change
    ''' there.
    ''' </summary>
    Public Sub SSTab_Leave()
        On Error GoTo TrataErro

        If supAmbienteDesktop() Then
            Select Case SSTab.Tab
                Case 2 'Tab Patrimonio
                    supVoltaCampo(chkNotaRecebimento)
                Case 4
                    ' The condition is true only when all five mask fields are disabled. Tab 4
                    ' then has nothing editable, so the user is moved to tab 5 and the entity
                    ' field.
                    If (txtMaterialConsumo.Enabled = False And txtBensPatr.Enabled = False And txtObrasServico.Enabled = False And txtOrgao.Enabled = False And txtLocalFisico.Enabled = False) Then
                        SSTab.Tab = 5
                        supVoltaCampo(txtEntidade)
                    End If
            End Select
        Else
            Select Case SSTab.Tab
                Case 0 'Tab CGMP
                    supVoltaCampo(optExiste)
                Case 1 'Tab Materiais
                    supVoltaCampo(mskcdRequisicao)
                Case 2 'Tab Patrimonio
                    supVoltaCampo(chkNotaRecebimento)
                Case 3 'Tab Requisição
                    supVoltaCampo(optNaoImprimeRequisicao)
                Case 5 'Tab Entidade
                    supVoltaCampo(txtEntidade)
                Case 6 'Tab Nota Fiscal Eletronica
                    supVoltaCampo(chkValidaNFe)
                Case 7 'Tab Usuário Orgão
                    supVoltaCampo(chkControlaUsuarioOrgao)
            End Select
        End If

        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub

    ''' <summary>
    ''' Supplies grid cell text from locNotaRecebimento, with Row used directly as the index.
    ''' Columns 1 to 3 map to warehouse code, description and order number. Any other column leaves
    ''' Value as it came in.
    ''' </summary>
    Public Sub trgNotaRecebimento_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgNotaRecebimento.Fetch
        On Error GoTo TrataErro

        Select Case col
            Case 1
                Value = locNotaRecebimento(Row).cdAlmoxarifado
            Case 2
                Value = locNotaRecebimento(Row).dsAlmoxarifado
            Case 3
                Value = locNotaRecebimento(Row).nrOrdemNota
        End Select

        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub

    ''' <summary>
    ''' Shows the warehouse description as the tooltip whatever the column.
    ''' </summary>
    Public Sub trgNotaRecebimento_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String)
        On Error GoTo TrataErro

        Value = locNotaRecebimento(Row).dsAlmoxarifado

        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub

    ''' <summary>
    ''' Only column 3, the order number, is checked. The highest stored number for the year in
    ''' mskAno and the row's warehouse is read. A typed value below it is rejected, and an equal or
    ''' higher one is stored in locNotaRecebimento. Example: stored 150, typed 120 is rejected,
    ''' typed 150 or 151 is kept.
    ''' </summary>
    Public Sub trgNotaRecebimento_CellValidate(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean)
        Dim rs As DAORecordset
        On Error GoTo TrataErro

        If col = 3 Then
            glbSQL = "Select nrOrdemNota FROM AlmoxarifadoNrOrdemNota "
            glbSQL = glbSQL & " WHERE dtAno = " & Val(mskAno.Text)
            glbSQL = glbSQL & " AND cdAlmoxarifado = " & Val(locNotaRecebimento(Row).cdAlmoxarifado)
            ' A zero return ends the handler without cancelling the edit and without storing the
            ' value.
            If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, rs) = 0 Then Exit Sub

            ' With no stored row for that year and warehouse, any value is accepted.
            If Not rs.EOF Then
                ' Val turns a blank or non-numeric entry into 0, so such an entry is rejected
                ' whenever a positive number is stored.
                If rs("nrOrdemNota").Value > Val(Value) Then
                    supSMsgBox("Já existe seqüência de ordem maior que a seqüência informado.", vbExclamation)
                    ' A Home keystroke is sent to the focused control, and Cancel keeps the cell
                    ' from accepting the value.
                    SendKeys("{HOME}", False)
                    Cancel = True
                    rs.Close()
                    Exit Sub
                End If
            End If
            rs.Close()

            locNotaRecebimento(Row).nrOrdemNota = Value
        End If

        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub

    ''' <summary>
    ''' The key is upper-cased first, so a and x behave like A and X. In an empty field only
    ''' backspace, 9, A or X pass, and the key that passes is remembered in locLetra2. After that,
    ''' every key must be backspace, a dot (46) or that remembered key.
    ''' </summary>
    Public Sub txtBensPatr_KeyPress(ByRef KeyAscii As Short)
        On Error GoTo TrataErro

        KeyAscii = Asc(UCase(Chr6(KeyAscii)))

        If Len6(txtBensPatr.Text) = 0 Then
            If KeyAscii <> vbKeyBack And KeyAscii <> vbKey9 And KeyAscii <> vbKeyA And KeyAscii <> vbKeyX Then
                KeyAscii = 0
                Exit Sub
            Else
                locLetra2 = KeyAscii
            End If
        End If

        If KeyAscii <> vbKeyBack And KeyAscii <> 46 And KeyAscii <> locLetra2 Then
            KeyAscii = 0
        Else
            If KeyAscii = locLetra2 Then
                Dim i As Short
                Dim integCont As Short
                integCont = 0
                ' Counts the non-dot characters already typed, which are the mask positions.
                For i = 1 To Len6(txtBensPatr.Text)
                    If Mid(txtBensPatr.Text, i, 1) <> "." Then
                        integCont = integCont + 1
                    End If
                Next i

                If integCont >= 12 Then
                    KeyAscii = 0
                End If
            End If
        End If

        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub

    ''' <summary>
    ''' The mask is checked only when focus leaves, by funConsisteMasc, which gets both the text and
    ''' the control.
    ''' </summary>
    Public Sub txtBensPatr_Leave()
        On Error GoTo TrataErro

        funConsisteMasc(txtBensPatr.Text, txtBensPatr)

        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub

    ''' <summary>
    ''' Incomplete input keeps tab 5 showing. An invalid CNPJ shows a warning and returns focus to
    ''' the field. A valid one moves the tab control on to tab 6.
    ''' </summary>
    Public Sub txtCNPJ_Leave()
        On Error GoTo TrataErro

        'Valida o campo
        If Not supValidaCampo(txtCNPJ) Then Exit Sub

        'Valida se o campo foi preenchido
        If Not supNumericoPreenchido(txtCNPJ, False) Then
            SSTab.Tab = 5
            Exit Sub
        End If
        'Valida o CNPJ informado
        If Not supValidaCGC(txtCNPJ) Then
            SSTab.Tab = 5
            'Informa ao usuário que o CNPJ é inválido
            supSMsgBox("O CNPJ informado é inválido.", vbExclamation)
            supVoltaCampo(txtCNPJ)
            Exit Sub
        Else
            SSTab.Tab = 6
        End If

        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    ''' <summary>
    ''' Rebuilds the patrimony mask from this field. It reads the first 23 characters, turns each #
    ''' into 9 and copies the others. Mid past the end yields an empty string, so shorter text
    ''' simply stops adding. Trim after each append drops every space, and characters past position
    ''' 23 are ignored. Example: "##.###" becomes "99.999".
    ''' </summary>
    Public Sub TxtConverteBens_Change()
        Dim i As Short
        Dim strNovaMascara As String
        strNovaMascara = ""
        On Error GoTo TrataErro

        For i = 1 To 23 'máximo de posições da mascara
            Select Case Mid(TxtConverteBens.Text, i, 1)
                Case "#"
                    strNovaMascara = Trim(strNovaMascara & "9")
                Case Else
                    strNovaMascara = Trim(strNovaMascara & Mid(TxtConverteBens.Text, i, 1))
            End Select
        Next

        txtBensPatr.Text = strNovaMascara


        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    ''' <summary>
    ''' Same conversion as TxtConverteBens_Change, writing the result into txtLocalFisico.
    ''' </summary>
    Public Sub TxtConverteLocalFisico_Change()
        Dim i As Short
        Dim strNovaMascara As String

        strNovaMascara = ""

        On Error GoTo TrataErro

        For i = 1 To 23 'máximo de posições da mascara
            Select Case Mid(TxtConverteLocalFisico.Text, i, 1)
                Case "#"
                    strNovaMascara = Trim(strNovaMascara & "9")
                Case Else
                    strNovaMascara = Trim(strNovaMascara & Mid(TxtConverteLocalFisico.Text, i, 1))
            End Select
        Next

        txtLocalFisico.Text = strNovaMascara


        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    ''' <summary>
    ''' Same conversion, writing into txtMaterialConsumo.
    ''' </summary>
    Public Sub txtConverteMat_Change()
        Dim i As Short
        Dim strNovaMascara As String

        strNovaMascara = ""

        On Error GoTo TrataErro

        For i = 1 To 23 'máximo de posições da mascara
            Select Case Mid(txtConverteMat.Text, i, 1)
                Case "#"
                    strNovaMascara = Trim(strNovaMascara & "9")
                Case Else
                    strNovaMascara = Trim(strNovaMascara & Mid(txtConverteMat.Text, i, 1))
            End Select
        Next

        txtMaterialConsumo.Text = strNovaMascara

        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    ''' <summary>
    ''' Same conversion, writing into txtObrasServico.
    ''' </summary>
    Public Sub TxtConverteObras_Change()
        Dim i As Short
        Dim strNovaMascara As String

        strNovaMascara = ""

        On Error GoTo TrataErro

        For i = 1 To 23 'máximo de posições da mascara
            Select Case Mid(TxtConverteObras.Text, i, 1)
                Case "#"
                    strNovaMascara = Trim(strNovaMascara & "9")
                Case Else
                    strNovaMascara = Trim(strNovaMascara & Mid(TxtConverteObras.Text, i, 1))
            End Select
        Next

        txtObrasServico.Text = strNovaMascara


        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    ''' <summary>
    ''' Same conversion, writing into txtOrgao, whose KeyPress accepts only 9, a dot and backspace.
    ''' </summary>
    Public Sub TxtConverteOrgao_Change()
        Dim i As Short
        Dim strNovaMascara As String

        strNovaMascara = ""

        On Error GoTo TrataErro

        For i = 1 To 23 'máximo de posições da mascara
            Select Case Mid(TxtConverteOrgao.Text, i, 1)
                Case "#"
                    strNovaMascara = Trim(strNovaMascara & "9")
                Case Else
                    strNovaMascara = Trim(strNovaMascara & Mid(TxtConverteOrgao.Text, i, 1))
            End Select
        Next

        txtOrgao.Text = strNovaMascara


        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    ''' <summary>
    ''' Each time txtFoco gains focus, it passes the tab control, txtEntidade and tab index 4 to
    ''' supVoltaCampoComSSTab.
    ''' </summary>
    Public Sub txtFoco_Enter()
        On Error GoTo TrataErro

        supVoltaCampoComSSTab(SSTab, txtEntidade, 4)

        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub

    ''' <summary>
    ''' Same typing rule as txtBensPatr_KeyPress, with the first key remembered in locLetra4.
    ''' </summary>
    Public Sub txtLocalFisico_KeyPress(ByRef KeyAscii As Short)
        On Error GoTo TrataErro

        KeyAscii = Asc(UCase(Chr6(KeyAscii)))

        If Len6(txtLocalFisico.Text) = 0 Then
            If KeyAscii <> vbKeyBack And KeyAscii <> vbKey9 And KeyAscii <> vbKeyA And KeyAscii <> vbKeyX Then
                KeyAscii = 0
                Exit Sub
            Else
                locLetra4 = KeyAscii
            End If
        End If

        If KeyAscii <> vbKeyBack And KeyAscii <> 46 And KeyAscii <> locLetra4 Then
            KeyAscii = 0
        Else
            If KeyAscii = locLetra4 Then
                Dim i As Short
                Dim integCont As Short
                integCont = 0
                For i = 1 To Len6(txtLocalFisico.Text)
                    If Mid(txtLocalFisico.Text, i, 1) <> "." Then
                        integCont = integCont + 1
                    End If
                Next i

                If integCont >= 12 Then
                    KeyAscii = 0
                End If
            End If
        End If

        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub

    Public Sub txtLocalFisico_Leave()
        On Error GoTo TrataErro

        funConsisteMasc(txtLocalFisico.Text, txtLocalFisico)

        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    ''' <summary>
    ''' Same rule, remembered in locLetra1. Here the first-key check and the later checks are
    ''' exclusive branches. The result is unchanged, because an empty field has zero positions to
    ''' count.
    ''' </summary>
    Public Sub txtMaterialConsumo_KeyPress(ByRef KeyAscii As Short)
        On Error GoTo TrataErro

        KeyAscii = Asc(UCase(Chr6(KeyAscii)))

        If Len6(txtMaterialConsumo.Text) = 0 Then
            If KeyAscii <> vbKeyBack And KeyAscii <> vbKey9 And KeyAscii <> vbKeyA And KeyAscii <> vbKeyX Then
                KeyAscii = 0
            Else
                locLetra1 = KeyAscii
            End If
        Else
            If KeyAscii <> vbKeyBack And KeyAscii <> 46 And KeyAscii <> locLetra1 Then
                KeyAscii = 0
            Else
                If KeyAscii = locLetra1 Then
                    Dim i As Short
                    Dim integCont As Short
                    integCont = 0
                    For i = 1 To Len6(txtMaterialConsumo.Text)
                        If Mid(txtMaterialConsumo.Text, i, 1) <> "." Then
                            integCont = integCont + 1
                        End If
                    Next i

                    If integCont >= 12 Then
                        KeyAscii = 0
                    End If
                End If
            End If
        End If

        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub

    Public Sub txtMaterialConsumo_Leave()
        On Error GoTo TrataErro

        funConsisteMasc(txtMaterialConsumo.Text, txtMaterialConsumo)

        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    ''' <summary>
    ''' Same typing rule, with the letter remembered in locLetra3.
    ''' </summary>
    Public Sub txtObrasServico_KeyPress(ByRef KeyAscii As Short)
        On Error GoTo TrataErro

        KeyAscii = Asc(UCase(Chr6(KeyAscii)))

        If Len6(txtObrasServico.Text) = 0 Then
            If KeyAscii <> vbKeyBack And KeyAscii <> vbKey9 And KeyAscii <> vbKeyA And KeyAscii <> vbKeyX Then
                KeyAscii = 0
                Exit Sub
            Else
                locLetra3 = KeyAscii
            End If
        End If

        If KeyAscii <> vbKeyBack And KeyAscii <> 46 And KeyAscii <> locLetra3 Then
            KeyAscii = 0
        Else
            If KeyAscii = locLetra3 Then
                Dim i As Short
                Dim integCont As Short
                integCont = 0
                For i = 1 To Len6(txtObrasServico.Text)
                    If Mid(txtObrasServico.Text, i, 1) <> "." Then
                        integCont = integCont + 1
                    End If
                Next i
                If integCont >= 12 Then
                    KeyAscii = 0
                End If
            End If
        End If

        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub

    Public Sub txtObrasServico_Leave()
        On Error GoTo TrataErro

        funConsisteMasc(txtObrasServico.Text, txtObrasServico)

        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    ''' <summary>
    ''' No first-key choice here: only 9, a dot or backspace are accepted. The same 12-position
    ''' limit applies to the nines.
    ''' </summary>
    Public Sub txtOrgao_KeyPress(ByRef KeyAscii As Short)
        On Error GoTo TrataErro

        KeyAscii = Asc(UCase(Chr6(KeyAscii)))

        If KeyAscii <> vbKeyBack And KeyAscii <> 46 And KeyAscii <> vbKey9 Then
            KeyAscii = 0
        Else
            If KeyAscii = vbKey9 Then

                Dim i As Short
                Dim integCont As Short
                integCont = 0
                For i = 1 To Len6(txtOrgao.Text)
                    If Mid(txtOrgao.Text, i, 1) <> "." Then
                        integCont = integCont + 1
                    End If
                Next i

                If integCont >= 12 Then
                    KeyAscii = 0
                End If
            End If
        End If

        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub

    Public Sub txtOrgao_Leave()
        On Error GoTo TrataErro

        funConsisteMasc(txtOrgao.Text, txtOrgao)

        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub

    ''' <summary>
    ''' Opens the shared lookup for states of the country typed on the general tab. A blank or
    ''' non-numeric country gives Val 0, which is refused with a message. The lookup is driven only
    ''' by the global title, table, field, column and return settings filled in below before
    ''' supConsultaTabela runs.
    ''' </summary>
    Public Sub txtUF_ButtonClick()

        On Error GoTo TrataErro

        If Val(mskcdPais.Text) = 0 Then
            supSMsgBox("Informe o país na guia de dados gerais.", vbExclamation)
            supVoltaCampo(txtUF)
            Exit Sub
        End If

        ' Desktop uses an empty connection string. Other platforms reuse the ODBC database's
        ' Connect string.
        If glbPlataforma = TipoPlataforma.Desktop Then
            glbConnect = ""
        Else
            glbConnect = glbDataBaseODBC.Connect
        End If

        glbTituloConsulta = "Unidade da Federação"
        glbNomeTabela = "UnidadeFederacao"
        glbCampo = "sgUF @nmUF"
        glbNomeColunas = "[Sigla] [Descrição]"
        glbTamanhoColunas = "5 40 "
        glbRetorno = "sgUF"

        glbSQL = "Select sgUF, nmUF "
        glbSQL = glbSQL & " From "
        glbSQL = glbSQL & " UnidadeFederacao "
        glbSQL = glbSQL & " Where "

        ' Val keeps the country filter numeric. The list of codes limits the rows even when more
        ' states exist for that country.
        glbSQL = glbSQL & " UnidadeFederacao.cdPais = " & Val(mskcdPais.Text) & " and "
        glbSQL = glbSQL & " sgUF in (" & UF_VALIDA & ")"

        glbSQL = glbSQL & " Order By "
        glbSQL = glbSQL & " UnidadeFederacao.nmUF"

        supConsultaTabela("", Nothing)

        ' A non-empty selection is copied into the field through supRetiraRetorno. The selection
        ' is then cleared with Null6, and a Tab keystroke moves focus onward.
        If glbItemSelect <> "" Then
            txtUF.Text = supRetiraRetorno()
            glbItemSelect = Null6
            SendKeys("{TAB}", False)
        End If

        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    ''' <summary>
    ''' Discards digit keys 48 to 57 ('0' to '9'), so the state code takes no numbers. This handler
    ''' has no error trap.
    ''' </summary>
    Public Sub txtUF_KeyPress(ByRef KeyAscii As Short)

        If (KeyAscii >= 48 And KeyAscii <= 57) Then KeyAscii = 0

    End Sub

    ''' <summary>
    ''' Strips the numeric formatting when the field is entered, so the value is edited without its
    ''' display format.
    ''' </summary>
    Public Sub txtVlArredondamentoNota_Enter()
        On Error GoTo TrataErro

        supTiraFormatoNumerico(txtVlArredondamentoNota)

        Exit Sub

TrataErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub
End Class
