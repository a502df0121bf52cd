' Drives a data-entry screen for patrimonial-goods requisitions: rows in Requisicao with
' inAplicacao 'B' and cdAlmoxarifado 0, plus their item lines in Movimento with cdOperacao 10.
' Focus moves through the movement date, the requisition number, the emission date, the requesting
' organ, the project, and then product and quantity for each item. Each Leave handler validates
' its field and usually disables it, so the header is fixed once accepted. Typing an existing
' number loads its header and items into glfProduto, which the grid reads back through
' trgProduto_Fetch. Exclui removes the header and its lines in one transaction, and Limpa resets
' the screen and both arrays. The movement date must be valid first, because its year feeds the
' organ lookups and the numbering.
Option Strict Off
Option Explicit On

Imports SUControls
Imports SULibrary

Imports [AS].Comum
Imports CM.Comum

Imports VBLibrary
Imports VBLibrary.VB6FileSystem
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6VariantMethods

''' <summary>
''' Events of the bound controls are routed to the public handlers below; all screen state lives in
''' the private fields.
''' </summary>
Public Class clrRequisicaoBens
    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' Shared by txtnrRequisicao_Leave, sbbButtonBar_Exclui and Form_Unload, so it can still be
    ''' open when another of these runs; each closes it before reuse.
    ''' </summary>
    Private snpMovimento                                                As VBLibrary.DAORecordset

    ''Informaçãoes dos materiais sendo digitados
    Private glfPrimeiraVez                                              As Short
    ''' <summary>
    ''' Receives the date argument of every supValidaData call in this class, so its content after a
    ''' call depends on which field was validated last.
    ''' </summary>
    Private glfData                                                     As Object
    ''' <summary>
    ''' Holds the raw text returned by funProcuraLocalizacao_CM; its first character and the text
    ''' after its first space are read separately.
    ''' </summary>
    Private glfString                                                   As String = ""

    ''' <summary>
    ''' glfIndice is a class-level loop counter shared by every method, so each loop overwrites it.
    ''' glfClasse keeps the reduced classification of the last product checked while the
    ''' classification rule is active, and is copied into newly added items.
    ''' </summary>
    Private glfIndice, _
            glfClasse                                                   As Short

    ''' <summary>
    ''' Item array indexed from 1; slot 0 is never filled, so an upper bound of 0 means no items.
    ''' The grid row number equals the array index, e.g. grid row 3 shows glfProduto(3).
    ''' </summary>
    Private glfProduto()                                                As typMaterialRequisicao
    ''' <summary>
    ''' Collects the cdMaterial of every row deleted from the grid, without duplicates, also indexed
    ''' from 1; Limpa resets it to upper bound 0.
    ''' </summary>
    Private glfProdutoDeletado()                                        As typMaterialRequisicao

    ''' <summary>
    ''' Controls injected by the form; their names must match the handler prefixes below for events
    ''' to reach this class.
    ''' </summary>
    Public WithEvents mskdtMovimento                                    As ISUMask
    Public WithEvents txtnrRequisicao                                   As ISUMask
    Public WithEvents mskdtEmissao                                      As ISUMask
    Public WithEvents mskcdLocalReduzido                                As ISUMask
    Public WithEvents mskcdProduto                                      As ISUMask
    Public WithEvents mskcdProjeto                                      As ISUMask
    Public WithEvents txtqtdePedida                                     As ISUMask
    Public WithEvents trgProduto                                        As ISUGrid
    Public WithEvents PicPrincipal                                      As ISUSSTab
    Public WithEvents txtObservacao                                     As ISUMask
    Public WithEvents lbldaProduto                                      As ISULabel
    Public WithEvents lblDsUnidade                                      As ISULabel
    Public WithEvents sbbButtonBar                                      As ISUButtonBar
    Public WithEvents lbldsLocal                                        As ISULabel
    Public WithEvents lbldsProjeto                                      As ISULabel
    Public WithEvents picResto                                          As ISUPictureBox
    Public WithEvents PicItem                                           As ISUPictureBox
    Public WithEvents picObs                                            As ISUPictureBox

    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' Opens lookup 53 with the movement year in glbParametro; a chosen code lands in glbItemSelect
    ''' and is copied into the field.
    ''' </summary>
    Public Sub mskcdLocalReduzido_ButtonClick()

        Try

            ' Set before the lookup because funConsultaTabela reads glbParametro; the movement
            ' date must therefore already hold a valid date.
            glbParametro = CStr(Year(mskdtMovimento.FormattedText))

            funConsultaTabela(53, "", False)

            If glbItemSelect <> "" Then
                mskcdLocalReduzido.Text = glbItemSelect
                ' Tabbing away fires mskcdLocalReduzido_Leave, so a picked code is validated the
                ' same way as a typed one.
                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Paged lookup 59 returns the chosen product code in glbItemSelect; the TAB then triggers
    ''' mskcdProduto_Leave for validation.
    ''' </summary>
    Public Sub mskcdProduto_ButtonClick()

        Try

            sugConsultaTabelaPaginada(Me.Form, 59, True)

            If glbItemSelect <> "" Then
                mskcdProduto.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Only numeric keys are let through; after 14 characters focus moves on automatically,
    ''' matching the longest code ValidaCdProduto accepts as a manufacturer code.
    ''' </summary>
    Public Sub mskcdProduto_KeyPress(ByRef KeyAscii As Short)

        Try

            supInputNumerico(mskcdProduto, KeyAscii)

            If Len6(Trim(mskcdProduto.Text)) = 14 Then
                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Project lookup 19; the TAB hands the selection to mskcdProjeto_Leave for validation and
    ''' locking.
    ''' </summary>
    Public Sub mskcdProjeto_ButtonClick()

        Try

            funConsultaTabela(19, "", False)

            If glbItemSelect <> "" Then
                mskcdProjeto.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Switching to the second tab (index 1) puts focus on the observation field.
    ''' </summary>
    Public Sub PicPrincipal_Click()

        Try

            If PicPrincipal.Tab = 1 Then
                supVoltaCampo(txtObservacao)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Removes the selected grid row from glfProduto, remembers its code in glfProdutoDeletado,
    ''' then closes the gap so array indexes stay equal to grid rows.
    ''' </summary>
    Public Sub trgProduto_RowDelete(ByVal Row As Integer)

        Try

            'Armazena o cdMaterial que sera excluido em um array.
            'Sera utilizado para eliminar os registros desmarcados no Click do botão Grava.

            'Array sendo utilizado para desmarcar produtos
            If (UBound6(glfProdutoDeletado, 1) > 0) Then
                ' Linear search over the deleted codes; a code already stored jumps past the
                ' append, so deleting the same material twice keeps one entry.
                For glfIndice = 1 To UBound6(glfProdutoDeletado, 1)
                    If (glfProdutoDeletado(glfIndice).cdMaterial = glfProduto(trgProduto.RowIndex).cdMaterial) Then
                        GoTo ProdutoJaArmazenado
                    End If
                Next
            End If

            ' Grows the deleted-code array by one and writes the new last slot; starting from
            ' upper bound 0, the first deletion goes into slot 1.
            RedimPreserve6(glfProdutoDeletado, 0, UBound6(glfProdutoDeletado, 1) + 1)
            glfProdutoDeletado(UBound6(glfProdutoDeletado, 1)).cdMaterial = glfProduto(trgProduto.RowIndex).cdMaterial

