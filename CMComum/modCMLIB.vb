' Part of CMComum, the product's shared code: CM.Comum.modCMLIB, the library of the materials control
' system shared by its programs — the global parameters (loaded from ParametrosGerais by
' fugCarregaParametrosGlobais), the entity's country, state and city lookups, the masks, and the
' checks the programs call.
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary
Imports [AS].Comum
Imports [AS].Comum.modXLIB

Namespace Global.CM.Comum

    Public Module modCMLIB

#Region "Parâmetros globais (ParametrosGerais)"

        ''' <summary>País da entidade (parâmetro cdPais).</summary>
        Public glbcdPais As Integer

        ''' <summary>Ano de trabalho da estrutura de órgãos (parâmetro dtAnoCorrente).</summary>
        Public glbdtAnoCorrente As Integer

        ''' <summary>Almoxarifado, órgão e projeto padrão (parâmetros cdAlmoxarifadoPadrao, cdOrgaoPadrao, cdProjetoPadrao).</summary>
        Public glbcdAlmoxarifadoPadrao As Integer
        Public glbcdOrgaoPadrao As Integer
        Public glbcdProjetoPadrao As Integer

        ''' <summary>Leiautes de impressão de cada documento (código do relatório variável/formulário).</summary>
        Public glbcdRequisicao As Integer
        Public glbcdRequisicaoBens As Integer
        Public glbcdRequisicaoObras As Integer
        Public glbcdRecibo As Integer
        Public glbcdDevRequisicao As Integer
        Public glbcdDevNota As Integer
        Public glbcdTransferencia As Integer
        Public glbcdAcerto As Integer
        Public glbcdPedido As Integer
        Public glbcdPedidoBens As Integer
        Public glbcdPedidoObras As Integer
        Public glbcdEtiquetaMaterial As Integer
        Public glbcdNotaRecebimento As Integer

        ''' <summary>Numeração única (geral) de cada documento, em vez de uma por almoxarifado.</summary>
        Public glbinRequisicaoGeral As Boolean
        Public glbinTransferenciaGeral As Boolean
        Public glbinPedidoGeral As Boolean
        Public glbinAcertoGeral As Boolean
        Public glbinDevRequisicaoGeral As Boolean
        Public glbinDevNotaGeral As Boolean
        Public glbinReciboGeral As Boolean
        Public glbinEntradaGeral As Boolean

        ''' <summary>Forma de impressão de cada documento (0 nenhuma, 1 relatório variável, 2 formulário).</summary>
        Public glbinImprimeRequisicao As TipoImpressaoMovimento
        Public glbinImprimeRecibo As TipoImpressaoMovimento
        Public glbinImprimeAcerto As TipoImpressaoMovimento
        Public glbinImprimeDevRequisicao As TipoImpressaoMovimento
        Public glbinImprimeDevNota As TipoImpressaoMovimento
        Public glbinImprimeTransferencia As TipoImpressaoMovimento
        Public glbinImprimePedido As TipoImpressaoMovimento
        Public glbinImprimeAplRequisicao As TipoImpressaoMovimento
        Public glbinImprimeAplRecibo As TipoImpressaoMovimento
        Public glbinImprimeNotaRecebimento As TipoImpressaoMovimento

        ''' <summary>Controle de acesso dos usuários por órgão requisitante (parâmetro inControlaUsuarioOrgao).</summary>
        Public glbInControlaUsuarioOrgao As Boolean

        ''' <summary>Entrega imediata habilitada (parâmetro inEntregaImediata).</summary>
        Public glbInEntregaImediata As Boolean

        ''' <summary>Aplicação do material informada no movimento (parâmetro inAplicacao).</summary>
        Public glbAplicacao As Boolean

        ''' <summary>Diferença tolerada entre o total informado e o calculado da nota (parâmetro vlArredondamentoNota).</summary>
        Public glbvlArredondamentoNota As Double

        ''' <summary>Máscaras das classificações de bens e de obras e dos locais físicos.</summary>
        Public glbMascClasseBens As String = ""
        Public glbMascClasseObras As String = ""
        Public glbMascLocalFisico As String = ""

#End Region

#Region "Integrações e bases de dados dos outros sistemas"

        ''' <summary>Integração com o AFcetil (parâmetro inIntegradoAF).</summary>
        Public glbParInIntegradoAF As Boolean

        ''' <summary>
        ''' Integrações com licitações (LC, como a camada AS a leu em glbSistema), patrimônio (PP), SP e
        ''' contabilidade (CP): estas três, ligadas quando a base do sistema está aberta.
        ''' </summary>
        Public glbinIntegradoLC As Boolean
        Public glbInIntegradoPP As Boolean
        Public glbInIntegradoSP As Boolean
        Public glbinIntegradoCP As Boolean

        Public glbDataBasePP As DAODatabase
        Public glbDataBaseODBCPP As DAODatabase
        Public glbPlataformaPP As Integer = 2
        Public glbDataBaseSP As DAODatabase
        Public glbDataBaseODBCSP As DAODatabase
        Public glbPlataformaSP As Integer = 2
        Public glbDatabaseCP As DAODatabase
        Public glbDataBaseODBCCP As DAODatabase

