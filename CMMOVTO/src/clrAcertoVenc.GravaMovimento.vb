' Records an inventory balance adjustment for one material in one warehouse, and loads the lot and
' location rows used to split it. funGravaMovimento inserts one Movimento row, overwrites the
' SALDO quantity with the new balance, and, if the year is enabled, posts an accounting entry.
' funIdentificaMaterial must run before subCarregaGrid, because it sets glfControle to 1, 3, 5 or
' 7, and that value picks the grid loader. The loaders fill locLoteLocal. funSomaQtdeDigitada then
' checks the typed lot quantities in that array against the new balance. The shared state is
' glfQtdeMaterial (the signed difference), glfCustoMedio, glfControle, locLoteLocal and the form's
' masked fields.
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports [AS].Comum.modXLIB
Imports [AS].Comum.modPROCURA

Partial Public Class clrAcertoVenc
    Inherits SULibrary.SUControlador

#Region "Variáveis Globais"

#End Region

#Region "Declaração dos Componentes"

    ''' <summary>
    ''' The new balance typed by the user. funGravaMovimento writes it directly as sldQuantidade,
    ''' and funSomaQtdeDigitada uses it as the ceiling for lot quantities.
    ''' </summary>
    Public WithEvents mskAlterarSaldo As SUControls.ISUMask

    ''' <summary>
    ''' Written in double quotes as nrDocumento, and repeated in the accounting history text.
    ''' </summary>
    Public WithEvents msknrAcerto As SUControls.ISUMask

    ''' <summary>
    ''' Converted with CLng for the cdMotivo column, so non-numeric text raises an error and jumps
    ''' to L_Erro.
    ''' </summary>
    Public WithEvents mskcdMotivo As SUControls.ISUMask

    ''' <summary>
    ''' Shows the running total of lot quantities after funSomaQtdeDigitada accepts a value.
    ''' </summary>
    Public WithEvents lblSaldo As SUControls.ISULabel

    ''' <summary>
    ''' Grid whose locked columns and row count are set by the grid loaders from locLoteLocal.
    ''' </summary>
    Public WithEvents trgMaterial As SUControls.ISUGrid
#End Region

#Region "Funções"
    ''' <summary>
    ''' Returns -1 on success and 0 when any statement fails or an error is raised. parNrLancamento
    ''' is stored as nrLancamento and also passed to the accounting entry.
    ''' </summary>
    Private Function funGravaMovimento(ByVal parNrLancamento As Integer) As Short

        Dim snpMovimento As VBLibrary.DAORecordset
        On Error GoTo L_Erro

        ' Set to 0 first, so every Exit Function before the end reports failure.
        funGravaMovimento = 0
        'Compoe o insert da tabela movimento
        glbSQL = "INSERT INTO Movimento (cdAlmoxarifado, "
        ' The 34 column names must stay in the same order as the 34 values appended below, because
        ' the VALUES list is matched by position only.
        glbSQL = glbSQL & "              cdOperacao, "
        glbSQL = glbSQL & "              nrDocumento, "
        glbSQL = glbSQL & "              cdFornecedor, "
        glbSQL = glbSQL & "              cdMaterial, "
        glbSQL = glbSQL & "              dtMovimento, "
        glbSQL = glbSQL & "              nrLancamento,"
        glbSQL = glbSQL & "              vlCustoMedio, "
        glbSQL = glbSQL & "              vlCustoItem, "
        glbSQL = glbSQL & "              cdMotivo, "
        glbSQL = glbSQL & "              qtdeRequisitada, "
        glbSQL = glbSQL & "              qtdeFornecida, "
        glbSQL = glbSQL & "              qtdeDevolvida, "
        glbSQL = glbSQL & "              qtdeTransferida, "
        glbSQL = glbSQL & "              qtdeComprada, "
        glbSQL = glbSQL & "              vlPrecoUnitario,"
        glbSQL = glbSQL & "              nrNota, "
        glbSQL = glbSQL & "              nrSerie, "
        glbSQL = glbSQL & "              nrRequisicao, "
        glbSQL = glbSQL & "              nrRecibo, "
        glbSQL = glbSQL & "              cdAlmoxarifadoOrigem, "
        glbSQL = glbSQL & "              cdAlmoxarifadoDestino, "
        glbSQL = glbSQL & "              inIncideDesconto, "
        glbSQL = glbSQL & "              inAplicacaoImediata,"
        glbSQL = glbSQL & "              sldQuantidade, "
        glbSQL = glbSQL & "              sldValor, "
        glbSQL = glbSQL & "              dtEmissao, "
        glbSQL = glbSQL & "              cdOrgaoReduzido, "
        glbSQL = glbSQL & "              qtdeEntrada, "
        glbSQL = glbSQL & "              qtdeSaida, "
        glbSQL = glbSQL & "              inIncideIPI, "
        glbSQL = glbSQL & "              perIPI, "
        glbSQL = glbSQL & "              vlFornecido, "
        glbSQL = glbSQL & "              cdtqCombustivel "
        glbSQL = glbSQL & " ) VALUES ( "
        glbSQL = glbSQL & CStr(CLng(mskcdAlmoxarifado.Text))
        ' Operation 8 when the difference is positive; 9 when it is negative or zero. The same
        ' choice is repeated for the accounting entry.
        glbSQL = glbSQL & ", " & CStr(If(glfQtdeMaterial > 0, 8, 9))
        ' Chr(34) wraps the text in double quotes after it passes through supDuplicaAspas.
        glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(msknrAcerto.Text) & Chr(34)
        glbSQL = glbSQL & ", " & CStr(0)
        glbSQL = glbSQL & ", " & CStr(CLng(mskcdMaterial.Text))
        ' Chr(35) is '#', so the date becomes a #mm/dd/yyyy# literal in month-first order.
        glbSQL = glbSQL & ", " & Chr(35) & Format6(CDate(mskdtMovimento.FormattedText), "mm/dd/yyyy", 0, 0) & Chr(35)
        glbSQL = glbSQL & ", " & CStr(parNrLancamento)
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(glfCustoMedio)
        ' The average cost is written both as vlCustoMedio and as vlCustoItem.
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(glfCustoMedio)
        glbSQL = glbSQL & ", " & CStr(CLng(mskcdMotivo.Text))
        glbSQL = glbSQL & ", " & CStr(0)
        glbSQL = glbSQL & ", " & CStr(0)
        ' These three values fill qtdeDevolvida, qtdeTransferida and qtdeComprada. The quantity is
        ' always stored unsigned: for glfQtdeMaterial = -3 the else branch writes 3, then 0, then
        ' 3.
        If glfQtdeMaterial > 0 Then
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(glfQtdeMaterial, glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.Quantidade), 0, 0))
            glbSQL = glbSQL & ", " & CStr(0)
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(glfQtdeMaterial, glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.Quantidade), 0, 0))
        Else
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(glfQtdeMaterial * -1, glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.Quantidade), 0, 0))
            glbSQL = glbSQL & ", " & CStr(0)
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(glfQtdeMaterial * -1, glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.Quantidade), 0, 0))
        End If
        glbSQL = glbSQL & ", " & CStr(0)
        ' nrNota, nrSerie, nrRequisicao and nrRecibo each receive a quoted single space.
        glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(" ") & Chr(34)
        glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(" ") & Chr(34)
        glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(" ") & Chr(34)
        glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(" ") & Chr(34)
        glbSQL = glbSQL & ", " & CStr(0)
        glbSQL = glbSQL & ", " & CStr(0)
        glbSQL = glbSQL & ", " & CStr(0)
        glbSQL = glbSQL & ", " & CStr(0)
        ' sldQuantidade gets the new balance itself, not the difference.
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDec(mskAlterarSaldo.Text), glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.Quantidade), 0, 0))
        ' sldValor is the new balance times the average cost, rounded to two decimals. For
        ' example, balance 10 and cost 2.5 give 25.00. A zero difference writes 0.00 and leaves
        ' locvlMovimento at 0.
        If glfQtdeMaterial <> 0 Then
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDec(mskAlterarSaldo.Text) * CDec(glfCustoMedio), "0.00", 0, 0))
            locvlMovimento = mskAlterarSaldo.Text * glfCustoMedio
        Else
            glbSQL = glbSQL & ", " & "0.00"
            locvlMovimento = 0
        End If
        ' dtEmissao reuses the movement date.
        glbSQL = glbSQL & ", " & Chr(35) & Format6(CDate(mskdtMovimento.FormattedText), "mm/dd/yyyy", 0, 0) & Chr(35)
        glbSQL = glbSQL & ", " & CStr(0)
        ' Direction decides which column gets the unsigned quantity. For +5 the result is
        ' qtdeEntrada 5 and qtdeSaida 0; for -3 it is qtdeEntrada 0 and qtdeSaida 3.
        If glfQtdeMaterial > 0 Then
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(glfQtdeMaterial, glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.Quantidade), 0, 0))
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(0, glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.Quantidade), 0, 0))
        Else
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(0, glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.Quantidade), 0, 0))
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(glfQtdeMaterial * -1, glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.Quantidade), 0, 0))
        End If
        glbSQL = glbSQL & ", " & CStr(0)
        glbSQL = glbSQL & ", " & CStr(0)
        glbSQL = glbSQL & ", " & CStr(0)
        glbSQL = glbSQL & ", " & CStr(0)

        glbSQL = glbSQL & ")"
        ' If the insert fails, the function returns 0 before SALDO is read or changed.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.dbOpenSnapshot, glbPlataforma) Then Exit Function

        ' The old balance is read before the overwrite below; it is used only in the accounting
        ' history text. If no SALDO row exists, locSaldoAnterior keeps the value it already had.
        glbSQL = "SELECT sldQuantidade FROM SALDO"
        glbSQL = glbSQL & " WHERE CDALMOXARIFADO = " & CStr(CLng(mskcdAlmoxarifado.Text))
        glbSQL = glbSQL & " AND CDMATERIAL = " & CStr(CLng(mskcdMaterial.Text))
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.dbOpenDynaset, glbPlataforma, snpMovimento) Then Exit Function
        If Not snpMovimento.EOF Then
            locSaldoAnterior = snpMovimento("sldQuantidade").Value
        End If
        snpMovimento.Close()

        ' Overwrites the stored quantity with the typed balance. When no matching SALDO row
        ' exists, the UPDATE changes nothing.
        glbSQL = "UPDATE SALDO SET SLDQUANTIDADE = " & supConverteNumeroFormatoAmericano(Format6(CDec(mskAlterarSaldo.Text), glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.Quantidade), 0, 0))
        glbSQL = glbSQL & " WHERE CDALMOXARIFADO = " & CStr(CLng(mskcdAlmoxarifado.Text))
        glbSQL = glbSQL & " AND CDMATERIAL = " & CStr(CLng(mskcdMaterial.Text))
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.dbOpenSnapshot, glbPlataforma) Then Exit Function

        'Insere na engrenagem (se ativada) o lançamento contábil de entrada
        If glfEngrenagemCM.funNBCaspAtivo(Year(mskdtMovimento.Text)) Then
            ' Posting runs only when funNBCaspAtivo accepts the year of the movement date.
            ' InicializaLancamentos is called before the single InsereLancamento in this block.
            glfEngrenagemCM.InicializaLancamentos()
            ' The history reads like "Acerto de Inventário (Diminuir) Número do Acerto: ..." and
            ' carries the reason, the material description, and the previous and current
            ' quantities.
            locHistoricoContabil = "Acerto de Inventário"
            If glfQtdeMaterial > 0 Then
                locHistoricoContabil += " (Acrescentar)"
            Else
                locHistoricoContabil += " (Diminuir)"
            End If
            locHistoricoContabil += " Número do Acerto: " & msknrAcerto.Text
            locHistoricoContabil += " Motivo: " & mskcdMotivo.Text & " - "
            locHistoricoContabil += funProcuraDsMotivo(mskcdMotivo.Text)
            locHistoricoContabil += " Material: " & mskcdMaterial.Text & " - "
            locHistoricoContabil += funProcuraDaProduto(CInt(mskcdMaterial.Text), 0, 0)
            locHistoricoContabil += " Quantidade Anterior: " & supConverteNumeroFormatoAmericano(Format6(locSaldoAnterior, glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.Quantidade), 0, 0))
            locHistoricoContabil += " Quantidade Atual: " & supConverteNumeroFormatoAmericano(Format6(mskAlterarSaldo.Text, glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.Quantidade), 0, 0))
            locClassificacaoMaterial = funProcuraClassificacaoMaterial(CInt(mskcdMaterial.Text))
            ' Uses the same 8/9 code as the Movimento row. The amount is the unsigned difference
            ' times the average cost: -3 at cost 2 posts 6. An error here still returns 0, even
            ' though the insert and update above have already run.
            glfEngrenagemCM.InsereLancamento(If(glfQtdeMaterial > 0, 8, 9), _
                                             CShort(mskcdAlmoxarifado.Text), _
                                             locClassificacaoMaterial, _
                                             Abs6(glfQtdeMaterial) * glfCustoMedio, _
                                             CDate(mskdtMovimento.Text), _
                                             locCdUg, _
                                             locHistoricoContabil, _
                                             CStr(0), _
                                             parNrLancamento, 0, Global.CM.Comum.enumTipoExecucao_DLL.Gravacao, 0)

        End If

        ' -1 marks success to the caller.
        funGravaMovimento = -1
        Exit Function

L_Erro:

        ' Shows the translated error; the return value is still the 0 set at the start.
        Call supSMsgBox(supRetornaErroTraduzido(Err(), True), VBLibrary.VBRUN.vbCritical)
        Exit Function
        Resume

    End Function

    ''' <summary>
    ''' Turns the product's two flags into a control code and stores it in glfControle. The code is
    ''' 1 for neither flag, plus 2 for physical location, plus 4 for expiry: location only gives 3,
    ''' and both give 7. It returns 0 if the query fails or the product is not found.
    ''' </summary>
    Private Function funIdentificaMaterial(ByVal parcdMaterial As Integer) As Short

        Dim snpMovimento As VBLibrary.DAORecordset
        On Error GoTo L_Erro

        funIdentificaMaterial = 0
        'Verifica o controle do material
        glbSQL = "SELECT INCONTROLEVENCIMENTO, INCONTROLELOCALFISICO FROM PRODUTO"
        glbSQL = glbSQL & " WHERE CDMATERIAL = " & parcdMaterial
        ' On query failure, supVoltaCampo is called on the material field and 0 is returned.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.dbOpenDynaset, glbPlataforma, snpMovimento) Then
            Call supVoltaCampo(mskcdMaterial)
            Exit Function
        End If

        'Status do Material
        If snpMovimento.EOF Then
            ' No product row: the recordset is closed, the mouse pointer is reset, a warning is
            ' shown, and 0 is returned without changing glfControle.
            snpMovimento.Close()
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            Call supSMsgBox("Material não cadastro.", VBLibrary.VBRUN.vbExclamation)
            Call supVoltaCampo(mskcdMaterial)
            Exit Function
        End If

        'Controle == 1 -> Não é controlado por Local e Vencimento
        glfControle = 1

        'Controle de Local
        If snpMovimento("inControleLocalFisico").Value Then
            glfControle += 2 'Controlado por Local Físico
        End If
        'Controle por Vencimento
        If snpMovimento("inControleVencimento").Value Then
            glfControle += 4 'Controlado por vencimento
        End If

        snpMovimento.Close()
        ' The returned value equals glfControle, and subCarregaGrid relies on glfControle.
        funIdentificaMaterial = glfControle

        Exit Function

