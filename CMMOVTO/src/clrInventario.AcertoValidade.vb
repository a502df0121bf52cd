' Records an inventory adjustment for one material in one warehouse and physical location, dated
' by the form's final-date field, and reconciles the lot expiry balances for that material.
' subAcertoValidade first confirms a Saldo row exists. It then reads the latest movement on or
' before that date to carry its balances and costs forward, and assigns an adjustment
' authorization number and a new entry number. Next it writes a Movimento row and a
' MovimentoLocalFisico row with zero quantities moved. Then, for each matching lot in
' locMaterialVencimento, it saves the lot's expiry record and writes a MovimentoVencimento row
' holding the difference, all tied together by the same entry number.
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SUControls
Imports VBLibrary
Imports [AS].Comum
Imports [AS].Comum.modPROCURA
Imports [AS].Comum.modXLIB

Partial Public Class clrInventario
    Inherits SUControlador
    '
    '
    ' Variável para obter o número do auto de acerto
    ''***************************************************************************
    'Nome....: subAcertoValidade
    'Objetivo: Efetuar o Acerto dos Maracs
    ''***************************************************************************
    Private Function subAcertoValidade(ByVal pcdAlmoxarifado As Integer, ByVal pcdMaterial As Integer, ByVal pcdLocalFisico As Integer) As Short
        ' Returns 0 when it stops early: no Saldo row, a failed query, or a failed lot load or
        ' save. It returns True, which becomes -1 as a Short, only after every insert has
        ' succeeded.
        Dim rst, rstMOV As DAORecordset
        Dim locNrLancamento As Integer
        '
        Dim clsVencimento As clsMaterialVencimento
        ' Holds the lot balance as loaded by Inicializa, before it is overwritten with the counted
        ' quantity, so the moved difference can still be computed after Grava.
        Dim locSldLoteAnterior As Double = 0
        Dim var_CusPrecoMedio As Double
        Dim var_CusPrecoUnit As Double
        '
        On Error GoTo Trata_Erro
        '
        '
        clsVencimento = New clsMaterialVencimento
        '
        subAcertoValidade = 0
        '
        '
        ' ### VERIFICA SE EXISTE MATERIAL CADASTRADO NO ESTOQUE
        glbSQL = "select cdAlmoxarifado from Saldo "
        ' Only existence matters here: the recordset is closed right after the EOF check, and an
        ' empty result shows a message and returns 0.
        glbSQL = glbSQL & " where cdAlmoxarifado = " & pcdAlmoxarifado
        glbSQL = glbSQL & "  and cdMaterial = " & pcdMaterial
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, dbOpenSnapshot, glbPlataforma, rst) Then
            Exit Function
        End If
        If rst.EOF Then
            supSMsgBox("Tabela de Saldos não encontrada.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
            rst.Close()
            Exit Function
        End If
        rst.Close()
        '
        '
        ' =======================================================================
        ' ENCONTRANDO SALDO ANTERIOR PARA EFEITO DE SALDO
        ' =======================================================================
        locsldQuantidade = 0
        ' locsldQuantidade and locSldValor are not local; resetting them to zero means a material
        ' with no earlier movement gets an adjustment row with zero balance, value and costs.
        locSldValor = 0
        var_CusPrecoMedio = 0
        var_CusPrecoUnit = 0
        '
        '
        '
        glbSQL = "select top 1 vlCustoMedio, vlCustoItem," & " sldQuantidade, sldValor "
        glbSQL = glbSQL & " from Movimento "
        glbSQL = glbSQL & " where cdAlmoxarifado = " & pcdAlmoxarifado
        glbSQL = glbSQL & "   and cdMaterial = " & pcdMaterial
        ' Taking the first row in descending date and then entry-number order yields the most
        ' recent movement up to and including the final date; its running balances become the
        ' adjustment row's balances.
        glbSQL = glbSQL & "   and dtMovimento <= " & supRetornaDataSQL(mskdtFinal.Text)
        glbSQL = glbSQL & " order by dtMovimento desc, nrLancamento desc "
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, dbOpenSnapshot, glbPlataforma, rstMOV) Then
            Exit Function
        End If
        If Not rstMOV.EOF Then
            locsldQuantidade = rstMOV("sldQuantidade").Value
            locSldValor = rstMOV("sldValor").Value
            '
            var_CusPrecoMedio = CDbl(rstMOV("vlCustoMedio").Value)
            var_CusPrecoUnit = CDbl(rstMOV("vlCustoItem").Value)
            '
        End If
        rstMOV.Close()
        '
        '
        '============================================
        ' BUSCO O ÚLTIMO LANÇAMENTO DO INVENTÁRIO
        '============================================
        '
        '
        If locnrAutorizacaoGeral = 0 Then
            ' While locnrAutorizacaoGeral is 0, funProximoAcerto2 supplies the next number for
            ' this warehouse and date, and that number is remembered. Later calls just add one, so
            ' successive materials get consecutive numbers, e.g. 41, then 42, then 43.
            locNrAutorizacao = funProximoAcerto2(CShort(pcdAlmoxarifado), VB6Methods.Format6(mskdtFinal.FormattedText, "dd/mm/yyyy", 0, 0))
            locnrAutorizacaoGeral = Val(locNrAutorizacao)
        Else
            locnrAutorizacaoGeral += 1
            locNrAutorizacao = locnrAutorizacaoGeral
        End If

        ' When glbinAcertoGeral is 0, a slash and the four-digit year of the final date are
        ' appended, so the document number becomes text like 42/ followed by the year.
        If glbinAcertoGeral = 0 Then
            locNrAutorizacao &= "/" & VB6Methods.Format6(mskdtFinal.Text, "yyyy", 0, 0)
        End If
        '
        '
        locNrLancamento = funProcuraProximoLancamento()
        ' =======================================================================
        ''
        ' MONTA INSERT PARA A TABELA DE MOVIMENTO (PRIMEIRA E ÚNICA OPERAÇÃO DO MATERIAL)
        ' =======================================================================
        glbSQL = "INSERT INTO Movimento ("
        ' The entry number obtained just before this insert is reused in MovimentoLocalFisico and
        ' in every MovimentoVencimento row, linking them all to this movement.
        glbSQL = glbSQL & "cdAlmoxarifado, "
        glbSQL = glbSQL & "cdOperacao, "
        glbSQL = glbSQL & "nrDocumento, "
        glbSQL = glbSQL & "cdFornecedor, "
        glbSQL = glbSQL & "cdMaterial, "
        glbSQL = glbSQL & "dtMovimento, "
        glbSQL = glbSQL & "nrLancamento, "
        glbSQL = glbSQL & "vlCustoMedio, "
        glbSQL = glbSQL & "vlCustoItem, "
        glbSQL = glbSQL & "cdMotivo, "
        glbSQL = glbSQL & "qtdeRequisitada, "
        glbSQL = glbSQL & "qtdeFornecida, "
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
        glbSQL = glbSQL & "sldQuantidade, "
        glbSQL = glbSQL & "sldValor, "
        glbSQL = glbSQL & "dtEmissao, "
        glbSQL = glbSQL & "cdOrgaoReduzido, "
        glbSQL = glbSQL & "qtdeEntrada, "
        glbSQL = glbSQL & "qtdeSaida, "
        glbSQL = glbSQL & "cdTqCombustivel, "
        glbSQL = glbSQL & "inIncideIPI, "
        glbSQL = glbSQL & "perIPI, "
        glbSQL = glbSQL & "vlFornecido) "
        glbSQL = glbSQL & "VALUES ("
        glbSQL = glbSQL & pcdAlmoxarifado
        ' Operation 8 marks the adjustment. All quantity columns are zero and the balance and
        ' value columns repeat the previous movement, so this row leaves the material's running
        ' balance unchanged.
        glbSQL = glbSQL & ", " & 8  ' - INVENTARIO / MOVIMENTO_DE_ACERTO
        glbSQL = glbSQL & ", """ & supDuplicaAspas(locNrAutorizacao) & """"
        glbSQL = glbSQL & ", " & 0 ' codigo do fornecedor
        glbSQL = glbSQL & ", " & pcdMaterial
        ' Dates go into the SQL as #mm/dd/yyyy# literals built from the formatted field, whereas
        ' the lookup above used supRetornaDataSQL.
        glbSQL = glbSQL & ", #" & VB6Methods.Format6(mskdtFinal.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
        glbSQL = glbSQL & ", " & locNrLancamento
        '
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(var_CusPrecoMedio)
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(var_CusPrecoUnit)
        '
        glbSQL = glbSQL & ", " & CLng(Val(mskcdMotivo.Text))   ' MOTIVO
        glbSQL = glbSQL & ", " & 0
        glbSQL = glbSQL & ", " & 0
        glbSQL = glbSQL & ", " & 0
        glbSQL = glbSQL & ", " & 0
        glbSQL = glbSQL & ", " & 0
        glbSQL = glbSQL & ", " & 0
        glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"
        glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"
        glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"
        glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"
        glbSQL = glbSQL & ", " & 0
        glbSQL = glbSQL & ", " & 0
        glbSQL = glbSQL & ", " & 0
        glbSQL = glbSQL & ", " & 0
        ' The quantity balance is first formatted with the material quantity mask, so it carries
        ' that mask's decimals when written.
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara, 0, 0))
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(CDbl(locSldValor))
        glbSQL = glbSQL & ", #" & VB6Methods.Format6(mskdtFinal.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
        glbSQL = glbSQL & ", " & 0
        glbSQL = glbSQL & ", " & 0
        glbSQL = glbSQL & ", " & 0
        glbSQL = glbSQL & ", " & 0
        glbSQL = glbSQL & ", " & 0
        glbSQL = glbSQL & ", " & 0
        glbSQL = glbSQL & ", " & 0
        glbSQL = glbSQL & ")"
        ' The insert runs through supCreateRecordset without a recordset argument; a false result
        ' ends the function with 0.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, dbOpenDynaset, glbPlataforma) Then
            Exit Function
        End If
        ' =======================================================================
        '
        '
        ' =======================================================================
        ' MONTA INSERT PARA A TABELA DE MOVIMENTO POR LOCAL FISICO
        ' =======================================================================
        glbSQL = "insert into MovimentoLocalFisico ("
        ' The per-location row mirrors the main one: the same date and entry number, the average
        ' cost, zero in and out, and the carried balance.
        glbSQL = glbSQL & "cdAlmoxarifado, "
        glbSQL = glbSQL & "cdMaterial, "
        glbSQL = glbSQL & "cdLocalFisicoReduzido, "
        glbSQL = glbSQL & "dtMovimento, "
        glbSQL = glbSQL & "nrLancamento, "
        glbSQL = glbSQL & "vlCusto, "
        glbSQL = glbSQL & "qtdeEntrada, "
        glbSQL = glbSQL & "qtdeSaida, "
        glbSQL = glbSQL & "sldQuantidade) "
        glbSQL = glbSQL & "VALUES ("
        glbSQL = glbSQL & pcdAlmoxarifado
        glbSQL = glbSQL & ", " & pcdMaterial
        glbSQL = glbSQL & ", " & pcdLocalFisico
        glbSQL = glbSQL & ", #" & VB6Methods.Format6(mskdtFinal.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
        glbSQL = glbSQL & ", " & locNrLancamento
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(var_CusPrecoMedio)
        glbSQL = glbSQL & ", 0"
        glbSQL = glbSQL & ", 0"
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara, 0, 0))
        glbSQL = glbSQL & ")"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, dbOpenDynaset, glbPlataforma) Then
            Exit Function
        End If
        ' =======================================================================
        ' INSERINDO OS REGISTROS DE VENCIMENTO
        '
        For glfContador = 1 To VB6ArrayMethods.UBound6(locMaterialVencimento, 1)
            ' Only entries matching all three keys are applied. The loop starts at index 1, so
            ' element 0 is never read, and glfContador is not local.
            If locMaterialVencimento(glfContador).cdAlmoxarifado = pcdAlmoxarifado And locMaterialVencimento(glfContador).cdMaterial = pcdMaterial And locMaterialVencimento(glfContador).cdLocalFisico = pcdLocalFisico Then
                ' If Inicializa fails for this warehouse, material and lot, the function returns 0
                ' after the two movement inserts have already run.
                If Not clsVencimento.Inicializa(CShort(pcdAlmoxarifado), pcdMaterial, locMaterialVencimento(glfContador).lote) Then Exit Function
                ' Validity is always copied, but the fabrication date only when IsDate accepts it,
                ' so a blank or malformed value leaves the loaded one in place.
                clsVencimento.dtValidade = locMaterialVencimento(glfContador).dtValidade
                '
                If IsDate(locMaterialVencimento(glfContador).dtFabricacao) Then
                    clsVencimento.DATA_FABRICACAO = CDate(locMaterialVencimento(glfContador).dtFabricacao)
                End If
                '
                ' Saldo Atual do Lote muda para obter a quantidade correta do estoque antes da inclusao destes valores no vencimento
                locSldLoteAnterior = clsVencimento.sldQuantidade

                ' Aqui salva a quantidade que será o novo saldo do lote
                clsVencimento.sldQuantidade = locMaterialVencimento(glfContador).qtdeMaterial
                '
                ' Grava na tabela de vencimento
                If Not clsVencimento.Grava() Then Exit Function
                ' ===================================================================================================
                '
                '
                ' ===================================================================================================
                ' GRAVA O MOVIMENTOVENCIMENTO:
                glbSQL = "INSERT INTO MovimentoVencimento ("
                ' The lot row records the counted quantity as its balance and the difference
                ' against the previous lot balance as the moved quantity, both at this entry
                ' number and final date.
                glbSQL = glbSQL & "cdAlmoxarifado, "
                glbSQL = glbSQL & "cdMaterial, "
                glbSQL = glbSQL & "nrLote, "
                glbSQL = glbSQL & "dtValidade, "
                glbSQL = glbSQL & "sldQuantidade, "
                glbSQL = glbSQL & "nrLancamento, "
                glbSQL = glbSQL & "dtMovimento, "
                glbSQL = glbSQL & "qtdeMovimentada, "
                glbSQL = glbSQL & "cdOperacao) "
                glbSQL = glbSQL & "VALUES ("
                glbSQL = glbSQL & CStr(CInt(locMaterialVencimento(glfContador).cdAlmoxarifado))
                glbSQL = glbSQL & ", " & locMaterialVencimento(glfContador).cdMaterial
                glbSQL = glbSQL & ", """ & supDuplicaAspas(locMaterialVencimento(glfContador).lote) & """"
                ' The validity value is inserted exactly as funRetornaDataValidadeLote returns it,
                ' with no delimiters added here.
                glbSQL = glbSQL & ", " & funRetornaDataValidadeLote(locMaterialVencimento(glfContador).cdMaterial, locMaterialVencimento(glfContador).lote, VB6Methods.CDate6(locMaterialVencimento(glfContador).dtValidade), False)
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(CDec(locMaterialVencimento(glfContador).qtdeMaterial), glbMascaraQtdeMaterial.Mascara, 0, 0))
                glbSQL = glbSQL & ", " & locNrLancamento
                glbSQL = glbSQL & ", #" & VB6Methods.Format6(mskdtFinal.FormattedText, "mm/dd/yyyy", 0, 0) & "#"

                'Caso se trate de um novo vencimento a qtde movimentada deve ser negativa
                If clsVencimento.ID <= 0 Then
                    ' A lot with ID 0 or below counts as new, so the whole counted quantity
                    ' becomes negative: counting 5 of a new lot gives -5. For an existing lot the
                    ' value is previous minus counted: 10 before and 7 counted gives 3.
                    ' locsldQuantidade is reused here, so after the loop it no longer holds the
                    ' movement balance.
                    locsldQuantidade = CDec(locMaterialVencimento(glfContador).qtdeMaterial) * -1
                Else
                    'Se já existir um vencimento, retira-se a qtde acertada do saldo
                    locsldQuantidade = CDec(locSldLoteAnterior) - CDec(locMaterialVencimento(glfContador).qtdeMaterial)
                End If
                '
                If locsldQuantidade > 0 Then
                    ' A positive difference is written as is with operation 99; with 10 before and
                    ' 7 counted, that is 3 under 99.
                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara, 0, 0))
                    glbSQL = glbSQL & ", " & 99 & ")" 'ENTRADA
                Else
                    ' Zero or negative differences are written as their absolute value with
                    ' operation 98. The new lot of 5 gives 5 under 98, and an unchanged lot gives
                    ' 0 under 98.
                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6((locsldQuantidade * -1), glbMascaraQtdeMaterial.Mascara, 0, 0))
                    glbSQL = glbSQL & ", " & 98 & ")" 'SAÍDA
                End If
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, dbOpenDynaset, glbPlataforma) Then
                    Exit Function
                End If
                '
                ' Grava LocalFisico
                ' ========================================================================
                If funProcurainLocalFisico(pcdMaterial) = 0 Then
                    ' aqui grava a diferença de entrada
                    If locsldQuantidade > 0 Then
                        ' The lot movement is also recorded through funGravaMovimentoLote only
                        ' when funProcurainLocalFisico returns 0 for the material. It passes the
                        ' same absolute amount, with False in this positive branch and True in the
                        ' other, and a failure returns 0.
                        If Not modCMVENLOC.funGravaMovimentoLote(locMaterialVencimento(glfContador).cdAlmoxarifado, locMaterialVencimento(glfContador).cdMaterial, locNrLancamento, locMaterialVencimento(glfContador).lote, locMaterialVencimento(glfContador).dtValidade, CStr(locsldQuantidade), False) Then Exit Function
                    Else
                        If Not modCMVENLOC.funGravaMovimentoLote(locMaterialVencimento(glfContador).cdAlmoxarifado, locMaterialVencimento(glfContador).cdMaterial, locNrLancamento, locMaterialVencimento(glfContador).lote, locMaterialVencimento(glfContador).dtValidade, CStr(locsldQuantidade * -1), True) Then Exit Function
                    End If
                End If
            End If
        Next
        ' True assigned to a Short gives -1, so success is any nonzero result rather than 1.
        subAcertoValidade = True
        '
        Exit Function
        '
Trata_Erro:
        '
        Select Case supVerificaErro(Err())
            ' supVerificaErro picks the path: 1 retries the failing statement with Resume, 2
            ' clears the form and falls through to the end returning 0, and anything else shows
            ' the translated error and returns 0.
            Case 1
                Resume
            Case 2
                supLimpaForm(Me.Form)
            Case Else
                supSMsgBox(supRetornaErroTraduzido(Err(), True), MsgBoxStyle.Critical)
                Exit Function
        End Select
        '
    End Function
    ''
    ''
End Class ' clrInventario
