' Part of CMComum, the product's shared code: CM.Comum.modCMLIB (continued) — what the consultations
' and reports share: the user x requesting body (órgão) control, the date checks, the numbering of
' documents per year, the grid arrays filled from a query, and the detail windows of a material and
' of a supplier.
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary

Namespace Global.CM.Comum

    Partial Public Module modCMLIB

#Region "Usuário x órgão requisitante"

        ''' <summary>
        ''' Os órgãos (código reduzido) que o usuário em uso pode ver, como subconsulta para um IN do SQL
        ''' (UsuarioOrgao guarda o código da estrutura do órgão e o ano, 0 sem o controle por ano); com parAno, só os desse ano.
        ''' </summary>
        Public Function funUsuarioXOrgaoSQLF2(Optional ByVal parAno As String = "") As String
            Dim vlSQL As String = "(SELECT L.cdLocalReduzido FROM Localizacao L JOIN UsuarioOrgao U ON U.cdOrgao = L.cdLocalizacao AND U.dtAno = " & If([AS].Comum.modXLIB.glbInControlaOrgaoAno, "L.dtAno", "0") &
                                  " WHERE U.cdUsuario = " & CLng(glbCdUsuario)
            If Val(parAno) <> 0 Then vlSQL &= " AND L.dtAno = " & CLng(Val(parAno))
            Return vlSQL & ")"
        End Function

        ''' <summary>True quando o usuário pode imprimir os relatórios de todos os órgãos (UsuarioPermissao.inImpressaoTotal).</summary>
        Public Function funUsuarioXOrgaoInRelatorioTotal(Optional ByVal parMensagem As Boolean = False) As Boolean
            Return Val(funTexto(funValor("SELECT inImpressaoTotal FROM UsuarioPermissao WHERE cdUsuario = @p0", glbCdUsuario))) <> 0
        End Function

        ''' <summary>True quando o usuário pode consultar os dados de todos os órgãos (UsuarioPermissao.inConsultaTotal).</summary>
        Public Function funUsuarioXOrgaoInConsultaTotal(Optional ByVal parMensagem As Boolean = False) As Boolean
            Return Val(funTexto(funValor("SELECT inConsultaTotal FROM UsuarioPermissao WHERE cdUsuario = @p0", glbCdUsuario))) <> 0
        End Function

        ''' <summary>True quando o usuário tem acesso ao órgão (código reduzido) no ano.</summary>
        Public Function funUsuarioXOrgaoVerificaPermissao(ByVal parcdLocalReduzido As Object, ByVal parAno As Object) As Boolean
            Return funValor("SELECT L.cdLocalReduzido FROM Localizacao L JOIN UsuarioOrgao U ON U.cdOrgao = L.cdLocalizacao AND U.dtAno = " & If([AS].Comum.modXLIB.glbInControlaOrgaoAno, "L.dtAno", "0") &
                            " WHERE U.cdUsuario = @p0 AND L.cdLocalReduzido = @p1 AND L.dtAno IN (@p2, 0) LIMIT 1",
                            glbCdUsuario, CInt(Val(CStr(parcdLocalReduzido))), CInt(Val(CStr(parAno)))) IsNot Nothing
        End Function

        ''' <summary>
        ''' Condição (AND ...) que deixa, numa consulta de pedidos (tabela Pedido), só os pedidos cujas
        ''' requisições são todas de órgãos a que o usuário tem acesso.
        ''' </summary>
        Public Function funUsuarioXOrgaoSQLPedidoCompra() As String
            Return " AND NOT EXISTS (SELECT 1 FROM ItemPedido IPX JOIN Requisicao RQX ON RQX.cdAlmoxarifado = IPX.cdAlmoxarifado AND RQX.nrRequisicao = IPX.nrRequisicao" &
                   " WHERE IPX.cdAlmoxarifado = Pedido.cdAlmoxarifado AND IPX.nrPedido = Pedido.nrPedido" &
                   " AND RQX.cdLocalReduzido NOT IN " & funUsuarioXOrgaoSQLF2() & ")"
        End Function

        ''' <summary>True quando todas as requisições do pedido são de órgãos a que o usuário tem acesso.</summary>
        Public Function funUsuarioXOrgaoVerificaPermissaoPedidoRequisicao(ByVal parnrPedido As Object, ByVal parcdAlmoxarifado As Object) As Boolean
            Return funValor("SELECT IP.nrRequisicao FROM ItemPedido IP JOIN Requisicao RQ ON RQ.cdAlmoxarifado = IP.cdAlmoxarifado AND RQ.nrRequisicao = IP.nrRequisicao" &
                            " WHERE IP.nrPedido = @p0 AND (@p1 = 0 OR IP.cdAlmoxarifado = @p1) AND RQ.cdLocalReduzido NOT IN " & funUsuarioXOrgaoSQLF2() & " LIMIT 1",
                            Trim(CStr(parnrPedido)), CInt(Val(CStr(parcdAlmoxarifado)))) Is Nothing
        End Function