L_Erro:

        Call supSMsgBox(supRetornaErroTraduzido(Err(), True), VBLibrary.VBRUN.vbCritical)
        Exit Function
        Resume

    End Function

    ''' <summary>
    ''' Sums qtdeDigitada over locLoteLocal from index 1 and adds the candidate quantity. It accepts
    ''' only if the total does not exceed the new balance. For example, rows 2 and 3 plus a
    ''' candidate of 4 against a balance of 8 give 9, which is rejected. Against 10, it is accepted
    ''' and lblSaldo shows 9.
    ''' </summary>
    Private Function funSomaQtdeDigitada(ByVal pQtdeDigitada As Decimal) As Boolean
        Dim i As Short
        Dim somaLinhas As Decimal

        On Error GoTo L_Erro

        somaLinhas = 0
        funSomaQtdeDigitada = False

        For i = 1 To UBound6(locLoteLocal, 1)
            ' Each partial sum is rounded to four decimals through Format6 and converted back to
            ' Decimal. Index 0 is never counted.
            somaLinhas = Format6(somaLinhas + CDec(locLoteLocal(i).qtdeDigitada), "0.0000", 0, 0)
        Next

        ' A total equal to the balance is allowed. On rejection, lblSaldo keeps its previous text.
        If somaLinhas + pQtdeDigitada > CDec(mskAlterarSaldo.Text) Then
            funSomaQtdeDigitada = False
            Exit Function
        End If

        lblSaldo.Caption = Format6(somaLinhas + pQtdeDigitada, glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.Quantidade), 0, 0)
        funSomaQtdeDigitada = True

        Exit Function

