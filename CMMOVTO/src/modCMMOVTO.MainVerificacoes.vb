' Procedures for a warehouse stock-movement program: logging retroactive movements, checking
' whether a material was already typed into a requisition grid, validating the reversal of a
' warehouse transfer, issuing receipt-note order numbers, copying reversed movements into an
' archive table, and starting the application. Every SQL statement is built by concatenation into
' the shared glbSQL and run through supCreateRecordset on glbDatabase/glbDataBaseODBC, so each
' call overwrites whatever glbSQL held before. Main opens the connection held in glbDataBaseODBC,
' which the other procedures use. Most functions start with a False result and set True only after
' their last write or check succeeds.
Option Strict Off
Option Explicit On

Imports [AS].Comum
Imports [AS].Comum.modTrataErrosCompat
Imports [AS].Comum.modXLIB
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports CM.Comum
Imports CM.Comum.modCMLIB
Imports VBLibrary
Imports VBLibrary.VB6Collection
Partial Public Module modCMMOVTO

    ''' <summary>
    ''' Inserts one MovimentoBloqueio row from pMovto. It rewrites several pMovto fields in place
    ''' into SQL literal form, and the caller sees those changes because pMovto is ByRef. Returns
    ''' True only when the insert succeeds.
    ''' </summary>
    Public Function funGravaLogMovtoRetroativo(ByRef pMovto As typLogMovtoRetroativo) As Boolean
        On Error GoTo Erro

        ' Set first so that every early exit and the error path report failure.
        funGravaLogMovtoRetroativo = False

        pMovto.chMovimento = [AS].Comum.modPROCURA.funProximoCodigo("MovimentoBloqueio", "chMovimento")
        ' Formatted month-first and wrapped in # so it goes straight into the statement as a date
        ' literal, whatever the machine's regional date order.
        pMovto.dtMovimento = "#" & VB6Methods.Format6(Now, "MM/DD/YYYY", 0, 0) & "#"
        pMovto.inTipoMovimento = 2 'Inclusão

        pMovto.cdUsuario = glbCdUsuario

        ' A blank block date becomes the unquoted keyword NULL, and any other value becomes a
        ' #...# literal. The field now holds SQL text rather than a plain date.
        If Trim(pMovto.dtBloqueio) = "" Then
            pMovto.dtBloqueio = "NULL"
        Else
            pMovto.dtBloqueio = "#" & pMovto.dtBloqueio & "#"
        End If

        ' Empty text fields are stored as a single space, not an empty string.
        pMovto.dsMotivo = IIf(pMovto.dsMotivo = "", " ", pMovto.dsMotivo)
        pMovto.nrDocumento = IIf(pMovto.nrDocumento = "", " ", pMovto.nrDocumento)
        pMovto.nrSerie = IIf(pMovto.nrSerie = "", " ", pMovto.nrSerie)

        ' Same NULL-or-#literal# rule as dtBloqueio, applied to the retroactive movement date.
        pMovto.dtMovtoRet = IIf(Trim(pMovto.dtMovtoRet) = "", "NULL", "#" & pMovto.dtMovtoRet & "#")

        ' The column list order must match the VALUES order below. nrLacamento is spelled this way
        ' both in the column list and in the pMovto field.
        glbSQL = "INSERT INTO MovimentoBloqueio ("
        glbSQL = glbSQL & " chMovimento,"
        glbSQL = glbSQL & " dtMovimento,"
        glbSQL = glbSQL & " inTipoMovimento,"
        glbSQL = glbSQL & " cdUsuario,"
        glbSQL = glbSQL & " cdAlmoxarifado,"
        glbSQL = glbSQL & " dtBloqueio,"
        glbSQL = glbSQL & " dsMotivo,"
        glbSQL = glbSQL & " nrLacamento,"
        glbSQL = glbSQL & " nrDocumento,"
        glbSQL = glbSQL & " nrSerie,"
        glbSQL = glbSQL & " cdOperacao,"
        glbSQL = glbSQL & " cdMaterial,"
        glbSQL = glbSQL & " dtMovtoRet,"
        glbSQL = glbSQL & " qtdeMaterial,"
        glbSQL = glbSQL & " sldQuantidade)"
        glbSQL = glbSQL & " VALUES"
        glbSQL = glbSQL & " (" & CStr(pMovto.chMovimento)
        glbSQL = glbSQL & " ," & pMovto.dtMovimento
        glbSQL = glbSQL & " ," & CStr(pMovto.inTipoMovimento)
        glbSQL = glbSQL & " ," & CStr(pMovto.cdUsuario)
        glbSQL = glbSQL & " ," & CStr(pMovto.cdAlmoxarifado)
        glbSQL = glbSQL & " ," & pMovto.dtBloqueio
        ' Text values are enclosed in double quotes, and supDuplicaAspas doubles any embedded
        ' quote. This keeps a quote in the motive from ending the literal early.
        glbSQL = glbSQL & " ,""" & supDuplicaAspas(pMovto.dsMotivo) & """"
        glbSQL = glbSQL & " ," & CStr(pMovto.nrLacamento)
        glbSQL = glbSQL & " ,""" & supDuplicaAspas(pMovto.nrDocumento) & """"
        glbSQL = glbSQL & " ,""" & supDuplicaAspas(pMovto.nrSerie) & """"
        glbSQL = glbSQL & " ," & CStr(pMovto.cdOperacao)
        glbSQL = glbSQL & " ," & CStr(pMovto.cdMaterial)
        glbSQL = glbSQL & " ," & pMovto.dtMovtoRet
        glbSQL = glbSQL & " ," & supConverteNumeroFormatoAmericano(Convert.ToDouble(pMovto.qtdeMaterial))
        glbSQL = glbSQL & " ," & supConverteNumeroFormatoAmericano(Convert.ToDouble(pMovto.sldQuantidade))
        glbSQL = glbSQL & " )"

        ' supCreateRecordset returns True on success. A failure leaves the function returning
        ' False.
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, ADO_OptimisticTable, glbPlataforma) Then
            ' Clears the dates that now hold SQL text. Otherwise a second call would wrap them
            ' again; for example, "#x#" would become "##x##".
            pMovto.dtBloqueio = ""
            pMovto.dtMovtoRet = ""
            funGravaLogMovtoRetroativo = True
        End If

        Exit Function

Erro:

        ' The message shows the translated error, and the result stays False from the first
        ' assignment.
        supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)

    End Function
    ''' <summary>
    ''' Convenience overload for callers that only need the yes/no answer. The matching row index is
    ''' computed and then discarded.
    ''' </summary>
    Public Function funVerificaDigitacaoMaterial(ByRef parMaterial() As typMaterialRequisicao, _
                                                 ByVal parcdMaterial As Integer, _
                                                 ByVal parQtde As SUControls.ISUMask, _
                                                 ByVal parcdLocalReduzido As Short, _
                                                 ByVal pardsLocal As String _
                                                 ) As Boolean

        Dim inIndice As Short

        funVerificaDigitacaoMaterial = funVerificaDigitacaoMaterial(parMaterial, parcdMaterial, parQtde, parcdLocalReduzido, pardsLocal, inIndice)
    End Function

    ''' <summary>
    ''' Searches parMaterial for the first row with the same material, and also the same reduced
    ''' location when parcdLocalReduzido is not 0. On a match it shows that row's quantity in
    ''' parQtde and asks whether to change it. Results: True with parIndice 0 means no match (a new
    ''' entry); True with parIndice n means the user chose to edit row n; False means the user
    ''' declined.
    ''' </summary>
    Function funVerificaDigitacaoMaterial(ByRef parMaterial() As typMaterialRequisicao, _
                                          ByVal parcdMaterial As Integer, _
                                          ByVal parQtde As SUControls.ISUMask, _
                                          ByVal parcdLocalReduzido As Short, _
                                          ByVal pardsLocal As String, _
                                          ByRef parIndice As Short) As Boolean
        Dim inConta As Short
        Dim Retorno As Short
        Dim strMsg As String
        On Error GoTo Trata_Erro

        strMsg = ""

        funVerificaDigitacaoMaterial = True
        parIndice = 0

        ' Slot 0 is never read, so an array whose upper bound is 0 counts as empty and is not
        ' scanned.
        If VB6ArrayMethods.UBound6(parMaterial, 1) > 0 Then
            For inConta = 1 To VB6ArrayMethods.UBound6(parMaterial, 1)
                ' A location code of 0 means "no location". Rows then match by material alone and
                ' use the longer quantity fallback below.
                If parcdLocalReduzido <> 0 Then
                    If parMaterial(inConta).cdMaterial = parcdMaterial And _
                        parMaterial(inConta).cdLocalReduzido = parcdLocalReduzido Then
                        ' Shows the stored quantity if present, otherwise the requested quantity,
                        ' formatted with the material-quantity mask.
                        If parMaterial(inConta).qtdeMaterial <> "" Then
                            parQtde.Text = VB6Methods.Format6(parMaterial(inConta).qtdeMaterial, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.QtdeMaterial), 0, 0)
                        Else
                            parQtde.Text = VB6Methods.Format6(parMaterial(inConta).qtdePedida, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.QtdeMaterial), 0, 0)
                        End If

                        strMsg = "O Produto " & CStr(parcdMaterial) & " - " & Trim(parMaterial(inConta).nmMaterial)
                        strMsg = strMsg & " já foi informado para o órgão " & CStr(parcdLocalReduzido) & "-" & pardsLocal
                        strMsg = strMsg & " com " & parQtde.Text & " quantidade(s)." & vbCrLf
                        strMsg = strMsg & vbCrLf
                        strMsg = strMsg & "Deseja alterar a quantidade deste produto?"

                        ' Yes/No question with the second button, No, as the default. Pressing
                        ' Enter therefore keeps the existing quantity.
                        Retorno = supFMsgBox(strMsg, vbQuestion + vbYesNo + vbDefaultButton2, 0)

                        If Retorno = vbNo Then
                            funVerificaDigitacaoMaterial = False
                            Exit Function
                        Else
                            funVerificaDigitacaoMaterial = True
                            parIndice = inConta
                            Exit Function
                        End If
                    End If
                Else
                    If parMaterial(inConta).cdMaterial = parcdMaterial Then
                        ' Fallback order is stored, then requested, then returned quantity. If all
                        ' three are empty, parQtde keeps its previous text, and that text appears
                        ' in the message.
                        If parMaterial(inConta).qtdeMaterial <> "" Then
                            parQtde.Text = VB6Methods.Format6(parMaterial(inConta).qtdeMaterial, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.QtdeMaterial), 0, 0)
                        Else
                            If parMaterial(inConta).qtdePedida <> "" Then
                                parQtde.Text = VB6Methods.Format6(parMaterial(inConta).qtdePedida, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.QtdeMaterial), 0, 0)
                            Else
                                If parMaterial(inConta).qtdeDevolvida <> "" Then
                                    parQtde.Text = VB6Methods.Format6(parMaterial(inConta).qtdeDevolvida, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.QtdeMaterial), 0, 0)
                                End If
                            End If
                        End If

                        strMsg = "O Produto " & CStr(parcdMaterial) & " - "
                        strMsg = strMsg & Trim(parMaterial(inConta).nmMaterial) & " já foi informado com "
                        strMsg = strMsg & parQtde.Text & " quantidade(s)." & vbCrLf
                        strMsg = strMsg & vbCrLf
                        strMsg = strMsg & "Deseja alterar a quantidade deste produto?"

                        Retorno = supFMsgBox(strMsg, vbQuestion + vbYesNo + vbDefaultButton2, 0)

                        If Retorno = vbNo Then
                            funVerificaDigitacaoMaterial = False
                            Exit Function
                        Else
                            funVerificaDigitacaoMaterial = True
                            parIndice = inConta
                            Exit Function
                        End If
                    End If
                End If
            Next
        End If

        Exit Function
