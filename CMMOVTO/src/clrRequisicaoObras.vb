' Runs a data-entry screen for requisitions whose Requisicao row has inAplicacao 'O'. Each
' requisition is one Requisicao header plus one Movimento row per material with cdOperacao 11 and
' cdAlmoxarifado 0. Leaving txtnrRequisicao either loads an existing requisition into the fields
' and into the in-memory array locProduto, or prepares a new number. The grid trgProduto shows
' locProduto through its Fetch event, txtqtdePedida_Leave adds or updates entries, and the Delete
' key removes them while recording the material in locProdutoDeletado. sbbButtonBar_Grava checks
' the header fields and then, in one transaction, deletes removed items, writes the header, writes
' each item and stamps Produto. Whether the Exclui button is enabled tells Grava whether to UPDATE
' an existing requisition or INSERT a new one.
Imports VB6Methods = VBLibrary.VB6Methods
Imports VB6VariantMethods = VBLibrary.VB6VariantMethods
Imports VBRUN_MousePointer = VBLibrary.VBRUN.MousePointerConstants
Imports VB6ArrayMethods = VBLibrary.VB6ArrayMethods
Imports CM.Comum
Imports SULibrary
Imports SUControls
Imports [AS].Comum

Public Class clrRequisicaoObras
    Inherits SUControlador


    ''' <summary>
    ''' Holds the ItemPedido lookup opened in txtnrRequisicao_Leave. Form_Unload closes it if it was
    ''' ever opened.
    ''' </summary>
    Private snpxRef As VBLibrary.DAORecordset
    ''' <summary>
    ''' Holds the Produto row opened once per item inside sbbButtonBar_Grava. It is closed at the
    ''' end of each loop pass.
    ''' </summary>
    Private snpProduto As VBLibrary.DAORecordset
    ''' <summary>
    ''' Reused for several Movimento queries: the rows logged before a delete, the per-item lookup
    ''' in Grava, and the two read passes in txtnrRequisicao_Leave. Grava and Exclui close it,
    ''' ignoring errors, before they reopen it.
    ''' </summary>
    Private snpMovimento As VBLibrary.DAORecordset
    ''' <summary>
    ''' Holds the header row read by txtnrRequisicao_Leave. Every exit from the found-row branch
    ''' closes it before leaving.
    ''' </summary>
    Private SnpRequisicao As VBLibrary.DAORecordset
    Private snpItemRequisicao As VBLibrary.DAORecordset
    ''' <summary>
    ''' Set to True in Form_Load and cleared on the first Form_Paint, so the initial form clear runs
    ''' once only.
    ''' </summary>
    Private locPrimeiraVez As Short
    ''' <summary>
    ''' Receives the parsed issue date from supValidaData inside ValidaDtEmissao.
    ''' </summary>
    Private locData As Date
    ''' <summary>
    ''' Result of funProcuraLocalizacao_CM. A blank value means the local is not registered. A
    ''' leading "S" is rejected. The text after the first space becomes the caption.
    ''' </summary>
    Private locString As String = ""
    ''' <summary>
    ''' Loop counter shared by several methods. txtqtdePedida_Leave depends on the value it holds
    ''' after its own For loop finishes, so calls that also loop on it must finish before that loop
    ''' starts.
    ''' </summary>
    Private locIndice As Short
    ''' <summary>
    ''' Becomes nonzero when any Movimento row of the loaded requisition has qtdeFornecida greater
    ''' than zero. Together with glbinRequisicaoPendente, it decides whether the requisition can
    ''' only be printed.
    ''' </summary>
    Private locEntrega As Short
    ''' <summary>
    ''' Lancamento number used for the item being written. It comes from funProcuraProximoLancamento
    ''' for a new row or from the existing row, and it is echoed in the audit log.
    ''' </summary>
    Private locnrLancamento As Integer
    ''' <summary>
    ''' Items of the requisition, indexed from 1. Slot 0 is unused, so UBound6 equals the item
    ''' count, and Redim6 with bounds 0 to 0 empties the list.
    ''' </summary>
    Private locProduto() As typMaterialRequisicao
    ''' <summary>
    ''' Materials removed from the grid since the last clear. Grava deletes their blank-receipt
    ''' Movimento rows before it rewrites the remaining items.
    ''' </summary>
    Private locProdutoDeletado() As typMaterialRequisicao
    ''' <summary>
    ''' Tab captions filled at indices 1 and 2 in Form_Load.
    ''' </summary>
    Private loctabitens() As String
    ''' <summary>
    ''' Read from the parameter inPermiteClassificacaoDiferente on every clear. When False, all
    ''' items of one requisition must share the reduced class in locClasse.
    ''' </summary>
    Private locPermiteClassificacao As Boolean
    ''' <summary>
    ''' Reduced class of the product last checked by ValidaCdProduto. txtqtdePedida_Leave stores it
    ''' on a newly appended item.
    ''' </summary>
    Private locClasse As Short

    ''' <summary>
    ''' Passed to funProximaRequisicao. Grava shows it when numbering fails, it is non-empty and
    ''' glbMostraMensagem is off.
    ''' </summary>
    Private glfMensagem As String = ""

    ''' <summary>
    ''' Hands the bound form to the SUControlador base, which exposes it as Form to the handlers
    ''' below.
    ''' </summary>
    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    Public WithEvents txtnrRequisicao As ISUMask
    Public WithEvents mskdtEmissao As ISUMask
    Public WithEvents mskdtMovimento As ISUMask
    Public WithEvents mskcdLocalReduzido As ISUMask
    Public WithEvents mskcdProjeto As ISUMask
    Public WithEvents mskcdProduto As ISUMask
    Public WithEvents txtqtdePedida As ISUMask
    Public WithEvents trgProduto As ISUGrid
    Public WithEvents PicPrincipal As ISUSSTab
    Public WithEvents PicItem As ISUPictureBox
    Public WithEvents picObs As ISUPictureBox
    Public WithEvents txtObservacao As ISUMask
    Public WithEvents sbbButtonBar As ISUButtonBar
    Public WithEvents lbldsLocal As ISULabel
    Public WithEvents lbldsProjeto As ISULabel
    Public WithEvents lbldaProduto As ISULabel
    Public WithEvents lblDsUnidade As ISULabel
    Public WithEvents picResto As ISUPictureBox


    ''' <summary>
    ''' Sets glbParametro to the movement year before opening lookup 53. A chosen value is put in
    ''' the field, and sending TAB moves focus off it, so mskcdLocalReduzido_Leave validates the
    ''' pick.
    ''' </summary>
    Public Sub mskcdLocalReduzido_ButtonClick()
        Try
            glbParametro = Year(mskdtMovimento.FormattedText)
            funConsultaTabela(53, "", False)
            If glbItemSelect <> "" Then
                mskcdLocalReduzido.Text = glbItemSelect
                modRotinas.SendKeys("{TAB}", False)
            End If
        Catch ExcecaoVB As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Opens paged lookup 60 for products. As with the other lookups, a non-empty glbItemSelect is
    ''' written to the field and TAB triggers its Leave validation.
    ''' </summary>
    Public Sub mskcdProduto_ButtonClick()
        Try
            sugConsultaTabelaPaginada(Form, 60, True)
            If glbItemSelect <> "" Then
                mskcdProduto.Text = glbItemSelect
                modRotinas.SendKeys("{TAB}", False)
            End If
        Catch ExcecaoVB As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Opens lookup 19 for projects and hands the chosen code to mskcdProjeto_Leave through the TAB
    ''' keystroke.
    ''' </summary>
    Public Sub mskcdProjeto_ButtonClick()
        Try
            funConsultaTabela(19, "", False)
            If glbItemSelect <> "" Then
                mskcdProjeto.Text = glbItemSelect
                modRotinas.SendKeys("{TAB}", False)
            End If
        Catch ExcecaoVB As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Tab 0 shows the item panel and tab 1 shows the observation panel. Switching to tab 1 also
    ''' moves focus to txtObservacao.
    ''' </summary>
    Public Sub PicPrincipal_Click()
        Select Case PicPrincipal.Tab
            Case 0
                PicItem.Visible = True
                picObs.Visible = False
            Case 1
                PicItem.Visible = False
                picObs.Visible = True
                supVoltaCampo(txtObservacao)
        End Select

    End Sub

    ''' <summary>
    ''' Puts a filter in glbSQL before opening lookup 20. Only requisitions with inAplicacao 'O'
    ''' qualify. When glbInControlaUsuarioOrgao is on, the filter also limits cdLocalReduzido to the
    ''' list built by funUsuarioXOrgaoSQLF2.
    ''' </summary>
    Public Sub txtnrRequisicao_ButtonClick()
        Try
            glbSQL = "SELECT * FROM Requisicao WHERE inAplicacao = 'O'"

            If glbInControlaUsuarioOrgao <> 0 Then
                glbSQL = glbSQL & " AND cdLocalReduzido IN " & funUsuarioXOrgaoSQLF2("")
            End If

            funConsultaTabela(20, "", False)
            If glbItemSelect <> "" Then
                txtnrRequisicao.Text = glbItemSelect
                modRotinas.SendKeys("{TAB}", False)
            End If
        Catch ExcecaoVB As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the loaded requisition: the Requisicao header and every Movimento row with operation
    ''' 11 for the number, whatever their receipt. Each Movimento row is written to the audit log
    ''' first. Everything after the table lock runs in one transaction, and every failure path rolls
    ''' it back.
    ''' </summary>
    Public Sub sbbButtonBar_Exclui()

        On Error GoTo ExcluirErro

        If Not supPermiteExclusao(Form, False, True) Then Exit Sub

        ' Every item's material must pass funVerificaMaterial before the user is even asked to
        ' confirm. The first failure ends the deletion silently here, leaving any message to that
        ' function.
        For locIndice = 1 To VB6ArrayMethods.UBound6(locProduto, 1)
            If Not modCMLIB.funVerificaMaterial(locProduto(locIndice).cdMaterial) Then Exit Sub
        Next

        If Not supConfirmaExclusao() Then Exit Sub

        'FECHA RECORDSETS GLOBAIS
        On Error Resume Next

        snpMovimento.Close()
        SnpRequisicao.Close()
        snpItemRequisicao.Close()
        VisualBasic6_Support.Screen6.MousePointer = VBRUN_MousePointer.vbHourglass

        'PEGA CODIGOS DE AUTORIZACAO
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Exclui") Then Exit Sub

        On Error GoTo Excluir

        ' The transaction is opened before the CTRLMULTIUSUARIO lock is taken. If the lock fails,
        ' the transaction is rolled back and nothing has been deleted.
        supBeginTrans()
        If Not supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO", glbPlataforma) Then
            supRollback()
            Exit Sub
        End If

        'EXCLUI REQUISICAO

        glbSQL = "DELETE FROM Requisicao WHERE cdAlmoxarifado = 0 "
        ' The header goes first. It is matched by number with cdAlmoxarifado 0, and the number's
        ' quotes are doubled by supDuplicaAspas so it fits inside the double-quoted literal.
        glbSQL = glbSQL & " AND nrRequisicao = """ & supDuplicaAspas(txtnrRequisicao.Text) & """"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.snpSQLDireto, glbPlataforma) Then
            supRollback()
            GoTo Sair
        End If

        ' Reads the rows that are about to be deleted, so each one can be logged with material,
        ' requested quantity, date, lancamento and document number.
        glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = 0"
        glbSQL = glbSQL & " AND cdOperacao = 11 "
        glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(txtnrRequisicao.Text) & """"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.snpWritableDynamic, glbPlataforma, snpMovimento) Then
            supRollback()
            GoTo Sair
        End If

        ' If any log write fails, the whole deletion, header included, is rolled back.
        While Not snpMovimento.EOF
            If Not supLogAtualizacao(mdiPrincipal.mnuDReqObras, "EXC MOVIMENTO REQUISIÇÃO-" & "cdMaterial:" & snpMovimento("cdMaterial").Value & _
                    ";QtdeOperacao:" & snpMovimento("qtdeRequisitada").Value & _
                    ";dtMovimento:" & snpMovimento("dtMovimento").Value & _
                    ";nrLancamento:" & snpMovimento("nrLancamento").Value & _
                    ";nrDocumento:" & snpMovimento("nrDocumento").Value) Then
                supRollback()
                GoTo Sair
            End If

            snpMovimento.MoveNext()
        End While

        snpMovimento.Close()

        ' The same filter as the logged SELECT removes exactly the rows that were logged.
        glbSQL = "DELETE FROM Movimento WHERE cdAlmoxarifado = 0"
        glbSQL = glbSQL & " AND cdOperacao = 11 "
        glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(txtnrRequisicao.Text) & """"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.snpSQLDireto, glbPlataforma) Then
            supRollback()
            GoTo Sair
        End If
        supCommitTrans()

' Reached after commit and after each handled failure. The form is cleared in both cases.
Sair:
        supLimpaForm(Form)
        Exit Sub

' Runtime errors inside the transaction come here. supVerificaErro decides whether to retry the
' failing statement or to roll back and clear the form.
Excluir:
        Select Case supVerificaErro(Err)
            Case SULibrary.TipoErro.ERRO_RESUME
                Resume
            Case SULibrary.TipoErro.ERRO_SAIR
                supRollback()
                supLimpaForm(Form)
                Exit Sub
        End Select

' Errors raised before the transaction starts are only reported.
ExcluirErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub

    ''' <summary>
    ''' Saves the requisition. Exclui enabled means the requisition was loaded and is updated.
    ''' Exclui disabled means it is new: it gets a number and is inserted. The header and every item
    ''' are then written in one transaction.
    ''' </summary>
    Public Sub sbbButtonBar_Grava()
        Dim locNumeroGerado As Boolean

        On Error GoTo GravarErro

        If Not supPermiteGravacao(Form, False, True) Then Exit Sub
        ' Validates the dates, the local and the project in that order. The item list is checked
        ' separately below.
        If Not ValidaCampos() Then Exit Sub

        ' Only a new requisition's typed number is checked against the numbering format selected
        ' by glbinRequisicaoGeral.
        If Not sbbButtonBar.Buttons.Item("Exclui").Enabled Then
            If Not modCMLIB.funConsisteCampoNumeracaoAno(txtnrRequisicao.Text, glbinRequisicaoGeral) Then Exit Sub
        End If

        ' A requisition with no items is refused, and focus returns to the product field.
        If VB6ArrayMethods.UBound6(locProduto, 1) = 0 Then
            supSMsgBox("Produto da requisição não digitado.", vbExclamation)
            supVoltaCampo(mskcdProduto)
            Exit Sub
        End If

        For locIndice = 1 To VB6ArrayMethods.UBound6(locProduto, 1)
            If Not modCMLIB.funVerificaMaterial(locProduto(locIndice).cdMaterial) Then Exit Sub
        Next

        'FECHA RECORDSETS GLOBAIS
        On Error Resume Next

        ' Closes whichever recordsets are open. Errors are ignored because some may be closed or
        ' never opened.
        snpProduto.Close()
        snpMovimento.Close()
        SnpRequisicao.Close()
        snpItemRequisicao.Close()
        VisualBasic6_Support.Screen6.MousePointer = VBRUN_MousePointer.vbHourglass

        'PEGA CODIGOS DE AUTORIZACAO
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then Exit Sub

        On Error GoTo Gravar

        ' From here on, each failure path calls supRollback, so no partial header or item is left
        ' in the database.
        supBeginTrans()
        If Not supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO", glbPlataforma) Then
            supRollback()
            Exit Sub
        End If

        ' New requisitions only. funProximaRequisicao receives the movement date and the typed
        ' number and returns the number to use. A result whose Val is 0 means failure. With
        ' glbinRequisicaoGeral 0, a returned "15" becomes "15/" followed by the four-digit
        ' movement year.
        If Not sbbButtonBar.Buttons.Item("Exclui").Enabled Then
            ' locNumeroGerado records that the number was generated rather than typed, so the
            ' assigned number is announced after commit.
            If String.IsNullOrEmpty(txtnrRequisicao.Text) Then
                locNumeroGerado = True
            Else
                locNumeroGerado = False
            End If
            txtnrRequisicao.Text = funProximaRequisicao(0, VB6Methods.Format6(mskdtMovimento.FormattedText, "dd/mm/yyyy", 0, 0), txtnrRequisicao.Text, glfMensagem)
            ' Failure path. The transaction is rolled back, the number field is emptied and
            ' re-enabled when messages are off, and the hourglass pointer is reset.
            If Val(txtnrRequisicao.Text) = 0 Then
                supRollback()
                If glbMostraMensagem Then
                    supSMsgBox("Erro na tentativa de localizar próxima requisição.", vbExclamation)
                Else
                    If Not glfMensagem = "" Then
                        supSMsgBox(glfMensagem, vbExclamation)
                    End If

                    txtnrRequisicao.Clear()
                    txtnrRequisicao.Enabled = True
                    supVoltaCampo(txtnrRequisicao)
                End If
                VisualBasic6_Support.Screen6.MousePointer = VBRUN_MousePointer.vbDefault
                Exit Sub
            Else
                If glbinRequisicaoGeral = 0 Then
                    txtnrRequisicao.Text = txtnrRequisicao.Text & "/" & VB6Methods.Format6(mskdtMovimento.FormattedText, "yyyy", 0, 0)
                End If
            End If
        End If

        'APAGA OS PRODUTOS REMOVIDOS, CASO HAJA
        If VB6ArrayMethods.UBound6(locProdutoDeletado, 1) > 0 Then
            ' Deletes, one material at a time, the Movimento rows for this number with operation
            ' 11 and blank receipt. It runs before the item loop, so a material removed and then
            ' added again is deleted here and re-inserted below as a fresh row.
            For locIndice = 1 To VB6ArrayMethods.UBound6(locProdutoDeletado, 1)

                glbSQL = "DELETE FROM Movimento WHERE cdAlmoxarifado = 0"
                glbSQL = glbSQL & " AND cdOperacao = 11 "
                glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(txtnrRequisicao.Text) & """"
                glbSQL = glbSQL & " AND nrRecibo = ' '"
                glbSQL = glbSQL & " AND cdMaterial = " & CInt(locProdutoDeletado(locIndice).cdMaterial)
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.snpSQLDireto, glbPlataforma) Then
                    supRollback()
                    GoTo Sair
                End If

            Next

        End If
        'APAGA OS PRODUTOS REMOVIDOS, CASO HAJA

        If sbbButtonBar.Buttons.Item("Exclui").Enabled Then
            ' The existing header keeps its number and cdAlmoxarifado key, and only local,
            ' project, dates and observation are rewritten. Dates are written as #month/day/year#
            ' literals.
            glbSQL = "UPDATE Requisicao SET "

            glbSQL = glbSQL & "cdLocalReduzido = " & mskcdLocalReduzido.Text
            glbSQL = glbSQL & ", cdProjeto = " & mskcdProjeto.Text
            glbSQL = glbSQL & ", dtMovimento = #" & VB6Methods.Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
            glbSQL = glbSQL & ", dtRequisicao = #" & VB6Methods.Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
            glbSQL = glbSQL & ", dsObservacao = """ & supDuplicaAspas(txtObservacao.Text) & """"

            glbSQL = glbSQL & " WHERE "
            glbSQL = glbSQL & " cdAlmoxarifado = 0 "
            glbSQL = glbSQL & " AND nrRequisicao = """ & supDuplicaAspas(txtnrRequisicao.Text) & """"
        Else
            ' New header row. inAplicacao is 'O', which the lookup filter selects, and idOrigem is
            ' 0; txtnrRequisicao_Leave refuses to edit headers whose idOrigem is 1.
            glbSQL = "INSERT INTO Requisicao ("
            glbSQL = glbSQL & "cdAlmoxarifado, "
            glbSQL = glbSQL & "nrRequisicao, "
            glbSQL = glbSQL & "inAplicacao, "
            glbSQL = glbSQL & "cdLocalReduzido, "
            glbSQL = glbSQL & "cdProjeto, "
            glbSQL = glbSQL & "dtMovimento, "
            glbSQL = glbSQL & "dtRequisicao, "
            glbSQL = glbSQL & "idOrigem, "
            glbSQL = glbSQL & "dsObservacao) "

            glbSQL = glbSQL & "VALUES ("
            glbSQL = glbSQL & 0
            glbSQL = glbSQL & ", """ & supDuplicaAspas(txtnrRequisicao.Text) & """"
            glbSQL = glbSQL & ", """ & supDuplicaAspas("O") & """"
            glbSQL = glbSQL & ", " & mskcdLocalReduzido.Text
            glbSQL = glbSQL & ", " & mskcdProjeto.Text
            glbSQL = glbSQL & ", #" & VB6Methods.Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
            glbSQL = glbSQL & ", #" & VB6Methods.Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
            glbSQL = glbSQL & ", 0"
            glbSQL = glbSQL & ", """ & supDuplicaAspas(txtObservacao.Text) & """)"
        End If

        ' Runs the header statement built by the UPDATE or INSERT branch above.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.snpSQLDireto, glbPlataforma) Then
            supRollback()
            GoTo Sair
        End If

        'INC/ALT ITEM REQUISICAO
        For locIndice = 1 To VB6ArrayMethods.UBound6(locProduto, 1)


            ' The first step for each item is funRegravaDtMovimento. If it fails, the transaction
            ' is rolled back and the method returns without clearing the form, unlike the GoTo
            ' Sair paths.
            If Not modCMLIB.funRegravaDtMovimento(0, locProduto(locIndice).cdMaterial, mskdtMovimento.Text, Form.Name) Then
                On Error Resume Next
                supRollback()
                Exit Sub
            End If

            ' Looks for this material's existing blank-receipt row under this number. Finding none
            ' means INSERT and finding one means UPDATE.
            glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = 0"
            glbSQL = glbSQL & " AND cdOperacao = 11 "
            glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(txtnrRequisicao.Text) & """"
            glbSQL = glbSQL & " AND nrRecibo = ' '"
            glbSQL = glbSQL & " AND cdMaterial = " & CInt(locProduto(locIndice).cdMaterial)
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.snpWritableDynamic, glbPlataforma, snpMovimento) Then
                supRollback()
                GoTo Sair
            End If
            ' No existing row, so a new lancamento number is taken and a full 34-column Movimento
            ' row is built. The values are appended in exactly the column order listed below, so
            ' any column added to the list needs a value at the same position.
            If snpMovimento.EOF Then
                locnrLancamento = funProcuraProximoLancamento()

                glbSQL = "INSERT INTO Movimento ("
                glbSQL = glbSQL & "cdAlmoxarifado, "
                glbSQL = glbSQL & "cdOperacao, "
                glbSQL = glbSQL & "nrDocumento, "
                glbSQL = glbSQL & "cdFornecedor, "
                glbSQL = glbSQL & "cdMaterial, "
                glbSQL = glbSQL & "dtMovimento, "
                glbSQL = glbSQL & "nrLancamento, "
                glbSQL = glbSQL & "qtdeDevolvida, "
                glbSQL = glbSQL & "qtdeTransferida, "
                glbSQL = glbSQL & "qtdeComprada, "
                glbSQL = glbSQL & "vlPrecoUnitario, "
                glbSQL = glbSQL & "nrNota, "
                glbSQL = glbSQL & "nrSerie, "
                glbSQL = glbSQL & "nrRequisicao, "
                glbSQL = glbSQL & "nrRecibo, "
                glbSQL = glbSQL & "cdAlmoxarifadoOrigem, "
                glbSQL = glbSQL & "cdAlmoxarifadoDestino, "
                glbSQL = glbSQL & "inIncideDesconto, "
                glbSQL = glbSQL & "inAplicacaoImediata, "
                glbSQL = glbSQL & "vlCustoMedio, "
                glbSQL = glbSQL & "vlCustoItem, "
                glbSQL = glbSQL & "cdMotivo, "
                glbSQL = glbSQL & "qtdeRequisitada, "
                glbSQL = glbSQL & "qtdeFornecida, "
                glbSQL = glbSQL & "vlFornecido, "
                glbSQL = glbSQL & "qtdeSaida, "
                glbSQL = glbSQL & "sldQuantidade, "
                glbSQL = glbSQL & "sldValor, "
                glbSQL = glbSQL & "dtEmissao, "
                glbSQL = glbSQL & "cdOrgaoReduzido, "
                glbSQL = glbSQL & "qtdeEntrada, "
                glbSQL = glbSQL & "inIncideIPI, "
                glbSQL = glbSQL & "perIPI, "
                glbSQL = glbSQL & "cdtqCombustivel) "
                glbSQL = glbSQL & "VALUES ("
                glbSQL = glbSQL & 0
                glbSQL = glbSQL & ", " & 11
                glbSQL = glbSQL & ", """ & supDuplicaAspas(txtnrRequisicao.Text) & """"
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & CInt(locProduto(locIndice).cdMaterial)
                glbSQL = glbSQL & ", #" & VB6Methods.Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                glbSQL = glbSQL & ", " & locnrLancamento
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                ' These four single spaces fill nrNota, nrSerie, nrRequisicao and nrRecibo. The
                ' blank nrRecibo is what the nrRecibo = ' ' filters match when items are later
                ' loaded, updated or deleted.
                glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"
                glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"
                glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"
                glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(0)
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(0)
                glbSQL = glbSQL & ", " & 0
                ' qtdeRequisitada is the typed quantity, rounded with the material quantity
                ' rounding mask and passed through supConverteNumeroFormatoAmericano before it is
                ' concatenated into the SQL.
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(CDec(locProduto(locIndice).qtdePedida), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Arredondamento), 0, 0))
                ' With glbinRequisicaoPendente 0, qtdeFornecida and qtdeSaida are written equal to
                ' the requested quantity and vlFornecido is 0. Otherwise all three start at 0. A
                ' nonzero qtdeFornecida is what later makes txtnrRequisicao_Leave treat the
                ' requisition as delivered.
                If glbinRequisicaoPendente = 0 Then
                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(CDec(locProduto(locIndice).qtdePedida), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Arredondamento), 0, 0))
                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(0)
                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(CDec(locProduto(locIndice).qtdePedida), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Arredondamento), 0, 0))
                Else
                    glbSQL = glbSQL & ", " & 0
                    glbSQL = glbSQL & ", " & 0
                    glbSQL = glbSQL & ", " & 0
                End If
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(0)
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(0)
                glbSQL = glbSQL & ", #" & VB6Methods.Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                glbSQL = glbSQL & ", " & mskcdLocalReduzido.Text
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ")"
            Else

                ' Keeps the row's own lancamento number, so the audit log refers to the row being
                ' updated.
                locnrLancamento = snpMovimento("nrLancamento").Value

                ' Rewrites only quantities, cost and balance fields, issue date and local. Key
                ' columns and the lancamento stay as stored. The same pending rule as in the
                ' INSERT decides the supplied and issued quantities.
                glbSQL = "UPDATE Movimento SET "
                glbSQL = glbSQL & "vlCustoMedio = " & supConverteNumeroFormatoAmericano(0)
                glbSQL = glbSQL & ", vlCustoItem = " & supConverteNumeroFormatoAmericano(0)
                glbSQL = glbSQL & ", cdMotivo = " & 0
                glbSQL = glbSQL & ", qtdeRequisitada = " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(CDec(locProduto(locIndice).qtdePedida), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Arredondamento), 0, 0))
                If glbinRequisicaoPendente = 0 Then
                    glbSQL = glbSQL & ", qtdeFornecida = " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(CDec(locProduto(locIndice).qtdePedida), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Arredondamento), 0, 0))
                    glbSQL = glbSQL & ", vlFornecido = " & supConverteNumeroFormatoAmericano(0)
                    glbSQL = glbSQL & ", qtdeSaida = " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(CDec(locProduto(locIndice).qtdePedida), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Arredondamento), 0, 0))
                Else
                    glbSQL = glbSQL & ", qtdeFornecida = " & 0
                    glbSQL = glbSQL & ", vlFornecido = " & 0
                    glbSQL = glbSQL & ", qtdeSaida = " & 0
                End If
                glbSQL = glbSQL & ", sldQuantidade = " & supConverteNumeroFormatoAmericano(0)
                glbSQL = glbSQL & ", sldValor = " & supConverteNumeroFormatoAmericano(0)
                glbSQL = glbSQL & ", dtEmissao = #" & VB6Methods.Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                glbSQL = glbSQL & ", cdOrgaoReduzido = " & mskcdLocalReduzido.Text
                glbSQL = glbSQL & ", qtdeEntrada = " & 0
                glbSQL = glbSQL & " WHERE "
                glbSQL = glbSQL & " cdAlmoxarifado = 0"
                glbSQL = glbSQL & " AND cdOperacao = 11 "
                glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(txtnrRequisicao.Text) & """"
                glbSQL = glbSQL & " AND nrRecibo = ' '"
                glbSQL = glbSQL & " AND cdMaterial = " & CInt(locProduto(locIndice).cdMaterial)
            End If
            ' Runs whichever item statement the branch above built.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.snpSQLDireto, glbPlataforma) Then
                supRollback()
                GoTo Sair
            End If
            ' The log entry starts with "ALT " when the requisition was loaded and "INC " when it
            ' is new. A failed log write rolls back everything written so far.
            If Not supLogAtualizacao(mdiPrincipal.mnuDReqObras, If(sbbButtonBar.Buttons.Item("Exclui").Enabled, "ALT ", "INC ") & "MOVIMENTO REQUISIÇÃO OBRAS E SERVIÇOS-" & "cdMaterial:" & CInt(locProduto(locIndice).cdMaterial) & _
                    ";QtdeOperacao:" & VB6Methods.Format6(CDec(locProduto(locIndice).qtdePedida), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Arredondamento), 0, 0) & _
                    ";dtMovimento:" & mskdtMovimento.FormattedText & _
                    ";nrLancamento:" & locnrLancamento & _
                    ";nrDocumento:" & txtnrRequisicao.Text) Then
                supRollback()
                GoTo Sair
            End If

            ' The Produto row must exist. A missing row triggers a rollback and an error message
            ' rather than an UPDATE that would match nothing.
            glbSQL = "SELECT * FROM Produto WHERE cdMaterial = " & locProduto(locIndice).cdMaterial
            'FAZ UPDATE TABELA PRODUTO "
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.snpWritableDynamic, glbPlataforma, snpProduto) Then
                supRollback()
                GoTo Sair
            End If
            If snpProduto.EOF Then
                supRollback()
                supSMsgBox("Erro de Leitura tabela Produto.", vbCritical)
                GoTo Sair
            End If
            ' Stamps the product's dtUltimoMovimento with the requisition's movement date.
            glbSQL = "UPDATE Produto SET "
            glbSQL = glbSQL & "dtUltimoMovimento = #" & VB6Methods.Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
            glbSQL = glbSQL & " WHERE "
            glbSQL = glbSQL & "cdMaterial = " & locProduto(locIndice).cdMaterial
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.snpSQLDireto, glbPlataforma) Then
                supRollback()
                GoTo Sair
            End If

            ' Both recordsets are closed at the end of every pass because the next item reopens
            ' them with a new query.
            snpMovimento.Close()
            snpProduto.Close()
        Next locIndice
        'INC/ALT ITEM REQUISICAO

        supCommitTrans()
        ' The user is told the assigned number only when the field was empty and the number was
        ' generated.
        If locNumeroGerado Then
            supSMsgBox("Requisição gravada sob número " & txtnrRequisicao.Text & ".", vbInformation)
        End If

        ' Printing is offered only for the Grafica and FolhaDrto modes. Imprime is enabled first
        ' so the print handler runs in the enabled state.
        If glbinImprimeRequisicao = TipoImpressaoMovimento.Grafica Or glbinImprimeRequisicao = TipoImpressaoMovimento.FolhaDrto Then
            If supFMsgBox("Deseja imprimir a Requisição?", vbYesNo + vbQuestion, 0) = vbYes Then
                sbbButtonBar.Buttons.Item("Imprime").Enabled = True
                sbbButtonBar_Imprime()
            End If
        End If

