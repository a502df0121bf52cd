' Writing of one stock movement the way the movement screens of the first commit write it (the
' 34 columns of their INSERT INTO Movimento, the row of each physical location and of each lot),
' for the recordings that this program's controllers lack and are written here. New SQL, so
' values go as parameters. Balances of a material are then recalculated with
' CM.Comum.modRECALC.funRecalculaMovimento.
Imports SULibrary
Imports SULibrary.modSUSQL
Imports VBLibrary
Imports [AS].Comum
Imports CM.Comum

Friend Module modMovimentoGravacao

    ''' <summary>
    ''' Inserts one Movimento row under the next launch number and returns that number. Texts not
    ''' given are written as " " and numbers as 0, as the screens write them.
    ''' </summary>
    Friend Function funInsereMovimento(ByVal cdAlmoxarifado As Integer, ByVal cdOperacao As Integer, ByVal nrDocumento As String, ByVal cdMaterial As Integer,
                                       ByVal dtMovimento As Date, ByVal vlCustoMedio As Decimal, ByVal vlCustoItem As Decimal,
                                       ByVal qtdeEntrada As Decimal, ByVal qtdeSaida As Decimal,
                                       Optional ByVal cdMotivo As Integer = 0, Optional ByVal cdFornecedor As Integer = 0,
                                       Optional ByVal qtdeRequisitada As Decimal = 0, Optional ByVal qtdeFornecida As Decimal = 0,
                                       Optional ByVal qtdeDevolvida As Decimal = 0, Optional ByVal qtdeTransferida As Decimal = 0,
                                       Optional ByVal qtdeComprada As Decimal = 0, Optional ByVal vlPrecoUnitario As Decimal = 0,
                                       Optional ByVal nrNota As String = " ", Optional ByVal nrSerie As String = " ",
                                       Optional ByVal nrRequisicao As String = " ", Optional ByVal nrRecibo As String = " ",
                                       Optional ByVal cdAlmoxarifadoOrigem As Integer = 0, Optional ByVal cdAlmoxarifadoDestino As Integer = 0,
                                       Optional ByVal dtEmissao As Object = Nothing, Optional ByVal cdOrgaoReduzido As Integer = 0,
                                       Optional ByVal vlFornecido As Decimal = 0, Optional ByVal inAplicacaoImediata As Integer = 0) As Integer
        Dim nrLancamento As Integer = funProcuraProximoLancamento()
        supExecutaParametros("INSERT INTO Movimento (cdAlmoxarifado, cdOperacao, nrDocumento, cdFornecedor, cdMaterial, dtMovimento, nrLancamento, vlCustoMedio, vlCustoItem, cdMotivo," &
                             " qtdeRequisitada, qtdeFornecida, qtdeDevolvida, qtdeTransferida, qtdeComprada, vlPrecoUnitario, nrNota, nrSerie, nrRequisicao, nrRecibo," &
                             " cdAlmoxarifadoOrigem, cdAlmoxarifadoDestino, inIncideDesconto, inAplicacaoImediata, sldQuantidade, sldValor, dtEmissao, cdOrgaoReduzido," &
                             " qtdeEntrada, qtdeSaida, cdTqCombustivel, inIncideIPI, perIPI, vlFornecido)" &
                             " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16, @p17, @p18, @p19," &
                             " @p20, @p21, 0, @p22, 0, 0, @p23, @p24, @p25, @p26, 0, 0, 0, @p27)",
                             cdAlmoxarifado, cdOperacao, If(String.IsNullOrEmpty(nrDocumento), " ", nrDocumento), cdFornecedor, cdMaterial, dtMovimento.Date, nrLancamento,
                             vlCustoMedio, vlCustoItem, cdMotivo, qtdeRequisitada, qtdeFornecida, qtdeDevolvida, qtdeTransferida, qtdeComprada, vlPrecoUnitario,
                             If(String.IsNullOrEmpty(nrNota), " ", nrNota), If(String.IsNullOrEmpty(nrSerie), " ", nrSerie),
                             If(String.IsNullOrEmpty(nrRequisicao), " ", nrRequisicao), If(String.IsNullOrEmpty(nrRecibo), " ", nrRecibo),
                             cdAlmoxarifadoOrigem, cdAlmoxarifadoDestino, inAplicacaoImediata,
                             If(dtEmissao Is Nothing OrElse Not IsDate(dtEmissao), CObj(dtMovimento.Date), CObj(CDate(dtEmissao).Date)),
                             cdOrgaoReduzido, qtdeEntrada, qtdeSaida, vlFornecido)
        Return nrLancamento
    End Function

    ''' <summary>
    ''' The quantity of a launch at one physical location: its MovimentoLocalFisico row and the
    ''' location's balance (SaldoLocalFisico, created on an entry when missing).
    ''' </summary>
    Friend Sub subMovimentaLocalFisico(ByVal cdAlmoxarifado As Integer, ByVal cdMaterial As Integer, ByVal cdLocalFisico As Integer, ByVal dtMovimento As Date,
                                       ByVal nrLancamento As Integer, ByVal vlCusto As Decimal, ByVal qtde As Decimal, ByVal entrada As Boolean)
        Dim sinal As Decimal = If(entrada, 1D, -1D)
        If qtde = 0 OrElse cdLocalFisico = 0 Then Exit Sub
        supExecutaParametros("INSERT INTO MovimentoLocalFisico (cdAlmoxarifado, cdMaterial, cdLocalFisicoReduzido, dtMovimento, nrLancamento, vlCusto, qtdeEntrada, qtdeSaida, sldQuantidade)" &
                             " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, COALESCE((SELECT sldQuantidade FROM SaldoLocalFisico WHERE cdAlmoxarifado = @p0 AND cdMaterial = @p1 AND cdLocalFisicoReduzido = @p2), 0) + @p8)",
                             cdAlmoxarifado, cdMaterial, cdLocalFisico, dtMovimento.Date, nrLancamento, vlCusto, If(entrada, qtde, 0D), If(entrada, 0D, qtde), sinal * qtde)
        If supExecutaParametros("UPDATE SaldoLocalFisico SET sldQuantidade = sldQuantidade + @p0, sldValor = sldValor + @p1 WHERE cdAlmoxarifado = @p2 AND cdMaterial = @p3 AND cdLocalFisicoReduzido = @p4",
                                sinal * qtde, sinal * Math.Round(qtde * vlCusto, 2), cdAlmoxarifado, cdMaterial, cdLocalFisico) = 0 AndAlso entrada Then
            supExecutaParametros("INSERT INTO SaldoLocalFisico (cdAlmoxarifado, cdLocalFisicoReduzido, cdMaterial, sldQuantidade, sldValor) VALUES (@p0, @p1, @p2, @p3, @p4)",
                                 cdAlmoxarifado, cdLocalFisico, cdMaterial, qtde, Math.Round(qtde * vlCusto, 2))
        End If
    End Sub

    ''' <summary>
    ''' The quantity of a launch in one lot: the lot's balance (MaterialVencimento) and its
    ''' MovimentoVencimento row.
    ''' </summary>
    Friend Function funMovimentaLote(ByVal cdAlmoxarifado As Integer, ByVal cdMaterial As Integer, ByVal nrLote As String, ByVal dtValidade As Object, ByVal dtMovimento As Date,
                                     ByVal nrLancamento As Integer, ByVal qtde As Decimal, ByVal entrada As Boolean, ByVal cdOperacao As Integer) As Boolean
        Dim lote As New [AS].Comum.clsMaterialVencimento
        If qtde = 0 OrElse Trim(nrLote & "") = "" Then Return True
        If Not lote.Inicializa(CShort(cdAlmoxarifado), cdMaterial, UCase(nrLote)) Then Return False
        If IsDate(dtValidade) Then lote.dtValidade = CDate(dtValidade)
        lote.sldQuantidade = lote.sldQuantidade + If(entrada, qtde, -qtde)
        If Not lote.Grava() Then Return False
        supExecutaParametros("INSERT INTO MovimentoVencimento (cdAlmoxarifado, cdMaterial, nrLote, dtValidade, sldQuantidade, nrLancamento, dtMovimento, qtdeMovimentada, cdOperacao)" &
                             " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8)",
                             cdAlmoxarifado, cdMaterial, UCase(nrLote), If(IsDate(dtValidade), CObj(CDate(dtValidade)), DBNull.Value), lote.sldQuantidade,
                             nrLancamento, dtMovimento.Date, qtde, cdOperacao)
        Return True
    End Function

    ''' <summary>
    ''' Undoes a launch at its lots and physical locations, for its reversal: the lots get back what
    ''' it moved (an entry is taken off a lot that still exists, an exit put back), the locations'
    ''' balances too, and its MovimentoVencimento, MovimentoLoteLocal and MovimentoLocalFisico rows go.
    ''' </summary>
    Friend Function funEstornaLotesLocais(ByVal cdAlmoxarifado As Short, ByVal cdMaterial As Integer, ByVal nrLancamento As Integer, ByVal entrada As Boolean) As Boolean
        Dim rs As DAORecordset = Nothing
        If Not supCreateRecordsetParametros("SELECT nrLote, dtValidade, qtdeMovimentada FROM MovimentoVencimento WHERE cdAlmoxarifado = @p0 AND nrLancamento = @p1",
                                            rs, cdAlmoxarifado, nrLancamento) Then Return False
        While Not rs.EOF
            Dim lote As New [AS].Comum.clsMaterialVencimento
            If Not lote.Inicializa(cdAlmoxarifado, cdMaterial, rs("nrLote").Value) Then Return False
            If entrada Then
                lote.sldQuantidade -= CDec(rs("qtdeMovimentada").Value)
            Else
                lote.dtValidade = rs("dtValidade").Value
                lote.sldQuantidade += CDec(rs("qtdeMovimentada").Value)
            End If
            If (lote.ID > 0 OrElse Not entrada) AndAlso Not lote.Grava() Then Return False
            rs.MoveNext()
        End While
        rs.Close()
        supExecutaParametros("DELETE FROM MovimentoVencimento WHERE cdAlmoxarifado = @p0 AND nrLancamento = @p1", cdAlmoxarifado, nrLancamento)
        If Not funExcluiMovimentoLoteLocal(cdAlmoxarifado, cdMaterial, nrLancamento) Then Return False
        supExecutaParametros("UPDATE SaldoLocalFisico SET sldQuantidade = SaldoLocalFisico.sldQuantidade + M.qtdeSaida - M.qtdeEntrada," &
                             " sldValor = SaldoLocalFisico.sldValor + ROUND((M.qtdeSaida - M.qtdeEntrada) * M.vlCusto, 2)" &
                             " FROM MovimentoLocalFisico M WHERE M.nrLancamento = @p0 AND SaldoLocalFisico.cdAlmoxarifado = M.cdAlmoxarifado" &
                             " AND SaldoLocalFisico.cdMaterial = M.cdMaterial AND SaldoLocalFisico.cdLocalFisicoReduzido = M.cdLocalFisicoReduzido", nrLancamento)
        supExecutaParametros("DELETE FROM MovimentoLocalFisico WHERE nrLancamento = @p0", nrLancamento)
        Return True
    End Function

    ''' <summary>
    ''' Recalculates the material's balances from the date; shows the reason when it cannot.
    ''' </summary>
    Friend Function funRecalcula(ByVal cdAlmoxarifado As Integer, ByVal cdMaterial As Integer, ByVal dtMovimento As Date, ByVal parRotina As String) As Boolean
        Dim mensagem As String = ""
        If funRecalculaMovimento(cdAlmoxarifado, cdMaterial, dtMovimento, mensagem, False, parRotina) Then Return True
        If mensagem <> "" Then modSULIB.supSMsgBox(mensagem, MsgBoxStyle.Exclamation)
        Return False
    End Function

    ''' <summary>
    ''' Next document number "n/yyyy" of an operation in the storeroom and year, after the highest
    ''' one its movements carry.
    ''' </summary>
    Friend Function funProximoNumeroDocumento(ByVal cdAlmoxarifado As Integer, ByVal cdOperacao As Integer, ByVal ano As Integer) As String
        Dim rs As DAORecordset = Nothing
        Dim ultimo As Integer = 0
        If supCreateRecordsetParametros("SELECT DISTINCT nrDocumento FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdOperacao = @p1 AND nrDocumento LIKE @p2",
                                        rs, cdAlmoxarifado, cdOperacao, "%/" & ano) Then
            While Not rs.EOF
                ultimo = Math.Max(ultimo, CInt(Val(rs("nrDocumento").Value & "")))
                rs.MoveNext()
            End While
            rs.Close()
        End If
        Return (ultimo + 1) & "/" & ano
    End Function

End Module