L_Erro:

        Call supSMsgBox(supRetornaErroTraduzido(Err(), True), VBLibrary.VBRUN.vbCritical)
        Exit Function
        Resume

    End Function

    ''' <summary>
    ''' Dispatches on glfControle. Any value other than 1, 3, 5 or 7, such as the 0 left by a failed
    ''' identification, loads nothing. snpMovimento is passed unopened, and the loader opens it.
    ''' </summary>
    Private Sub subCarregaGrid()
        Dim snpMovimento As VBLibrary.DAORecordset

        On Error GoTo L_Erro

        'Carrega Grid de acordo com o controle do material
        Select Case glfControle

            Case CShort(1)
                subCarregaGridControle1()

            Case CShort(3)
                subCarregaGridControle3(snpMovimento)

            Case CShort(5)
                subCarregaGridControle5(snpMovimento)

            Case CShort(7)
                subCarregaGridControle7(snpMovimento)

        End Select

        Exit Sub

L_Erro:

        Call supSMsgBox(supRetornaErroTraduzido(Err(), True), VBLibrary.VBRUN.vbCritical)
        Exit Sub
        Resume

    End Sub

    ''' <summary>
    ''' Loader for code 7 (both location and expiry). Columns 1 and 4 are made editable, and columns
    ''' 2 and 3 are locked.
    ''' </summary>
    Private Sub subCarregaGridControle7(ByRef snpMovimento As VBLibrary.DAORecordset)
        Dim i As Short
        Dim SQL As String

        'Configura aba LOCAL E VENCIMENTO
        Me.trgMaterial.Column(1).Locked = False
        Me.trgMaterial.Column(1).Editable = True
        Me.trgMaterial.Column(2).Locked = True
        Me.trgMaterial.Column(3).Locked = True
        Me.trgMaterial.Column(3).Editable = False
        Me.trgMaterial.Column(2).Editable = False
        Me.trgMaterial.Column(4).Locked = False
        Me.trgMaterial.Column(4).Editable = True

        DoEvents6() 'Necessário para atualizar o Grid

        ' GRID LOCAL FÍSICO

        If glbDtAnterior <> 0 Then
            'Seleciona os lançamentos menores ou iguais à data
            SQL = "SELECT L.CDLOCALFISICOREDUZIDO, L.NRLOTE, L.DTVALIDADE, V.DATA_FABRICACAO, SUM(L.QTDEMOVIMENTADA) AS SLDQUANTIDADE"
            ' When glbDtAnterior is nonzero, each lot movement is joined to its Movimento header
            ' so the header date can filter it. The sum per location, lot and expiry then gives
            ' the balance as of the typed date.
            SQL = SQL & "  FROM MOVIMENTOLOTELOCAL AS L INNER JOIN MOVIMENTO AS M"
            SQL = SQL & "    ON L.cdAlmoxarifado = M.cdAlmoxarifado"
            SQL = SQL & "   AND L.CDMATERIAL = M.CDMATERIAL"
            SQL = SQL & "   AND L.NRLANCAMENTO = M.NRLANCAMENTO"
            ' The inner join with MATERIALVENCIMENTO supplies the manufacturing date. Lots with no
            ' matching lot and expiry row are left out.
            SQL = SQL & " INNER JOIN MATERIALVENCIMENTO AS V"
            SQL = SQL & "    ON L.cdAlmoxarifado = V.cdAlmoxarifado"
            SQL = SQL & "   AND L.cdMaterial = V.cdMaterial"
            SQL = SQL & "   AND L.nrLote = V.nrLote"
            SQL = SQL & "   AND L.dtValidade = V.dtValidade"
            SQL = SQL & " WHERE L.CDALMOXARIFADO = " & CStr(CLng(mskcdAlmoxarifado.Text))
            SQL = SQL & " AND L.CDMATERIAL = " & CStr(CLng(mskcdMaterial.Text))
            ' Here the date is quoted with apostrophes in mm/dd/yyyy, unlike the # literal used in
            ' funGravaMovimento.
            SQL = SQL & " AND M.DTMOVIMENTO <='" & Format6(CDate(mskdtMovimento.Text), "mm/dd/yyyy", 0, 0) & "'"
            SQL = SQL & " GROUP BY L.CDLOCALFISICOREDUZIDO, L.NRLOTE, L.DTVALIDADE, V.DATA_FABRICACAO"
            SQL = SQL & " ORDER BY L.NRLOTE, L.CDLOCALFISICOREDUZIDO"
        Else
            ' Without glbDtAnterior, all lot movements are totalled with no date filter and no
            ' ORDER BY.
            SQL = "SELECT M.CDLOCALFISICOREDUZIDO, M.NRLOTE, M.DTVALIDADE, V.DATA_FABRICACAO, SUM(M.QTDEMOVIMENTADA) AS SLDQUANTIDADE"
            SQL = SQL & "  FROM MOVIMENTOLOTELOCAL AS M INNER JOIN MATERIALVENCIMENTO AS V"
            SQL = SQL & "    ON M.cdAlmoxarifado = V.cdAlmoxarifado"
            SQL = SQL & "   AND M.CDMATERIAL = V.CDMATERIAL"
            SQL = SQL & "   AND M.nrLote = V.nrLote"
            SQL = SQL & "   AND M.dtValidade = V.dtValidade"
            SQL = SQL & " WHERE M.CDALMOXARIFADO = " & CStr(CLng(mskcdAlmoxarifado.Text))
            SQL = SQL & "   AND M.CDMATERIAL = " & CStr(CLng(mskcdMaterial.Text))
            SQL = SQL & " GROUP BY M.CDLOCALFISICOREDUZIDO, M.NRLOTE, M.DTVALIDADE, V.DATA_FABRICACAO"
        End If

        ' If the query fails, supVoltaCampo is called on the material field and nothing is added
        ' to locLoteLocal.
        If Not supCreateRecordset(SQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.dbOpenDynaset, glbPlataforma, snpMovimento) Then
            Call supVoltaCampo(mskcdMaterial)
            Exit Sub
        End If

        ' Each row grows the array by one. When locLoteLocal starts with upper bound 0, the n-th
        ' row lands at index n, which matches the 1-based loop in funSomaQtdeDigitada.
        While Not snpMovimento.EOF
            i = i + 1
            ReDim Preserve locLoteLocal(UBound6(locLoteLocal, 1) + 1)
            locLoteLocal(i).lote = CStr(snpMovimento("nrLote").Value)
            locLoteLocal(i).dtValidade = CStr(snpMovimento("dtValidade").Value)
            locLoteLocal(i).dtFabricacao = CStr(snpMovimento("DATA_FABRICACAO").Value)
            locLoteLocal(i).cdLocalFisico = CStr(snpMovimento("cdLocalFisicoReduzido").Value)
            locLoteLocal(i).sldAtual = CStr(snpMovimento("sldQuantidade").Value)
            ' New rows start with zero typed and moved quantities, and tpOperacao is "Antigo" for
            ' rows read from the database.
            locLoteLocal(i).qtdeDigitada = "0"
            locLoteLocal(i).qtdeMovimentada = "0"
            locLoteLocal(i).tpOperacao = "Antigo"
            snpMovimento.MoveNext()
        End While

        ' The grid row count follows the array's upper bound, and RowIndex is set to 1, the first
        ' filled index.
        Me.trgMaterial.Rows = UBound6(locLoteLocal, 1)
        Me.trgMaterial.Refresh(0)
        Me.trgMaterial.RowIndex = 1
        snpMovimento.Close()

    End Sub

#End Region
End Class
