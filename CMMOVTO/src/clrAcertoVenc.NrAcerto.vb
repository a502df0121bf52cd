' Loads an existing stock-adjustment document when the user leaves the adjustment-number field, so
' it can be reviewed, printed or reversed. An empty number puts the screen in inclusion mode
' instead. Otherwise, every movement row of operation 8 or 9 with that document number in the
' chosen warehouse is read in turn; the header fields are filled and locked, quantity totals are
' accumulated and the reversal data is recorded. The material's control type then decides whether
' detail lines by location, by expiry lot, or by lot and location are loaded into the locLoteLocal
' array behind the trgMaterial grid. Every error path closes the open recordsets through
' subFechaRecordset.
Option Explicit On

Imports VBLibrary
Imports VBLibrary.DSOWrapper
Imports SULibrary
Imports System.Convert
Imports System.Math
Imports [AS].Comum
Imports CM.Comum
Imports SUControls
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SULibrary.modSUTRB
Imports SULibrary.modSUTXT

Partial Public Class clrAcertoVenc
    Inherits SULibrary.SUControlador

    'VBTCAL_FUNCAO: msknrAcerto_Leave
    'VBTCAL_CONTROLE: msknrAcerto
    'VBTCAL_EVENTO: Leave
    'VBTCAL_TIPO: SUB
    Public Sub msknrAcerto_Leave()
        ' Any runtime error jumps to Trata_Erro, which shows the translated message and closes the
        ' main and detail recordsets before leaving.
        On Error GoTo Trata_Erro

        Dim rsMovimentoVen As DAORecordset
        Dim rsLoteLocal As DAORecordset
        ' intcont is not reset between movement rows, so detail lines from successive rows keep
        ' filling the array at the next index; it starts at 0 and is incremented before each
        ' write, so the first filled element is index 1.
        Dim intcont As Short

        'valida campo
        If Not supValidaCampo(msknrAcerto) Then Exit Sub

        ' A blank number means a new adjustment is being entered, so nothing is looked up and the
        ' other fields stay editable.
        If msknrAcerto.Text = "" Then
            locInclusao = True
            Exit Sub
        End If

        ' Totals restart for each lookup because the loop below adds every matching movement
        ' row of the material into them.
        glfQtdeMaterial = 0
        glfQtdeMaterialReal = 0

        glbSQL = "SELECT CDALMOXARIFADO, CDOPERACAO, CDMATERIAL, VLCUSTOMEDIO, CDMOTIVO, QTDEENTRADA, QTDESAIDA, SLDQUANTIDADE, " _
               & "DTMOVIMENTO, NRLANCAMENTO"
        glbSQL = glbSQL & " FROM MOVIMENTO"
        ' Val turns non-numeric or blank warehouse text into 0, so the lookup then searches
        ' warehouse code 0.
        glbSQL = glbSQL & " WHERE CDALMOXARIFADO = " & Val(mskcdAlmoxarifado.Text)
        ' The document number is compared as text inside double quotes, after passing through
        ' supDuplicaAspas.
        glbSQL = glbSQL & " AND NRDOCUMENTO = """ & supDuplicaAspas(msknrAcerto.Text) & """"
        glbSQL = glbSQL & " AND CDOPERACAO IN (8,9)"

        ' supCreateRecordset returns False when the query cannot be opened and hands the recordset
        ' back through its last argument; on failure focus just returns to the number field.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.firehoseRecordset, glbPlataforma, rsMovimentoVen) Then

            'volta para o campo
            supVoltaCampo(msknrAcerto)

        ElseIf rsMovimentoVen.EOF Then
            ' An empty result is closed here, because the error handler is never reached on this
            ' path.
            rsMovimentoVen.Close()

            'mensagem
            supSMsgBox("Acerto de Saldo não localizado.", vbExclamation)

            'volta para o campo
            supVoltaCampo(msknrAcerto)

        Else

            'acerto existente(alteraçao ou exclusao)
            locInclusao = False

            ' Each matching row overwrites the same screen fields and reversal variables, so after
            ' the loop they hold the values of the last row read.
            Do While Not (rsMovimentoVen.EOF)

                ' The launch number kept here is the one the reversal will use; the detail queries
                ' below also select by this row's launch number.
                locNrLancamentoEstorno = CInt(rsMovimentoVen("nrLancamento").Value)

                'liga estorno e desliga grava
                sbbButtonBar.Buttons("Grava").Enabled = False
                sbbButtonBar.Buttons("Estorna").Enabled = True

                ' The date and the other header fields are locked once filled, because an existing
                ' adjustment can only be reversed, not edited.
                mskdtMovimento.Text = rsMovimentoVen("dtMovimento").Value
                mskdtMovimento.Enabled = False

                ' A number that also names another material's adjustment starts the total again
                ' with each material, so it holds only the rows of the material shown.
                If Val(mskcdMaterial.Text) <> rsMovimentoVen("cdMaterial").Value Then glfQtdeMaterial = 0

                'motivo
                mskcdMotivo.Text = rsMovimentoVen("cdMotivo").Value
                ' The reason code was just copied from the row, so CInt converts the database
                ' value that now sits in the field.
                mskcdMotivo.Description = funProcuraDsMotivo(CInt(mskcdMotivo.Text))
                mskcdMotivo.Enabled = False

                mskcdMaterial.Text = rsMovimentoVen("cdMaterial").Value
                mskcdMaterial.Enabled = False

                mskcdAlmoxarifado.Text = rsMovimentoVen("cdAlmoxarifado").Value
                mskcdAlmoxarifado.Enabled = False

                'mostra descricao do material
                mskcdMaterial.Description = funProcuradsMaterial(CInt(rsMovimentoVen("cdMaterial").Value))

                'custo medio
                lblCustoMedio.Caption = rsMovimentoVen("vlCustoMedio").Value
                ' The average cost is kept both as the label text and in glfCustoMedio for later
                ' use by the reversal.
                glfCustoMedio = rsMovimentoVen("vlCustoMedio").Value

                ' The balance is formatted with the quantity mask taken from
                ' glbMascaraQtdeMaterial.
                msksldQuantidade.Text = VB6Methods.Format6(rsMovimentoVen("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Quantidade), 0, 0)

                ' Operation 8 is read as an entry and shows qtdeEntrada; any other operation,
                ' which the query limits to 9, is read as an exit and shows qtdeSaida.
                If rsMovimentoVen("cdOperacao").Value = 8 Then
                    mskAlterarSaldo.Text = rsMovimentoVen("qtdeEntrada").Value
                    ' glfQtdeMaterial sums the quantities of the material's rows, and
                    ' glfQtdeMaterialReal takes that sum with the sign of the current row. For
                    ' example, an entry of 3 followed by an exit of 2 gives 5 and -5.
                    glfQtdeMaterial = glfQtdeMaterial + CDec(rsMovimentoVen("qtdeEntrada").Value)
                    glfQtdeMaterialReal = glfQtdeMaterial
                    mskAlterarSaldo.Caption = "Quant. de Entrada"
                Else
                    mskAlterarSaldo.Text = rsMovimentoVen("qtdeSaida").Value
                    glfQtdeMaterial = glfQtdeMaterial + CDec(rsMovimentoVen("qtdeSaida").Value)
                    glfQtdeMaterialReal = glfQtdeMaterial * (-1)
                    mskAlterarSaldo.Caption = "Quant. de Saída"
                End If

                ' The operation code of the row is stored so the reversal knows whether it undoes
                ' an entry or an exit.
                glftpOperacaoEstorno = CShort(rsMovimentoVen("cdOperacao").Value)

                mskAlterarSaldo.Enabled = False
                msknrAcerto.Enabled = False

                ' funIdentificaMaterial returns the control type that chooses the detail branch
                ' below; only 1, 3, 5 and 7 are handled, so any other value loads no detail lines.
                glfControle = funIdentificaMaterial(CInt(mskcdMaterial.Text))

                'mostra mensagem lote/local/ved?
                lblGLFControle.Caption = CStr(glfControle)

                'controla lote e local
                Select Case glfControle

                    'se nao controla lote e local
                    Case 1
                        ' A material without lot or location control has no detail lines, so the
                        ' grid is disabled.
                        trgMaterial.Enabled = False

                        'controla apenas por local
                    Case 3
                        ' Location-only control reads the per-location split of this movement from
                        ' MOVIMENTOLOCALFISICO.
                        glbSQL = "SELECT CDMATERIAL, CDLOCALFISICOREDUZIDO, QTDEENTRADA, QTDESAIDA, SLDQUANTIDADE"
                        glbSQL = glbSQL & " FROM MOVIMENTOLOCALFISICO"
                        glbSQL = glbSQL & " WHERE NRLANCAMENTO = " & rsMovimentoVen("nrLancamento").Value

                        'cria o recordset
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.firehoseRecordset, glbPlataforma, rsLoteLocal) Then

                            'volta para o campo
                            supVoltaCampo(mskcdMaterial)

                            ' The main recordset is closed before the early exit because the error
                            ' handler does not run on this path; the Imprime button is left as it
                            ' was.
                            rsMovimentoVen.Close()
                            Exit Sub
                        Else
                            Do While Not rsLoteLocal.EOF

                                intcont = intcont + 1

                                'dimensiona o vetor 'locLoteLocal'
                                ReDim Preserve locLoteLocal(VB6ArrayMethods.UBound6(locLoteLocal, 1) + 1)

                                ' Lot, validity and manufacture date are blank because this
                                ' control type tracks locations only.
                                locLoteLocal(intcont).cdLocalFisico = rsLoteLocal("cdLocalFisicoReduzido").Value
                                locLoteLocal(intcont).lote = ""
                                locLoteLocal(intcont).dtValidade = ""
                                locLoteLocal(intcont).dtFabricacao = ""
                                locLoteLocal(intcont).sldAtual = rsLoteLocal("sldQuantidade").Value

                                ' The direction comes from which column holds the quantity: entry
                                ' 0 and exit 4 give quantity 4 shown as Baixa, while any positive
                                ' entry gives Acréscimo.
                                If rsLoteLocal("qtdeEntrada").Value > 0 Then
                                    locLoteLocal(intcont).qtdeMovimentada = rsLoteLocal("qtdeEntrada").Value
                                    locLoteLocal(intcont).tpOperacao = "Acréscimo"
                                Else
                                    locLoteLocal(intcont).qtdeMovimentada = rsLoteLocal("qtdeSaida").Value
                                    locLoteLocal(intcont).tpOperacao = "Baixa"
                                End If
                                locLoteLocal(intcont).qtdeDigitada = "0"
                                ' The grid row count follows the array's upper bound, so with
                                ' filling starting at index 1, three detail lines give three grid
                                ' rows; the grid is refreshed after each line.
                                trgMaterial.Rows = VB6ArrayMethods.UBound6(locLoteLocal, 1)
                                trgMaterial.Refresh(0)

                                rsLoteLocal.MoveNext()
                            Loop
                            rsLoteLocal.Close()

                            ' The loaded lines are read-only because they describe a movement that
                            ' already exists.
                            trgMaterial.Editable = False

                        End If

                        'se controla pelo vencimento
                    Case 5
                        ' The inner join keeps only expiry movements whose lot and validity also
                        ' exist in MATERIALVENCIMENTO, which supplies the manufacture date.
                        glbSQL = "SELECT M.CDOPERACAO, M.CDMATERIAL, M.NRLOTE, M.DTVALIDADE, M.QTDEMOVIMENTADA, M.SLDQUANTIDADE, V.DATA_FABRICACAO"
                        glbSQL = glbSQL & "  FROM MOVIMENTOVENCIMENTO as M INNER JOIN MATERIALVENCIMENTO V"
                        glbSQL = glbSQL & "    ON M.cdAlmoxarifado = V.cdAlmoxarifado"
                        glbSQL = glbSQL & "   AND M.cdMaterial = V.cdMaterial"
                        glbSQL = glbSQL & "   AND M.nrLote = V.nrLote"
                        glbSQL = glbSQL & "   AND M.dtValidade = V.dtValidade"
                        glbSQL = glbSQL & " WHERE M.NRLANCAMENTO = " & rsMovimentoVen("nrLancamento").Value

                        'cria o recordset
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.firehoseRecordset, glbPlataforma, rsLoteLocal) Then

                            'volta para o campo
                            supVoltaCampo(mskcdMaterial)

                            rsMovimentoVen.Close()
                            Exit Sub
                        Else
                            Do While Not rsLoteLocal.EOF

                                intcont = intcont + 1

                                'dimensiona o vetor 'locLoteLocal'
                                ReDim Preserve locLoteLocal(VB6ArrayMethods.UBound6(locLoteLocal, 1) + 1)

                                Dim rsMovimentoLocal As DAORecordset
                                'procura o 1o local, uma vez que este material nao esta associado a local
                                glbSQL = "SELECT TOP 1 cdLocalFisicoReduzido FROM LOCALFISICO"
                                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.firehoseRecordset, glbPlataforma, rsMovimentoLocal) Then
                                    supVoltaCampo(mskcdMaterial)
                                    rsLoteLocal.Close()
                                    ' Both outer recordsets are closed before leaving, since the
                                    ' error handler is skipped on this return path.
                                    rsMovimentoVen.Close()
                                    Exit Sub
                                Else
                                    If Not rsMovimentoLocal.EOF() Then
                                        locLoteLocal(intcont).cdLocalFisico = rsMovimentoLocal("cdLocalFisicoReduzido").Value
                                    Else
                                        locLoteLocal(intcont).cdLocalFisico = 0
                                    End If
                                    rsMovimentoLocal.Close()
                                End If

                                locLoteLocal(intcont).lote = rsLoteLocal("nrLote").Value
                                locLoteLocal(intcont).dtValidade = rsLoteLocal("dtValidade").Value
                                locLoteLocal(intcont).dtFabricacao = rsLoteLocal("DATA_FABRICACAO").Value
                                locLoteLocal(intcont).sldAtual = rsLoteLocal("sldQuantidade").Value
                                locLoteLocal(intcont).qtdeDigitada = "0"
                                locLoteLocal(intcont).qtdeMovimentada = rsLoteLocal("qtdeMovimentada").Value
                                ' Operation code 99 is shown as Baixa; every other code in the
                                ' movement is shown as Acréscimo.
                                If rsLoteLocal("CDOPERACAO").Value = 99 Then
                                    locLoteLocal(intcont).tpOperacao = "Baixa"
                                Else
                                    locLoteLocal(intcont).tpOperacao = "Acréscimo"
                                End If

                                'redimensiona o grid para o máximo de linhas do vetor
                                trgMaterial.Rows = VB6ArrayMethods.UBound6(locLoteLocal, 1)
                                trgMaterial.Refresh(0)

                                rsLoteLocal.MoveNext()
                            Loop
                            rsLoteLocal.Close()

                            trgMaterial.Editable = False

                        End If

                        'se controla por lote e local
                    Case 7
                        glbSQL = "SELECT M.CDALMOXARIFADO, M.CDMATERIAL, M.NRLANCAMENTO, M.CDLOCALFISICOREDUZIDO, M.NRLOTE, M.DTVALIDADE, "
                        glbSQL = glbSQL & "  M.QTDEMOVIMENTADA, V.DATA_FABRICACAO"
                        ' A left join is used so movements with no matching MATERIALVENCIMENTO row
                        ' still appear, with a null manufacture date.
                        glbSQL = glbSQL & " FROM MOVIMENTOLOTELOCAL AS M LEFT JOIN MATERIALVENCIMENTO AS V"
                        glbSQL = glbSQL & "    ON M.cdAlmoxarifado = V.cdAlmoxarifado"
                        glbSQL = glbSQL & "   AND M.cdMaterial = V.cdMaterial"
                        glbSQL = glbSQL & "   AND M.nrLote = V.nrLote"
                        glbSQL = glbSQL & "   AND M.dtValidade = V.dtValidade"
                        glbSQL = glbSQL & " WHERE M.NRLANCAMENTO = " & rsMovimentoVen("nrLancamento").Value

                        'cria o recordset
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.firehoseRecordset, glbPlataforma, rsLoteLocal) Then

                            'volta para o campo
                            supVoltaCampo(mskcdMaterial)

                            rsMovimentoVen.Close()
                            Exit Sub
                        Else
                            Do While Not rsLoteLocal.EOF

                                intcont = intcont + 1

                                'dimensiona o vetor 'locLoteLocal'
                                ReDim Preserve locLoteLocal(VB6ArrayMethods.UBound6(locLoteLocal, 1) + 1)

                                'informacoes imediatas
                                locLoteLocal(intcont).lote = rsLoteLocal("nrLote").Value
                                locLoteLocal(intcont).dtValidade = rsLoteLocal("dtValidade").Value
                                locLoteLocal(intcont).dtFabricacao = rsLoteLocal("DATA_FABRICACAO").Value
                                locLoteLocal(intcont).cdLocalFisico = rsLoteLocal("cdLocalFisicoReduzido").Value

                                'sldAtual - ESTE CAMPO NÃO FAZ PARTE DO REL DETALHADO DO EXCEL
                                'pode fazer, basta somar o saldo quantidade dos fornecedores, recuperado deste recordset, antes do estorno.
                                locLoteLocal(intcont).sldAtual = 0
                                'faz a busca do saldo atual
                                Dim rsSaldoAntes As DAORecordset

                                'cria o recordset de saldo
                                glbSQL = "select sldQuantidade"
                                glbSQL = glbSQL & " from MovimentoVencimento"
                                glbSQL = glbSQL & " where cdAlmoxarifado = " & rsLoteLocal("cdAlmoxarifado").Value
                                glbSQL = glbSQL & "   and cdMaterial = " & rsLoteLocal("cdMaterial").Value
                                ' Apostrophes in the lot number are doubled so the value stays
                                ' inside its quoted literal; appending an empty string turns a
                                ' null lot into text first.
                                glbSQL = glbSQL & "   and nrLote = '" & Replace(rsLoteLocal("nrLote").Value & "", "'", "''") & "'"
                                ' The validity date is written as a #mm/dd/yyyy# literal, the date
                                ' format that this query syntax reads regardless of regional
                                ' settings.
                                glbSQL = glbSQL & "   and dtValidade = #" & VB6Methods.Format6(rsLoteLocal("dtValidade").Value, "mm/dd/yyyy", 0, 0) & "#"
                                glbSQL = glbSQL & "   and nrLancamento = " & rsLoteLocal("nrLancamento").Value

                                'cria o recordset
                                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.firehoseRecordset, glbPlataforma, rsSaldoAntes) Then

                                    'volta para o campo
                                    supVoltaCampo(mskcdMaterial)

                                    rsLoteLocal.Close()
                                    rsMovimentoVen.Close()
                                    Exit Sub
                                Else

                                    'busca o saldo atual
                                    If Not rsSaldoAntes.EOF Then

                                        'se o campo não foi estornado
                                        If Not IsNull(rsSaldoAntes("sldQuantidade")) Then
                                            ' The balance is taken only when present; a null
                                            ' balance is treated as a reversed line and leaves
                                            ' sldAtual at 0.
                                            locLoteLocal(intcont).sldAtual = rsSaldoAntes("sldQuantidade").Value
                                        End If
                                    End If
                                    rsSaldoAntes.Close()
                                End If

                                locLoteLocal(intcont).qtdeDigitada = "0"

                                'qtdeMovimentada
                                If rsLoteLocal("qtdeMovimentada").Value >= 0 Then
                                    locLoteLocal(intcont).qtdeMovimentada = rsLoteLocal("qtdeMovimentada").Value
                                Else
                                    locLoteLocal(intcont).qtdeMovimentada = rsLoteLocal("qtdeMovimentada").Value * -1
                                End If

                                'tpMovimentacao
                                locLoteLocal(intcont).tpOperacao = ""

                                'redimensiona o grid para o máximo de linhas do vetor
                                trgMaterial.Rows = VB6ArrayMethods.UBound6(locLoteLocal, 1)
                                trgMaterial.Refresh(0)

                                rsLoteLocal.MoveNext()
                            Loop
                            rsLoteLocal.Close()

                            trgMaterial.Editable = False

                        End If

                End Select

                rsMovimentoVen.MoveNext()
            Loop
            ' Printing is enabled only after every movement row and its detail lines have loaded
            ' without an early exit.
            sbbButtonBar.Buttons("Imprime").Enabled = True
            rsMovimentoVen.Close()
        End If


        '*-*-*-*- TRATAMENTO DE ERROS -*-*-*-*
        Exit Sub

Trata_Erro:
        ' The error is shown as a critical message before both recordsets are closed.
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        ' subFechaRecordset is used because either recordset may never have been opened or may
        ' already be closed when the error happens.
        subFechaRecordset(rsLoteLocal)
        subFechaRecordset(rsMovimentoVen)
        Exit Sub
        Resume
    End Sub

    ''' <summary>
    ''' Closes the recordset when one is present and discards any exception from Close, so the error
    ''' path can call it on recordsets in any state.
    ''' </summary>
    Private Sub subFechaRecordset(ByVal rs As DAORecordset)
        Try
            If rs IsNot Nothing Then rs.Close()
        Catch
        End Try
    End Sub
End Class
