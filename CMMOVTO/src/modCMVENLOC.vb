' Reads, builds and writes the rows of MovimentoLoteLocal, which split one stock movement
' (warehouse, lançamento and material) into lots, validity dates and physical locations. Lot
' arrays of glbTabMaterial are kept 1-based, with element 0 unused: builders start with ReDim (0)
' and every loop runs from 1. funCarregaMovimentoLoteLocal fills such an array from the database,
' funOperacaoMatrizLoteLocal moves one material's rows between it and the shared glbLoteLocal
' buffer, and funGravaMovimentoLoteLocal writes them back. Every statement built here goes into
' the shared glbSQL string, so each call overwrites the previous one.
Option Explicit On
Option Strict Off

Imports [AS].Comum
Imports SULibrary
Imports VBLibrary
Imports CM.Comum

Module modCMVENLOC
    'Rotinas referentes tabela MOVIMENTOLOTELOCAL

    Public glbLoteLocal() As glbTabMaterial

    ''' <summary>
    ''' The values 0, 1 and 2 match the three cases handled by funOperacaoMatrizLoteLocal.
    ''' </summary>
    Public Const LOTELOCAL_INCLUSAO As Short = 0
    Public Const LOTELOCAL_ALTERACAO As Short = 1
    Public Const LOTELOCAL_EXCLUSAO As Short = 2

    ''' <summary>
    ''' Loads every row of one lançamento into parLoteLocal, one element per row from index 1.
    ''' Returns True (-1 as Short) on success and 0 when the query cannot be opened or an exception
    ''' is caught.
    ''' </summary>
    Function funCarregaMovimentoLoteLocal(ByVal parcdAlmoxarifado As String, ByVal parNrLancamento As String, ByRef parLoteLocal() As glbTabMaterial) As Short

        Try

            Dim rsMovimentoLoteLocal As DAORecordset

            ' Resetting first means a failed query leaves an empty array rather than rows from an
            ' earlier call.
            ReDim parLoteLocal(0)

            glbSQL = "SELECT * FROM MovimentoLoteLocal "
            ' Val turns both strings into numbers before concatenation, so non-numeric input
            ' becomes 0 and matches lançamento 0.
            glbSQL = glbSQL & " WHERE cdALmoxarifado = " & Val(parcdAlmoxarifado)
            glbSQL = glbSQL & " AND nrLancamento = " & Val(parNrLancamento)

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Forward, glbPlataforma, rsMovimentoLoteLocal) Then Exit Function

            Do While Not rsMovimentoLoteLocal.EOF

                ' The array grows by one per row and each field below is written into the new last
                ' element.
                ReDim Preserve parLoteLocal(VB6ArrayMethods.UBound6(parLoteLocal, 1) + 1)

                parLoteLocal(VB6ArrayMethods.UBound6(parLoteLocal, 1)).cdMaterial = Val(rsMovimentoLoteLocal![cdMaterial].Value)
                parLoteLocal(VB6ArrayMethods.UBound6(parLoteLocal, 1)).cdLocalFisico = Val(rsMovimentoLoteLocal![cdLocalFisicoReduzido].Value)
                parLoteLocal(VB6ArrayMethods.UBound6(parLoteLocal, 1)).lote = rsMovimentoLoteLocal![nrLote].Value
                parLoteLocal(VB6ArrayMethods.UBound6(parLoteLocal, 1)).dtValidade = rsMovimentoLoteLocal![dtValidade].Value
                ' The quantity is kept as text formatted with the display mask; later code
                ' converts it back with CDec.
                parLoteLocal(VB6ArrayMethods.UBound6(parLoteLocal, 1)).qtdeMaterial = VB6Methods.Format6(rsMovimentoLoteLocal![qtdeMovimentada].Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)

                rsMovimentoLoteLocal.MoveNext()

            Loop

            rsMovimentoLoteLocal.Close()

            funCarregaMovimentoLoteLocal = True

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Function

    ''' <summary>
    ''' Opens frmLoteLocal when parInControleLocalFisico is nonzero, otherwise
    ''' frmMaterialVencimento. For a SAIDA with location control it first requires an
    ''' opening-balance movement linked to lot rows for the material; without one it warns and
    ''' returns 0 without opening any form.
    ''' </summary>
    Function funChamaJanelaVencimento(ByVal parOpcao As String, ByVal parTipo As String, ByVal pardtMovimento As String, ByVal parqtdeMaterial As String, ByVal parInControleLocalFisico As Short, Optional ByVal parInControlaVencimento As Boolean = False) As Short

        Try

            Dim rsMovimento As DAORecordset

            If parInControleLocalFisico Then

                If parTipo = "SAIDA" Then

                    ' glbItemSelect is loaded from glbParametro before the query; the two
                    ' supRetiraRetorno results fill the warehouse and material filters.
                    glbItemSelect = glbParametro

                    'Primeiro valida se existe lancamento de implantação de saldo com o relacionamento de lote e local físico
                    glbSQL = "SELECT Movimento.nrLancamento FROM Movimento, MovimentoLoteLocal"

                    glbSQL = glbSQL & " WHERE MovimentoLoteLocal.cdAlmoxarifado = Movimento.cdAlmoxarifado"
                    glbSQL = glbSQL & " AND MovimentoLoteLocal.cdMaterial = Movimento.cdMaterial"
                    ' Operation 0 is the opening-balance entry named in the warning below; only
                    ' such movements that share warehouse and material with a lot row count.
                    glbSQL = glbSQL & " AND Movimento.cdOperacao = 0"
                    glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado = " & supRetiraRetorno()
                    glbSQL = glbSQL & " AND Movimento.cdMaterial = " & supRetiraRetorno()

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Forward, glbPlataforma, rsMovimento) Then Exit Function

                    ' No matching row: the recordset is closed here because the later Close is
                    ' skipped by Exit Function.
                    If rsMovimento.EOF = True Then

                        supSMsgBox("Este material não possui movimento de implantação de saldo com o relacionamento dos Lotes e Locais Físicos. Regrave a implantação de saldo e tente novamente.", vbExclamation + vbOKOnly)

                        rsMovimento.Close()

                        Exit Function

                    End If

                    rsMovimento.Close()

                End If

                Dim vFormLoteLocal As clrLoteLocal = supInicializaFormModal(Of frmLoteLocal, clrLoteLocal)()

                vFormLoteLocal.lblTipo.Caption = parOpcao
                CType(vFormLoteLocal.txtTipo, SUControls.ISUControl).Text = parTipo
                vFormLoteLocal.lbldtMovimento.Caption = pardtMovimento

                vFormLoteLocal.QtdeMaterial = parqtdeMaterial

                ' Outside the desktop environment glbItemSelect is reloaded here as well, so it is
                ' set even for types other than SAIDA.
                If Not supAmbienteDesktop() Then
                    glbItemSelect = glbParametro
                End If
                supAbreFormModal(vFormLoteLocal, "", True)

            Else

                ' Without location control only the expiry form is used, and it also receives the
                ' InControlaVencimento flag.
                Dim vFormMaterialVencimento As clrMaterialVencimento = supInicializaFormModal(Of frmMaterialVencimento, clrMaterialVencimento)()

                vFormMaterialVencimento.lblTipo.Caption = parOpcao
                CType(vFormMaterialVencimento.txtTipo, SUControls.ISUControl).Text = parTipo
                vFormMaterialVencimento.lbldtMovimento.Caption = pardtMovimento
                vFormMaterialVencimento.QtdeMaterial = parqtdeMaterial
                vFormMaterialVencimento.InControlaVencimento = parInControlaVencimento
                supAbreFormModal(vFormMaterialVencimento, "", True)

            End If

            ' Cleared on every path that reaches this line, so a later call does not find the
            ' value used here.
            glbParametro = ""

            funChamaJanelaVencimento = True

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Function

    ''' <summary>
    ''' Deletes the rows of one material within one lançamento. Returns True on success and 0 if the
    ''' statement fails or raises.
    ''' </summary>
    Function funExcluiMovimentoLoteLocal(ByVal parcdAlmoxarifado As Short, ByVal parcdMaterial As Integer, ByVal parNrLancamento As Integer) As Short

        Try

            glbSQL = "DELETE FROM MovimentoLoteLocal "
            glbSQL = glbSQL & " WHERE cdALmoxarifado = " & parcdAlmoxarifado
            glbSQL = glbSQL & " AND cdMaterial = " & parcdMaterial
            glbSQL = glbSQL & " AND nrLancamento = " & parNrLancamento

            If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.DataBase, glbPlataforma) Then Exit Function

            funExcluiMovimentoLoteLocal = True

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Function

    ''' <summary>
    ''' Replaces one lot row: deletes the row with the same warehouse, lançamento, material and lot,
    ''' then inserts it again. pTipo True stores the quantity as given and False stores it negated.
    ''' Either failing statement calls supRollback and returns False; a raised error shows a message
    ''' and also returns False.
    ''' </summary>
    Function funGravaMovimentoLote(ByVal pcdAlmox As Short, ByVal pcdMaterial As Integer, ByVal pnrLanc As Integer, ByVal pnrLote As String, ByVal pdtValidade As String, ByVal pqtdeMaterial As String, ByVal pTipo As Boolean) As Boolean

        On Error GoTo Erro

        glbSQL = "DELETE FROM MOVIMENTOLOTELOCAL"
        glbSQL = glbSQL & " WHERE CDALMOXARIFADO = " & pcdAlmox
        glbSQL = glbSQL & " AND nrLancamento = " & pnrLanc
        glbSQL = glbSQL & " AND cdMaterial = " & pcdMaterial
        ' The lot is uppercased and its quotes doubled exactly as in the INSERT below, so the
        ' DELETE matches the row that will be rewritten.
        glbSQL = glbSQL & " AND nrLote = " & Chr(34) & supDuplicaAspas(UCase(pnrLote)) & Chr(34)

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.DataBase, glbPlataforma) Then supRollback() : Exit Function

        glbSQL = "INSERT INTO MOVIMENTOLOTELOCAL(cdAlmoxarifado,"
        glbSQL = glbSQL & " cdMaterial,"
        glbSQL = glbSQL & " nrLancamento,"
        glbSQL = glbSQL & " cdLocalFisicoReduzido,"
        glbSQL = glbSQL & " nrLote,"
        glbSQL = glbSQL & " dtValidade,"
        glbSQL = glbSQL & " qtdeMovimentada)"
        glbSQL = glbSQL & " VALUES( "
        glbSQL = glbSQL & pcdAlmox
        glbSQL = glbSQL & ", " & pcdMaterial
        glbSQL = glbSQL & ", " & pnrLanc
        ' The location is not a parameter; funProcuracdLocalFisicoReduzido derives it from the
        ' material.
        glbSQL = glbSQL & ", " & funProcuracdLocalFisicoReduzido(pcdMaterial)
        glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(UCase(pnrLote)) & Chr(34)
        ' CDate6 converts the text date first, so an invalid pdtValidade raises and ends at Erro
        ' before anything is inserted.
        glbSQL = glbSQL & ", " & funRetornaDataValidadeLote(pcdMaterial, pnrLote, VB6Methods.CDate6(pdtValidade), False)

        If pTipo = True Then

            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(CDec(pqtdeMaterial), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Gravacao), 0, 0))

        Else

            ' Example: pqtdeMaterial "3" with pTipo False is stored as -3, formatted with the
            ' recording mask and then put in American number format.
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(CDec(pqtdeMaterial * -1), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Gravacao), 0, 0))

        End If

        glbSQL = glbSQL & ")"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.DataBase, glbPlataforma) Then supRollback() : Exit Function

        Return True

Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        Exit Function

        Resume

    End Function

    ''' <summary>
    ''' Writes the array rows of parParam.cdMaterial for one lançamento. On alteration it first
    ''' deletes that material's existing rows, then inserts one row per matching element. Returns
    ''' True, or 0 if any statement fails or raises; statements already run by this call are not
    ''' undone here.
    ''' </summary>
    Function funGravaMovimentoLoteLocal(ByRef parParam As typMovimentoLoteLocal, ByRef parLoteLocal() As glbTabMaterial) As Short

        Dim i As Integer
        Dim vQtdeMaterial As Decimal
        Dim vSaldoLote As Decimal

        Try

            'Exclui todos os Lotes do Material para depois gravar
            For i = 1 To VB6ArrayMethods.UBound6(parLoteLocal, 1)

                ' The same DELETE runs once per matching element; after the first one it finds no
                ' rows. New lançamentos (inAlteracao false) skip it.
                If parParam.cdMaterial <> 0 And parParam.inAlteracao And parParam.cdMaterial = parLoteLocal(i).cdMaterial Then

                    glbSQL = "DELETE FROM MovimentoLoteLocal "
                    glbSQL = glbSQL & " WHERE cdALmoxarifado = " & parParam.cdAlmoxarifado
                    glbSQL = glbSQL & " AND cdMaterial = " & parParam.cdMaterial
                    glbSQL = glbSQL & " AND nrLancamento = " & parParam.nrLancamento

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.DataBase, glbPlataforma) Then Exit Function

                End If

            Next

            For i = 1 To VB6ArrayMethods.UBound6(parLoteLocal, 1)

                ' Elements blanked by funOperacaoMatrizLoteLocal have cdMaterial 0 and are
                ' skipped.
                If parLoteLocal(i).cdMaterial <> 0 AndAlso parParam.cdMaterial = parLoteLocal(i).cdMaterial Then

                    If parParam.cdOperacao = 6 Then

                        ' The balance is read after the deletes, so rows of this lançamento being
                        ' rewritten are not counted; the final 0 removes the lançamento limit.
                        vSaldoLote = funProcuraSaldoLoteLocal(parParam.cdAlmoxarifado, parLoteLocal(i).cdMaterial, parLoteLocal(i).cdLocalFisico, parLoteLocal(i).lote, parLoteLocal(i).dtValidade, 0)

                        ' Operation 6 stores the difference. Example: entered 10 with a current
                        ' balance of 7 inserts 3, bringing the balance to 10.
                        vQtdeMaterial = CDec(parLoteLocal(i).qtdeMaterial) - vSaldoLote

                    Else

                        vQtdeMaterial = parLoteLocal(i).qtdeMaterial

                    End If

                    glbSQL = "INSERT INTO MovimentoLoteLocal ("
                    glbSQL = glbSQL & " cdAlmoxarifado,"
                    glbSQL = glbSQL & " cdMaterial,"
                    glbSQL = glbSQL & " cdLocalFisicoReduzido,"
                    glbSQL = glbSQL & " nrLote,"
                    glbSQL = glbSQL & " dtValidade,"
                    glbSQL = glbSQL & " nrLancamento,"
                    glbSQL = glbSQL & " qtdeMovimentada)"

                    glbSQL = glbSQL & " VALUES"
                    glbSQL = glbSQL & " (" & parParam.cdAlmoxarifado
                    glbSQL = glbSQL & ", " & parLoteLocal(i).cdMaterial
                    glbSQL = glbSQL & ", " & parLoteLocal(i).cdLocalFisico
                    glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(parLoteLocal(i).lote) & Chr(34)
                    ' The validity date is written as a #mm/dd/yyyy# literal so it is read month
                    ' first.
                    glbSQL = glbSQL & ", #" & VB6Methods.Format6(parLoteLocal(i).dtValidade, "mm/dd/yyyy", 0, 0) & "#"
                    glbSQL = glbSQL & ", " & parParam.nrLancamento
                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(vQtdeMaterial, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Gravacao), 0, 0))
                    glbSQL = glbSQL & " )"

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.DataBase, glbPlataforma) Then Exit Function

                End If

            Next

            funGravaMovimentoLoteLocal = True

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Function

    ''' <summary>
    ''' Groups the array rows of one material by physical location, one entry in parLocalFisico per
    ''' location. Example: lots at location 5 with quantities 6 and -4 give one entry of 10, since
    ''' each quantity is added as its absolute value.
    ''' </summary>
    Function funMontaMatrizLocalFisico(ByVal parcdAlmoxarifado As Short, ByVal parcdMaterial As Integer, ByRef parLoteLocal() As glbTabMaterial, ByRef parLocalFisico() As typSaldoLocalFisico) As Short

        Dim i As Short
        Dim j As Short
        Dim vInAchei As Short

        Try

            'Zera Matriz
            ReDim parLocalFisico(0)

            'Como pode existir mais de um lote por material, soma a quantidade
            For i = 1 To VB6ArrayMethods.UBound6(parLoteLocal, 1)

                vInAchei = 0

                For j = 1 To VB6ArrayMethods.UBound6(parLocalFisico, 1)

                    ' Rows of other materials and blanked rows never match here and are also
                    ' rejected by the test after the loop.
                    If parLoteLocal(i).cdMaterial = parcdMaterial And parLoteLocal(i).cdLocalFisico = Val(parLocalFisico(j).cdLocalFisicoReduzido) Then

                        ' The If makes each added quantity positive, whatever its stored sign.
                        parLocalFisico(j).qtdeMaterial = CDec(parLocalFisico(j).qtdeMaterial) + (CDec(parLoteLocal(i).qtdeMaterial) * If(CDec(parLoteLocal(i).qtdeMaterial) < 0, -1, 1))

                        ' vInAchei is a Short that only holds 0 or -1 (True), so Not vInAchei
                        ' below yields -1 or 0 as a boolean test.
                        vInAchei = True

                        Exit For

                    End If

                Next

                If Not vInAchei AndAlso parLoteLocal(i).cdMaterial <> 0 AndAlso parLoteLocal(i).cdMaterial = parcdMaterial Then

                    ReDim Preserve parLocalFisico(VB6ArrayMethods.UBound6(parLocalFisico, 1) + 1)

                    parLocalFisico(VB6ArrayMethods.UBound6(parLocalFisico, 1)).cdLocalFisicoReduzido = parLoteLocal(i).cdLocalFisico
                    parLocalFisico(VB6ArrayMethods.UBound6(parLocalFisico, 1)).dsLocalFisico = ""
                    parLocalFisico(VB6ArrayMethods.UBound6(parLocalFisico, 1)).qtdeMaterial = CDec(parLoteLocal(i).qtdeMaterial) * If(CDec(parLoteLocal(i).qtdeMaterial) < 0, -1, 1)
                    parLocalFisico(VB6ArrayMethods.UBound6(parLocalFisico, 1)).sldQuantidade = "0"
                    ' Set once at creation, so it holds only the first lot's amount; later
                    ' additions change qtdeMaterial alone.
                    parLocalFisico(VB6ArrayMethods.UBound6(parLocalFisico, 1)).qtdeMaterialAnterior = parLocalFisico(VB6ArrayMethods.UBound6(parLocalFisico, 1)).qtdeMaterial

                End If

            Next

            funMontaMatrizLocalFisico = True

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Function

    ''' <summary>
    ''' Case 0 appends every glbLoteLocal row to parLoteLocal and ignores parcdMaterial. Case 1
    ''' rebuilds glbLoteLocal from the rows of parcdMaterial and blanks them in parLoteLocal. Case 2
    ''' only blanks them. Any other value changes nothing and still returns True.
    ''' </summary>
    Function funOperacaoMatrizLoteLocal(ByVal parMovimento As Short, ByVal parcdMaterial As Integer, ByRef parLoteLocal() As glbTabMaterial) As Short

        On Error GoTo Erro

        Dim i As Short

        Select Case parMovimento

            Case 0

                For i = 1 To VB6ArrayMethods.UBound6(glbLoteLocal, 1)

                    ' Appended rows go after the existing ones, so case 1 followed by case 0 moves
                    ' a material's rows to the end of the array.
                    ReDim Preserve parLoteLocal(VB6ArrayMethods.UBound6(parLoteLocal, 1) + 1)

                    parLoteLocal(VB6ArrayMethods.UBound6(parLoteLocal, 1)).cdMaterial = glbLoteLocal(i).cdMaterial
                    parLoteLocal(VB6ArrayMethods.UBound6(parLoteLocal, 1)).cdLocalFisico = glbLoteLocal(i).cdLocalFisico
                    parLoteLocal(VB6ArrayMethods.UBound6(parLoteLocal, 1)).lote = glbLoteLocal(i).lote
                    parLoteLocal(VB6ArrayMethods.UBound6(parLoteLocal, 1)).dtValidade = glbLoteLocal(i).dtValidade
                    parLoteLocal(VB6ArrayMethods.UBound6(parLoteLocal, 1)).qtdeMaterial = glbLoteLocal(i).qtdeMaterial

                Next

            Case 1

                ReDim glbLoteLocal(0)

                For i = 1 To VB6ArrayMethods.UBound6(parLoteLocal, 1)

                    If parLoteLocal(i).cdMaterial = parcdMaterial Then

                        ReDim Preserve glbLoteLocal(VB6ArrayMethods.UBound6(glbLoteLocal, 1) + 1)

                        glbLoteLocal(VB6ArrayMethods.UBound6(glbLoteLocal, 1)).cdMaterial = parLoteLocal(i).cdMaterial
                        glbLoteLocal(VB6ArrayMethods.UBound6(glbLoteLocal, 1)).cdLocalFisico = parLoteLocal(i).cdLocalFisico
                        glbLoteLocal(VB6ArrayMethods.UBound6(glbLoteLocal, 1)).lote = parLoteLocal(i).lote
                        glbLoteLocal(VB6ArrayMethods.UBound6(glbLoteLocal, 1)).dtValidade = parLoteLocal(i).dtValidade
                        glbLoteLocal(VB6ArrayMethods.UBound6(glbLoteLocal, 1)).qtdeMaterial = parLoteLocal(i).qtdeMaterial

                        ' Rows are blanked rather than removed, so the array length and the
                        ' indices of other rows stay the same; later code skips cdMaterial 0.
                        parLoteLocal(i).cdMaterial = 0
                        parLoteLocal(i).cdLocalFisico = 0
                        parLoteLocal(i).lote = ""
                        parLoteLocal(i).dtValidade = ""
                        parLoteLocal(i).qtdeMaterial = ""

                    End If

                Next

            Case 2

                For i = 1 To VB6ArrayMethods.UBound6(parLoteLocal, 1)

                    If parLoteLocal(i).cdMaterial = parcdMaterial Then

                        parLoteLocal(i).cdMaterial = 0
                        parLoteLocal(i).cdLocalFisico = 0
                        parLoteLocal(i).lote = ""
                        parLoteLocal(i).dtValidade = ""
                        parLoteLocal(i).qtdeMaterial = ""

                    End If

                Next

        End Select

        Return True

