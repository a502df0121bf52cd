' Part of CMComum, the product's shared code: CM.Comum.modCMLIB (continued) — the rules of the
' movement screens (requisitions, deliveries, transfers, notes, adjustments): whether a material
' and a date may be moved, the balance and average cost of a material at a date, the lots and
' physical places, the numbering of the launches and of the documents.
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary

Namespace Global.CM.Comum

    Partial Public Module modCMLIB

#Region "Globais das telas de movimento"

        ''' <summary>Data do movimento em gravação (lida pela integração contábil); Nothing fora da gravação.</summary>
        Public glbdtMovimento As Date?
        ''' <summary>Os locais físicos (com lote) do material em movimento, preenchidos pela tela de lotes/locais.</summary>
        Public glbLocalFisico() As typSaldoLocalFisico = New typSaldoLocalFisico(0) {}
        ''' <summary>As trocas de local físico do material em transferência.</summary>
        Public glbTranLocalFisico() As typTranLocalFisico = New typTranLocalFisico(0) {}
        ''' <summary>Os materiais do documento em gravação, para as telas auxiliares.</summary>
        Public glbMaterial() As typMaterialRequisicao = New typMaterialRequisicao(0) {}
        ''' <summary>Inventário em manutenção (termos de abertura e encerramento).</summary>
        Public glbcdInventario As String = ""
        ''' <summary>Quantidade total do material informada na tela de lotes.</summary>
        Public glbTotalMaterial As Decimal
        ''' <summary>A tela de lotes pode alterar os lotes já gravados.</summary>
        Public glbAlteraLote As Boolean
        ''' <summary>A gravação mostra as mensagens (False nas gravações automáticas).</summary>
        Public glbMostraMensagem As Boolean = True
        ''' <summary>A tela de lotes trabalha para o inventário.</summary>
        Public glbInInventario As Boolean
        ''' <summary>Opções de impressão da requisição: por classe, por local, por código, ordenada.</summary>
        Public glbImpClasse As Integer
        Public glbImpLocal As Integer
        Public glbPorCodigo As Integer
        Public glbImprimeOrdenado As Boolean
        ''' <summary>Índice de uso geral dos laços das telas.</summary>
        Public glbInd As Integer
        ''' <summary>Anos inicial e final das requisições pendentes em alteração.</summary>
        Public glbdtAnoMovtoIni As Integer
        Public glbdtAnoMovtoFim As Integer
        ''' <summary>Instrumento contratual escolhido na consulta de autorizações (ano e número).</summary>
        Public glfNotaAnoAutorizacao As Integer
        Public glfNotaNrAutorizacao As Integer
        ''' <summary>Caminho do banco do sistema de contabilidade (ParametrosIntegracaoCMCP.dsCaminho).</summary>
        Public glbdsCaminhoCP As String = ""
        ''' <summary>Modelo de contabilização da Portaria 42 (2 = por elemento de despesa).</summary>
        Public glbPortaria42 As Integer
        ''' <summary>Versão do sistema gravada nos logs.</summary>
        Public glbVersaoRelease As String = ""
        ''' <summary>Título das mensagens de erro ao administrador do sistema.</summary>
        Public glbAdmSistema As String = "Administrador do Sistema"
        ''' <summary>Conexão ODBC do banco do sistema de patrimônio (aberta pela integração, fechada ao sair).</summary>
        Public glbDataBasePAODBC As DAODatabase
        ''' <summary>As preferências do usuário (almoxarifado, órgão e projeto padrão).</summary>
        Public glbPerfil As New clsPerfilUsuario

#End Region

#Region "Validações do movimento"

        ''' <summary>
        ''' O material pode ser movimentado: está cadastrado e não está bloqueado. Mostra o motivo
        ''' quando não pode.
        ''' </summary>
        Public Function funVerificaMaterial(ByVal parcdMaterial As Object) As Boolean
            Dim vlcdMaterial As Integer = funNumero(parcdMaterial)
            Dim vlBloqueio As Object = funValor("SELECT COALESCE(inBloqueio, 0) FROM Produto WHERE cdMaterial = @p0", vlcdMaterial)
            If vlBloqueio Is Nothing Then
                supSMsgBox("Material " & vlcdMaterial & " não cadastrado.", MsgBoxStyle.Exclamation)
                Return False
            End If
            If CInt(vlBloqueio) <> 0 Then
                supSMsgBox("Material " & vlcdMaterial & " está bloqueado para movimentação.", MsgBoxStyle.Exclamation)
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' A data do movimento está no período de trabalho do almoxarifado: não é anterior ao mês da
        ''' sua data de movimento (DataMovimento, que a virada mensal avança) nem cai em mês bloqueado
        ''' (Almoxarifado.dtBloqueio). Deixa em glbDtAnterior se é movimento com data anterior (-1: o
        ''' almoxarifado já tem movimento depois dela, e as telas leem o saldo na data e refazem os
        ''' seguintes) ou não (0).
        ''' </summary>
        Public Function funVerificaDtMovimento(ByVal parcdAlmoxarifado As Object, ByVal pardtMovimento As Object) As Boolean
            [AS].Comum.modXLIB.glbDtAnterior = 0
            Dim vlData As Object = funData(pardtMovimento)
            If vlData Is Nothing Then
                supSMsgBox("Data do movimento inválida.", MsgBoxStyle.Exclamation)
                Return False
            End If
            Dim vlAtual As Object = funValor("SELECT MAX(dtMovimento) FROM DataMovimento WHERE cdAlmoxarifado = @p0", funNumero(parcdAlmoxarifado))
            If vlAtual IsNot Nothing AndAlso CDate(vlData) < New Date(CDate(vlAtual).Year, CDate(vlAtual).Month, 1) Then
                supSMsgBox("A data do movimento está fora do período de trabalho do almoxarifado (a partir de " &
                           Format(New Date(CDate(vlAtual).Year, CDate(vlAtual).Month, 1), "dd/MM/yyyy") & ").", MsgBoxStyle.Exclamation)
                Return False
            End If
            If Not funVerificaDtBloqueio(parcdAlmoxarifado, CDate(vlData)) Then Return False
            Dim vlUltimo As Object = funValor("SELECT MAX(dtMovimento) FROM Movimento WHERE cdAlmoxarifado = @p0", funNumero(parcdAlmoxarifado))
            If vlUltimo IsNot Nothing AndAlso CDate(vlData) < CDate(vlUltimo).Date Then [AS].Comum.modXLIB.glbDtAnterior = -1
            Return True
        End Function

        ''' <summary>
        ''' A data do campo é posterior à data de hoje: avisa e volta ao campo (True). False quando
        ''' a data pode ser usada.
        ''' </summary>
        Public Function funDataMaior(ByVal parCampo As Object) As Boolean
            Dim vlData As Object = funData(CampoTexto(parCampo))
            If vlData Is Nothing OrElse CDate(vlData) <= Today Then Return False
            supSMsgBox("A data não pode ser posterior à data atual (" & Format(Today, "dd/MM/yyyy") & ").", MsgBoxStyle.Exclamation)
            supVoltaCampo(parCampo)
            Return True
        End Function

        ''' <summary>O almoxarifado tem inventário aberto (sem data de fim): avisa e devolve True.</summary>
        Public Function funAlmoxEmInventario(ByVal parcdAlmoxarifado As Object) As Boolean
            Dim vlInventario As Object = funValor("SELECT MIN(cdInventario) FROM Inventario WHERE cdAlmoxarifado = @p0 AND dtFim IS NULL",
                                                  funNumero(parcdAlmoxarifado))
            If vlInventario Is Nothing Then Return False
            supSMsgBox("O almoxarifado " & funNumero(parcdAlmoxarifado) & " está em inventário (inventário nº " & CStr(vlInventario) &
                       "). A movimentação não é permitida até o encerramento.", MsgBoxStyle.Exclamation)
            Return True
        End Function

        ''' <summary>O material tem movimento no almoxarifado depois da data.</summary>
        Public Function funPossuiMovimentosFuturosMaterial(ByVal parcdAlmoxarifado As Object, ByVal parcdMaterial As Object, ByVal pardtMovimento As Object) As Boolean
            Dim vlData As Object = funData(pardtMovimento)
            If vlData Is Nothing Then Return False
            Dim vlQtde As Object = funValor("SELECT COUNT(*) FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdMaterial = @p1 AND dtMovimento >= @p2",
                                            funNumero(parcdAlmoxarifado), funNumero(parcdMaterial), CDate(vlData).AddDays(1))
            Return vlQtde IsNot Nothing AndAlso CLng(vlQtde) > 0
        End Function

        ''' <summary>
        ''' Recalcula os saldos dos movimentos do material a partir da data (movimento gravado com
        ''' data anterior). Sem almoxarifado (bens e obras) não há saldo a recalcular. Mostra o motivo
        ''' quando o recálculo deixaria o saldo negativo.
        ''' </summary>
        Public Function funRegravaDtMovimento(ByVal parcdAlmoxarifado As Object, ByVal parcdMaterial As Object, ByVal pardtMovimento As Object, ByVal parRotina As String) As Boolean
            Dim vlcdAlmoxarifado As Integer = funNumero(parcdAlmoxarifado)
            If vlcdAlmoxarifado = 0 Then Return True
            Dim vlData As Object = funData(pardtMovimento)
            If vlData Is Nothing Then Return False
            Dim vlMensagem As String = ""
            If Not funRecalculaMovimento(vlcdAlmoxarifado, funNumero(parcdMaterial), CDate(vlData), vlMensagem, False, parRotina) Then
                If vlMensagem <> "" Then supSMsgBox(vlMensagem, MsgBoxStyle.Exclamation)
                Return False
            End If
            Return True
        End Function

        ''' <summary>O usuário é almoxarife do almoxarifado (tem permissão nele); avisa quando não é.</summary>
        Public Function funUsuarioAlmoxarife(ByVal parcdAlmoxarifado As Object) As Boolean
            If funPermissaoAlmoxarifado(parcdAlmoxarifado) Then Return True
            supSMsgBox("Usuário sem permissão no almoxarifado " & funNumero(parcdAlmoxarifado) & ".", MsgBoxStyle.Exclamation)
            Return False
        End Function

#End Region

#Region "Saldo e custo médio"

        ''' <summary>
        ''' Saldo (quantidade) do material no almoxarifado ao fim da data, sem os movimentos do
        ''' documento informado (o documento em alteração).
        ''' </summary>
        Public Function funProcuraQtdeSaldoData(ByVal parcdAlmoxarifado As Object, ByVal parcdMaterial As Object, ByVal pardtMovimento As Object,
                                                Optional ByVal parnrDocumentoExcluido As Object = 0) As Decimal
            Dim vlData As Object = funData(pardtMovimento)
            If vlData Is Nothing Then vlData = Today
            Dim vlDocumento As String = DocumentoExcluido(parnrDocumentoExcluido)
            Dim vlSaldo As Object = funValor("SELECT SUM(COALESCE(qtdeEntrada, 0) - COALESCE(qtdeSaida, 0)) FROM Movimento" &
                                             " WHERE cdAlmoxarifado = @p0 AND cdMaterial = @p1 AND dtMovimento < @p2" &
                                             " AND (@p3 = '' OR COALESCE(nrDocumento, '') <> @p3)",
                                             funNumero(parcdAlmoxarifado), funNumero(parcdMaterial), CDate(vlData).AddDays(1), vlDocumento)
            Return If(vlSaldo Is Nothing, 0D, CDec(vlSaldo))
        End Function

        ''' <summary>Custo médio atual do material no almoxarifado (Saldo).</summary>
        Public Function funProcuravlCustoMedioSaldo(ByVal parcdAlmoxarifado As Object, ByVal parcdMaterial As Object) As Decimal
            Dim vlCusto As Object = funValor("SELECT vlCustoMedio FROM Saldo WHERE cdAlmoxarifado = @p0 AND cdMaterial = @p1",
                                             funNumero(parcdAlmoxarifado), funNumero(parcdMaterial))
            Return If(vlCusto Is Nothing, 0D, CDec(vlCusto))
        End Function

        ''' <summary>
        ''' Custo médio do material no almoxarifado ao fim da data: o do último movimento até ela
        ''' (sem os do documento informado); 0 quando não há movimento.
        ''' </summary>
        Public Function funProcuravlCustoMedioSaldoData(ByVal parcdAlmoxarifado As Object, ByVal parcdMaterial As Object, ByVal pardtMovimento As Object,
                                                        Optional ByVal parnrDocumentoExcluido As Object = 0) As Decimal
            Dim vlData As Object = funData(pardtMovimento)
            If vlData Is Nothing Then vlData = Today
            Dim vlCusto As Object = funValor("SELECT vlCustoMedio FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdMaterial = @p1 AND dtMovimento < @p2" &
                                             " AND (@p3 = '' OR COALESCE(nrDocumento, '') <> @p3) ORDER BY dtMovimento DESC, nrLancamento DESC LIMIT 1",
                                             funNumero(parcdAlmoxarifado), funNumero(parcdMaterial), CDate(vlData).AddDays(1), DocumentoExcluido(parnrDocumentoExcluido))
            Return If(vlCusto Is Nothing, 0D, CDec(vlCusto))
        End Function

        ''' <summary>
        ''' Valida a saída: o saldo do material na data (mais a quantidade já gravada, na alteração)
        ''' cobre a quantidade, e nenhum movimento posterior ficaria negativo. parMensagem recebe o
        ''' motivo quando não cobre.
        ''' </summary>
        Public Function funValidaSaldoMaterial_MovimentoSaida(ByVal parcdAlmoxarifado As Object, ByVal parcdMaterial As Object, ByVal pardtMovimento As Object,
                                                              ByVal parQuantidade As Object, ByRef parMensagem As String,
                                                              Optional ByVal parOperacao As Object = -1, Optional ByVal parQtdeGravada As Object = 0) As Boolean
            Dim vlQuantidade As Decimal = Math.Abs(funDecimalTexto(parQuantidade))
            Dim vlGravada As Decimal = funDecimalTexto(parQtdeGravada)
            Dim vlSaldo As Decimal = funProcuraQtdeSaldoData(parcdAlmoxarifado, parcdMaterial, pardtMovimento) + vlGravada
            parMensagem = ""
            If vlQuantidade > vlSaldo Then
                parMensagem = "Saldo insuficiente do material " & funNumero(parcdMaterial) & " em " & TextoData(pardtMovimento) &
                              ": saldo " & Format(vlSaldo, "#,##0.0000") & ", quantidade " & Format(vlQuantidade, "#,##0.0000") & "."
                Return False
            End If
            ' Os saldos dos movimentos posteriores também não podem ficar negativos.
            Dim vlMenor As Decimal = MenorSaldoPosterior(parcdAlmoxarifado, parcdMaterial, pardtMovimento)
            If vlMenor + vlGravada - vlQuantidade < 0 Then
                parMensagem = "A saída do material " & funNumero(parcdMaterial) & " em " & TextoData(pardtMovimento) &
                              " deixaria negativo o saldo de movimentos posteriores (menor saldo " & Format(vlMenor, "#,##0.0000") & ")."
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' Valida o valor da saída: o valor em estoque do material na data cobre a quantidade pelo
        ''' custo médio. parMensagem recebe o motivo quando não cobre.
        ''' </summary>
        Public Function funValidaValorFinanceiroMaterial_MovimentoSaida(ByVal parcdAlmoxarifado As Object, ByVal parcdMaterial As Object, ByVal pardtMovimento As Object,
                                                                        ByVal parQuantidade As Object, ByRef parMensagem As String) As Boolean
            Dim vlData As Object = funData(pardtMovimento)
            If vlData Is Nothing Then vlData = Today
            parMensagem = ""
            Dim vlRecordset As DAORecordset = Nothing
            If Not supCreateRecordsetParametros("SELECT sldQuantidade, sldValor, vlCustoMedio FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdMaterial = @p1 AND dtMovimento < @p2" &
                                                " ORDER BY dtMovimento DESC, nrLancamento DESC LIMIT 1",
                                                vlRecordset, funNumero(parcdAlmoxarifado), funNumero(parcdMaterial), CDate(vlData).AddDays(1)) Then Return False
            If vlRecordset.EOF Then
                vlRecordset.Close()
                Return True
            End If
            Dim vlQtdeSaldo As Decimal = funDecimalValor(vlRecordset("sldQuantidade").Value)
            Dim vlValorSaldo As Decimal = funDecimalValor(vlRecordset("sldValor").Value)
            Dim vlCusto As Decimal = funDecimalValor(vlRecordset("vlCustoMedio").Value)
            vlRecordset.Close()
            Dim vlQuantidade As Decimal = Math.Abs(funDecimalTexto(parQuantidade))
            Dim vlValorSaida As Decimal = Math.Round(vlQuantidade * vlCusto, 2)
            ' A saída de todo o saldo leva todo o valor; a parcial não pode levar mais do que há.
            If vlQuantidade < vlQtdeSaldo AndAlso vlValorSaida > vlValorSaldo Then
                parMensagem = "O valor da saída do material " & funNumero(parcdMaterial) & " (" & Format(vlValorSaida, "#,##0.00") &
                              ") é maior que o valor em estoque (" & Format(vlValorSaldo, "#,##0.00") & ")."
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' Valida o estorno de uma entrada: sem a quantidade do lançamento, o saldo do material na data
        ''' e o dos movimentos posteriores não ficam negativos. Mostra o motivo (parFuncionalidade: "o
        ''' estorno da ...") quando ficariam.
        ''' </summary>
        Public Function funValidaSaldoMaterial_MovimentoEntrada(ByVal parcdAlmoxarifado As Object, ByVal parcdMaterial As Object, ByVal pardtMovimento As Object,
                                                                ByVal parnrLancamento As Object, ByVal parFuncionalidade As String, ByVal parQuantidade As Object) As Boolean
            Dim vlQuantidade As Decimal = Math.Abs(funDecimalTexto(parQuantidade))
            Dim vlSaldo As Decimal = funProcuraQtdeSaldoData(parcdAlmoxarifado, parcdMaterial, pardtMovimento)
            Dim vlMenor As Decimal = Math.Min(vlSaldo, MenorSaldoPosterior(parcdAlmoxarifado, parcdMaterial, pardtMovimento))
            If vlMenor - vlQuantidade < 0 Then
                supSMsgBox("Não é possível " & Trim(parFuncionalidade) & ": o saldo do material " & funNumero(parcdMaterial) &
                           " ficaria negativo (saldo " & Format(vlMenor, "#,##0.0000") & ", quantidade " & Format(vlQuantidade, "#,##0.0000") & ").",
                           MsgBoxStyle.Exclamation)
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' Valida o estorno da entrada de um lote: o saldo do lote (ou de todos os lotes do lançamento,
        ''' sem lote informado) cobre a quantidade a tirar. Mostra o motivo quando não cobre.
        ''' </summary>
        Public Function funValidaSaldoLoteMaterial_MovimentoEntrada(ByVal parcdAlmoxarifado As Object, ByVal parcdMaterial As Object, ByVal pardtMovimento As Object,
                                                                    ByVal parnrLancamento As Object, ByVal parFuncionalidade As String,
                                                                    ByVal parLote As Object, ByVal pardtValidade As Object, ByVal parQuantidade As Object) As Boolean
            Dim vlcdAlmoxarifado As Integer = funNumero(parcdAlmoxarifado)
            Dim vlcdMaterial As Integer = funNumero(parcdMaterial)
            Dim vlLotes As New List(Of KeyValuePair(Of String, Decimal))
            Dim vlLote As String = funTexto(parLote)
            If vlLote = "" Then
                ' Os lotes que o lançamento trouxe, com a quantidade de cada um.
                Dim vlRecordset As DAORecordset = Nothing
                If Not supCreateRecordsetParametros("SELECT nrLote, SUM(qtdeMovimentada) AS qtde FROM MovimentoVencimento WHERE cdAlmoxarifado = @p0 AND cdMaterial = @p1 AND nrLancamento = @p2 GROUP BY nrLote",
                                                    vlRecordset, vlcdAlmoxarifado, vlcdMaterial, funNumero(parnrLancamento)) Then Return False
                Do While Not vlRecordset.EOF
                    vlLotes.Add(New KeyValuePair(Of String, Decimal)(funTexto(vlRecordset("nrLote").Value), funDecimalValor(vlRecordset("qtde").Value)))
                    vlRecordset.MoveNext()
                Loop
                vlRecordset.Close()
            Else
                vlLotes.Add(New KeyValuePair(Of String, Decimal)(vlLote, Math.Abs(funDecimalTexto(parQuantidade))))
            End If
            For Each vlItem As KeyValuePair(Of String, Decimal) In vlLotes
                Dim vlSaldo As Decimal = SaldoLote(vlcdAlmoxarifado, vlcdMaterial, vlItem.Key)
                If vlSaldo - Math.Abs(vlItem.Value) < 0 Then
                    supSMsgBox("Não é possível " & Trim(parFuncionalidade) & ": o saldo do lote " & vlItem.Key & " do material " & vlcdMaterial &
                               " ficaria negativo (saldo " & Format(vlSaldo, "#,##0.0000") & ").", MsgBoxStyle.Exclamation)
                    Return False
                End If
            Next
            Return True
        End Function

        ''' <summary>
        ''' Valida a saída dos lotes informados (glbTabMaterial: almoxarifado, material, lote,
        ''' quantidade): o saldo de cada lote cobre a quantidade. parMensagem recebe o motivo.
        ''' </summary>
        Public Function funValidaSaldoLoteMaterial_MovimentoSaida(ByVal parLotes As [AS].Comum.glbTabMaterial(), ByVal pardtMovimento As Object, ByRef parMensagem As String) As Boolean
            parMensagem = ""
            If parLotes Is Nothing Then Return True
            Dim vlTotais As New Dictionary(Of String, Decimal)
            For vlIndice As Integer = 1 To UBound(parLotes)
                Dim vlItem As [AS].Comum.glbTabMaterial = parLotes(vlIndice)
                If funTexto(vlItem.cdMaterial) = "" OrElse funTexto(vlItem.lote) = "" Then Continue For
                Dim vlChave As String = funNumero(vlItem.cdAlmoxarifado) & "|" & funNumero(vlItem.cdMaterial) & "|" & funTexto(vlItem.lote)
                Dim vlAtual As Decimal = 0
                vlTotais.TryGetValue(vlChave, vlAtual)
                vlTotais(vlChave) = vlAtual + Math.Abs(funDecimalTexto(vlItem.qtdeMaterial))
            Next
            For Each vlTotal As KeyValuePair(Of String, Decimal) In vlTotais
                Dim vlPartes() As String = vlTotal.Key.Split("|"c)
                Dim vlSaldo As Decimal = SaldoLote(CInt(vlPartes(0)), CInt(vlPartes(1)), vlPartes(2))
                If vlTotal.Value > vlSaldo Then
                    parMensagem = "Saldo insuficiente no lote " & vlPartes(2) & " do material " & vlPartes(1) & ": saldo " & Format(vlSaldo, "#,##0.0000") &
                                  ", quantidade " & Format(vlTotal.Value, "#,##0.0000") & "."
                    Return False
                End If
            Next
            Return True
        End Function

        ''' <summary>
        ''' Valida o estorno da entrada no local físico: o saldo do material no local cobre a
        ''' quantidade. Mostra o motivo quando não cobre.
        ''' </summary>
        Public Function funConsisteSaldoLocalFisicoMaterial(ByVal parcdAlmoxarifado As Object, ByVal parcdMaterial As Object, ByVal parcdLocalFisico As Object,
                                                            ByVal pardtMovimento As Object, ByVal parnrLancamento As Object, ByVal parFuncionalidade As String,
                                                            Optional ByVal parQuantidade As Object = Nothing) As Boolean
            Dim vlcdAlmoxarifado As Integer = funNumero(parcdAlmoxarifado)
            Dim vlcdMaterial As Integer = funNumero(parcdMaterial)
            Dim vlcdLocal As Integer = funNumero(parcdLocalFisico)
            Dim vlQuantidade As Decimal
            If parQuantidade Is Nothing Then
                ' A quantidade que o lançamento pôs no local.
                vlQuantidade = funDecimalValor(funValor("SELECT SUM(COALESCE(qtdeEntrada, 0) - COALESCE(qtdeSaida, 0)) FROM MovimentoLocalFisico" &
                                                        " WHERE cdAlmoxarifado = @p0 AND cdMaterial = @p1 AND cdLocalFisicoReduzido = @p2 AND nrLancamento = @p3",
                                                        vlcdAlmoxarifado, vlcdMaterial, vlcdLocal, funNumero(parnrLancamento)))
            Else
                vlQuantidade = funDecimalTexto(parQuantidade)
            End If
            Dim vlSaldo As Decimal = funDecimalValor(funValor("SELECT sldQuantidade FROM SaldoLocalFisico WHERE cdAlmoxarifado = @p0 AND cdMaterial = @p1 AND cdLocalFisicoReduzido = @p2",
                                                              vlcdAlmoxarifado, vlcdMaterial, vlcdLocal))
            If vlSaldo - Math.Abs(vlQuantidade) < 0 Then
                supSMsgBox("Não é possível " & Trim(parFuncionalidade) & ": o saldo do material " & vlcdMaterial & " no local físico " & vlcdLocal &
                           " ficaria negativo (saldo " & Format(vlSaldo, "#,##0.0000") & ").", MsgBoxStyle.Exclamation)
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' Implanta o saldo zero do material no almoxarifado (primeiro movimento, cdOperacao 0) quando
        ''' ele ainda não tem saldo, com a data do movimento; parnrLancamento recebe o lançamento criado
        ''' (ou o que já existia).
        ''' </summary>
        Public Function funImplantaMovtoSaldoZero(ByVal parcdAlmoxarifado As Object, ByVal parcdMaterial As Object, ByVal pardtMovimento As Object,
                                                  ByVal parControleVencimento As Object, ByRef parnrLancamento As Object) As Boolean
            Dim vlcdAlmoxarifado As Integer = funNumero(parcdAlmoxarifado)
            Dim vlcdMaterial As Integer = funNumero(parcdMaterial)
            Dim vlData As Object = funData(pardtMovimento)
            If vlData Is Nothing Then vlData = Today
            Try
                Dim vlExistente As Object = funValor("SELECT MIN(nrLancamento) FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdMaterial = @p1", vlcdAlmoxarifado, vlcdMaterial)
                If vlExistente IsNot Nothing Then
                    If funValor("SELECT 1 FROM Saldo WHERE cdAlmoxarifado = @p0 AND cdMaterial = @p1", vlcdAlmoxarifado, vlcdMaterial) Is Nothing Then
                        supExecutaParametros("INSERT INTO Saldo (cdAlmoxarifado, cdMaterial, sldQuantidade, sldValor, vlCustoMedio) VALUES (@p0, @p1, 0, 0, 0)", vlcdAlmoxarifado, vlcdMaterial)
                    End If
                    parnrLancamento = CLng(vlExistente)
                    Return True
                End If
                Dim vlnrLancamento As Long = funAtualizanrLancamento(1) + 1
                supExecutaParametros("INSERT INTO Movimento (nrLancamento, cdAlmoxarifado, cdMaterial, dtMovimento, cdOperacao, qtdeEntrada, qtdeSaida," &
                                     " vlCustoItem, vlCustoMedio, sldQuantidade, sldValor) VALUES (@p0, @p1, @p2, @p3, 0, 0, 0, 0, 0, 0, 0)",
                                     vlnrLancamento, vlcdAlmoxarifado, vlcdMaterial, CDate(vlData))
                If funValor("SELECT 1 FROM Saldo WHERE cdAlmoxarifado = @p0 AND cdMaterial = @p1", vlcdAlmoxarifado, vlcdMaterial) Is Nothing Then
                    supExecutaParametros("INSERT INTO Saldo (cdAlmoxarifado, cdMaterial, sldQuantidade, sldValor, vlCustoMedio, dtUltimoMovimento) VALUES (@p0, @p1, 0, 0, 0, @p2)",
                                         vlcdAlmoxarifado, vlcdMaterial, CDate(vlData))
                End If
                parnrLancamento = vlnrLancamento
                Return True
            Catch ex As Exception
                supSMsgBox("Erro na implantação do saldo do material " & vlcdMaterial & ":" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                Return False
            End Try
        End Function

#End Region

#Region "Lotes e locais físicos"

        ''' <summary>
        ''' A data de validade do lote como literal de data do comando (#mm/dd/aaaa#): a do lote já
        ''' cadastrado do material, ou a informada; NULL sem data. Com parTexto, a data como a tela
        ''' a mostra (dd/mm/aaaa, "" sem data).
        ''' </summary>
        Public Function funRetornaDataValidadeLote(ByVal parcdMaterial As Object, ByVal parLote As Object, ByVal pardtValidade As Object, ByVal parTexto As Boolean) As String
            Dim vlData As Object = funValor("SELECT MAX(dtValidade) FROM MaterialVencimento WHERE cdMaterial = @p0 AND nrLote = @p1",
                                            funNumero(parcdMaterial), funTexto(parLote))
            If vlData Is Nothing Then vlData = funData(pardtValidade)
            If vlData IsNot Nothing AndAlso CDate(vlData).Year < 1901 Then vlData = Nothing
            If parTexto Then Return If(vlData Is Nothing, "", Format(CDate(vlData), "dd/MM/yyyy"))
            If vlData Is Nothing Then Return "NULL"
            Return "#" & Format(CDate(vlData), "MM/dd/yyyy") & "#"
        End Function

        ''' <summary>
        ''' Natureza do local físico: "S" sintético (tem subníveis, não recebe material), "A"
        ''' analítico; "" quando o local não está cadastrado.
        ''' </summary>
        Public Function funProcuraNaturezaLocalFisico(ByVal parcdLocalFisico As Object) As String
            Dim vlNatureza As Object = funValor("SELECT COALESCE(inNatureza, 'A') FROM LocalFisico WHERE cdLocalFisicoReduzido = @p0", funNumero(parcdLocalFisico))
            If vlNatureza Is Nothing Then Return ""
            Return UCase(Left(funTexto(vlNatureza) & "A", 1))
        End Function

        ''' <summary>A natureza do local físico ("S", "A" ou "" quando não cadastrado).</summary>
        Public Function funRetornaNaturezaLocalFisico(ByVal parcdLocalFisico As Object) As String
            Return funProcuraNaturezaLocalFisico(parcdLocalFisico)
        End Function

        ''' <summary>
        ''' Guarda o lançamento gravado nos itens do material (para a contabilização do acerto).
        ''' </summary>
        Public Sub subPreencheNumeroLancamentoMaterial(ByRef parMaterial() As typMaterialRequisicao, ByVal parcdMaterial As Object, ByVal parnrLancamento As Object)
            If parMaterial Is Nothing Then Exit Sub
            For vlIndice As Integer = 1 To UBound(parMaterial)
                If funNumero(parMaterial(vlIndice).cdMaterial) = funNumero(parcdMaterial) Then
                    parMaterial(vlIndice).nrLancamento = CStr(funNumero(parnrLancamento))
                End If
            Next
        End Sub

#End Region

#Region "Numeração"

        ''' <summary>
        ''' Reserva parQuantidade números de lançamento do movimento e devolve o número anterior ao
        ''' primeiro reservado (o chamador soma 1 antes de cada uso).
        ''' </summary>
        Public Function funAtualizanrLancamento(ByVal parQuantidade As Object) As Long
            Dim vlQuantidade As Long = Math.Max(0L, CLng(Val(CStr(If(parQuantidade, 0)))))
            Dim vlMaior As Object = funValor("SELECT GREATEST(COALESCE((SELECT MAX(nrLancamento) FROM Movimento), 0), COALESCE((SELECT MAX(nrLancamento) FROM MovimentoEstorno), 0))")
            Dim vlMaiorMovimento As Long = If(vlMaior Is Nothing, 0L, CLng(vlMaior))
            supExecutaParametros("INSERT INTO ControleLancamento (idControle, nrUltimoLancamento) SELECT 1, @p0 WHERE NOT EXISTS (SELECT 1 FROM ControleLancamento WHERE idControle = 1)", vlMaiorMovimento)
            Dim vlRetorno As Object = funValor("UPDATE ControleLancamento SET nrUltimoLancamento = GREATEST(nrUltimoLancamento, @p0) + @p1 WHERE idControle = 1 RETURNING nrUltimoLancamento - @p1",
                                               vlMaiorMovimento, vlQuantidade)
            Return If(vlRetorno Is Nothing, vlMaiorMovimento, CLng(vlRetorno))
        End Function

        ''' <summary>
        ''' Próximo número da requisição do almoxarifado (geral ou por ano, conforme o parâmetro).
        ''' Com o número informado, confere que ele ainda não existe. Devolve "" (e o motivo em
        ''' parMensagem) quando não há número válido.
        ''' </summary>
        Public Function funProximaRequisicao(ByVal parcdAlmoxarifado As Object, ByVal pardtMovimento As Object, ByRef parnrRequisicao As Object, ByRef parMensagem As Object) As String
            parMensagem = ""
            Dim vlInformado As String = funTexto(parnrRequisicao)
            If vlInformado <> "" AndAlso Val(vlInformado) > 0 Then
                Dim vlNumero As String = If(glbinRequisicaoGeral OrElse vlInformado.Contains("/"), vlInformado, vlInformado & "/" & AnoDocumento(pardtMovimento))
                If funValor("SELECT 1 FROM Requisicao WHERE cdAlmoxarifado = @p0 AND nrRequisicao = @p1", funNumero(parcdAlmoxarifado), vlNumero) IsNot Nothing Then
                    parMensagem = "A requisição " & vlNumero & " já está cadastrada."
                    Return ""
                End If
                Return Split(vlInformado, "/")(0)
            End If
            Return CStr(ProximoNumero("RQ", parcdAlmoxarifado, pardtMovimento, glbinRequisicaoGeral,
                                      "SELECT nrRequisicao FROM Requisicao WHERE (@p0 = 0 OR cdAlmoxarifado = @p0)"))
        End Function

        ''' <summary>Próximo número do recibo de entrega do almoxarifado.</summary>
        Public Function funProximoRecibo(ByVal parcdAlmoxarifado As Object, ByVal pardtMovimento As Object) As String
            Return CStr(ProximoNumero("RE", parcdAlmoxarifado, pardtMovimento, glbinReciboGeral,
                                      "SELECT nrRecibo FROM Movimento WHERE (@p0 = 0 OR cdAlmoxarifado = @p0)"))
        End Function

        ''' <summary>Próximo número da transferência (saída) do almoxarifado.</summary>
        Public Function funProximaTransferencia2(ByVal parcdAlmoxarifado As Object, ByVal pardtMovimento As Object) As String
            Return CStr(ProximoNumero("TR", parcdAlmoxarifado, pardtMovimento, glbinTransferenciaGeral,
                                      "SELECT nrDocumento FROM Movimento WHERE cdOperacao = 5 AND (@p0 = 0 OR cdAlmoxarifado = @p0)"))
        End Function

        ''' <summary>Próximo número do acerto de inventário do almoxarifado.</summary>
        Public Function funProximoAcerto2(ByVal parcdAlmoxarifado As Object, ByVal pardtMovimento As Object) As String
            Return CStr(ProximoNumero("AC", parcdAlmoxarifado, pardtMovimento, glbinAcertoGeral,
                                      "SELECT nrDocumento FROM Movimento WHERE cdOperacao IN (8, 9) AND (@p0 = 0 OR cdAlmoxarifado = @p0)"))
        End Function

        ''' <summary>Próximo número da devolução de requisição do almoxarifado.</summary>
        Public Function funProximaDevRequisicao2(ByVal parcdAlmoxarifado As Object, ByVal pardtMovimento As Object) As String
            Return CStr(ProximoNumero("DR", parcdAlmoxarifado, pardtMovimento, glbinDevRequisicaoGeral,
                                      "SELECT nrDocumento FROM Movimento WHERE cdOperacao = 3 AND (@p0 = 0 OR cdAlmoxarifado = @p0)"))
        End Function

        ''' <summary>Próximo número do pedido de compra do almoxarifado (0: numeração de bens e obras).</summary>
        Public Function funProximoPedido2(ByVal parcdAlmoxarifado As Object, ByVal pardtEmissao As Object) As String
            Return CStr(ProximoNumero("PE", parcdAlmoxarifado, pardtEmissao, glbinPedidoGeral,
                                      "SELECT nrPedido FROM Pedido WHERE (@p0 = 0 OR cdAlmoxarifado = @p0)"))
        End Function

        ''' <summary>Próximo número da solicitação de transferência do almoxarifado solicitante.</summary>
        Public Function funProximaSolicitacao(ByVal parcdAlmoxarifado As Object, ByVal pardtSolicitacao As Object) As String
            Return CStr(ProximoNumero("ST", parcdAlmoxarifado, pardtSolicitacao, glbinTransferenciaGeral,
                                      "SELECT nrSolicitacao FROM SolicitacaoTransferencia WHERE (@p0 = 0 OR cdAlmoxarifadoSolicitante = @p0)"))
        End Function

        ''' <summary>
        ''' O próximo número do documento (tipo) do almoxarifado: um contador por tipo, almoxarifado e
        ''' ano (ano 0 e almoxarifado 0 na numeração geral), começado no maior número já gravado. Os
        ''' números por ano são gravados como "número/ano" pelas telas.
        ''' </summary>
        Private Function ProximoNumero(ByVal parTipo As String, ByVal parcdAlmoxarifado As Object, ByVal parData As Object, ByVal parGeral As Boolean,
                                       ByVal parSQLDocumentos As String) As Long
            Dim vlcdAlmoxarifado As Integer = If(parGeral, 0, funNumero(parcdAlmoxarifado))
            Dim vlAno As Integer = If(parGeral, 0, CInt(Val(AnoDocumento(parData))))
            If funValor("SELECT 1 FROM NumeracaoDocumento WHERE tpDocumento = @p0 AND cdAlmoxarifado = @p1 AND nrAno = @p2", parTipo, vlcdAlmoxarifado, vlAno) Is Nothing Then
                ' O maior número já gravado nos documentos (do ano, quando a numeração é por ano).
                Dim vlMaior As Long = 0
                Dim vlRecordset As DAORecordset = Nothing
                If supCreateRecordsetParametros(parSQLDocumentos, vlRecordset, vlcdAlmoxarifado) Then
                    Do While Not vlRecordset.EOF
                        Dim vlPartes() As String = funTexto(vlRecordset(0).Value).Split("/"c)
                        If vlAno = 0 OrElse (vlPartes.Length > 1 AndAlso Val(vlPartes(1)) = vlAno) Then
                            vlMaior = Math.Max(vlMaior, CLng(Val(vlPartes(0))))
                        End If
                        vlRecordset.MoveNext()
                    Loop
                    vlRecordset.Close()
                End If
                supExecutaParametros("INSERT INTO NumeracaoDocumento (tpDocumento, cdAlmoxarifado, nrAno, nrUltimo) SELECT @p0, @p1, @p2, @p3" &
                                     " WHERE NOT EXISTS (SELECT 1 FROM NumeracaoDocumento WHERE tpDocumento = @p0 AND cdAlmoxarifado = @p1 AND nrAno = @p2)",
                                     parTipo, vlcdAlmoxarifado, vlAno, vlMaior)
            End If
            Dim vlProximo As Object = funValor("UPDATE NumeracaoDocumento SET nrUltimo = nrUltimo + 1 WHERE tpDocumento = @p0 AND cdAlmoxarifado = @p1 AND nrAno = @p2 RETURNING nrUltimo",
                                               parTipo, vlcdAlmoxarifado, vlAno)
            Return If(vlProximo Is Nothing, 0L, CLng(vlProximo))
        End Function

        Private Function AnoDocumento(ByVal parData As Object) As String
            Dim vlData As Object = funData(parData)
            Return CStr(If(vlData Is Nothing, Today.Year, CDate(vlData).Year))
        End Function

#End Region

#Region "Auxiliares"

        ''' <summary>Decimal de um valor de tela ou de campo (texto com vírgula decimal, número, vazio = 0).</summary>
        Friend Function funDecimalTexto(ByVal parValor As Object) As Decimal
            If parValor Is Nothing OrElse TypeOf parValor Is DBNull Then Return 0
            If TypeOf parValor Is String Then
                Dim vlTexto As String = Trim(CStr(parValor))
                If vlTexto = "" Then Return 0
                Dim vlValor As Decimal
                If Decimal.TryParse(vlTexto, Globalization.NumberStyles.Number, New Globalization.CultureInfo("pt-BR"), vlValor) Then Return vlValor
                Return CDec(Val(vlTexto))
            End If
            Return Convert.ToDecimal(parValor)
        End Function

        Private Function DocumentoExcluido(ByVal parDocumento As Object) As String
            Dim vlTexto As String = funTexto(parDocumento)
            Return If(vlTexto = "0", "", vlTexto)
        End Function

        Private Function TextoData(ByVal parData As Object) As String
            Dim vlData As Object = funData(parData)
            Return If(vlData Is Nothing, funTexto(parData), Format(CDate(vlData), "dd/MM/yyyy"))
        End Function

        ''' <summary>O menor saldo dos movimentos do material depois da data (o saldo na data quando não há).</summary>
        Private Function MenorSaldoPosterior(ByVal parcdAlmoxarifado As Object, ByVal parcdMaterial As Object, ByVal pardtMovimento As Object) As Decimal
            Dim vlData As Object = funData(pardtMovimento)
            If vlData Is Nothing Then vlData = Today
            Dim vlSaldo As Decimal = funProcuraQtdeSaldoData(parcdAlmoxarifado, parcdMaterial, vlData)
            Dim vlMenor As Decimal = vlSaldo
            Dim vlRecordset As DAORecordset = Nothing
            If Not supCreateRecordsetParametros("SELECT COALESCE(qtdeEntrada, 0) - COALESCE(qtdeSaida, 0) FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdMaterial = @p1 AND dtMovimento >= @p2" &
                                                " ORDER BY dtMovimento, nrLancamento", vlRecordset, funNumero(parcdAlmoxarifado), funNumero(parcdMaterial), CDate(vlData).AddDays(1)) Then Return vlMenor
            Do While Not vlRecordset.EOF
                vlSaldo += funDecimalValor(vlRecordset(0).Value)
                vlMenor = Math.Min(vlMenor, vlSaldo)
                vlRecordset.MoveNext()
            Loop
            vlRecordset.Close()
            Return vlMenor
        End Function

        ''' <summary>Saldo atual do lote do material no almoxarifado (MaterialVencimento).</summary>
        Private Function SaldoLote(ByVal parcdAlmoxarifado As Integer, ByVal parcdMaterial As Integer, ByVal parLote As String) As Decimal
            Return funDecimalValor(funValor("SELECT SUM(sldQuantidade) FROM MaterialVencimento WHERE cdAlmoxarifado = @p0 AND cdMaterial = @p1 AND nrLote = @p2",
                                            parcdAlmoxarifado, parcdMaterial, parLote))
        End Function

        ''' <summary>O texto de um campo de tela (FormattedText das máscaras, Text dos demais) ou do próprio valor.</summary>
        Private Function CampoTexto(ByVal parCampo As Object) As Object
            If parCampo Is Nothing OrElse TypeOf parCampo Is String OrElse TypeOf parCampo Is Date Then Return parCampo
            Dim vlPropriedade As Reflection.PropertyInfo = parCampo.GetType().GetProperty("FormattedText")
            If vlPropriedade Is Nothing Then vlPropriedade = parCampo.GetType().GetProperty("Text")
            Return If(vlPropriedade Is Nothing, parCampo, vlPropriedade.GetValue(parCampo, Nothing))
        End Function

#End Region

    End Module

End Namespace