#End Region

#Region "Datas e numeração"

        ''' <summary>
        ''' Consiste o período dos dois campos de data: a data inicial não pode ser posterior à final. Se
        ''' for, informa, devolve o foco à data inicial e devolve True (os chamadores param em True).
        ''' </summary>
        Public Function funComparaData(ByVal parDataInicial As Object, ByVal parDataFinal As Object) As Boolean
            Dim vlInicial As Object = funData(funTextoCampo(parDataInicial))
            Dim vlFinal As Object = funData(funTextoCampo(parDataFinal))
            If vlInicial Is Nothing OrElse vlFinal Is Nothing Then Return False
            If CDate(vlInicial) > CDate(vlFinal) Then
                supSMsgBox("A data inicial não pode ser maior que a data final.", MsgBoxStyle.Exclamation)
                supVoltaCampo(parDataInicial)
                Return True
            End If
            Return False
        End Function

        ''' <summary>True quando o texto é um mês/ano válido (mm/aaaa); a mensagem da recusa é a de quem chama.</summary>
        Public Function funConsisteMesAno(ByVal parMesAno As String) As Boolean
            Return funValidaMesAno(parMesAno)
        End Function

        ''' <summary>True quando o texto é um mês/ano válido (mm/aaaa ou mmaaaa).</summary>
        Public Function funValidaMesAno(ByVal parMesAno As String) As Boolean
            Dim vlDigitos As String = New String(If(parMesAno, "").Where(Function(c) Char.IsDigit(c)).ToArray())
            If vlDigitos.Length <> 6 Then Return False
            Dim vlMes As Integer = CInt(vlDigitos.Substring(0, 2))
            Dim vlAno As Integer = CInt(vlDigitos.Substring(2))
            Return vlMes >= 1 AndAlso vlMes <= 12 AndAlso vlAno >= 1900
        End Function

        ''' <summary>O número do último dia do mês do ano (28 a 31), que os chamadores comparam com Day() e montam em dd/mm/aaaa.</summary>
        Public Function fugUltimoDiaMes(ByVal parMes As Integer, ByVal parAno As Integer) As Integer
            Return Date.DaysInMonth(parAno, parMes)
        End Function

        ''' <summary>
        ''' Consiste o número do documento conforme a numeração: geral (parGeral), só o número; por ano,
        ''' número/aaaa. Se não confere, informa o usuário.
        ''' </summary>
        Public Function funConsisteCampoNumeracaoAno(ByVal parNumero As String, ByVal parGeral As Boolean) As Boolean
            Dim vlNumero As String = Trim(If(parNumero, ""))
            If vlNumero = "" Then Return True
            Dim vlPartes() As String = vlNumero.Split("/"c)
            Dim vlOk As Boolean
            If parGeral Then
                vlOk = vlPartes.Length = 1 AndAlso IsNumeric(vlPartes(0))
            Else
                vlOk = vlPartes.Length = 2 AndAlso IsNumeric(vlPartes(0)) AndAlso vlPartes(1).Length = 4 AndAlso IsNumeric(vlPartes(1)) AndAlso CInt(vlPartes(1)) >= 1900
            End If
            If Not vlOk Then
                supSMsgBox("Número inválido. Informe " & If(parGeral, "somente o número do documento.", "o número do documento e o ano (número/aaaa)."), MsgBoxStyle.Exclamation)
            End If
            Return vlOk
        End Function

        ''' <summary>O texto de um campo de tela (Text), ou o próprio valor.</summary>
        Private Function funTextoCampo(ByVal parCampo As Object) As String
            If parCampo Is Nothing Then Return ""
            If TypeOf parCampo Is String OrElse TypeOf parCampo Is Date Then Return CStr(parCampo)
            Dim vlTexto As Object = Nothing
            Try
                vlTexto = CallByName(parCampo, "FormattedText", CallType.Get)
            Catch ex As Exception
                vlTexto = CallByName(parCampo, "Text", CallType.Get)
            End Try
            Return CStr(If(vlTexto, ""))
        End Function

#End Region

