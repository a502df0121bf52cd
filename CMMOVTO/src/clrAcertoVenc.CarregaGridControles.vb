' Form controller logic for adjusting a material's stock balance in a warehouse. It loads per-lot
' or per-physical-location balances into the shared array locLoteLocal and sizes the grid
' trgMaterial from it, choosing which grid columns can be edited. It computes the quantity
' difference from the typed new balance and posts a matching accounting reversal through
' glfEngrenagemCM. The warehouse field must be accepted first, since its Leave handler sets
' locCdUg and the movement date used later. mskAlterarSaldo_Leave then sets glfQtdeMaterial and
' glfQtdeMaterialReal, which subContabilizaEstorno reads.
Imports CM
Imports [AS].Comum
Imports CM.Comum
Imports System.Math
Imports SULibrary
Imports System.Data.SqlClient
Imports SUControls
Imports VBLibrary

Partial Public Class clrAcertoVenc
    Inherits SUControlador

#Region "Controles"
    ''' <summary>
    ''' Current balance field; mskAlterarSaldo_Leave stops early while it is empty and otherwise
    ''' subtracts it from the typed new balance.
    ''' </summary>
    Public WithEvents msksldQuantidade As ISUMask
    ''' <summary>
    ''' Button bar whose "Grava" button is enabled from mskAlterarSaldo_Leave.
    ''' </summary>
    Public WithEvents sbbButtonBar As ISUButtonBar
#End Region

#Region "Novo Layout"

    '   Array para guardar temporariamente os lotes e seus respectivos saldos

#End Region

#Region "Definição de variaveis globais de Controle"
#End Region

#Region "Definição das variáveis Globais de Controle"

#End Region

#Region "Rotinas de Montagem dos GRIDS"


    ''' <summary>
    ''' Appends one locLoteLocal entry per lot of the chosen material, then sizes the grid to the
    ''' array's upper bound. When glbDtAnterior is nonzero, balances are taken as of the movement
    ''' date; otherwise they are the current balances in MATERIALVENCIMENTO. Entries are written
    ''' from index 1, matching RowIndex = 1. For example, with an upper bound of 0 on entry and 3
    ''' lots, the bound becomes 3 and the grid shows 3 rows.
    ''' </summary>
    Private Sub subCarregaGridControle5(ByRef snpMovimento As DAORecordset)

        ' Procedimento: subCarregaGridControle5
        ' Objetivo: Carrega o trgMaterial como se fosse Material/Lote, onde guarda o saldo de cada lote.

        Dim locLote As Short


        Dim strSQL As String

        'Habilita as colunas de lote e quantidade para edição.
        trgMaterial.Column(1).Locked = False
        trgMaterial.Column(1).Editable = True
        trgMaterial.Column(2).Locked = False

        ' Column 4 gets the opposite setting from subCarregaGridControle3, where it is the only
        ' editable column.
        trgMaterial.Column(3).Locked = False
        trgMaterial.Column(4).Locked = True
        trgMaterial.Column(4).HelpButton = False
        trgMaterial.Column(4).Editable = False
        ' Yields to pending UI messages so the column changes are processed before the query runs.
        VB6Methods.DoEvents6()
        '-----------------------------------------------------------------------------------------------------

        If glbDtAnterior <> 0 Then
            ' The subquery finds, for each lot (same warehouse, material, lot and expiry), the
            ' entry number of the latest movement on or before the typed date, with ties on date
            ' broken by the higher entry number. For example, entries #10 and #12 on day 5 and #15
            ' on day 8, with day 6 typed, select #12.
            strSQL = "SELECT M1.CDMATERIAL, M1.NRLOTE, M1.DTVALIDADE, M1.SLDQUANTIDADE, V.DATA_FABRICACAO"
            strSQL += " FROM MOVIMENTOVENCIMENTO AS M1 INNER JOIN MATERIALVENCIMENTO AS V"
            strSQL += "    ON M1.CDALMOXARIFADO = V.CDALMOXARIFADO"
            strSQL += "   AND M1.CDMATERIAL = V.CDMATERIAL"
            strSQL += "   AND M1.NRLOTE = V.NRLOTE"
            strSQL += "   AND M1.DTVALIDADE = V.DTVALIDADE"
            ' CInt raises an error on non-numeric text, and this method has no handler, so the
            ' error leaves this method.
            strSQL += " WHERE M1.CDALMOXARIFADO = " & CInt(mskcdAlmoxarifado.Text)
            strSQL += " AND M1.CDMATERIAL = " & CInt(mskcdMaterial.Text)
            strSQL += "   and M1.nrLancamento = (select top 1 (M2.nrLancamento)"
            strSQL += "                          from MovimentoVencimento M2"
            strSQL += "                          where M2.cdAlmoxarifado = M1.cdAlmoxarifado"
            strSQL += "                            and M2.cdMaterial = M1.cdMaterial"
            strSQL += "                            and M2.nrLote = M1.nrLote"
            strSQL += "                            and M2.dtValidade = M1.dtValidade"
            strSQL += "                            and M2.dtMovimento <=  " & fugAjustaCampoSQL(mskdtMovimento.Text, tpData, True)
            strSQL += "                          order by M2.dtMovimento desc, M2.nrLancamento desc)"

        Else
            ' Fields are read by name in the loop, so the column order here does not have to match
            ' the dated query.
            strSQL = "SELECT CDMATERIAL, NRLOTE, DTVALIDADE, DATA_FABRICACAO, SLDQUANTIDADE"
            strSQL += " FROM MATERIALVENCIMENTO"
            strSQL += " WHERE CDALMOXARIFADO = " & CInt(mskcdAlmoxarifado.Text)
            strSQL += " AND CDMATERIAL = " & CInt(mskcdMaterial.Text)

        End If

        'Montando o array trgMaterial
        If Not supCreateRecordset(strSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.OpenDynamic, glbPlataforma, snpMovimento) Then
            ' On failure, the array and grid are left as they were.
            Call supVoltaCampo(mskcdMaterial)
            Exit Sub
        End If

        Do While Not snpMovimento.EOF
            locLote += 1
            ReDim Preserve locLoteLocal(VB6ArrayMethods.UBound6(locLoteLocal, 1) + 1)
            ' Lot mode leaves the location empty, while location mode leaves lot and dates empty,
            ' so one structure serves both modes.
            locLoteLocal(locLote).cdLocalFisico = ""
            locLoteLocal(locLote).lote = snpMovimento!nrLote.Value
            locLoteLocal(locLote).dtValidade = snpMovimento!dtValidade.Value
            locLoteLocal(locLote).dtFabricacao = snpMovimento!DATA_FABRICACAO.Value
            locLoteLocal(locLote).sldAtual = snpMovimento!sldQuantidade.Value
            ' Each loaded row starts with zero typed and moved quantities, stored as text, and is
            ' tagged "Antigo".
            locLoteLocal(locLote).qtdeDigitada = "0"
            locLoteLocal(locLote).qtdeMovimentada = "0"
            locLoteLocal(locLote).tpOperacao = "Antigo"
            snpMovimento.MoveNext()
        Loop

        ' If the query returns no rows, the upper bound, and so the row count, stays at its value
        ' on entry.
        trgMaterial.Rows = VB6ArrayMethods.UBound6(locLoteLocal, 1)
        trgMaterial.Refresh(0)
        trgMaterial.RowIndex = 1
        ' The recordset is closed only on this success path.
        snpMovimento.Close()

    End Sub

    ''' <summary>
    ''' Appends one locLoteLocal entry per physical location. In dated mode the balance is the total
    ''' entries minus the total exits up to the typed date. For example, 100 in and 30 out gives 70.
    ''' Otherwise the balance is read from SALDOLOCALFISICO.
    ''' </summary>
    Private Sub subCarregaGridControle3(ByRef snpMovimento As DAORecordset)

        ' Procedimento: subCarregaGridControle3
        ' Objetivo: Carrega o trgMaterial como se fosse Material/Local,

        Dim locLocal As Short
        Dim strSQL As String


        'Deixando apenas a Coluna Quantidade de Entrada com Edição.
        trgMaterial.Column(1).Locked = True
        trgMaterial.Column(1).Editable = False
        trgMaterial.Column(2).Locked = True
        trgMaterial.Column(3).Locked = True
        trgMaterial.Column(3).Editable = False
        trgMaterial.Column(2).Editable = False
        trgMaterial.Column(4).Locked = False
        trgMaterial.Column(4).HelpButton = False
        trgMaterial.Column(4).Editable = True
        VB6Methods.DoEvents6()

        If glbDtAnterior <> 0 Then
            strSQL = "SELECT CDMATERIAL, CDLOCALFISICOREDUZIDO, (SUM(QTDEENTRADA) - SUM(QTDESAIDA)) AS SLDQUANTIDADE"
            strSQL += " FROM MOVIMENTOLOCALFISICO"
            strSQL += " WHERE CDALMOXARIFADO = " & CInt(mskcdAlmoxarifado.Text)
            strSQL += " AND CDMATERIAL = " & CInt(mskcdMaterial.Text)
            strSQL += " AND DTMOVIMENTO <= " & fugAjustaCampoSQL(mskdtMovimento.Text, tpData, True)
            strSQL += " GROUP BY CDMATERIAL, CDLOCALFISICOREDUZIDO"

        Else
            strSQL = "SELECT CDMATERIAL, CDLOCALFISICOREDUZIDO, SLDQUANTIDADE"
            strSQL += " FROM SALDOLOCALFISICO"
            strSQL += " WHERE CDALMOXARIFADO = " & CInt(mskcdAlmoxarifado.Text)
            strSQL += " AND CDMATERIAL = " & CInt(mskcdMaterial.Text)

        End If

        'Montando o array trgMaterial
        If Not supCreateRecordset(strSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.OpenDynamic, glbPlataforma, snpMovimento) Then
            Call supVoltaCampo(mskcdMaterial)
            Exit Sub
        End If

        Do While Not snpMovimento.EOF
            locLocal += 1
            ReDim Preserve locLoteLocal(VB6ArrayMethods.UBound6(locLoteLocal, 1) + 1)
            locLoteLocal(locLocal).cdLocalFisico = snpMovimento!cdLocalFisicoReduzido.Value
            locLoteLocal(locLocal).lote = ""
            locLoteLocal(locLocal).dtValidade = ""
            locLoteLocal(locLocal).dtFabricacao = ""
            locLoteLocal(locLocal).sldAtual = snpMovimento!sldQuantidade.Value
            locLoteLocal(locLocal).qtdeDigitada = "0"
            locLoteLocal(locLocal).qtdeMovimentada = "0"
            locLoteLocal(locLocal).tpOperacao = "Antigo"
            snpMovimento.MoveNext()
        Loop

        trgMaterial.Rows = VB6ArrayMethods.UBound6(locLoteLocal, 1)
        trgMaterial.Refresh(0)
        trgMaterial.RowIndex = 1
        snpMovimento.Close()

    End Sub

    ''' <summary>
    ''' Locks all four columns and the grid itself. No query runs and locLoteLocal is not touched.
    ''' </summary>
    Private Sub subCarregaGridControle1()

        ' Procedimento: subCarregaGridControle1
        ' Objetivo: Trabalha com MATERIAL, não tem grid.

        'Deixando apenas a Coluna Quantidade de Entrada com Edição.
        trgMaterial.Column(1).Locked = True
        trgMaterial.Column(1).Editable = False
        trgMaterial.Column(2).Locked = True
        trgMaterial.Column(3).Locked = True
        trgMaterial.Column(3).Editable = False
        trgMaterial.Column(2).Editable = False
        trgMaterial.Column(4).Locked = True
        trgMaterial.Column(4).HelpButton = False
        trgMaterial.Column(4).Editable = False
        trgMaterial.Editable = False
        VB6Methods.DoEvents6()
    End Sub