' Shared exit. The form is cleared after a commit or after a handled failure.
Sair:
        supLimpaForm(Form)
        Exit Sub

' Runtime errors inside the transaction come here. supVerificaErro either retries the statement or
' rolls back and clears the form.
Gravar:
        Select Case supVerificaErro(Err)
            Case SULibrary.TipoErro.ERRO_RESUME
                Resume
            Case SULibrary.TipoErro.ERRO_SAIR
                supRollback()
                supLimpaForm(Form)
                Exit Sub
        End Select

' Errors raised before the transaction begins are only reported.
GravarErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub

    ''' <summary>
    ''' Grafica mode prints through subImprimeVariavel with the same number as both ends of the
    ''' range and the movement year. FolhaDrto mode delegates to funFDImprimeRequisicaoBensObras.
    ''' Any other mode does nothing.
    ''' </summary>
    Public Sub sbbButtonBar_Imprime()
        Try
            If glbinImprimeRequisicao = TipoImpressaoMovimento.Grafica Then
                Dim lngAno As Short
                lngAno = Year(mskdtMovimento.FormattedText)

                modRELATVAR.subImprimeVariavel("R", glbcdRequisicaoObras, 0, txtnrRequisicao.Text, txtnrRequisicao.Text, " ", String.Empty, String.Empty, lngAno, True, "")

            ElseIf glbinImprimeRequisicao = TipoImpressaoMovimento.FolhaDrto Then
                modCMFD.funFDImprimeRequisicaoBensObras(txtnrRequisicao.Text, False)
            End If
        Catch ExcecaoVB As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try


    End Sub

    ''' <summary>
    ''' Returns the form to the new-requisition state. The movement date is reloaded from
    ''' funProcuraDtMovimento and both item arrays are emptied. Grava, Exclui and Imprime are
    ''' disabled, which makes the next Grava an INSERT, and picResto stays disabled until a number
    ''' is entered.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        Try
            mskdtMovimento.Text = funProcuraDtMovimento(0)

            txtnrRequisicao.Clear()
            mskdtEmissao.Clear()
            mskcdLocalReduzido.Clear()
            lbldsLocal.Caption = ""
            mskcdProjeto.Clear()
            lbldsProjeto.Caption = ""
            mskcdProduto.Clear()
            lbldaProduto.Caption = ""
            lblDsUnidade.Caption = ""
            txtqtdePedida.Text = 0
            ' Entry and grid quantity masks are reapplied from glbMascaraQtdeMaterial, so a
            ' changed quantity format takes effect on the next clear.
            txtqtdePedida.Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Padrao)
            'AJUSTA AS MASCARAS DO PREENCHIMENTO DE VALORES

            trgProduto.Column(4).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Grade)
            'AJUSTA AS MASCARAS DO GRID

            VB6ArrayMethods.Redim6(locProdutoDeletado, 0, 0)
            ' Redim6 with bounds 0 to 0 leaves only the unused slot 0, so UBound6 reports zero
            ' items and the grid row count is set to match.
            VB6ArrayMethods.Redim6(locProduto, 0, 0)
            trgProduto.Rows = 0
            trgProduto.Refresh(0)

            sbbButtonBar.Buttons.Item("Grava").Enabled = False
            sbbButtonBar.Buttons.Item("Exclui").Enabled = False
            sbbButtonBar.Buttons.Item("Imprime").Enabled = False
            mskdtMovimento.Enabled = True
            txtnrRequisicao.Enabled = True
            mskdtEmissao.Enabled = True
            mskcdLocalReduzido.Enabled = True
            mskcdProjeto.Enabled = True
            picResto.Enabled = False
            ' Reread on every clear, so a changed classification parameter applies from the next
            ' requisition.
            locPermiteClassificacao = funLeParametro("inPermiteClassificacaoDiferente")
            txtObservacao.Clear()
            PicPrincipal.Tab = 0
            supVoltaCampo(mskdtMovimento)
        Catch ExcecaoVB As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Sets up help, button permissions, transparent labels and tab captions. The field clear waits
    ''' for the first paint.
    ''' </summary>
    Public Sub Form_Load()

        Try
            funMudaHelp(Form)

            locPrimeiraVez = True
            supAtribuiPermissaoBotoes(Form)
            supTornaLabelTransparente(Form)

            ReDim loctabitens(2)
            loctabitens(1) = "&Item"
            loctabitens(2) = "&Observação"
            supCentralizaForm(Form)
        Catch ExcecaoVB As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Runs supLimpaForm once, on the first paint after load, using the flag set in Form_Load.
    ''' </summary>
    Public Sub Form_Paint()

        Try
            If locPrimeiraVez = True Then
                locPrimeiraVez = False

                supLimpaForm(Form)

            End If

        Catch ExcecaoVB As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Closes each module recordset that was ever assigned. Any error goes to supTrataErro instead
    ''' of a message box.
    ''' </summary>
    Public Sub Form_Unload(ByRef Cancel As Short)

        Try

            If Not snpxRef Is Nothing Then
                snpxRef.Close()
            End If

            If Not snpProduto Is Nothing Then
                snpProduto.Close()
            End If

            If Not snpMovimento Is Nothing Then
                snpMovimento.Close()
            End If

            If Not SnpRequisicao Is Nothing Then
                SnpRequisicao.Close()
            End If

            If Not snpItemRequisicao Is Nothing Then
                snpItemRequisicao.Close()
            End If
        Catch
            supTrataErro(Err, Nothing)
        End Try

    End Sub


    ''' <summary>
    ''' Returns True only when the local exists, is not of the "S" kind, and is permitted to the
    ''' user for the movement year. Each failure shows a message and returns focus. For a lookup
    ''' result "X Nome", which has 6 characters and its first space at position 2, the caption
    ''' becomes the last 4 characters, "Nome".
    ''' </summary>
    Private Function ValidaCdLocalReduzido() As Boolean

        Try

            If Not supCampoPreenchido(mskcdLocalReduzido) Then Exit Function

            lbldsLocal.Caption = ""
            locString = funProcuraLocalizacao_CM(CInt(mskcdLocalReduzido.Text), Year(mskdtMovimento.FormattedText), "TODOS")
            If String.IsNullOrWhiteSpace(locString) Then
                supSMsgBox("Órgão requisitante não cadastrado.", vbExclamation)
                supVoltaCampo(mskcdLocalReduzido)
                Exit Function
            End If

            If Left(locString, 1) = "S" Then
                supSMsgBox("Não é possível utilizar órgão requisitante sintético.", vbExclamation)
                supVoltaCampo(mskcdLocalReduzido)
                Exit Function
            End If

            lbldsLocal.Caption = Right(locString, VB6Methods.Len6(locString) - InStr(locString, " "))

            If Not modCMLIB.funUsuarioXOrgaoVerificaPermissao(CInt(mskcdLocalReduzido.Text), Year(mskdtMovimento.FormattedText)) Then
                supSMsgBox("Usuário " & funRetornoDescricao(glbCdUsuario, "Usuario", "cdUsuario", "nmUsuario") & " sem permissão para uso deste Órgão Requisitante.", vbExclamation)
                supVoltaCampo(mskcdLocalReduzido)
                Exit Function
            End If

            ValidaCdLocalReduzido = True

        Catch ExcecaoVB As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Function

    ''' <summary>
    ''' After a successful check the field is disabled, so the local cannot change while products
    ''' validated against it are being entered.
    ''' </summary>
    Public Sub mskcdLocalReduzido_Leave()

        Try
            If Not supValidaCampo(mskcdLocalReduzido) Then Exit Sub

            If Not ValidaCdLocalReduzido() Then Exit Sub

            mskcdLocalReduzido.Enabled = False

        Catch ExcecaoVB As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when the product lookup with argument 3 finds it, funVerificaMaterial
    ''' accepts it, the class rule allows it and the ProdutoOrgao restriction allows it. It also
    ''' fills the description and unit captions and sets locClasse when classes must match.
    ''' </summary>
    Private Function ValidaCdProduto() As Boolean

        Dim snpProdutoOrgao As VBLibrary.DAORecordset

        Try

            If Not supCampoPreenchido(mskcdProduto) Then Exit Function

            lbldaProduto.Caption = funProcuraDaProduto(CInt(mskcdProduto.Text), 3, 0)
            If lbldaProduto.Caption = "" Then
                supSMsgBox("Produto não cadastrado ou não é Obras e Serviços.", vbExclamation)
                supVoltaCampo(mskcdProduto)
                Exit Function
            End If

            If Not modCMLIB.funVerificaMaterial(mskcdProduto.Text) Then
                supVoltaCampo(mskcdProduto)
                Exit Function
            End If

            ' When mixed classes are not allowed, the product's class must equal the stored class
            ' of every item already in the list. With no items, any class is accepted.
            If Not locPermiteClassificacao Then
                locClasse = funProcuracdClasseReduzida(mskcdProduto.Text)
                If VB6ArrayMethods.UBound6(locProduto, 1) > 0 Then
                    For locIndice = 1 To VB6ArrayMethods.UBound6(locProduto, 1)
                        If CDbl(locProduto(locIndice).cdClassificacao) <> locClasse Then
                            supSMsgBox("Conforme parametrização do sistema, não é permitida a digitação de materiais com classificações diferentes em uma mesma Requisição.", vbExclamation)
                            supVoltaCampo(mskcdProduto)
                            Exit Function
                        End If
                    Next
                End If

            End If

            lblDsUnidade.Caption = funProcuraDsUnidadeMaterial(mskcdProduto.Text)

            ' A product with any ProdutoOrgao rows is exclusive. It passes only if one of those
            ' rows names the current cdLocalReduzido. A product with no rows passes for every
            ' local.
            glbSQL = "SELECT cdMaterial FROM ProdutoOrgao WHERE cdMaterial = " & mskcdProduto.Text
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.snpReadOnly, glbPlataforma, snpProdutoOrgao) Then
                supVoltaCampo(mskcdProduto)
                Exit Function
            End If
            If Not snpProdutoOrgao.EOF Then
                snpProdutoOrgao.Close()
                glbSQL = "SELECT cdMaterial FROM ProdutoOrgao WHERE cdMaterial = " & mskcdProduto.Text
                glbSQL = glbSQL & " AND cdLocalReduzido = " & mskcdLocalReduzido.Text
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.snpReadOnly, glbPlataforma, snpProdutoOrgao) Then
                    supVoltaCampo(mskcdProduto)
                    Exit Function
                End If
                If snpProdutoOrgao.EOF Then
                    supSMsgBox("Produto é exclusivo e não pode ser requisitado por este órgão.", vbExclamation)
                    snpProdutoOrgao.Close()
                    supVoltaCampo(mskcdProduto)
                    Exit Function
                End If
            End If
            snpProdutoOrgao.Close()

            ValidaCdProduto = True

        Catch ExcecaoVB As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Function

    ''' <summary>
    ''' An empty product field with items already listed skips validation. If focus went to the
    ''' button bar nothing happens. If Grava is already enabled, focus moves to the Observação tab.
    ''' If Grava is still disabled, the normal validation runs and keeps the user on the field.
    ''' </summary>
    Public Sub mskcdProduto_Leave()

        Try

            If Not supValidaCampo(mskcdProduto) Then Exit Sub

            If (String.IsNullOrEmpty(mskcdProduto.Text) = True And VB6ArrayMethods.UBound6(locProduto, 1) > 0) Then
                If Not Me.Form.ActiveControl6 Is sbbButtonBar Then
                    If Not sbbButtonBar.Buttons.Item("Grava").Enabled Then GoTo ValidaProduto

                    PicPrincipal.Tab = 1
                End If

                Exit Sub
            End If

ValidaProduto:
            If Not ValidaCdProduto() Then Exit Sub

            ' funVerificaDigitacaoMaterial receives the item array and the quantity field. A
            ' rejection clears the quantity and returns focus to the product.
            If Not modCMMOVTO.funVerificaDigitacaoMaterial(locProduto, mskcdProduto.Text, txtqtdePedida, 0, "") Then
                txtqtdePedida.Clear()
                supVoltaCampo(mskcdProduto)
            End If

        Catch ExcecaoVB As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' The project must be a filled numeric code that funProcuraDsProjeto resolves to a non-empty
    ''' description, which becomes the caption.
    ''' </summary>
    Private Function ValidaCdProjeto() As Boolean

        Try

            If Not supNumericoPreenchido(mskcdProjeto, True) Then Exit Function

            lbldsProjeto.Caption = funProcuraDsProjeto(CInt(mskcdProjeto.Text))
            If lbldsProjeto.Caption = "" Then
                supSMsgBox("Projeto não cadastrado.", vbExclamation)
                supVoltaCampo(mskcdProjeto)
                Exit Function
            End If

            ValidaCdProjeto = True

        Catch ExcecaoVB As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Function

    ''' <summary>
    ''' A valid project is locked, and focus jumps straight to the product field.
    ''' </summary>
    Public Sub mskcdProjeto_Leave()

        If Not supValidaCampo(mskcdProjeto) Then Exit Sub

        If Not ValidaCdProjeto() Then Exit Sub

        mskcdProjeto.Enabled = False
        supVoltaCampo(mskcdProduto)

    End Sub

    ''' <summary>
    ''' An empty issue date defaults to the movement date on entry.
    ''' </summary>
    Public Sub mskdtEmissao_Enter()
        If String.IsNullOrEmpty(mskdtEmissao.Text) Then
            mskdtEmissao.Text = mskdtMovimento.Text
        End If
    End Sub

    ''' <summary>
    ''' Rejects an issue date later than the movement date. DateDiff counts days from issue to
    ''' movement, so an issue on day 12 and a movement on day 10 give -2, which is refused. The same
    ''' day gives 0, which is accepted.
    ''' </summary>
    Private Function ValidaDtEmissao() As Boolean

        Try
            If supValidaData(mskdtEmissao, locData) Then
                If VB6VariantMethods.DateDiff6("d", mskdtEmissao.FormattedText, mskdtMovimento.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                    supSMsgBox("Data de Emissão não pode ser maior que a Data de Movimento.", vbExclamation)
                    supVoltaCampo(mskdtEmissao)
                    Exit Function
                End If
            Else
                Exit Function
            End If

            ValidaDtEmissao = True

        Catch ExcecaoVB As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Function

    ''' <summary>
    ''' The movement date must parse first because the issue date is compared with it.
    ''' </summary>
    Public Sub mskdtEmissao_Leave()

        Dim dt As Date

        Try

            If Not supValidaCampo(mskdtEmissao) Then Exit Sub

            If Not supValidaData(mskdtMovimento, dt) Then Exit Sub

            If Not ValidaDtEmissao() Then Exit Sub

            mskdtEmissao.Enabled = False

        Catch ExcecaoVB As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Validates the header fields in screen order, and the first failure stops the chain. Grava
    ''' calls it again, so fields already locked by their Leave handlers are rechecked at save time.
    ''' </summary>
    Private Function ValidaCampos() As Boolean

        Try
            If Not ValidaDtMovimento() Then Exit Function
            If Not ValidaDtEmissao() Then Exit Function
            If Not ValidaCdLocalReduzido() Then Exit Function
            If Not ValidaCdProjeto() Then Exit Function

            ValidaCampos = True

        Catch ExcecaoVB As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Function

    ''' <summary>
    ''' The date must parse, and funDataMaior must not flag it. A True result from funDataMaior
    ''' means rejection.
    ''' </summary>
    Private Function ValidaDtMovimento() As Boolean

        Dim dt As Date

        Try
            If Not supValidaData(mskdtMovimento, dt) Then Exit Function

            If funDataMaior(mskdtMovimento) Then Exit Function

            ValidaDtMovimento = True

        Catch ExcecaoVB As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try


    End Function

    ''' <summary>
    ''' A valid movement date is locked, which also fixes the year used by the local and number
    ''' checks.
    ''' </summary>
    Public Sub mskdtMovimento_Leave()


        Try
            If Not supValidaCampo(mskdtMovimento) Then Exit Sub

            If Not ValidaDtMovimento() Then Exit Sub

            mskdtMovimento.Enabled = False
        Catch ExcecaoVB As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try


    End Sub

    ''' <summary>
    ''' Row 0 is ignored. Any other row copies its item into the entry fields, so leaving the
    ''' quantity field again updates that same entry through the material match in
    ''' txtqtdePedida_Leave.
    ''' </summary>
    Public Sub trgProduto_DblClick()

        Try

            If trgProduto.RowIndex = 0 Then Exit Sub
            mskcdProduto.Text = locProduto(trgProduto.RowIndex).cdMaterial
            lbldaProduto.Caption = locProduto(trgProduto.RowIndex).nmMaterial
            lblDsUnidade.Caption = locProduto(trgProduto.RowIndex).NmUnidade
            txtqtdePedida.Text = locProduto(trgProduto.RowIndex).qtdePedida
            supVoltaCampo(mskcdProduto)
        Catch ExcecaoVB As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' The grid asks for each cell on demand. Row numbers index locProduto directly, which is why
    ''' the array starts at 1. Column 1 is the material code, column 2 the name, column 3 the unit
    ''' and column 4 the quantity in the display mask.
    ''' </summary>
    Public Sub trgProduto_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgProduto.Fetch

        Try

            Select Case col
                Case 1
                    Value = VB6Methods.Format6(locProduto(Row).cdMaterial, "0", 0, 0)

                Case 2
                    Value = locProduto(Row).nmMaterial

                Case 3
                    Value = locProduto(Row).NmUnidade

                Case 4
                    Value = VB6Methods.Format6(locProduto(Row).qtdePedida, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)

            End Select
        Catch ExcecaoVB As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Treats the grid's row-delete action exactly like pressing Delete, key code 46.
    ''' </summary>
    Public Sub trgProduto_RowDelete()
        trgProduto_KeyDown(46, 0)
    End Sub

    ''' <summary>
    ''' Delete removes the current row. Its material is added to locProdutoDeletado unless already
    ''' there, the later entries shift down one slot, and the array shrinks by one. For items A, B,
    ''' C with row 2 deleted, B is recorded, slot 2 receives C and the list becomes A, C. Enter
    ''' loads the current row into the entry fields.
    ''' </summary>
    Public Sub trgProduto_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)

        Try
            If KeyCode = vbKeyDelete And VB6ArrayMethods.UBound6(locProduto, 1) > 0 Then
                If VB6ArrayMethods.UBound6(locProdutoDeletado, 1) > 0 Then
                    For locIndice = 1 To VB6ArrayMethods.UBound6(locProdutoDeletado, 1)
                        If locProdutoDeletado(locIndice).cdMaterial = locProduto(trgProduto.RowIndex).cdMaterial Then
                            GoTo Delete
                        End If
                    Next
                End If
                VB6ArrayMethods.RedimPreserve6(locProdutoDeletado, 0, VB6ArrayMethods.UBound6(locProdutoDeletado, 1) + 1)
                locProdutoDeletado(VB6ArrayMethods.UBound6(locProdutoDeletado, 1)).cdMaterial = locProduto(trgProduto.RowIndex).cdMaterial