Erro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        Exit Function

        Resume

    End Function

    ''' <summary>
    ''' Sums qtdeMovimentada for an exact warehouse, material, location, lot and validity date. A
    ''' positive parNrLancamento limits the sum to lançamentos up to that number. The lot is
    ''' compared as passed, not uppercased.
    ''' </summary>
    Function funProcuraSaldoLoteLocal(ByVal parcdAlmoxarifado As Short, ByVal parcdMaterial As Integer, ByVal parcdLocalFisico As Integer, ByVal parnrLote As String, ByVal pardtValidade As String, Optional ByVal parNrLancamento As Double = 0) As Decimal

        On Error GoTo Erro

        Dim rsSaldoLoteLocal As DAORecordset

        Dim vSaldo As Decimal

        ' vSaldo is only overwritten when a row with a sum is read, so a failed query, a raised
        ' error or an empty match all return 0.
        vSaldo = 0

        glbSQL = "SELECT SUM(qtdeMovimentada) AS sldMaterial FROM MovimentoLoteLocal"
        glbSQL = glbSQL & " WHERE cdALmoxarifado = " & parcdAlmoxarifado
        glbSQL = glbSQL & " AND cdMaterial = " & parcdMaterial
        glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & parcdLocalFisico
        glbSQL = glbSQL & " AND nrLote = " & Chr(34) & supDuplicaAspas(parnrLote) & Chr(34)
        glbSQL = glbSQL & " AND dtValidade = " & "#" & VB6Methods.Format6(pardtValidade, "MM/DD/YYYY", 0, 0) & "#"

        If parNrLancamento > 0 Then

            glbSQL = glbSQL & " AND nrLancamento <= " & parNrLancamento

        End If

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Forward, glbPlataforma, rsSaldoLoteLocal) Then Exit Function

        If rsSaldoLoteLocal.EOF = False Then

            If Not IsNull(rsSaldoLoteLocal![sldMaterial]) Then

                vSaldo = rsSaldoLoteLocal![sldMaterial].Value

            End If

        End If

        rsSaldoLoteLocal.Close()

        Return vSaldo

Erro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        Exit Function

        Resume

    End Function

    Function funTransfereLocalLoteLocal(ByRef parLocalFisico() As typTranLocalFisico) As Short

        On Error GoTo Erro

        Return True

Erro:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        Exit Function

        Resume

    End Function

End Module