#End Region

#Region "Usuário"

        ''' <summary>Data e justificativa do estorno em curso (pedidas na tela de dados do estorno).</summary>
        Public glbDtEstorno As String = ""
        Public glbJustificativaEstorno As String = ""

        ''' <summary>Nome da entidade (parâmetro Entidade).</summary>
        Public glbnmPrefeitura As String = ""

        ''' <summary>Nome de acesso e nome completo do usuário em uso.</summary>
        Public glbnmUsuario As String = ""
        Public glbnmCompletoUsuario As String = ""

#End Region

#Region "Layout de formulários e etiquetas"

        ''' <summary>Campo em edição na tela de parâmetros do campo, e a operação pedida (ALTERA/EXCLUI).</summary>
        Public glbParametroCampo As typParametroCampo

        ''' <summary>Controle que recebe o cabeçalho alterado na tela de parâmetros do campo.</summary>
        Public glbControl As Object

        ''' <summary>Etiqueta só de nota fiscal (inclui os campos de identificação da nota).</summary>
        Public glbSoNota As Boolean

#End Region

        ''' <summary>
        ''' Carrega os parâmetros globais do sistema (ParametrosGerais) para as variáveis globais. Devolve
        ''' False quando a leitura falha (o erro é mostrado ao usuário).
        ''' </summary>
        Public Function fugCarregaParametrosGlobais() As Boolean
            Try
                If Not funLeParametrosGerais() Then Return False

                ' Entidade
                glbcdPais = funParametroNumero("cdPais")
                modXLIB.glbcdUF = funParametroNumero("cdUF")
                If modXLIB.glbPrefeitura Is Nothing Then modXLIB.glbPrefeitura = New clsPrefeitura
                modXLIB.glbPrefeitura.cdPais = glbcdPais
                modXLIB.glbPrefeitura.cdUF = modXLIB.glbcdUF
                modXLIB.glbPrefeitura.sgUF = UCase(Trim(funParametro("UF")))
                If modXLIB.glbPrefeitura.sgUF = "" AndAlso glbcdPais <> 0 AndAlso modXLIB.glbcdUF <> 0 Then
                    modXLIB.glbPrefeitura.sgUF = UCase(funProcurasgUF(glbcdPais, modXLIB.glbcdUF, False))
                End If
                glbnmPrefeitura = Trim(funParametro("Entidade"))
                Torravo.CM.modRotinas.glbGenericas.NomeCliente = glbnmPrefeitura

                ' Máscaras
                modXLIB.glbMascLocal = funParametro("dsMascaraLocalizacao")
                modXLIB.glbMascClasse = funParametro("dsMascaraClassificacao")
                glbMascClasseBens = funParametro("dsMascaraClassificacaoBens")
                glbMascClasseObras = funParametro("dsMascaraClassificacaoObras")
                glbMascLocalFisico = funParametro("dsMascaraLocalFisico")

                ' Órgão x ano e padrões
                modXLIB.glbInControlaOrgaoAno = funParametroLogico("inControlaOrgaoAno")
                modXLIB.glbinRequisicaoPendente = If(funParametroLogico("inRequisicaoPendente"), -1, 0)
                glbdtAnoCorrente = funParametroNumero("dtAnoCorrente")
                If glbdtAnoCorrente = 0 Then glbdtAnoCorrente = Year(Today)
                glbcdAlmoxarifadoPadrao = funParametroNumero("cdAlmoxarifadoPadrao")
                glbcdOrgaoPadrao = funParametroNumero("cdOrgaoPadrao")
                glbcdProjetoPadrao = funParametroNumero("cdProjetoPadrao")

                ' Leiautes de impressão
                glbcdRequisicao = funParametroNumero("cdRequisicao")
                glbcdRequisicaoBens = funParametroNumero("cdRequisicaoBens")
                glbcdRequisicaoObras = funParametroNumero("cdRequisicaoObras")
                glbcdRecibo = funParametroNumero("cdRecibo")
                glbcdDevRequisicao = funParametroNumero("cdDevRequisicao")
                glbcdDevNota = funParametroNumero("cdDevNota")
                glbcdTransferencia = funParametroNumero("cdTransferencia")
                glbcdAcerto = funParametroNumero("cdAcerto")
                glbcdPedido = funParametroNumero("cdPedido")
                glbcdPedidoBens = funParametroNumero("cdPedidoBens")
                glbcdPedidoObras = funParametroNumero("cdPedidoObras")
                glbcdEtiquetaMaterial = funParametroNumero("cdEtiquetaMaterial")
                glbcdNotaRecebimento = funParametroNumero("cdNotaRecebimento")

                ' Numeração geral dos documentos
                glbinRequisicaoGeral = funParametroLogico("inRequisicaoGeral")
                glbinTransferenciaGeral = funParametroLogico("inTransferenciaGeral")
                glbinPedidoGeral = funParametroLogico("inPedidoGeral")
                glbinAcertoGeral = funParametroLogico("inAcertoGeral")
                glbinDevRequisicaoGeral = funParametroLogico("inDevRequisicaoGeral")
                glbinDevNotaGeral = funParametroLogico("inDevNotaGeral")
                glbinReciboGeral = funParametroLogico("inReciboGeral")
                glbinEntradaGeral = funParametroLogico("inEntradaGeral")

                ' Forma de impressão dos documentos
                glbinImprimeRequisicao = CType(funParametroNumero("inImprimeRequisicao"), TipoImpressaoMovimento)
                glbinImprimeRecibo = CType(funParametroNumero("inImprimeRecibo"), TipoImpressaoMovimento)
                glbinImprimeAcerto = CType(funParametroNumero("inImprimeAcerto"), TipoImpressaoMovimento)
                glbinImprimeDevRequisicao = CType(funParametroNumero("inImprimeDevRequisicao"), TipoImpressaoMovimento)
                glbinImprimeDevNota = CType(funParametroNumero("inImprimeDevNota"), TipoImpressaoMovimento)
                glbinImprimeTransferencia = CType(funParametroNumero("inImprimeTransferencia"), TipoImpressaoMovimento)
                glbinImprimePedido = CType(funParametroNumero("inImprimePedido"), TipoImpressaoMovimento)
                glbinImprimeAplRequisicao = CType(funParametroNumero("inImprimeAplicacaoRequisicao"), TipoImpressaoMovimento)
                glbinImprimeAplRecibo = CType(funParametroNumero("inImprimeAplicacaoRecibo"), TipoImpressaoMovimento)
                glbinImprimeNotaRecebimento = CType(funParametroNumero("inImprimeNotaRecebimento"), TipoImpressaoMovimento)

                ' Regras do movimento
                glbInControlaUsuarioOrgao = funParametroLogico("inControlaUsuarioOrgao")
                glbInEntregaImediata = funParametroLogico("inEntregaImediata")
                glbAplicacao = funParametroLogico("inAplicacao")
                glbvlArredondamentoNota = Val(Replace(funParametro("vlArredondamentoNota"), ",", "."))

                ' Integrações
                glbParInIntegradoAF = funParametroLogico("inIntegradoAF")
                glbinIntegradoLC = modXLIB.glbSistema IsNot Nothing AndAlso modXLIB.glbSistema.IntegracaoLC.Integrado
                glbInIntegradoPP = glbDataBaseODBCPP IsNot Nothing
                glbInIntegradoSP = glbDataBaseODBCSP IsNot Nothing
                glbinIntegradoCP = glbDataBaseODBCCP IsNot Nothing
                glbPortaria42 = funParametroNumero("nrPortaria42")
                glbdsCaminhoCP = funTexto(funValor("SELECT MAX(dsCaminho) FROM ParametrosIntegracaoCMCP"))

                ' Os padrões do usuário (tela de parâmetros do usuário) valem sobre os gerais.
                If glbCdUsuario <> 0 Then glbPerfil.Inicializa(glbCdUsuario, "global")

                Return True

            Catch ex As Exception
                supSMsgBox("Erro ao carregar os parâmetros globais do sistema." & vbNewLine & supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
                Return False
            End Try
        End Function

        ''' <summary>Os parâmetros gerais lidos por último (chave sem espaços, sem distinção de maiúsculas).</summary>
        Private glfParametros As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        ''' <summary>Lê todos os parâmetros gerais (ParametrosGerais: dsChave, dsValor) de uma vez.</summary>
        Private Function funLeParametrosGerais() As Boolean
            Dim vlParametros As DAORecordset = Nothing
            If Not supCreateRecordsetParametros("SELECT dsChave, dsValor FROM ParametrosGerais", vlParametros) Then Return False
            glfParametros.Clear()
            Do While Not vlParametros.EOF
                Dim vlValor As Object = vlParametros("dsValor").Value
                glfParametros(Trim(CStr(vlParametros("dsChave").Value))) = If(vlValor Is Nothing OrElse TypeOf vlValor Is DBNull, "", Trim(CStr(vlValor)))
                vlParametros.MoveNext()
            Loop
            vlParametros.Close()
            Return True
        End Function

        ''' <summary>Valor de um parâmetro geral lido por funLeParametrosGerais ("" quando não existe).</summary>
        Private Function funParametro(ByVal parChave As String) As String
            Dim vlValor As String = Nothing
            If glfParametros.TryGetValue(Trim(parChave), vlValor) Then Return vlValor
            Return ""
        End Function

        ''' <summary>Valor numérico de um parâmetro (0 quando vazio).</summary>
        Private Function funParametroNumero(ByVal parChave As String) As Integer
            Return CInt(Val(funParametro(parChave)))
        End Function

        ''' <summary>Valor lógico de um parâmetro: gravado como -1/1 (ligado) ou 0 (desligado).</summary>
        Private Function funParametroLogico(ByVal parChave As String) As Boolean
            Dim vlValor As String = Trim(funParametro(parChave))
            If String.Equals(vlValor, "True", StringComparison.OrdinalIgnoreCase) Then Return True
            Return Val(vlValor) <> 0
        End Function

    End Module

End Namespace