Delete:
                ' The slot is blanked before the shift. When the last row is deleted, the shrink
                ' alone drops it.
                locProduto(trgProduto.RowIndex).cdMaterial = ""
                locProduto(trgProduto.RowIndex).nmMaterial = ""
                locProduto(trgProduto.RowIndex).NmUnidade = ""
                locProduto(trgProduto.RowIndex).qtdePedida = ""
                For locIndice = trgProduto.RowIndex To VB6ArrayMethods.UBound6(locProduto, 1) - 1
                    locProduto(locIndice) = locProduto(locIndice + 1).Clone()
                Next

                VB6ArrayMethods.RedimPreserve6(locProduto, 0, VB6ArrayMethods.UBound6(locProduto, 1) - 1)

                ' After the shrink every row is refreshed because each later row's content moved
                ' up, and the cursor goes to the new last row.
                trgProduto.Rows = VB6ArrayMethods.UBound6(locProduto, 1)
                For locIndice = 1 To trgProduto.Rows
                    trgProduto.Refresh(locIndice)
                Next
                trgProduto.RowIndex = trgProduto.Rows

                mskcdProduto.Clear()
                lbldaProduto.Caption = ""
                lblDsUnidade.Caption = ""
                txtqtdePedida.Clear()
                supVoltaCampo(mskcdProduto)
            ElseIf KeyCode = vbKeyReturn Then
                mskcdProduto.Text = locProduto(trgProduto.RowIndex).cdMaterial
                lbldaProduto.Caption = locProduto(trgProduto.RowIndex).nmMaterial
                lblDsUnidade.Caption = locProduto(trgProduto.RowIndex).NmUnidade
                txtqtdePedida.Text = locProduto(trgProduto.RowIndex).qtdePedida
                supVoltaCampo(mskcdProduto)
            End If

        Catch ExcecaoVB As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Looks up the typed number. A found requisition is checked and loaded. When none is found,
    ''' the number is normalised and looked up again. With per-year numbering, "007" becomes "007/"
    ''' plus the year, then "7/" plus the year, and the loop ends when that too is missing. With
    ''' general numbering, "007" becomes "7", and "000" becomes "0", which empties the field.
    ''' </summary>
    Public Sub txtnrRequisicao_Leave()
        Dim locTemPedido As Boolean
        Try
            If Not supValidaCampo(txtnrRequisicao) Then Exit Sub

            picResto.Enabled = True

            Do
                glbSQL = "SELECT * FROM Requisicao WHERE cdAlmoxarifado = 0 "
                glbSQL = glbSQL & " AND nrRequisicao = """ & supDuplicaAspas(txtnrRequisicao.Text) & """"
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.snpReadOnly, glbPlataforma, SnpRequisicao) Then
                    supVoltaCampo(txtnrRequisicao)
                    Exit Sub
                End If

                If Not SnpRequisicao.EOF Then
                    ' Headers with idOrigem 1 cannot be edited here, and the form is reset.
                    If SnpRequisicao("idOrigem").Value = 1 Then
                        supSMsgBox("Alteração não permitida." & Chr(13) & String.Format("Esta requisição é de responsabilidade do {0} SP.", "GOVBR"), vbExclamation)
                        SnpRequisicao.Close()
                        sbbButtonBar_Limpa()
                        Exit Sub
                    End If

                    ' Requisitions whose inAplicacao is "B", "E" or "I" belong to other screens
                    ' and are refused with the form cleared.
                    If SnpRequisicao("inAplicacao").Value = "B" Then
                        supSMsgBox("Requisição é de Bens Patrimoniais.", vbExclamation)
                        SnpRequisicao.Close()
                        supLimpaForm(Form)
                        Exit Sub
                    End If

                    If SnpRequisicao("inAplicacao").Value = "E" Or SnpRequisicao("inAplicacao").Value = "I" Then
                        supSMsgBox("Requisição é de Material de Consumo.", vbExclamation)
                        SnpRequisicao.Close()
                        supLimpaForm(Form)
                        Exit Sub
                    End If

                    ' Access depends on the header's own local, checked against the user's
                    ' permitted locals for the movement year.
                    If Not modCMLIB.funUsuarioXOrgaoVerificaPermissao(CInt(SnpRequisicao("cdLocalReduzido").Value), Year(mskdtMovimento.FormattedText)) Then
                        supSMsgBox("Usuário " & funRetornoDescricao(glbCdUsuario, "Usuario", "cdUsuario", "nmUsuario") & " sem permissão para acesso a esta requisição.", vbExclamation)
                        SnpRequisicao.Close()
                        supVoltaCampo(txtnrRequisicao)
                        Exit Sub
                    End If

                    '"VERIFICA EXISTÊNCIA DE PEDIDO DE COMPRA
                    glbSQL = "SELECT * FROM ItemPedido WHERE cdAlmoxarifado = 0 "
                    ' A purchase order line referencing the number marks the requisition as
                    ' read-only. The change prompt is skipped, and Grava and Exclui are disabled
                    ' at the end.
                    glbSQL = glbSQL & " AND nrRequisicao = '" & Replace(txtnrRequisicao.Text, "'", "''") & "'"
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.snpReadOnly, glbPlataforma, snpxRef) Then
                        supVoltaCampo(txtnrRequisicao)
                        Exit Sub
                    End If
                    If Not snpxRef.EOF Then
                        supSMsgBox("Existe pedido de compra para esta requisição. A alteração ou exclusão não são permitidas.", vbExclamation)
                        locTemPedido = -1
                    End If
                    snpxRef.Close()

                    If locTemPedido = False Then
                        If supFMsgBox("Requisição já cadastrada. Deseja Alterar?", vbYesNo + vbQuestion, 0) <> vbYes Then
                            SnpRequisicao.Close()
                            supLimpaForm(Form)
                            Exit Sub
                        End If
                    End If

                    ' Enabling Exclui here is what later makes Grava update instead of insert.
                    sbbButtonBar.Buttons.Item("Grava").Enabled = True
                    sbbButtonBar.Buttons.Item("Exclui").Enabled = True
                    sbbButtonBar.Buttons.Item("Imprime").Enabled = True

                    sbbButtonBar.Buttons.Item("Imprime").Enabled = True

                    ' The header's values fill the fields. The local's caption uses the header's
                    ' own movement year, taken before the movement date field is overwritten.
                    mskcdProjeto.Text = SnpRequisicao("cdProjeto").Value
                    lbldsProjeto.Caption = funProcuraDsProjeto(CInt(mskcdProjeto.Text))

                    mskcdLocalReduzido.Text = SnpRequisicao("cdLocalReduzido").Value

                    'FUNÇÃO DE PROCURA DA LOCALIZAÇÃO COMO PARÂMETRO RECEBE CDLOCAL
                    ' (QUE É EM NUMÉRICO E NESTE CASO ESTA COMO STRING) E CONVERTEU
                    ' CINTER LOCAL.TEXT QUE ESTAVA STRING
                    locString = funProcuraLocalizacao_CM(CInt(mskcdLocalReduzido.Text), Year(SnpRequisicao("dtMovimento").Value), "TODOS")
                    lbldsLocal.Caption = Right(locString, VB6Methods.Len6(locString) - InStr(locString, " "))

                    mskdtMovimento.Text = SnpRequisicao("dtMovimento").Value
                    mskdtEmissao.Text = SnpRequisicao("dtRequisicao").Value
                    txtObservacao.Text = SnpRequisicao("dsObservacao").Value
                    SnpRequisicao.Close()


                    'ACRESCENTEI ESTE CÓDIGO PARA RECOLHER OS ITENS E LEVÁ-LOS PARA GRID
                    glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = 0 "
                    ' First pass over all operation-11 rows of the number. It stops at the first
                    ' row with qtdeFornecida greater than zero, leaving locEntrega nonzero.
                    glbSQL = glbSQL & " AND (cdOperacao = 11)"
                    glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(txtnrRequisicao.Text) & """"
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.snpReadOnly, glbPlataforma, snpMovimento) Then
                        supVoltaCampo(txtnrRequisicao)
                        Exit Sub
                    End If

                    locEntrega = 0
                    While Not snpMovimento.EOF AndAlso locEntrega = 0
                        If snpMovimento("qtdeFornecida").Value > 0 Then
                            locEntrega = True
                        Else
                            locEntrega = 0
                        End If
                        snpMovimento.MoveNext()

                    End While

                    snpMovimento.Close()

                    ' Second pass loads only the blank-receipt rows into locProduto. It appends
                    ' after the current end, which is empty after a clear, and the running
                    ' locIndice stays equal to the new upper bound.
                    glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = 0 "
                    glbSQL = glbSQL & " AND (cdOperacao = 11)"
                    glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(txtnrRequisicao.Text) & """"
                    glbSQL = glbSQL & " AND nrRecibo = ' '"
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.snpReadOnly, glbPlataforma, snpMovimento) Then
                        supVoltaCampo(txtnrRequisicao)
                        Exit Sub
                    End If

                    locIndice = 0
                    While Not snpMovimento.EOF
                        locIndice += 1
                        VB6ArrayMethods.RedimPreserve6(locProduto, 0, VB6ArrayMethods.UBound6(locProduto, 1) + 1)
                        locProduto(locIndice).cdMaterial = snpMovimento("cdMaterial").Value
                        locProduto(locIndice).nmMaterial = funProcuraDsProduto(CInt(snpMovimento("cdMaterial").Value), 3)
                        locProduto(locIndice).NmUnidade = funProcuraDsUnidadeMaterial(CInt(snpMovimento("cdMaterial").Value))
                        locProduto(locIndice).qtdePedida = snpMovimento("qtdeRequisitada").Value
                        locProduto(locIndice).cdClassificacao = funProcuracdClasseReduzida(CInt(snpMovimento("cdMaterial").Value))
                        snpMovimento.MoveNext()
                    End While
                    trgProduto.Rows = VB6ArrayMethods.UBound6(locProduto, 1)
                    trgProduto.RowIndex = VB6ArrayMethods.UBound6(locProduto, 1)
                    trgProduto.Refresh(0)
                    VB6Methods.DoEvents6()

                    'ACRESCENTEI ESTE CÓDIGO PARA RECOLHER OS ITENS E LEVÁ-LOS PARA GRID

                    If glbinRequisicaoPendente = True And locEntrega = True Then
                        ' In pending mode, a requisition with any supplied quantity can only be
                        ' printed. The method returns before the number field is locked.
                        supSMsgBox("Requisição já foi atendida no todo ou em parte." & Chr(13) & "só pode ser impressa.", vbExclamation)
                        sbbButtonBar.Buttons.Item("Imprime").Enabled = True
                        sbbButtonBar.Buttons.Item("Grava").Enabled = False
                        sbbButtonBar.Buttons.Item("Exclui").Enabled = False
                        picResto.Enabled = False
                        Exit Sub
                    End If
                    ' A found requisition skips the numbering format check, which applies only to
                    ' new numbers.
                    GoTo ItemRequisicao
                Else
                    ' No header found. The number is normalised by the rules described above, or
                    ' the loop ends and the number is treated as new.
                    SnpRequisicao.Close()
                    If Not glbinRequisicaoGeral Then
                        If Val(txtnrRequisicao.Text) > 0 Then
                            If InStr(txtnrRequisicao.Text, "/") = 0 Then
                                txtnrRequisicao.Text = txtnrRequisicao.Text & "/" & VB6Methods.Format6(mskdtMovimento.FormattedText, "yyyy", 0, 0)
                            Else
                                If InStr(txtnrRequisicao.Text, "0") = 1 Then
                                    txtnrRequisicao.Text = Val(txtnrRequisicao.Text) & "/" & Right(txtnrRequisicao.Text, 4)
                                Else
                                    Exit Do
                                End If
                            End If
                        Else
                            Exit Do
                        End If
                    Else
                        If InStr(txtnrRequisicao.Text, "0") = 1 Then
                            txtnrRequisicao.Text = Val(txtnrRequisicao.Text)
                            If txtnrRequisicao.Text = "0" Then
                                txtnrRequisicao.Clear()
                                Exit Do
                            End If
                        Else
                            Exit Do
                        End If
                    End If
                End If
            Loop

            ' A new number must match the numbering format before entry continues.
            If Not modCMLIB.funConsisteCampoNumeracaoAno(txtnrRequisicao.Text, glbinRequisicaoGeral) Then
                supVoltaCampo(txtnrRequisicao)
                Exit Sub
            End If

' Opens the operation-11 rows of the number regardless of receipt into snpItemRequisicao. Both the
' found path and the new path reach this point.
ItemRequisicao:
            glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = 0"
            glbSQL = glbSQL & " AND cdOperacao = 11 "
            glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(txtnrRequisicao.Text) & """"
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.snpReadOnly, glbPlataforma, snpItemRequisicao) Then
                supVoltaCampo(txtnrRequisicao)
                Exit Sub
            End If

            ' Set only when a purchase order exists. Saving and deleting are then blocked, while
            ' printing stays enabled.
            If locTemPedido = True Then
                sbbButtonBar.Buttons.Item("Grava").Enabled = False
                sbbButtonBar.Buttons.Item("Exclui").Enabled = False
            End If

            ' The number is locked once accepted, and it stays locked until the form is cleared.
            txtnrRequisicao.Enabled = False

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub


    ''' <summary>
    ''' Enter is swallowed in the observation field, so the text holds no line breaks.
    ''' </summary>
    Public Sub txtObservacao_KeyPress(ByRef KeyAscii As Short)
        If KeyAscii = vbKeyReturn Then
            KeyAscii = 0
        End If
    End Sub

    ''' <summary>
    ''' Revalidates the product first, because the local or the item list may have changed since the
    ''' product was typed. It then strips the quantity formatting and updates the entry with the
    ''' same material, or appends a new one. Either way the entry fields are cleared and Grava is
    ''' enabled.
    ''' </summary>
    Public Sub txtqtdePedida_Leave()

        Try
            If Not supValidaCampo(txtqtdePedida) Then Exit Sub

            If Not ValidaCdProduto() Then Exit Sub

            If Not supNumericoPreenchido(txtqtdePedida, False) Then Exit Sub

            supTiraFormatoNumerico(txtqtdePedida)

            For locIndice = 1 To VB6ArrayMethods.UBound6(locProduto, 1)
                If locProduto(locIndice).cdMaterial = mskcdProduto.Text Then
                    locProduto(locIndice).nmMaterial = lbldaProduto.Caption
                    locProduto(locIndice).NmUnidade = lblDsUnidade.Caption
                    locProduto(locIndice).qtdePedida = txtqtdePedida.Text
                    trgProduto.RowIndex = locIndice
                    trgProduto.Refresh(locIndice)
                    supVoltaCampo(mskcdProduto)
                    ' A matching material was updated in place, so the append step is skipped.
                    GoTo Indice
                End If
            Next

            ' When the loop finishes without a match, locIndice is one past the old count, which
            ' equals the new upper bound after growing. With 3 items it ends at 4 and the new item
            ' goes in slot 4. With no items the loop does not run and locIndice is 1.
            VB6ArrayMethods.RedimPreserve6(locProduto, 0, VB6ArrayMethods.UBound6(locProduto, 1) + 1)
            locProduto(locIndice).cdMaterial = mskcdProduto.Text
            locProduto(locIndice).nmMaterial = lbldaProduto.Caption
            locProduto(locIndice).NmUnidade = lblDsUnidade.Caption
            locProduto(locIndice).qtdePedida = txtqtdePedida.Text
            ' The class comes from locClasse as set by ValidaCdProduto, so later class comparisons
            ' see the class of this product.
            locProduto(locIndice).cdClassificacao = locClasse
            trgProduto.Rows = VB6ArrayMethods.UBound6(locProduto, 1)
            trgProduto.RowIndex = VB6ArrayMethods.UBound6(locProduto, 1)
            trgProduto.Refresh(0)
            supVoltaCampo(mskcdProduto)

' Reached by both the update and the append paths. It clears the entry fields and allows saving.
Indice:

            mskcdProduto.Clear()
            lbldaProduto.Caption = ""
            lblDsUnidade.Caption = ""
            txtqtdePedida.Clear()
            sbbButtonBar.Buttons.Item("Grava").Enabled = True
        Catch ExcecaoVB As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

End Class
