' Stands in for AS.Comum.modPROCURA of the maker's shared library: look-ups of one value by its
' key in the materials tables (descriptions of classifications, departments, projects, units,
' materials, suppliers; a material's controls; balances of a lot or a physical place; a
' warehouse's movement date). New SQL takes the values as parameters; "" (or 0) when not found.
Imports System.Globalization
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary

Namespace Global.AS.Comum

    Public Module modPROCURA

        ''' <summary>
        ''' True when warehouse parCodigo is the transfer warehouse (Almoxarifado.inTransferencia
        ''' = -1), which takes no movement of its own; with parMensagem the user is told.
        ''' </summary>
        Public Function funAlmoxarifadoTransferencia(ByVal parCodigo As Object, Optional ByVal parMensagem As Boolean = False) As Boolean
            Dim locChave As Object = modXLIB.ChaveNumerica(parCodigo)
            If locChave Is Nothing Then Return False
            Dim locValor As Object = modXLIB.ValorConsulta("SELECT inTransferencia FROM Almoxarifado WHERE cdAlmoxarifado = @p0", locChave)
            Dim locTransferencia As Boolean = locValor IsNot Nothing AndAlso Val(locValor) <> 0
            If locTransferencia AndAlso parMensagem Then
                supSMsgBox("O almoxarifado " & CStr(locChave) & " é o almoxarifado de transferência e não pode ser utilizado nesta operação.", vbExclamation)
            End If
            Return locTransferencia
        End Function

        ''' <summary>Classification code (without mask) of the class of material parMaterial.</summary>
        Public Function funProcuraClassificacaoMaterial(ByVal parMaterial As Object) As String
            Dim locChave As Object = modXLIB.ChaveNumerica(parMaterial)
            If locChave Is Nothing Then Return ""
            Dim locRs As DAORecordset = Nothing
            If Not supCreateRecordsetParametros("SELECT tpMaterial, cdClasseReduzido FROM Produto WHERE cdMaterial = @p0", locRs, locChave) Then Return ""
            If locRs.EOF OrElse locRs("cdClasseReduzido").Value Is Nothing Then Return ""
            Return modXLIB.TextoConsulta("SELECT cdClassificacao FROM " & TabelaClassificacao(locRs("tpMaterial").Value) & " WHERE cdClasseReduzido = @p0", CLng(locRs("cdClasseReduzido").Value))
        End Function

        ''' <summary>The classification table of a material type: 2 goods, 3 works, else consumption.</summary>
        Private Function TabelaClassificacao(parTipo As Object) As String
            Select Case CInt(Val(If(TypeOf parTipo Is DBNull, 1, parTipo)))
                Case 2 : Return "Classificacao_Bens"
                Case 3 : Return "Classificacao_Obras"
                Case Else : Return "Classificacao"
            End Select
        End Function

        ''' <summary>
        ''' Full description (dsMaterial) of material parMaterial (daMaterial when it has none), when it
        ''' is of type parTipo (1 consumption, 2 goods, 3 works; 0 any); "" when it is not.
        ''' </summary>
        Public Function funProcuraDsProduto(ByVal parMaterial As Object, Optional ByVal parTipo As Object = 1) As String
            Dim locChave As Object = modXLIB.ChaveNumerica(parMaterial)
            If locChave Is Nothing Then Return ""
            Dim locRs As DAORecordset = Nothing
            If Not supCreateRecordsetParametros("SELECT dsMaterial, daMaterial FROM Produto WHERE cdMaterial = @p0 AND (@p1 = 0 OR tpMaterial = @p1)", locRs, locChave, CInt(Val(If(parTipo, 0)))) Then Return ""
            If locRs.EOF Then Return ""
            Dim locDs As Object = locRs("dsMaterial").Value
            If TypeOf locDs Is DBNull OrElse Trim(CStr(locDs)) = "" Then locDs = locRs("daMaterial").Value
            Return If(TypeOf locDs Is DBNull, "", RTrim(CStr(locDs)))
        End Function

        ''' <summary>Description of project parCodigo.</summary>
        Public Function funProcuraDsProjeto(ByVal parCodigo As Object) As String
            Return modXLIB.DescricaoPorCodigo("SELECT dsProjeto FROM Projeto WHERE cdProjeto = @p0", parCodigo)
        End Function

        ''' <summary>Description of unit of measure parCodigo.</summary>
        Public Function funProcuraDsUnidadeMedida(ByVal parCodigo As Object) As String
            Return modXLIB.DescricaoPorCodigo("SELECT dsUnidadeMedida FROM UnidadeMedida WHERE cdUnidadeMedida = @p0", parCodigo)
        End Function

        ''' <summary>Abbreviation of unit of measure parCodigo.</summary>
        Public Function funProcuraSgUnidadeMedida(ByVal parCodigo As Object) As String
            Return modXLIB.DescricaoPorCodigo("SELECT sgUnidadeMedida FROM UnidadeMedida WHERE cdUnidadeMedida = @p0", parCodigo)
        End Function

        ''' <summary>Abbreviation of the unit of measure of material parMaterial.</summary>
        Public Function funProcuraSgUnidadeMedidaMaterial(ByVal parMaterial As Object) As String
            Return modXLIB.DescricaoPorCodigo("SELECT U.sgUnidadeMedida FROM Produto P INNER JOIN UnidadeMedida U ON U.cdUnidadeMedida = P.cdUnidadeMedida WHERE P.cdMaterial = @p0", parMaterial)
        End Function

        ''' <summary>Name of supplier parCodigo.</summary>
        Public Function funProcuraNmFornecedor(ByVal parCodigo As Object) As String
            Return modXLIB.DescricaoPorCodigo("SELECT nmFornecedor FROM Fornecedor WHERE cdFornecedor = @p0", parCodigo)
        End Function

        ''' <summary>Type of material parMaterial (1 consumption, 2 goods, 3 works); 0 when not found.</summary>
        Public Function funProcuraTpMaterial(ByVal parMaterial As Object) As Integer
            Return CInt(If(ValorDoMaterial("SELECT tpMaterial FROM Produto WHERE cdMaterial = @p0", parMaterial), 0))
        End Function

        ''' <summary>True when material parMaterial is kept by physical place (Produto.inControleLocalFisico).</summary>
        Public Function funProcurainLocalFisico(ByVal parMaterial As Object) As Boolean
            Return Indicador("SELECT inControleLocalFisico FROM Produto WHERE cdMaterial = @p0", parMaterial)
        End Function

        ''' <summary>True when material parMaterial is kept by lot and expiry date (Produto.inControleVencimento).</summary>
        Public Function funProcurainVencimento(ByVal parMaterial As Object) As Boolean
            Return Indicador("SELECT inControleVencimento FROM Produto WHERE cdMaterial = @p0", parMaterial)
        End Function

        Private Function Indicador(parSQL As String, parMaterial As Object) As Boolean
            Dim locValor As Object = ValorDoMaterial(parSQL, parMaterial)
            Return locValor IsNot Nothing AndAlso Val(locValor) <> 0
        End Function

        ' The value parSQL gives for material parMaterial (@p0); Nothing when it is no code or not found.
        Private Function ValorDoMaterial(parSQL As String, parMaterial As Object) As Object
            Dim locChave As Object = modXLIB.ChaveNumerica(parMaterial)
            Return If(locChave Is Nothing, Nothing, modXLIB.ValorConsulta(parSQL, locChave))
        End Function

        ''' <summary>The physical place (reduced code) where material parMaterial is kept (Produto.cdLocalFisico); 0 when none.</summary>
        Public Function funProcuracdLocalFisicoReduzido(ByVal parMaterial As Object) As Integer
            Return CInt(Val(If(ValorDoMaterial("SELECT cdLocalFisico FROM Produto WHERE cdMaterial = @p0", parMaterial), 0)))
        End Function

        ''' <summary>Description of consumption classification parCodigo (without mask).</summary>
        Public Function funProcuradsClassificacao(ByVal parCodigo As Object) As String
            Return DescricaoClassificacao("Classificacao", parCodigo)
        End Function

        ''' <summary>Description of goods classification parCodigo (without mask).</summary>
        Public Function funProcuradsClassificacaoBens(ByVal parCodigo As Object) As String
            Return DescricaoClassificacao("Classificacao_Bens", parCodigo)
        End Function

        ''' <summary>Description of works classification parCodigo (without mask).</summary>
        Public Function funProcuradsClassificacaoObras(ByVal parCodigo As Object) As String
            Return DescricaoClassificacao("Classificacao_Obras", parCodigo)
        End Function

        Private Function DescricaoClassificacao(parTabela As String, parCodigo As Object) As String
            If parCodigo Is Nothing OrElse TypeOf parCodigo Is DBNull OrElse Trim(CStr(parCodigo)) = "" Then Return ""
            Return modXLIB.TextoConsulta("SELECT dsClassificacao FROM " & parTabela & " WHERE cdClassificacao = @p0", Trim(CStr(parCodigo)))
        End Function

        ''' <summary>Description of department parCodigo (without mask) of year parAno (when departments are kept per year).</summary>
        Public Function funProcuradsLocalizacao(ByVal parCodigo As Object, Optional ByVal parAno As Object = 0) As String
            If parCodigo Is Nothing OrElse TypeOf parCodigo Is DBNull OrElse Trim(CStr(parCodigo)) = "" Then Return ""
            Dim locAno As Integer = CInt(Val(If(TypeOf parAno Is DBNull, 0, If(parAno, 0))))
            If modXLIB.glbInControlaOrgaoAno AndAlso locAno <> 0 Then
                Return modXLIB.TextoConsulta("SELECT dsLocalizacao FROM Localizacao WHERE cdLocalizacao = @p0 AND dtAno = @p1", Trim(CStr(parCodigo)), locAno)
            End If
            Return modXLIB.TextoConsulta("SELECT dsLocalizacao FROM Localizacao WHERE cdLocalizacao = @p0", Trim(CStr(parCodigo)))
        End Function

        ''' <summary>The movement date (DataMovimento) of warehouse parAlmoxarifado (0: the goods and works movements), as dd/mm/yyyy; "" when it has none.</summary>
        Public Function funProcuraDtMovimento(ByVal parAlmoxarifado As Object) As String
            Dim locChave As Object = modXLIB.ChaveNumerica(parAlmoxarifado)
            If locChave Is Nothing Then locChave = 0L
            Dim locValor As Object = modXLIB.ValorConsulta("SELECT MAX(dtMovimento) FROM DataMovimento WHERE cdAlmoxarifado = @p0", locChave)
            If locValor Is Nothing Then Return ""
            Return CDate(locValor).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
        End Function

        ''' <summary>Quantity asked of material parMaterial in requisition parRequisicao of warehouse parAlmoxarifado.</summary>
        Public Function funProcuraQtdePedidaRequisicao(ByVal parAlmoxarifado As Object, ByVal parMaterial As Object, ByVal parRequisicao As Object) As Decimal
            Dim locAlmox As Object = modXLIB.ChaveNumerica(parAlmoxarifado)
            Dim locMaterial As Object = modXLIB.ChaveNumerica(parMaterial)
            If locAlmox Is Nothing OrElse locMaterial Is Nothing Then Return 0D
            Dim locValor As Object = modXLIB.ValorConsulta("SELECT SUM(qtdeRequisitada) FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdMaterial = @p1 AND nrDocumento = @p2 AND cdOperacao IN (1, 2, 11)",
                                                           locAlmox, locMaterial, Trim(CStr(If(parRequisicao, ""))))
            Return If(locValor Is Nothing, 0D, CDec(locValor))
        End Function

        ''' <summary>Balance of material parMaterial in physical place parLocalFisico (reduced code) of warehouse parAlmoxarifado.</summary>
        Public Function funProcuraQtdeSaldoLocalFisico(ByVal parAlmoxarifado As Object, ByVal parMaterial As Object, ByVal parLocalFisico As Object) As Decimal
            Dim locAlmox As Object = modXLIB.ChaveNumerica(parAlmoxarifado)
            Dim locMaterial As Object = modXLIB.ChaveNumerica(parMaterial)
            Dim locLocal As Object = modXLIB.ChaveNumerica(parLocalFisico)
            If locAlmox Is Nothing OrElse locMaterial Is Nothing OrElse locLocal Is Nothing Then Return 0D
            Dim locValor As Object = modXLIB.ValorConsulta("SELECT SUM(sldQuantidade) FROM SaldoLocalFisico WHERE cdAlmoxarifado = @p0 AND cdMaterial = @p1 AND cdLocalFisicoReduzido = @p2",
                                                           locAlmox, locMaterial, locLocal)
            Return If(locValor Is Nothing, 0D, CDec(locValor))
        End Function

        ''' <summary>Balance of lot parLote (expiring parValidade) of material parMaterial in warehouse parAlmoxarifado.</summary>
        Public Function funProcuraSaldoVencimento(ByVal parAlmoxarifado As Object, ByVal parMaterial As Object, ByVal parLote As Object, ByVal parValidade As Object) As Decimal
            Dim locAlmox As Object = modXLIB.ChaveNumerica(parAlmoxarifado)
            Dim locMaterial As Object = modXLIB.ChaveNumerica(parMaterial)
            If locAlmox Is Nothing OrElse locMaterial Is Nothing Then Return 0D
            Dim locLote As String = Trim(CStr(If(parLote, "")))
            Dim locValor As Object
            If parValidade IsNot Nothing AndAlso IsDate(parValidade) Then
                locValor = modXLIB.ValorConsulta("SELECT SUM(sldQuantidade) FROM MaterialVencimento WHERE cdAlmoxarifado = @p0 AND cdMaterial = @p1 AND nrLote = @p2 AND dtValidade = @p3",
                                                 locAlmox, locMaterial, locLote, CDate(parValidade).Date)
            Else
                locValor = modXLIB.ValorConsulta("SELECT SUM(sldQuantidade) FROM MaterialVencimento WHERE cdAlmoxarifado = @p0 AND cdMaterial = @p1 AND nrLote = @p2",
                                                 locAlmox, locMaterial, locLote)
            End If
            Return If(locValor Is Nothing, 0D, CDec(locValor))
        End Function

        ''' <summary>Next code of table parTabela: the largest parCampo plus one (1 for an empty table).</summary>
        Public Function funProximoCodigo(ByVal parTabela As String, ByVal parCampo As String) As Long
            Dim locValor As Object = modXLIB.ValorConsulta("SELECT MAX(" & parCampo & ") FROM " & parTabela)
            Return If(locValor Is Nothing, 0L, CLng(locValor)) + 1
        End Function

    End Module

End Namespace