#Region "Grades preenchidas de uma consulta"

        ''' <summary>O valor da primeira das colunas da linha atual que existir na consulta (Nothing quando nenhuma).</summary>
        Friend Function funCampoRS(ByVal parRecordset As DAORecordset, ByVal ParamArray parNomes() As String) As Object
            For Each vlNome As String In parNomes
                For Each vlCampo As DAOField In parRecordset.Fields
                    If String.Equals(vlCampo.Name, vlNome, StringComparison.OrdinalIgnoreCase) Then
                        Return If(TypeOf vlCampo.Value Is DBNull, Nothing, vlCampo.Value)
                    End If
                Next
            Next
            Return Nothing
        End Function

        Private Function funFormataQuantidade(ByVal parValor As Object) As String
            If parValor Is Nothing Then Return ""
            Return Format(CDec(parValor), "#,##0.00######")
        End Function

        Private Function funFormataValor(ByVal parValor As Object) As String
            If parValor Is Nothing Then Return ""
            Return Format(CDec(parValor), "#,##0.00")
        End Function

        Private Function funUnidadeMedida(ByVal parRecordset As DAORecordset) As String
            Dim vlSigla As Object = funCampoRS(parRecordset, "sgUnidadeMedida", "dsUnidadeMedida")
            If vlSigla IsNot Nothing Then Return CStr(vlSigla)
            Dim vlCodigo As Object = funCampoRS(parRecordset, "cdUnidadeMedida")
            If vlCodigo Is Nothing Then Return ""
            Return funTexto(funValor("SELECT sgUnidadeMedida FROM UnidadeMedida WHERE cdUnidadeMedida = @p0", CInt(vlCodigo)))
        End Function

        ''' <summary>Preenche a grade de saldos por classificação (posição 0 em diante) com as linhas da consulta.</summary>
        Public Sub subMontaTrueGridClasse(ByVal parRecordset As DAORecordset, ByRef parClasses() As typClasseMaterial)
            Dim vlLista As New List(Of typClasseMaterial)
            Do While Not parRecordset.EOF
                vlLista.Add(New typClasseMaterial With {
                    .Classificacao = supEditaMascara(CStr(If(funCampoRS(parRecordset, "cdClassificacao"), "")), [AS].Comum.modXLIB.glbMascClasse),
                    .cdMaterial = CStr(If(funCampoRS(parRecordset, "cdClasseReduzido", "cdMaterial"), "")),
                    .dsUnidadeMedida = funUnidadeMedida(parRecordset),
                    .sldQuantidade = funFormataQuantidade(funCampoRS(parRecordset, "SaldoQtdade", "sldQuantidade")),
                    .sldValor = funFormataValor(funCampoRS(parRecordset, "SaldoValor", "sldValor"))})
                parRecordset.MoveNext()
            Loop
            parRecordset.Close()
            If vlLista.Count = 0 Then vlLista.Add(New typClasseMaterial)
            parClasses = vlLista.ToArray()
        End Sub

        ''' <summary>Preenche a grade de saldos por material (a partir da posição 1) com as linhas da consulta.</summary>
        Public Sub subMontaTrueGridMaterial(ByVal parRecordset As DAORecordset, ByRef parMateriais() As typSaldoMaterial)
            Dim vlLista As New List(Of typSaldoMaterial) From {New typSaldoMaterial}
            Do While Not parRecordset.EOF
                vlLista.Add(New typSaldoMaterial With {
                    .cdMaterial = CStr(If(funCampoRS(parRecordset, "cdMaterial"), "")),
                    .daMaterial = CStr(If(funCampoRS(parRecordset, "daMaterial", "dsMaterial"), "")),
                    .dsUnidadeMedida = funUnidadeMedida(parRecordset),
                    .sldQuantidade = funFormataQuantidade(funCampoRS(parRecordset, "SaldoQtdade", "sldQuantidade")),
                    .sldValor = funFormataValor(funCampoRS(parRecordset, "SaldoValor", "sldValor")),
                    .vlCustoMedio = If(funCampoRS(parRecordset, "vlCustoMedio") Is Nothing, "", Format(CDec(funCampoRS(parRecordset, "vlCustoMedio")), "#,##0.0000"))})
                parRecordset.MoveNext()
            Loop
            parRecordset.Close()
            parMateriais = vlLista.ToArray()
        End Sub

        ''' <summary>Preenche a grade de saldos por local físico (a partir da posição 1) com as linhas da consulta.</summary>
        Public Sub subMontaTGLocalFisico(ByVal parRecordset As DAORecordset, ByRef parLocais() As typLocalFisicoMaterial)
            Dim vlLista As New List(Of typLocalFisicoMaterial) From {New typLocalFisicoMaterial}
            Do While Not parRecordset.EOF
                vlLista.Add(New typLocalFisicoMaterial With {
                    .LocalFisico = supEditaMascara(CStr(If(funCampoRS(parRecordset, "cdLocalFisico"), "")), glbMascLocalFisico),
                    .sldQuantidade = funFormataQuantidade(funCampoRS(parRecordset, "SaldoQtdade", "sldQuantidade")),
                    .sldValor = funFormataValor(funCampoRS(parRecordset, "SaldoValor", "sldValor"))})
                parRecordset.MoveNext()
            Loop
            parRecordset.Close()
            parLocais = vlLista.ToArray()
        End Sub

        ''' <summary>
        ''' Acrescenta à grade de saldos por local físico, a partir da posição parIndice, os locais do
        ''' almoxarifado parcdAlmoxarifado com as linhas da consulta, uma por local (as linhas de um
        ''' mesmo local, uma por material, somadas; a descrição do local vem da tabela LocalFisico),
        ''' depois a linha do almoxarifado e a da unidade gestora (em branco quando parcdUnidadeGestora
        ''' é -1): quem a lê do fim para o início tem a unidade, o almoxarifado e os seus locais.
        ''' parIndice fica na posição seguinte à última preenchida, para o almoxarifado seguinte.
        ''' </summary>
        Public Sub subMontaTrueGridLocalFisico(ByVal parRecordset As DAORecordset, ByRef parLocais() As typLocalFisicoMaterial, ByVal parcdAlmoxarifado As Object,
                                               ByRef parIndice As Object, ByVal parcdUnidadeGestora As Object)
            Dim vlLista As New List(Of typLocalFisicoMaterial)(parLocais.Take(CInt(parIndice)))
            Dim vlSomas As New Dictionary(Of String, Decimal())
            Do While Not parRecordset.EOF
                Dim vlCodigo As String = CStr(If(funCampoRS(parRecordset, "cdLocalFisico"), ""))
                Dim vlQuantidade As Object = funCampoRS(parRecordset, "SaldoQtdade", "sldQuantidade")
                Dim vlValor As Object = funCampoRS(parRecordset, "SaldoValor", "sldValor")
                If vlSomas.ContainsKey(vlCodigo) AndAlso vlQuantidade IsNot Nothing Then
                    Dim vlSoma() As Decimal = vlSomas(vlCodigo)
                    vlSoma(0) += CDec(vlQuantidade) : vlSoma(1) += CDec(If(vlValor, 0D))
                    Dim vlIndice As Integer = vlLista.FindLastIndex(Function(l) l.LocalFisico IsNot Nothing AndAlso l.LocalFisico.StartsWith(supEditaMascara(vlCodigo, glbMascLocalFisico)))
                    Dim vlLinha As typLocalFisicoMaterial = vlLista(vlIndice)
                    vlLinha.sldQuantidade = funFormataQuantidade(vlSoma(0)) : vlLinha.sldValor = funFormataValor(vlSoma(1))
                    vlLista(vlIndice) = vlLinha
                Else
                    If vlQuantidade IsNot Nothing Then vlSomas(vlCodigo) = {CDec(vlQuantidade), CDec(If(vlValor, 0D))}
                    Dim vlDescricao As String = funTexto(funValor("SELECT dsLocalFisico FROM LocalFisico WHERE cdLocalFisico = @p0 LIMIT 1", vlCodigo))
                    vlLista.Add(New typLocalFisicoMaterial With {
                        .LocalFisico = supEditaMascara(vlCodigo, glbMascLocalFisico) & If(vlDescricao <> "", " - " & vlDescricao, ""),
                        .sldQuantidade = funFormataQuantidade(vlQuantidade),
                        .sldValor = funFormataValor(vlValor)})
                End If
                parRecordset.MoveNext()
            Loop
            parRecordset.Close()
            vlLista.Add(New typLocalFisicoMaterial With {.LocalFisico = "Almoxarifado: " & CStr(parcdAlmoxarifado) & " - " & [AS].Comum.modXLIB.funProcuraDsAlmoxarifado(parcdAlmoxarifado)})
            vlLista.Add(New typLocalFisicoMaterial With {.LocalFisico = If(CInt(parcdUnidadeGestora) = -1, "", "Unidade Gestora: " & CStr(parcdUnidadeGestora) & " - " & modCMUG.FunRetornaDsUnidadeGestora(parcdUnidadeGestora))})
            parLocais = vlLista.ToArray()
            parIndice = vlLista.Count
        End Sub

        ''' <summary>
        ''' Preenche a grade de consumo por material (a partir da posição 1) com as linhas da consulta:
        ''' requisitante, material, quantidades requisitada, entregue e devolvida e valor.
        ''' </summary>
        Public Sub subMontaTGConsumoMaterial(ByVal parRecordset As DAORecordset, ByRef parConsumo() As typConsumoMaterial, ByVal parOrdem As Object, ByVal parTipo As String)
            Dim vlLista As New List(Of typConsumoMaterial) From {New typConsumoMaterial}
            Do While Not parRecordset.EOF
                vlLista.Add(New typConsumoMaterial With {
                    .Requisitante = funRequisitante(parRecordset),
                    .cdMaterial = CStr(If(funCampoRS(parRecordset, "cdMaterial"), "")),
                    .daMaterial = CStr(If(funCampoRS(parRecordset, "daMaterial", "dsMaterial"), "")),
                    .dsUnidadeMedida = funUnidadeMedida(parRecordset),
                    .qtdeRequisitada = funFormataQuantidade(funCampoRS(parRecordset, "qtdeRequisitada", "QtdeRequis")),
                    .qtdeEntregue = funFormataQuantidade(funCampoRS(parRecordset, "qtdeEntregue", "qtdeFornecida", "QtdeFornec")),
                    .qtdeDevolvida = funFormataQuantidade(funCampoRS(parRecordset, "qtdeDevolvida", "QtdeDevol")),
                    .Valor = funFormataValor(funCampoRS(parRecordset, "Valor", "vlConsumo", "vlCustoItem"))})
                parRecordset.MoveNext()
            Loop
            parRecordset.Close()
            parConsumo = vlLista.ToArray()
        End Sub

        ''' <summary>Preenche a grade de consumo por classificação (a partir da posição 1) com as linhas da consulta.</summary>
        Public Sub subMontaTGConsumoClasse(ByVal parRecordset As DAORecordset, ByRef parConsumo() As typConsumoClasse, ByVal parOrdem As Object, ByVal parTipoMaterial As Short, ByVal parTipo As String)
            Dim vlMascara As String = funMascaraClassificacao(parTipoMaterial)
            Dim vlLista As New List(Of typConsumoClasse) From {New typConsumoClasse}
            Do While Not parRecordset.EOF
                vlLista.Add(New typConsumoClasse With {
                    .Requisitante = funRequisitante(parRecordset),
                    .Classificacao = supEditaMascara(CStr(If(funCampoRS(parRecordset, "cdClassificacao"), "")), vlMascara) & " - " & CStr(If(funCampoRS(parRecordset, "dsClassificacao"), "")),
                    .dsUnidadeMedida = funUnidadeMedida(parRecordset),
                    .qtdeRequisitada = funFormataQuantidade(funCampoRS(parRecordset, "qtdeRequisitada", "QtdeRequis")),
                    .qtdeEntregue = funFormataQuantidade(funCampoRS(parRecordset, "qtdeEntregue", "qtdeFornecida", "QtdeFornec")),
                    .qtdeDevolvida = funFormataQuantidade(funCampoRS(parRecordset, "qtdeDevolvida", "QtdeDevol")),
                    .Valor = funFormataValor(funCampoRS(parRecordset, "Valor", "vlConsumo", "vlCustoItem"))})
                parRecordset.MoveNext()
            Loop
            parRecordset.Close()
            parConsumo = vlLista.ToArray()
        End Sub

        ''' <summary>A máscara da classificação do tipo de material (1 consumo, 2 bens, 3 obras).</summary>
        Private Function funMascaraClassificacao(ByVal parTipoMaterial As Short) As String
            Select Case parTipoMaterial
                Case 2 : Return glbMascClasseBens
                Case 3 : Return glbMascClasseObras
                Case Else : Return [AS].Comum.modXLIB.glbMascClasse
            End Select
        End Function

        Private Function funRequisitante(ByVal parRecordset As DAORecordset) As String
            Dim vlCodigo As Object = funCampoRS(parRecordset, "cdLocalizacao")
            If vlCodigo Is Nothing Then Return ""
            Return supEditaMascara(CStr(vlCodigo), [AS].Comum.modXLIB.glbMascLocal) & " - " & CStr(If(funCampoRS(parRecordset, "dsLocalizacao"), ""))
        End Function

#End Region

    End Module

End Namespace