ProdutoJaArmazenado:

            'Array com os cdMateriais
            glfProduto(trgProduto.RowIndex).cdMaterial = ""
            glfProduto(trgProduto.RowIndex).nmMaterial = ""
            glfProduto(trgProduto.RowIndex).NmUnidade = ""
            glfProduto(trgProduto.RowIndex).qtdePedida = 0

            ' Shifts every later item down one slot using Clone copies. Example: 3 items and row 2
            ' deleted, so the loop runs once and copies item 3 into slot 2, then the array shrinks
            ' to upper bound 2.
            For glfIndice = trgProduto.RowIndex To UBound6(glfProduto, 1) - 1
                glfProduto(glfIndice) = glfProduto(glfIndice + 1).Clone()
            Next

            ' Drops the now-duplicated last slot; with a single item the bound falls to 0 and the
            ' grid becomes empty.
            RedimPreserve6(glfProduto, 0, UBound6(glfProduto, 1) - 1)

            ' Every remaining row is refreshed, because all rows after the deleted one changed
            ' content.
            trgProduto.Rows = UBound6(glfProduto, 1)
            For glfIndice = 1 To trgProduto.Rows
                trgProduto.Refresh(glfIndice)
            Next
            ' Selection moves to the last row; with no rows left this sets RowIndex to 0, which
            ' trgProduto_DblClick treats as nothing to load.
            trgProduto.RowIndex = trgProduto.Rows

            'Atualizando os dados do Multiselect (Produto Anterior)
            mskcdProduto.Clear()
            lbldaProduto.Caption = ""
            lblDsUnidade.Caption = ""
            txtqtdePedida.Clear()

            'Limpando o campo cdProduto
            supVoltaCampo(mskcdProduto)

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Builds the selection for lookup 20 in glbSQL, restricted to patrimonial requisitions and,
    ''' when organ control is on, to the organs the user may use.
    ''' </summary>
    Public Sub txtnrRequisicao_ButtonClick()

        Try

            'Seleção de Requisições de Bens Patrimoniais.
            glbSQL = "SELECT * FROM Requisicao WHERE inAplicacao = 'B'"
            ' Any nonzero glbInControlaUsuarioOrgao adds the organ filter; funUsuarioXOrgaoSQLF2
            ' supplies the IN list.
            If (glbInControlaUsuarioOrgao <> 0) Then
                glbSQL = CStr(glbSQL & " AND cdLocalReduzido IN " & funUsuarioXOrgaoSQLF2(""))
            End If

            funConsultaTabela(20, "", False)

            If glbItemSelect <> "" Then
                txtnrRequisicao.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Deletes the current requisition: permission, a per-item material check and user confirmation
    ''' come first; then, inside one transaction, the header is deleted, each item line is logged,
    ''' and the item lines are deleted.
    ''' </summary>
    Public Sub sbbButtonBar_Exclui()

        ' Errors before the transaction only show a message; nothing has been written yet, so
        ' there is nothing to roll back.
        On Error GoTo MostraErro

        'Permissão de exclusão
        If supPermiteExclusao(Me.Form, False, True) = False Then
            Exit Sub
        End If

        'Verificar permissão de exclusao dos materiais.

        For glfIndice = 1 To UBound6(glfProduto, 1)
            ' One item that fails funVerificaMaterial cancels the whole deletion; CInt requires
            ' every stored cdMaterial to be numeric.
            If funVerificaMaterial(CInt(glfProduto(glfIndice).cdMaterial)) = False Then
                Exit Sub
            End If
        Next

        If supConfirmaExclusao() = False Then
            Exit Sub
        End If

        ' Until the next On Error, a failing statement is skipped, so closing snpMovimento when it
        ' is already closed or was never opened does not stop the deletion.
        On Error Resume Next

        snpMovimento.Close()

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        ' This check also runs while errors are being skipped, and a refusal exits before any
        ' transaction starts.
        If supVerificaAutorizacao(sbbButtonBar.Menu, "Exclui") = False Then
            Exit Sub
        End If

        On Error GoTo TrataErro

        ' From here every failure path calls supRollback, so the header and line deletions are
        ' committed together or not at all.
        supBeginTrans()

        ' The CTRLMULTIUSUARIO lock is taken inside the transaction, before any delete.
        If supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO", glbPlataforma) = False Then
            supRollback()
            Exit Sub
        End If

        ' The header goes first but stays uncommitted; if a later log or delete fails, the
        ' rollback restores it.
        glbSQL = "DELETE FROM Requisicao WHERE cdAlmoxarifado = 0 "
        glbSQL = CStr(glbSQL & " AND nrRequisicao = '" & Replace(txtnrRequisicao.Text, "'", "''") & "'")

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.rsExecute, glbPlataforma) Then
            supRollback()
            GoTo LimpaTela
        End If

        glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = 0"
        glbSQL = CStr(glbSQL & " AND cdOperacao = 10 ")
        ' nrDocumento is delimited with double quotes here, so embedded double quotes are doubled,
        ' while the nrRequisicao filter above uses single quotes.
        glbSQL = CStr(glbSQL & " AND nrDocumento = """ & Replace(txtnrRequisicao.Text, """", """""") & """")

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.rsOpenDynamic, glbPlataforma, snpMovimento) Then
            supRollback()
            GoTo LimpaTela
        End If

        ' One log entry per item line, carrying material, requested quantity, date, entry number
        ' and document, written before the lines are removed; a failed log write aborts the whole
        ' deletion.
        While Not snpMovimento.EOF
            If Not supLogAtualizacao(mdiPrincipal.mnuDReqBens, "EXC MOVIMENTO REQUISIÇÃO BENS PATRIMONIAIS" & "-" & _
                                     "cdMaterial:" & snpMovimento("cdMaterial").Value & ";" & _
                                     "QtdeOperacao:" & snpMovimento("qtdeRequisitada").Value & ";" & _
                                     "dtMovimento:" & snpMovimento("dtMovimento").Value & ";" & _
                                     "nrLancamento:" & snpMovimento("nrLancamento").Value & ";" & _
                                     "nrDocumento:" & snpMovimento("nrDocumento").Value) Then

                supRollback()
                GoTo LimpaTela
            End If
            snpMovimento.MoveNext()
        End While
        snpMovimento.Close()

        ' Uses the same filter as the SELECT above, so exactly the logged lines are deleted.
        glbSQL = "DELETE FROM Movimento WHERE cdAlmoxarifado = 0"
        glbSQL = CStr(glbSQL & " AND cdOperacao = 10 ")
        glbSQL = CStr(glbSQL & " AND nrDocumento = """ & Replace(txtnrRequisicao.Text, """", """""") & """")

        ' The commit happens only when this last delete succeeds; in either case control falls
        ' through to LimpaTela, which clears the form.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.rsExecute, glbPlataforma) Then
            supRollback()
        Else
            supCommitTrans()
        End If

LimpaTela:

        supLimpaForm(Me.Form)

        Exit Sub

TrataErro:

        ' Result 1 re-runs the failing statement. Result 2 rolls back and clears the form. Any other
        ' result rolls back and falls through to the message below.
        Select Case supVerificaErro(Err)
            Case MSGError.Tratada
                Resume
            Case MSGError.Desabilitada
                supRollback()
                supLimpaForm(Me.Form)
                Exit Sub
        End Select
        supRollback()

MostraErro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub

    ''' <summary>
    ''' Prints the current requisition by the configured engine; a value other than the two handled
    ''' ones prints nothing.
    ''' </summary>
    Public Sub sbbButtonBar_Imprime()

        Try

            ' The SSRS path passes the requisition number as both range bounds, so it prints this
            ' single requisition, with the movement year.
            If glbinImprimeRequisicao = TipoImpressaoMovimento.SSRS Then

                subImprimeVariavel("R", _
                               glbcdRequisicaoBens, _
                               0, _
                               txtnrRequisicao.Text, _
                               txtnrRequisicao.Text, _
                               " ", _
                               String.Empty, _
                               String.Empty, _
                               Year(mskdtMovimento.FormattedText), _
                               True, _
                               "")

            ElseIf glbinImprimeRequisicao = TipoImpressaoMovimento.FastReport Then

                funFDImprimeRequisicaoBensObras(txtnrRequisicao.Text, False)

            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Resets the screen to a new entry: movement date from funProcuraDtMovimento, every field
    ''' cleared and re-enabled, both arrays emptied, and the Grava, Exclui and Imprime buttons
    ''' disabled until a requisition is loaded or an item added.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()

        Try

            mskdtMovimento.Text = funProcuraDtMovimento(0)

            txtnrRequisicao.Clear()

            'Mascaras de Entrada
            mskdtEmissao.Clear()
            mskcdLocalReduzido.Clear()
            lbldsLocal.Caption = ""
            mskcdProjeto.Clear()
            lbldsProjeto.Caption = ""
            mskcdProduto.Clear()
            lbldaProduto.Caption = ""
            lblDsUnidade.Caption = ""
            txtqtdePedida.Text = 0

            'Mudança das mascaras de entrada
            txtqtdePedida.Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Entrada)
            trgProduto.Column(4).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Grid)

            'Redimensionando os vetores para o trabalho de limpeza dos itens digitados
            Redim6(glfProdutoDeletado, 0, 0)        'Vetor so será utilizado para eliminar os produtos desmarcados.
            ' Upper bound 0 with slot 0 unused means an empty list; every append in this class
            ' relies on this starting point.
            Redim6(glfProduto, 0, 0)

            ' Zero rows plus a refresh clears whatever the grid showed for the previous
            ' requisition.
            trgProduto.Rows = 0
            trgProduto.Refresh(0)

            sbbButtonBar.Buttons("Grava").Enabled = False
            sbbButtonBar.Buttons("Exclui").Enabled = False
            sbbButtonBar.Buttons("Imprime").Enabled = False

            mskdtMovimento.Enabled = True
            txtnrRequisicao.Enabled = True

            mskdtEmissao.Enabled = True
            mskcdLocalReduzido.Enabled = True
            mskcdProjeto.Enabled = True

            ' The item area stays disabled until txtnrRequisicao_Leave accepts a number.
            picResto.Enabled = False
            txtObservacao.Clear()

            PicPrincipal.Tab = 0 'primeiro tab selecionado ao exibir a tela

            supVoltaCampo(mskdtMovimento)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Stores True (-1 in a Short) in glfPrimeiraVez so the first Form_Paint performs the initial
    ''' clear.
    ''' </summary>
    Public Sub Form_Load()

        Try

            glfPrimeiraVez = True

            funMudaHelp(Me.Form)
            supAtribuiPermissaoBotoes(Me.Form)
            supTornaLabelTransparente(Me.Form)
            supCentralizaForm(Me.Form)

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    Public Sub Form_Paint()

        Try

            ' Runs supLimpaForm only on the first paint, after the form is visible; setting the
            ' flag to 0 stops later repaints from wiping the user's input.
            If glfPrimeiraVez = True Then
                glfPrimeiraVez = 0
                supLimpaForm(Me.Form)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Releases snpMovimento if it still exists; an error here goes to supTrataErro rather than a
    ''' message box.
    ''' </summary>
    Public Sub Form_Unload(ByRef Cancel As Short)

        Try

            If (Not snpMovimento Is Nothing) Then
                snpMovimento.Close()
            End If

        Catch ex As Exception

            supTrataErro(Err, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when the organ code is filled, exists, is not synthetic and is allowed for
    ''' the user in the movement year; on each failure it shows a message and returns focus to the
    ''' field.
    ''' </summary>
    Private Function ValidaCdLocalReduzido() As Boolean

        Try

            ValidaCdLocalReduzido = False

            If Not supCampoPreenchido(mskcdLocalReduzido) Then
                Exit Function
            End If

            'Verificar se o código digitado existe.
            lbldsLocal.Caption = ""

            ' The lookup uses the movement-date year, so the same code can be valid in one year
            ' and missing in another.
            If mskcdLocalReduzido.Text <> "" Then
                glfString = funProcuraLocalizacao_CM(CInt(mskcdLocalReduzido.Text), CShort(Year(mskdtMovimento.FormattedText)), "TODOS")
                If String.IsNullOrWhiteSpace(glfString) Then
                    supSMsgBox("Órgão requisitante não cadastrado.", vbExclamation)
                    supVoltaCampo(mskcdLocalReduzido)
                    Exit Function
                End If
                ' A result starting with "S" marks a synthetic organ, which is rejected.
                If Left(glfString, 1) = "S" Then
                    supSMsgBox("Não é possível utilizar órgão requisitante sintético.", vbExclamation)
                    supVoltaCampo(mskcdLocalReduzido)
                    Exit Function
                Else
                    ' Shows the text after the first space. Example: for "A Almoxarifado", length
                    ' 14, space at position 2, so Right takes 12 characters and gives
                    ' "Almoxarifado".
                    lbldsLocal.Caption = Right(glfString, Len6(glfString) - InStr(glfString, " "))
                End If
            End If

            ' Permission is checked even when the field text is empty, though supCampoPreenchido
            ' has already required a value.
            If Not funUsuarioXOrgaoVerificaPermissao(CInt(mskcdLocalReduzido.Text), CStr(Year(mskdtMovimento.FormattedText))) Then
                supSMsgBox("Usuário " & funRetornoDescricao(glbCdUsuario, "Usuario", "cdUsuario", "nmUsuario") & " sem permissão para uso deste Órgão Requisitante.", vbExclamation)
                supVoltaCampo(mskcdLocalReduzido)
                Exit Function
            End If

            ValidaCdLocalReduzido = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Function

    ''' <summary>
    ''' On success the organ field is disabled, fixing the organ for the rest of the entry.
    ''' </summary>
    Public Sub mskcdLocalReduzido_Leave()

        Try

            If Not supValidaCampo(Me.mskcdLocalReduzido) Then
                Exit Sub
            End If

            If ValidaCdLocalReduzido() = False Then
                Exit Sub
            End If

            mskcdLocalReduzido.Enabled = False

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Validates mskcdProduto for the current requisition: resolves a manufacturer code, requires a
    ''' patrimonial product the user may use, applies the optional one-classification rule, loads
    ''' the unit, and checks organ exclusivity in ProdutoOrgao. Returns False with focus back on the
    ''' field at the first failure.
    ''' </summary>
    Private Function ValidaCdProduto() As Boolean

        Dim snpLocalEstoque As VBLibrary.DAORecordset = Nothing

        Try

            ValidaCdProduto = False

            If Not supCampoPreenchido(Me.mskcdProduto) Then
                Exit Function
            End If

            ' Text longer than 6 characters or non-numeric is treated as a manufacturer code and
            ' replaced by the internal code; e.g. a 13-digit barcode is swapped for the code
            ' found, or the check fails with "Produto não cadastrado".
            If Len6(mskcdProduto.Text) > 6 Or Not IsNumeric6(mskcdProduto.Text) Then
                glbRetorno = funProcuraCdMaterialFabrica(mskcdProduto.Text, 2)
                If glbRetorno <> "" Then
                    mskcdProduto.Text = glbRetorno
                Else
                    supSMsgBox("Produto não cadastrado.", vbExclamation)
                    supVoltaCampo(mskcdProduto)
                    Exit Function
                End If
            End If

            ' An empty description means the product is missing or is not a patrimonial good under
            ' the 2, 0 arguments.
            lbldaProduto.Caption = funProcuraDaProduto(CInt(mskcdProduto.Text), 2, 0)

            If lbldaProduto.Caption = "" Then
                supSMsgBox("Produto não cadastrado ou não é Bem Patrimonial.", vbExclamation)
                supVoltaCampo(mskcdProduto)
                Exit Function
            End If

            'Verificação do user x classe x material.
            If (funVerificaMaterial(CInt(mskcdProduto.Text)) = False) Then
                supVoltaCampo(mskcdProduto)
                Exit Function
            End If

            ' When inPermiteClassificacaoDiferente is false, every item already in glfProduto must
            ' share this product's reduced classification; glfClasse is only refreshed inside this
            ' branch.
            If Not CBool(funLeParametro("inPermiteClassificacaoDiferente")) Then

                glfClasse = funProcuracdClasseReduzida(CInt(mskcdProduto.Text))

                'Verificando se o material não difere da Classificação dos demais digitados
                If UBound6(glfProduto, 1) > 0 Then
                    For glfIndice = 1 To UBound6(glfProduto, 1)
                        If CDbl(glfProduto(glfIndice).cdClassificacao) <> glfClasse Then
                            supSMsgBox("Conforme parametrização do sistema, não é permitida a digitação de materiais com classificações diferentes em uma mesma Requisição.", vbExclamation)
                            supVoltaCampo(mskcdProduto)
                            Exit Function
                        End If
                    Next
                End If

            End If

            lblDsUnidade.Caption = funProcuraDsUnidadeMaterial(CInt(mskcdProduto.Text))

            'Verificar se o material é do Orgao / Local de Estoque
            glbSQL = "SELECT cdMaterial FROM ProdutoOrgao WHERE cdMaterial = " & mskcdProduto.Text

            ' First query: whether the material appears in ProdutoOrgao at all; a material with no
            ' rows there can be requested by any organ.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.rsOpenDynamic, glbPlataforma, snpLocalEstoque) Then
                supVoltaCampo(mskcdProduto)
                Exit Function
            End If

            ' A listed material must also have a row for the chosen organ, otherwise it is
            ' exclusive to other organs and is rejected.
            If Not snpLocalEstoque.EOF Then

                snpLocalEstoque.Close()

                glbSQL = "SELECT cdMaterial FROM ProdutoOrgao WHERE cdMaterial = " & mskcdProduto.Text
                glbSQL = CStr(glbSQL & " AND cdLocalReduzido = " & mskcdLocalReduzido.Text)

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.rsOpenDynamic, glbPlataforma, snpLocalEstoque) Then
                    supVoltaCampo(mskcdProduto)
                    Exit Function
                End If

                If snpLocalEstoque.EOF Then
                    supSMsgBox("Produto é exclusivo e não pode ser requisitado por este órgao.", vbExclamation)
                    snpLocalEstoque.Close()
                    supVoltaCampo(mskcdProduto)
                    Exit Function
                End If

            End If
            snpLocalEstoque.Close()

            ValidaCdProduto = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Function

    ''' <summary>
    ''' Validates the product on leaving and sends focus to the quantity; leaving an empty product
    ''' field with items present instead leads to the observation tab.
    ''' </summary>
    Public Sub mskcdProduto_Leave()

        Try

            'Verificar se o usuário digitou quantidades para os itens digitados anteriormente
            '*** Funcionalidade do comando ShiftTab ***

            If (Me.Form.ActiveControl6 Is trgProduto) Then
                Exit Sub
            End If

            If Not supValidaCampo(Me.mskcdProduto) Then
                Exit Sub
            End If

            ' An empty product with at least one item means the item list is finished: focus going
            ' to the button bar exits quietly, otherwise, if Grava is enabled, the observation tab
            ' opens.
            If String.IsNullOrEmpty(mskcdProduto.Text) And (UBound6(glfProduto, 1) > 0) Then

                If (Me.Form.ActiveControl6 Is sbbButtonBar) = False Then
                    If sbbButtonBar.Buttons("Grava").Enabled Then
                        PicPrincipal.Tab = 1
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If

            End If

            ' Runs the full product validation; funVerificaDigitacaoMaterial then checks the code
            ' against glfProduto and may fill txtqtdePedida.
            If Not ValidaCdProduto() Then
                Exit Sub
            End If

            'Verificando material digitado (Array glfProduto)
            If Not funVerificaDigitacaoMaterial(glfProduto, CInt(mskcdProduto.Text), txtqtdePedida, 0, "") Then
                txtqtdePedida.Clear()
                supVoltaCampo(mskcdProduto)
                Exit Sub
            End If

            ' Quantity entry follows, and txtqtdePedida_Leave adds or updates the item.
            supVoltaCampo(txtqtdePedida)

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Requires a numeric project code with a non-blank description from funProcuraDsProjeto.
    ''' </summary>
    Private Function ValidaCdProjeto() As Boolean

        Try

            ValidaCdProjeto = False

            If Not supNumericoPreenchido(mskcdProjeto, True) Then
                Exit Function
            End If

            lbldsProjeto.Caption = funProcuraDsProjeto(CInt(mskcdProjeto.Text))

            If String.IsNullOrWhiteSpace(lbldsProjeto.Caption) Then
                supSMsgBox("Projeto não cadastrado.", vbExclamation)
                supVoltaCampo(mskcdProjeto)
                Exit Function
            End If

            ValidaCdProjeto = True

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Function

    ''' <summary>
    ''' On a valid project, disables the project field and moves to product entry.
    ''' </summary>
    Public Sub mskcdProjeto_Leave()

        If supValidaCampo(Me.mskcdProjeto) = True Then
            If ValidaCdProjeto() Then

                ' On desktop the disable is queued with BeginInvoke, so it runs after this Leave
                ' handler returns instead of inside it.
                If supAmbienteDesktop() Then
                    CObj(Me.Form).BeginInvoke(Sub()
                                                  mskcdProjeto.Enabled = False
                                              End Sub)
                Else
                    mskcdProjeto.Enabled = False
                End If

                supVoltaCampo(mskcdProduto)
            End If
        End If

    End Sub

    ''' <summary>
    ''' An empty emission date defaults to the movement date, which always passes the rule in
    ''' ValidaDtEmissao.
    ''' </summary>
    Public Sub mskdtEmissao_Enter()

        Try
            'Colocar a data de emissão como default
            If Trim(mskdtEmissao.Text) = "" Then
                mskdtEmissao.Text = mskdtMovimento.Text
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Requires a valid emission date that is not later than the movement date; the same day is
    ''' allowed.
    ''' </summary>
    Private Function ValidaDtEmissao() As Boolean

        Try

            ValidaDtEmissao = False

            ' After the format check, DateDiff counts days from emission to movement. Example:
            ' emission on the 10th and movement on the 5th of the same month gives -5, which is
            ' rejected; a result of 0 passes.
            If Not supValidaData(mskdtEmissao, glfData) Then
                Exit Function
            End If

            'Validação da Data de Requisição - [ Data Requisição <= Data Movimento ]

            If DateDiff6("d", mskdtEmissao.FormattedText, mskdtMovimento.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                supSMsgBox("Data de Emissão não pode ser maior que a Data de Movimento.", vbExclamation)
                supVoltaCampo(Me.mskdtEmissao)
                Exit Function
            End If

            ValidaDtEmissao = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Function

    Public Sub mskdtEmissao_Leave()

        Try
            If Not supValidaCampo(Me.mskdtEmissao) Then
                Exit Sub
            End If

            ' The movement date is validated again first, because ValidaDtEmissao compares against
            ' its FormattedText.
            If Not supValidaData(mskdtMovimento, glfData) Then
                Exit Sub
            End If

            If ValidaDtEmissao() = False Then
                Exit Sub
            End If

            mskdtEmissao.Enabled = False

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Revalidates the header in screen order: movement date, emission date, organ, then project;
    ''' stops at the first failure, whose validator has already shown its message.
    ''' </summary>
    Private Function ValidaCampos() As Boolean

        Try

            ValidaCampos = False

            If ValidaDtMovimento() = False Then
                Exit Function
            End If

            '** Data Emissão
            If ValidaDtEmissao() = False Then
                Exit Function
            End If

            '** Evento Leave do Almoxarifado
            If ValidaCdLocalReduzido() = False Then
                Exit Function
            End If

            If ValidaCdProjeto() = False Then
                Exit Function
            End If

            ValidaCampos = True

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Function

    Private Function ValidaDtMovimento() As Boolean

        Try

            ValidaDtMovimento = False

            ' Accepts a well-formed date that funDataMaior does not flag; a True from funDataMaior
            ' means the date exceeds the user's limit and fails.
            If Not supValidaData(mskdtMovimento, glfData) Then
                Exit Function
            End If

            'Verificar se a data é compatível ao parâmetro data máxima do usuário
            If funDataMaior(mskdtMovimento) Then
                Exit Function
            End If

            ValidaDtMovimento = True

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Function

    ''' <summary>
    ''' Once valid, the movement date is locked, since its year drives the organ lookups and the
    ''' numbering in txtnrRequisicao_Leave.
    ''' </summary>
    Public Sub mskdtMovimento_Leave()

        Try
            If Not supValidaCampo(Me.mskdtMovimento) Then
                Exit Sub
            End If

            If ValidaDtMovimento() = False Then
                Exit Sub
            End If

            mskdtMovimento.Enabled = False

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Copies the selected item back into the entry fields and focuses the product, so leaving the
    ''' quantity overwrites that same item.
    ''' </summary>
    Public Sub trgProduto_DblClick()

        Try

            'Sai na primeira linha vazia.
            If trgProduto.RowIndex = 0 Then
                Exit Sub
            End If

            ' Row 0 was excluded above, so the index always points at a filled item slot.
            mskcdProduto.Text = glfProduto(trgProduto.RowIndex).cdMaterial
            lbldaProduto.Caption = glfProduto(trgProduto.RowIndex).nmMaterial
            lblDsUnidade.Caption = glfProduto(trgProduto.RowIndex).NmUnidade
            txtqtdePedida.Text = glfProduto(trgProduto.RowIndex).qtdePedida

            supVoltaCampo(mskcdProduto)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Virtual-grid callback: the grid asks for each cell, and the value is read from glfProduto
    ''' using the row as the array index.
    ''' </summary>
    Public Sub trgProduto_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgProduto.Fetch

        Try

            Select Case col
                Case 1
                    ' Column 1 shows the material code in "0" format; columns 2 and 3 show name
                    ' and unit as stored.
                    Value = Format6(glfProduto(Row).cdMaterial, "0", 0, 0)
                Case 2
                    Value = glfProduto(Row).nmMaterial
                Case 3
                    Value = glfProduto(Row).NmUnidade
                Case 4
                    ' Column 4 shows the quantity with the display mask, while Limpa gives this
                    ' column the grid mask for editing.
                    Value = Format6(glfProduto(Row).qtdePedida, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)
            End Select

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Only Enter is handled; other keys keep their default grid behaviour.
    ''' </summary>
    Public Sub trgProduto_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)

        Try
            ' Enter loads the current row into the entry fields for editing, as a double click
            ' does; leaving the quantity then updates that row in place.
            If KeyCode = vbKeyReturn Then trgProduto_DblClick()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Looks up the typed number; an existing requisition is checked, loaded and possibly locked,
    ''' and a missing one is normalized and retried. The final number then goes through
    ''' funConsisteCampoNumeracaoAno as a new requisition.
    ''' </summary>
    Public Sub txtnrRequisicao_Leave()

        Dim locTemPedido As Short

        Dim snpRequisicao,
            snpItemPedido As VBLibrary.DAORecordset

        Try

            If Not supValidaCampo(txtnrRequisicao) Then
                Exit Sub
            End If

            ' Each pass queries the current text. A miss may rewrite the text and loop; a
            ' rewritten number either matches or hits an Exit Do on the next pass, so the loop
            ' ends.
            Do

                glbSQL = "SELECT * FROM Requisicao WHERE cdAlmoxarifado = 0 "
                glbSQL = CStr(glbSQL & " AND nrRequisicao = '" & Replace(txtnrRequisicao.Text, "'", "''") & "'")

                ' The same recordset variable is reused on every pass and closed before the next
                ' query.
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.rsOpenDynamic, glbPlataforma, snpRequisicao) Then
                    supLimpaForm(Me.Form)
                    Exit Sub
                End If

                If Not snpRequisicao.EOF Then

                    ' Requisitions with idOrigem 1 are refused for editing, and the screen is
                    ' reset with Limpa.
                    If snpRequisicao("idOrigem").Value = 1 Then
                        supSMsgBox("Alteração não permitida." & Chr(13) & String.Format("Esta requisição é de responsabilidade do {0} SP.", "GOVBR"), vbExclamation)
                        snpRequisicao.Close()
                        sbbButtonBar_Limpa()
                        Exit Sub
                    End If

                    ' Requisitions of other kinds ("O" works and services; "E" or "I" consumption)
                    ' belong to other screens and are refused.
                    If snpRequisicao("inAplicacao").Value = "O" Then
                        supSMsgBox("Requisição é de Obras e Serviços.", vbExclamation)
                        snpRequisicao.Close()
                        supLimpaForm(Me.Form)
                        Exit Sub
                    End If

                    If snpRequisicao("inAplicacao").Value = "E" Or snpRequisicao("inAplicacao").Value = "I" Then
                        supSMsgBox("Requisição é de Material de Consumo.", vbExclamation)
                        snpRequisicao.Close()
                        supLimpaForm(Me.Form)
                        Exit Sub
                    End If

                    ' The stored organ, not the screen field, is checked against the user's
                    ' permissions for the movement year.
                    If Not funUsuarioXOrgaoVerificaPermissao(CInt(snpRequisicao("cdLocalReduzido").Value), CStr(Year(mskdtMovimento.FormattedText))) Then
                        supSMsgBox("Usuário " & funRetornoDescricao(glbCdUsuario, "Usuario", "cdUsuario", "nmUsuario") & " sem permissão para acesso a esta requisição.", vbExclamation)
                        snpRequisicao.Close()
                        supVoltaCampo(txtnrRequisicao)
                        Exit Sub
                    End If

                    glbSQL = "SELECT * FROM ItemPedido WHERE cdAlmoxarifado = 0 "
                    glbSQL = CStr(glbSQL & " AND nrRequisicao = '" & Replace(txtnrRequisicao.Text, "'", "''") & "'")

                    ' Any ItemPedido row for this number means a purchase order exists.
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.rsOpenDynamic, glbPlataforma, snpItemPedido) Then
                        snpRequisicao.Close()
                        supLimpaForm(Me.Form)
                        Exit Sub
                    End If

                    ' If a purchase order exists, the requisition still loads but locTemPedido later
                    ' disables Grava and Exclui; Imprime stays available.
                    If Not snpItemPedido.EOF Then
                        supSMsgBox("Existe pedido de compra para esta requisição. A alteração ou exclusão não são permitidas.", vbExclamation)
                        locTemPedido = True
                    End If

                    snpItemPedido.Close()

                    ' Without a purchase order the user must confirm editing; answering No clears
                    ' the form.
                    If locTemPedido = False Then

                        If supFMsgBox("Requisição já cadastrada. Deseja Alterar?", vbYesNo + vbQuestion, 0) <> MsgBoxResult.Yes Then
                            snpRequisicao.Close()
                            supLimpaForm(Me.Form)
                            Exit Sub
                        End If

                    End If
                    ' Enabled for an existing requisition; the attended check and prosseguir may
                    ' disable Grava and Exclui again.
                    sbbButtonBar.Buttons("Grava").Enabled = True
                    sbbButtonBar.Buttons("Exclui").Enabled = True
                    sbbButtonBar.Buttons("Imprime").Enabled = True
                    sbbButtonBar.Buttons("Imprime").Enabled = True

                    ' Loads the header into the fields, which stay editable until txtnrRequisicao
                    ' is locked at prosseguir.
                    mskcdProjeto.Text = snpRequisicao("cdProjeto").Value()
                    lbldsProjeto.Caption = funProcuraDsProjeto(CInt(mskcdProjeto.Text))

                    mskcdLocalReduzido.Text = snpRequisicao("cdLocalReduzido").Value()
                    ' The organ description uses the year of the stored dtMovimento, before the
                    ' screen date is replaced on the next lines.
                    glfString = funProcuraLocalizacao_CM(CInt(mskcdLocalReduzido.Text), CShort(Year(snpRequisicao("dtMovimento").Value)), "TODOS")
                    lbldsLocal.Caption = Right(glfString, Len6(glfString) - InStr(glfString, " "))

                    mskdtMovimento.Text = snpRequisicao("dtMovimento").Value
                    mskdtEmissao.Text = snpRequisicao("dtRequisicao").Value
                    txtObservacao.Text = snpRequisicao("dsObservacao").Value
                    snpRequisicao.Close()

                    glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = 0 "
                    glbSQL = CStr(glbSQL & " AND (cdOperacao = 10)")
                    glbSQL = CStr(glbSQL & " AND nrDocumento = """ & Replace(txtnrRequisicao.Text, """", """""") & """")

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.rsOpenDynamic, glbPlataforma, snpMovimento) Then
                        supLimpaForm(Me.Form)
                        Exit Sub
                    End If

                    'Verifica se ja houve atendimento para a requisição.

                    Dim locRequisicaoAtendida As Short

                    ' The first scan covers every cdOperacao 10 line for this document; one line
                    ' with qtdeFornecida above 0 marks the requisition as attended (-1, equal to
                    ' True).
                    locRequisicaoAtendida = 0

                    While Not snpMovimento.EOF

                        If snpMovimento("qtdeFornecida").Value > 0 Then
                            locRequisicaoAtendida = -1
                        End If

                        snpMovimento.MoveNext()

                    End While

                    snpMovimento.Close()

                    '* lendo os itens da requisição e armanzenando em um vetor *

                    glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = 0 "
                    ' The second query keeps only lines whose nrRecibo is a single space, and only
                    ' these become grid items.
                    glbSQL = CStr(glbSQL & " AND (cdOperacao = 10)")
                    glbSQL = CStr(glbSQL & " AND nrDocumento = """ & Replace(txtnrRequisicao.Text, """", """""") & """")
                    glbSQL = CStr(glbSQL & " AND nrRecibo = ' '")

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.rsOpenDynamic, glbPlataforma, snpMovimento) Then
                        supLimpaForm(Me.Form)
                        Exit Sub
                    End If

                    ' Record n goes into slot n only when glfProduto starts at upper bound 0, as
                    ' Limpa leaves it.
                    glfIndice = 0

                    While Not snpMovimento.EOF

                        glfIndice += 1

                        ' Each record grows the array by one; the name, unit and classification
                        ' are looked up per material, so each line costs several extra queries.
                        RedimPreserve6(glfProduto, 0, UBound6(glfProduto, 1) + 1)

                        glfProduto(glfIndice).cdMaterial = snpMovimento("cdMaterial").Value
                        glfProduto(glfIndice).nmMaterial = funProcuraDsProduto(CInt(snpMovimento("cdMaterial").Value), 2)

                        'Dados da unidade de fornecimento do material
                        glfProduto(glfIndice).NmUnidade = funProcuraDsUnidadeMaterial(CInt(snpMovimento("cdMaterial").Value))
                        glfProduto(glfIndice).qtdePedida = snpMovimento("qtdeRequisitada").Value

                        glfProduto(glfIndice).cdClassificacao = CStr(funProcuracdClasseReduzida(CInt(snpMovimento("cdMaterial").Value)))

                        snpMovimento.MoveNext()

                    End While

                    ' Rows equal to the upper bound, with the last row selected; Refresh(0)
                    ' redraws the grid.
                    trgProduto.Rows = UBound6(glfProduto, 1)
                    trgProduto.RowIndex = UBound6(glfProduto, 1)
                    trgProduto.Refresh(0)

                    DoEvents6()

                    ' Unless glbinRequisicaoPendente is True, the attended check is skipped and
                    ' the requisition stays editable.
                    If (glbinRequisicaoPendente <> True) Then
                        GoTo prosseguir
                    End If

                    '* pesquisa para verificar se já exitem itens da requisição que foi atendida *

                    If locRequisicaoAtendida = True Then

                        ' An attended requisition can only be printed: saving and deleting are
                        ' disabled and the item area stays locked.
                        supSMsgBox("Requisição já foi atendida no todo ou em parte." & Chr(13) & "só pode ser impressa.", vbExclamation)

                        'Bloqueio do botão grava
                        sbbButtonBar.Buttons("Imprime").Enabled = True
                        sbbButtonBar.Buttons("Grava").Enabled = False
                        sbbButtonBar.Buttons("Exclui").Enabled = False

                        picResto.Enabled = False

                        ' Leaves before prosseguir, so the number field stays enabled and another
                        ' requisition can be typed.
                        Exit Sub

                    End If

                    GoTo prosseguir

                End If

                ' Not found: the number is normalized according to the numbering mode and the loop
                ' queries again.
                snpRequisicao.Close()
                If Not glbinRequisicaoGeral Then

                    ' With per-year numbering, a positive number without "/" gets "/" plus the
                    ' movement year; e.g. "15" becomes "15/" and the four-digit year.
                    If Val(txtnrRequisicao.Text) > 0 Then
                        If InStr(txtnrRequisicao.Text, "/") = 0 Then
                            txtnrRequisicao.Text = txtnrRequisicao.Text & "/" & Format6(mskdtMovimento.FormattedText, "yyyy", 0, 0)
                        ElseIf InStr(txtnrRequisicao.Text, "0") = 1 Then
                            ' A number starting with "0" that already has a year loses its leading
                            ' zeros: "007/YYYY" gives Val 7, so the text becomes "7/YYYY".
                            txtnrRequisicao.Text = CStr(Val(txtnrRequisicao.Text)) & "/" & Right(txtnrRequisicao.Text, 4)
                        Else
                            Exit Do
                        End If
                    Else
                        Exit Do
                    End If
                Else
                    ' With general numbering, leading zeros are removed through Val, e.g. "0042"
                    ' becomes "42" and is looked up again.
                    If InStr(txtnrRequisicao.Text, "0") = 1 Then
                        txtnrRequisicao.Text = CStr(Val(txtnrRequisicao.Text))
                        ' An input of only zeros becomes "0" and is cleared, so the check below
                        ' sees an empty number.
                        If txtnrRequisicao.Text = "0" Then
                            txtnrRequisicao.Clear()
                            Exit Do
                        End If
                    Else
                        Exit Do
                    End If
                End If

            Loop

            ' Reached only for a number that does not exist yet; an invalid format returns focus
            ' to the field.
            If Not funConsisteCampoNumeracaoAno(txtnrRequisicao.Text, glbinRequisicaoGeral) Then
                supVoltaCampo(txtnrRequisicao)
                Exit Sub
            End If

prosseguir:

            ' An existing purchase order keeps saving and deleting blocked, even after the user
            ' went on to load the requisition.
            If locTemPedido = True Then
                sbbButtonBar.Buttons("Grava").Enabled = False
                sbbButtonBar.Buttons("Exclui").Enabled = False
            End If

            ' From here the number is fixed and item entry opens, for both new and loaded
            ' requisitions.
            txtnrRequisicao.Enabled = False
            picResto.Enabled = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Setting KeyAscii to 0 discards Enter, so the observation never receives a line break from
    ''' that key.
    ''' </summary>
    Public Sub txtObservacao_KeyPress(ByRef KeyAscii As Short)

        Try

            If KeyAscii = vbKeyReturn Then
                KeyAscii = 0
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Adds the entered product with its quantity to glfProduto, or updates the existing item with
    ''' the same code, then clears the entry fields for the next item.
    ''' </summary>
    Public Sub txtqtdePedida_Leave()

        Try
            'Funcionalidade do ShiftTab
            If Not supValidaCampo(Me.txtqtdePedida) Then
                Exit Sub
            End If

            ' The product is validated again here, because the code may have changed since
            ' mskcdProduto_Leave ran; this also refreshes glfClasse when the classification rule
            ' is active.
            If Not ValidaCdProduto() Then
                Exit Sub
            End If

            ' Passing False is the option used for the quantity; validation stops here if no
            ' numeric quantity is present.
            If Not supNumericoPreenchido(Me.txtqtdePedida, False) Then
                Exit Sub
            End If

            '* Verificando se o produto já foi inserido *

            For glfIndice = 1 To UBound6(glfProduto, 1)
                ' The match compares code texts, so an existing item is updated in place and only
                ' its grid row is refreshed.
                If glfProduto(glfIndice).cdMaterial = mskcdProduto.Text Then

                    glfProduto(glfIndice).nmMaterial = lbldaProduto.Caption
                    glfProduto(glfIndice).NmUnidade = lblDsUnidade.Caption
                    glfProduto(glfIndice).qtdePedida = txtqtdePedida.Text

                    trgProduto.RowIndex = glfIndice
                    trgProduto.Refresh(glfIndice)

                    supVoltaCampo(mskcdProduto)
                    GoTo Continua
                End If
            Next


            '* Redimensionando vetores e apresentação dos itens adicionados *

            RedimPreserve6(glfProduto, 0, UBound6(glfProduto, 1) + 1)

            ' After the loop finds no match, glfIndice is one past the old bound, which is the
            ' slot just added. Example: 2 items, the loop ends with glfIndice 3 and the array
            ' grows to bound 3; with no items the loop skips and glfIndice is 1.
            glfProduto(glfIndice).cdMaterial = mskcdProduto.Text
            glfProduto(glfIndice).nmMaterial = lbldaProduto.Caption
            glfProduto(glfIndice).NmUnidade = lblDsUnidade.Caption
            glfProduto(glfIndice).qtdePedida = txtqtdePedida.Text
            glfProduto(glfIndice).cdClassificacao = CStr(glfClasse)

            ' The grid grows to the new count with the new row selected, and a full refresh is
            ' done.
            trgProduto.Rows = UBound6(glfProduto, 1)
            trgProduto.RowIndex = UBound6(glfProduto, 1)
            trgProduto.Refresh(0)

Continua:

            'Um campo foi inserido, desta forma limpamos os campos
            mskcdProduto.Clear()
            lbldaProduto.Caption = ""
            lblDsUnidade.Caption = ""
            txtqtdePedida.Clear()

            ' At least one item is now present, so saving becomes available even for a new
            ' requisition.
            sbbButtonBar.Buttons("Grava").Enabled = True

            ' Desktop sets focus directly; other environments use supVoltaCampoComSSTab with tab
            ' 0, so the product field can be reached from either tab.
            If (supAmbienteDesktop() = True) Then
                CObj(mskcdProduto).SetFocus()
            Else
                supVoltaCampoComSSTab(PicPrincipal, mskcdProduto, 0)
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

End Class