#End Region

#Region "Rotinas de Inclusão dos MovimentosNFEntrada-Saida / e Lote e Local"

    ''' <summary>
    ''' Reads the current SALDO balance into locSaldoAnterior and builds the history text. It then
    ''' derives the value from glfQtdeMaterial and glfCustoMedio, picks debit or credit from the
    ''' sign of glfQtdeMaterialReal, and calls InsereLancamento. The caller must have set these
    ''' values, along with locCdUg and locNrEstornadoCP.
    ''' </summary>
    Private Sub subContabilizaEstorno(ByVal parNrLancamento As Integer, _
                                      ByVal parMovimentoDeAnoAnterior As Boolean)

        Dim snpSaldo As DAORecordset
        Dim locTpLancamento As Short

        ' Clears the previous posting's accounting entry and protocol numbers before a new
        ' posting.
        locNrLancamentoContabilCP = 0
        locNrProtocoloRegra = 0

        '   Verificando o preço corrente;
        glbSQL = "SELECT * FROM SALDO"
        glbSQL = glbSQL & " WHERE CDALMOXARIFADO = " & CInt(mskcdAlmoxarifado.Text)
        glbSQL = glbSQL & " And CDMATERIAL = " & CInt(mskcdMaterial.Text)
        ' If the recordset cannot be opened, the method returns without posting and without
        ' rolling back.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.OpenDynamic, glbPlataforma, snpSaldo) Then Exit Sub

        ' With no SALDO row, locSaldoAnterior keeps whatever value it had before.
        If Not snpSaldo.EOF Then
            '   Saldo anterior
            locSaldoAnterior = snpSaldo!sldQuantidade.Value
        End If
        snpSaldo.Close()

        locHistoricoContabil = "Estorno do Acerto de Inventário"
        ' A zero difference falls into the "(Diminuir)" wording.
        If glfQtdeMaterial > 0 Then
            locHistoricoContabil = locHistoricoContabil & " (Acrescentar)"
        Else
            locHistoricoContabil = locHistoricoContabil & " (Diminuir)"
        End If

        locHistoricoContabil = locHistoricoContabil & " Número Do Acerto: " & msknrAcerto.Text
        locHistoricoContabil = locHistoricoContabil & " Motivo: " & mskcdMotivo.Text & " - "
        locHistoricoContabil = locHistoricoContabil & funProcuraDsMotivo(CInt(mskcdMotivo.Text))
        locHistoricoContabil = locHistoricoContabil & " Material: " & mskcdMaterial.Text & " - "
        locHistoricoContabil = locHistoricoContabil & funProcuraDaProduto(CInt(mskcdMaterial.Text), 0, 0)
        ' Both quantities are formatted with the material mask and then converted to American
        ' number format before being appended.
        locHistoricoContabil = locHistoricoContabil & " Quantidade Anterior: " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(locSaldoAnterior, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.tmMaterial), 0, 0))
        locHistoricoContabil = locHistoricoContabil & " Quantidade Atual: " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(mskAlterarSaldo.Text, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.tmMaterial), 0, 0))

        ' A zero locNrEstornadoCP gets the adjustment wording; any other value gets the reversal
        ' wording.
        If locNrEstornadoCP = 0 Then
            locHistoricoContabil = locHistoricoContabil & " - Acerto de Inventário"
        Else
            locHistoricoContabil = locHistoricoContabil & " - Estorno"
        End If
        locHistoricoContabil = locHistoricoContabil & glbJustificativaEstorno

        ' The posted value is the size of the quantity difference times the average cost. For
        ' example, 20 × 2.5 gives 50. A zero value rolls back and returns without posting any
        ' entry.
        locvlMovimento = Abs(glfQtdeMaterial) * glfCustoMedio
        If locvlMovimento = 0 Then
            supSMsgBox("Valor do movimento inválido para contabilização", MB_ICONEXCLAMATION)
            supRollback()
            Exit Sub
        End If

        ' Obtendo a classificação do material
        locClassificacaoMaterial = funProcuraClassificacaoMaterial(CInt(mskcdMaterial.Text))

        ' Prior-year and chained-reversal postings debit when glfQtdeMaterialReal is positive. A
        ' first reversal in the current year inverts this. For example, -20 in the current year
        ' with no prior reversal gives Debito_Ajuste.
        If parMovimentoDeAnoAnterior Then
            If glfQtdeMaterialReal > 0 Then
                '   Débito no início do ano
                locTpLancamento = enum_tpLancamento.Debito_Ajuste
            Else
                '   Crédito no início do ano
                locTpLancamento = enum_tpLancamento.Credito_Ajuste
            End If
            ' Only this prior-year branch passes 1 as the last argument. All branches post on
            ' glbDtEstorno.
            glfEngrenagemCM.InsereLancamento(locTpLancamento, CShort(mskcdAlmoxarifado.Text), locClassificacaoMaterial, _
                                    locvlMovimento, glbDtEstorno, locCdUg, _
                                    locHistoricoContabil, 0, parNrLancamento, 0, enumTipoExecucao_DLL.tpValidaContabiliza, 1)

        Else

            If locNrEstornadoCP > 0 Then
                '   Estorno do estorno
                If glfQtdeMaterialReal > 0 Then
                    '   Estorno do estorno
                    locTpLancamento = enum_tpLancamento.Debito_Ajuste
                Else
                    '   Baixa
                    locTpLancamento = enum_tpLancamento.Credito_Ajuste
                End If
                ' Only this branch passes locNrEstornadoCP and tpEstorno, linking the new entry to
                ' the one being reversed.
                glfEngrenagemCM.InsereLancamento(locTpLancamento, CShort(mskcdAlmoxarifado.Text), locClassificacaoMaterial, locvlMovimento, glbDtEstorno, locCdUg, locHistoricoContabil, 0, parNrLancamento, locNrEstornadoCP, enumTipoExecucao_DLL.tpEstorno, 0)
            Else
                If glfQtdeMaterialReal > 0 Then
                    '   Estorno de baixa
                    locTpLancamento = enum_tpLancamento.Credito_Ajuste
                Else
                    '   Estorno de entrada no almox
                    locTpLancamento = enum_tpLancamento.Debito_Ajuste
                End If
                glfEngrenagemCM.InsereLancamento(locTpLancamento, CShort(mskcdAlmoxarifado.Text), locClassificacaoMaterial, _
                                                        locvlMovimento, glbDtEstorno, locCdUg, _
                                                        locHistoricoContabil, 0, parNrLancamento, 0, enumTipoExecucao_DLL.tpValidaContabiliza, 0)
            End If

        End If

    End Sub