' Reports the translated error and leaves with the result as it stood when the error occurred.
Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        Exit Function
        Resume
    End Function
    'HEADER------------------------------------------------------------------------------------------------------
    '
    ' Programa.....: funVerificaExclusaoTransferencia
    '
    '------------------------------------------------------------------------------------------------------------
    Public Function funVerificaExclusaoTransferencia(ByRef parMaterial() As typMaterialRequisicao, _
                                                     ByRef parTranLocalFisico() As typTranMaterialLocalFisico, _
                                                     ByVal parcdAlmoxarifadoDestino As Short, _
                                                     ByVal parcdAlmoxarifadoOrigem As Short, _
                                                     ByVal pardtMovimento As String, _
                                                     ByVal parNrDocumento As String, _
                                                     ByVal parnmFuncionalidade As String) As Boolean

        ' Checks that reversing a transfer from warehouse origin to destination under document
        ' parNrDocumento would keep the destination's stock consistent. Checks run in order:
        ' material and lot balances, then physical-location balances, then funVerificaMaterial for
        ' each material. The first failing check restores the default mouse pointer and returns
        ' False.
        Dim rsVerifica As DAORecordset
        Dim inConta As Integer

        funVerificaExclusaoTransferencia = False

        For inConta = 1 To VB6ArrayMethods.UBound6(parMaterial, 1)
            ' Rows with no quantity are skipped. Only materials actually moved need their balances
            ' checked.
            If parMaterial(inConta).qtdeMaterial > 0 Then

                ' Finds the transfer movement (operation 6) for this material, warehouses and
                ' document. Its nrLancamento identifies the entry whose reversal is being tested.
                glbSQL = "select nrLancamento"
                glbSQL = glbSQL & " from Movimento "
                glbSQL = glbSQL & " where cdAlmoxarifadoOrigem = " & CStr(parcdAlmoxarifadoOrigem)
                glbSQL = glbSQL & "   and cdAlmoxarifadoDestino = " & CStr(parcdAlmoxarifadoDestino)
                glbSQL = glbSQL & "   and nrDocumento = """ & supDuplicaAspas(parNrDocumento) & """"
                glbSQL = glbSQL & "   and cdOperacao = 6"
                glbSQL = glbSQL & "   and cdMaterial = " & parMaterial(inConta).cdMaterial

                ' A zero result from supCreateRecordset ends the whole check with False.
                If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, ADO_OptimisticReadOnly, glbPlataforma, rsVerifica) = 0 Then
                    VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                    Exit Function
                Else
                    ' Validates the destination warehouse balance at the movement date after
                    ' removing this quantity. The text "o estorno " plus the functionality name
                    ' becomes the context passed to the validator; for example, a name of "X"
                    ' gives "o estorno X".
                    If funValidaSaldoMaterial_MovimentoEntrada(parcdAlmoxarifadoDestino, CInt(parMaterial(inConta).cdMaterial), _
                                                                           CDate(pardtMovimento), rsVerifica!nrLancamento, _
                                                                           "o estorno " & parnmFuncionalidade, _
                                                                           parMaterial(inConta).qtdeMaterial) = False Then
                        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                        ' The recordset is closed before each early exit and after each successful
                        ' row, so the next iteration can reuse rsVerifica.
                        rsVerifica.Close()
                        Exit Function
                    End If

                    ' Lot-level balance check for the same movement entry, called with empty lot
                    ' values and a fixed date argument.
                    If funValidaSaldoLoteMaterial_MovimentoEntrada(parcdAlmoxarifadoDestino, CInt(parMaterial(inConta).cdMaterial), _
                                                                           CDate(pardtMovimento), rsVerifica!nrLancamento, _
                                                                           "o estorno " & parnmFuncionalidade, "", #12/30/1899#, "") = False Then
                        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                        rsVerifica.Close()
                        Exit Function
                    End If

                    rsVerifica.Close()
                End If


            End If
        Next

        For inConta = 1 To VB6ArrayMethods.UBound6(parTranLocalFisico, 1)
            ' Rows with material code 0 are treated as empty and skipped.
            If parTranLocalFisico(inConta).cdMaterial <> 0 Then

                glbSQL = "select nrLancamento"
                glbSQL = glbSQL & " from Movimento "
                glbSQL = glbSQL & " where cdAlmoxarifadoOrigem = " & CStr(parcdAlmoxarifadoOrigem)
                glbSQL = glbSQL & "   and cdAlmoxarifadoDestino = " & CStr(parcdAlmoxarifadoDestino)
                glbSQL = glbSQL & "   and nrDocumento = """ & supDuplicaAspas(parNrDocumento) & """"
                glbSQL = glbSQL & "   and cdOperacao = 6"
                glbSQL = glbSQL & "   and cdMaterial = " & parTranLocalFisico(inConta).cdMaterial

                If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, ADO_OptimisticReadOnly, glbPlataforma, rsVerifica) = 0 Then
                    VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                    Exit Function
                Else

                    ' Checks the balance of the destination physical location for this material on
                    ' the movement date.
                    If funConsisteSaldoLocalFisicoMaterial(parcdAlmoxarifadoDestino, parTranLocalFisico(inConta).cdMaterial, _
                                                    parTranLocalFisico(inConta).cdLocalFisicoDestino, CDate(pardtMovimento), _
                                                    rsVerifica!nrLancamento, "o estorno " & parnmFuncionalidade, parTranLocalFisico(inConta).qtdeMaterial) = False Then
                        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                        rsVerifica.Close()
                        Exit Function
                    End If

                    rsVerifica.Close()
                End If

            End If
        Next

        ' Runs only after every balance check has passed. Any material rejected by
        ' funVerificaMaterial ends the check with False.
        For inConta = 1 To VB6ArrayMethods.UBound6(parMaterial, 1)
            If funVerificaMaterial(CInt(parMaterial(inConta).cdMaterial)) = False Then Exit Function
        Next

        funVerificaExclusaoTransferencia = True

    End Function
    ''' <summary>
    ''' Gives the next receipt note number for a warehouse and year, writes it into pNumeroOrdem and
    ''' stores it. If parameter inNrOrdemNotaRecebimento is 0, numbering is off: the field shows 0
    ''' and the function returns True, so that the note is saved under 0.
    ''' </summary>
    Public Function funProximoNumeroOrdem(ByVal pcdAlmoxarifado As Short, ByVal pdtAno As Short, ByVal pNumeroOrdem As SUControls.ISUMask) As Boolean

        Dim rsAlmoxarifado As DAORecordset

        On Error GoTo Trata_Erro
        funProximoNumeroOrdem = False

        If Val(funLeParametro("inNrOrdemNotaRecebimento")) = 0 Then
            pNumeroOrdem.Text = 0
            funProximoNumeroOrdem = True
            Exit Function
        End If

        ' MAX returns NULL when the year and warehouse have no row yet. That case starts numbering
        ' at 1 with an INSERT. Otherwise the next number is max plus 1, written back with an
        ' UPDATE; for example, a max of 41 gives 42.
        glbSQL = "SELECT max(nrOrdemNota) as NumAtual FROM AlmoxarifadoNrOrdemNota"
        glbSQL = glbSQL & " WHERE dtAno = " & CStr(pdtAno)
        glbSQL = glbSQL & " AND cdAlmoxarifado = " & CStr(pcdAlmoxarifado)

        If supCreateRecordset(glbSQL, ADO_DescReadOnly, glbDatabase, glbDataBaseODBC, ADO_OptimisticReadOnly, glbPlataforma, rsAlmoxarifado) = 0 Then
            Exit Function
        End If

        If IsNull(rsAlmoxarifado!numAtual) = False Then
            pNumeroOrdem.Text = Val(rsAlmoxarifado!numAtual.Value) + 1
            glbSQL = "UPDATE AlmoxarifadoNrOrdemNota SET nrOrdemNota = " & pNumeroOrdem.Text
            glbSQL = glbSQL & " WHERE dtAno = " & CStr(pdtAno)
            glbSQL = glbSQL & " AND cdAlmoxarifado = " & CStr(pcdAlmoxarifado)
            ' The empty Then branch means success simply continues to the final True.
            If supCreateRecordset(glbSQL, ADO_DescReadOnly, glbDatabase, glbDataBaseODBC, ADO_OptimisticTable, glbPlataforma) Then
            Else
                Exit Function
            End If
        Else
            pNumeroOrdem.Text = 1
            glbSQL = "INSERT INTO AlmoxarifadoNrOrdemNota (dtAno, cdAlmoxarifado, nrOrdemNota)"
            glbSQL = glbSQL & " VALUES(" & CStr(pdtAno)
            glbSQL = glbSQL & ", " & CStr(pcdAlmoxarifado)
            glbSQL = glbSQL & ", " & pNumeroOrdem.Text & ")"
            If supCreateRecordset(glbSQL, ADO_DescReadOnly, glbDatabase, glbDataBaseODBC, ADO_OptimisticTable, glbPlataforma) = 0 Then
                Exit Function
            End If
        End If

        rsAlmoxarifado.Close()

        funProximoNumeroOrdem = True
        Exit Function
' The error path shows the translated message and returns False.
Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        funProximoNumeroOrdem = False
        Exit Function
    End Function

    '--------------------------------HEADER-------------------------------------

    ' Programa.....: main
    ' Objetivo.....: Carrega a aplicação
    '
    '---------------------------------------------------------------------------

    Public Sub Main()

        ' Any unhandled error shows the exception and closes the application.
        On Error GoTo TRATA_ERRO

        ' inicialização
        If Not glbRotinas.Inicializa("GartaTor", clsVersaoSistema.Sistema) Then
            EncerraAplicacao()
            Exit Sub
        End If

        ' Working drive and folder are set to the application folder, so relative paths resolve
        ' there. Only a Windows path has a drive ("C:"); elsewhere (Mono) the folder alone is set.
        If Mid(supCaminhoAplicacao, 2, 1) = ":" Then ChDrive(Microsoft.VisualBasic.Left(supCaminhoAplicacao, 2))
        ChDir(supCaminhoAplicacao)

        ' Reads the system path from GartaTor.INI in the application folder, adding a backslash
        ' only when the folder lacks one. For example, "C:\App" becomes "C:\App\GartaTor.INI". A
        ' failed read stops startup.
        If Not supLePathSistema("GARTATOR.MDB@NAOPOSSUIBANCOANEXADO@", supCaminhoAplicacao & IIf(Right(supCaminhoAplicacao, 1) = "\", "", "\") & "GartaTor.INI", False) Then
            Exit Sub
        End If

        ' Set before opening the database. If no ODBC connection results, startup stops silently.
        glbPlataformaLC = 1
        funAbreBancoDados()
        If glbDataBaseODBC Is Nothing Then Exit Sub

        ' Stops when the database version is higher than this program's version. An equal or lower
        ' database version is accepted; for example, database 12 against program 11 stops.
        If Val(supValorSQL("SELECT nrVersao FROM Parametros", 0, glbDataBaseODBC, "nrVersao", 0)) > clsVersaoSistema.Sistema Then
            supSMsgBox("Versão do Modulo inferior a versão do banco de dados.", vbCritical)
            Exit Sub
        End If

        If Not supVerificaLicencaUso(False, True) Then
            Exit Sub
        End If

        ' Both conditions must hold: valid parameters, and an active application named "CM -
        ' Principal - " followed by the client name.
        If Not supParametrosValidos() OrElse Not supAplicacaoAtiva("CM - Principal - " & glbGenericas.NomeCliente, True) Then
            supSMsgBox("Este módulo só pode ser executado através do módulo gerenciador da aplicação.", vbCritical)
            Exit Sub
        End If

        ' The marker is matched case-insensitively anywhere on the command line, and it fixes the
        ' current user code to 1.
        If InStr(UCase(Command), "#DESENVOLVIMENTO#") > 0 Then
            glbCdUsuario = 1
        End If

        Dim x As New clsInicializacao()

        If Not x.InicializarSistema("GartaTor", True) Then
            EncerraAplicacao()
            Exit Sub
        End If

        ' The main MDI form is shown and registered in glbGenericas before the password prompt.
        ' Focus returns to it once the password step is done.
        mdiPrincipal.Show()
        glbGenericas.MDI = mdiPrincipal

        glbProtecaoTela.Habilitada = True
        '-- verifica senha
        supOKSenha()
        mdiPrincipal.SetFocus()

        ' Menus are adjusted for the client, then the status bar is refreshed and the menu strip
        ' is hidden.
        x.AjustaMenuPorClienteMovimento(mdiPrincipal)

        mdiPrincipal.Atualiza_StatusBar()
        mdiPrincipal.MenuStrip1.Visible = False

        Exit Sub

TRATA_ERRO:
        ExibeException(Nothing)
        EncerraAplicacao()
    End Sub
    'HEADER------------------------------------------------------------------
    '
    ' Programa.....: funGravaMovimentoEstorno
    '
    '------------------------------------------------------------------------
    Public Function funGravaMovimentoEstorno(ByVal parNrLancamento As Integer) As Boolean

        ' Copies the Movimento row with this nrLancamento into MOVIMENTOESTORNO using one INSERT
        ' ... SELECT. Both parts use the column list returned for MOVIMENTO, followed by the
        ' reversal justification and date. glbJustificativaEstorno and glbDtEstorno must be set
        ' before the call.
        On Error GoTo TRATA_ERRO
        Dim strCampos As String

        strCampos = funRetornaCamposTabela("MOVIMENTO")

        glbSQL = "INSERT INTO MOVIMENTOESTORNO ("
        glbSQL = glbSQL & strCampos
        glbSQL = glbSQL & ", dsJustificativaEstorno"
        glbSQL = glbSQL & ", dtEstorno"
        glbSQL = glbSQL & ") ("

        ' The opening parenthesis added after the column list is closed only when the statement is
        ' run, by the ")" appended in the supCreateRecordset call.
        glbSQL = glbSQL & " SELECT " & strCampos

        'DADOS DA NOVA TABELA
        glbSQL = glbSQL & ",""" & supDuplicaAspas(glbJustificativaEstorno) & """"
        ' supRetornaDataSQL turns glbDtEstorno into a date literal, while the justification is
        ' quoted with its quotes doubled.
        glbSQL = glbSQL & "," & supRetornaDataSQL(glbDtEstorno)
        glbSQL = glbSQL & " FROM Movimento "
        glbSQL = glbSQL & " WHERE nrLancamento = " & CStr(parNrLancamento)

        funGravaMovimentoEstorno = False
        If supCreateRecordset(glbSQL & ")", 0, glbDatabase, glbDataBaseODBC, ADO_OptimisticTable, glbPlataforma) Then
            funGravaMovimentoEstorno = True
        End If

        Exit Function
' The error path shows the translated message, and the function returns False.
TRATA_ERRO:
        supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
    End Function
End Module