#End Region

#Region "Rotinas de Formulário"

    Sub Form_Load()


        Try

            ' The -1 flag tells Form_Paint that the form has not been cleared yet.
            locPrimeiraVez = -1
            supAtribuiPermissaoBotoes(Form)
            supTornaLabelTransparente(Form)
            supBackColorSSPanel(Form)
            funMudaHelp(Form)

            supCentralizaForm(Form)

            ' Column 6 uses the total mask, not the material quantity mask.
            trgMaterial.Column(6).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.tmTotal)

        Catch objException As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)

        End Try


    End Sub

    Sub Form_Paint()

        Try
            ' The form is cleared only on the first paint; resetting the flag makes later paints
            ' skip this.
            If locPrimeiraVez = -1 Then
                locPrimeiraVez = 0
                supLimpaForm(Form)
            End If
        Catch objException As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)

        End Try


    End Sub

    Sub Form_Unload(ByRef Cancel As Short)

        ' After this, glfEngrenagemCM is Nothing, so postings through it are no longer possible.
        glfEngrenagemCM.Destroi_Servico()
        glfEngrenagemCM = Nothing

    End Sub

#End Region


#Region "Rotinas dos Campos"

    Sub mskAlterarSaldo_Leave()

        On Error GoTo TrataErro

        Dim vlTotal As String = ""

        ' Validates the typed balance and rejects operations whose total value has ten or more
        ' integer digits. It then locks the field and stores the difference between the new and
        ' current balance.
        If Not supValidaCampo(mskAlterarSaldo) Then Exit Sub

        If String.IsNullOrEmpty(msksldQuantidade.Text) Then
            Exit Sub

        Else
            ' The value is new balance times average cost, and its integer part is the text before
            ' the comma. For example, 500 × 2.5 gives "1250,00", then "1250", which has 4 digits
            ' and passes. A total of 1,000,000,000 has 10 digits and is rejected.
            vlTotal = VB6Methods.Format6(Val(mskAlterarSaldo.Text) * Val(glfCustoMedio), "0.00", 0, 0)
            vlTotal = Mid(vlTotal, 1, InStr(vlTotal, ",") - 1)
            If VB6Methods.Len6(vlTotal) > 9 Then
                ' 1.000.000.000,00 --> 999.999.999,99
                supSMsgBox("O valor total da operação não pode ser maior ou igual a 1.000.000.000,00.", MB_ICONEXCLAMATION)
                supVoltaCampo(mskAlterarSaldo)
                Exit Sub
            End If
        End If

        ' Once accepted, the field is disabled so the stored difference cannot drift from what is
        ' shown.
        mskAlterarSaldo.Enabled = False

        ' For example, a current balance of 80 with 100 typed gives 20, which
        ' subContabilizaEstorno treats as an increase worth 20 × cost.
        glfQtdeMaterial = CDec(mskAlterarSaldo.Text) - CDec(msksldQuantidade.Text)
        glfQtdeMaterialReal = glfQtdeMaterial

        ' "Grava" follows locInclusao only in control mode 1 when no acerto number is filled in
        ' yet.
        If glfControle = 1 And String.IsNullOrEmpty(msknrAcerto.Text) Then
            sbbButtonBar.Buttons("Grava").Enabled = locInclusao
            Call supVoltaCampo(sbbButtonBar)
        End If

        Exit Sub

TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
        Exit Sub
        Resume

    End Sub

    'Objetivo: Pesquisar Almoxarifado para Pesquisa
    Sub mskcdAlmoxarifado_ButtonClick()
        Try
            ' An empty glbItemSelect means nothing was chosen. Sending TAB moves focus out so
            ' mskcdAlmoxarifado_Leave runs its checks.
            funConsultaTabela(enuTabelas.Almoxarifado, "", False)
            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If
        Catch objException As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
        End Try
    End Sub

    Sub mskcdAlmoxarifado_Leave()
        Dim objAlmox As clsAlmoxarifado
        objAlmox = New clsAlmoxarifado

        ' The checks run in order: valid, filled, registered, permitted, not in transfer, not in
        ' inventory. Each failure returns to the field, and the transfer and inventory checks show
        ' no message here.
        Try
            If Not supValidaCampo(mskcdAlmoxarifado) Then Exit Sub

            If Not supCampoPreenchido(mskcdAlmoxarifado) Then Exit Sub

            'Instanciando a Classe Almoxarifado.
            objAlmox.Inicializa(mskcdAlmoxarifado.Text)

            If objAlmox.EOF Then
                supSMsgBox("Almoxarifado não cadastrado.", MB_ICONEXCLAMATION)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            Else
                mskcdAlmoxarifado.Description = objAlmox.dsAlmoxarifado
            End If

            'Verifica se o Usuário está utilizando um Almoxarifado do Usuário.
            If Not funPermissaoAlmoxarifado(mskcdAlmoxarifado.Text) Then
                supSMsgBox("Acesso não permitido a este almoxarifado.", MB_ICONEXCLAMATION)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If

            'Verifica se o Almoxarifado está em Transferência.
            If objAlmox.inTransferencia <> 0 Then
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If

            ' Verificando se o Almoxarifado está em Inventário
            If funAlmoxEmInventario(mskcdAlmoxarifado.Text) Then
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If

            ' The management unit code is later passed to every InsereLancamento call.
            locCdUg = objAlmox.cdUnidadeGestora

            mskcdAlmoxarifado.Enabled = False

            ' This date bounds the dated grid queries.
            mskdtMovimento.Text = funProcuraDtMovimento(mskcdAlmoxarifado.Text)

        Catch objException As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)

        End Try


    End Sub

#End Region

    Sub mskCdMaterial_ButtonClick()

        ' Procedimento: mskCdMaterial_ButtonClick
        ' Objetivo: executar Consulta de tabela Paginada Material, com inserção

        Try

            ' Same pattern as the warehouse lookup, using a paginated query; TAB triggers the
            ' material field's Leave handling.
            sugConsultaTabelaPaginada(Form, enuTabelas.Material, True)
            If glbItemSelect <> "" Then
                mskcdMaterial.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If

        Catch objException As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)

        End Try


    End Sub

End Class
