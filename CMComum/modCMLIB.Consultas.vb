' Part of CMComum, the product's shared code: CM.Comum.modCMLIB (continued) — the look-ups of
' descriptions (country, state, city, organ, material, reason, report), the consistency checks
' (masks, references before a deletion, storeroom access and block date) and small conversions.
Imports System.Text.RegularExpressions
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary
Imports [AS].Comum
Imports [AS].Comum.modXLIB

Namespace Global.CM.Comum

    Partial Public Module modCMLIB

#Region "Consultas de descrição"

        ''' <summary>Primeiro valor da consulta (parâmetros @p0, @p1 ...) como texto; "" quando não há linha ou o valor é nulo.</summary>
        Private Function funValorConsulta(ByVal parSQL As String, ParamArray parValores() As Object) As String
            Return funTexto(funValor(parSQL, parValores))
        End Function

        ''' <summary>True quando a consulta traz alguma linha.</summary>
        Private Function funExisteConsulta(ByVal parSQL As String, ParamArray parValores() As Object) As Boolean
            Dim vlRecordset As DAORecordset = Nothing
            If Not supCreateRecordsetParametros(parSQL, vlRecordset, parValores) Then Return False
            Dim vlExiste As Boolean = Not vlRecordset.EOF
            vlRecordset.Close()
            Return vlExiste
        End Function

        ''' <summary>Nome do país ("" quando não cadastrado).</summary>
        Public Function funProcuranmPais(ByVal parcdPais As Object) As String
            Return funValorConsulta("SELECT nmPais FROM Pais WHERE cdPais = @p0", funNumero(parcdPais))
        End Function

        ''' <summary>Sigla da unidade da federação do país; com parNome, o nome dela ("" quando não cadastrada).</summary>
        Public Function funProcurasgUF(ByVal parcdPais As Object, ByVal parcdUF As Object, Optional ByVal parNome As Boolean = False) As String
            Return funValorConsulta("SELECT " & If(parNome, "nmUF", "sgUF") & " FROM UnidadeFederacao WHERE cdPais = @p0 AND cdUF = @p1", funNumero(parcdPais), funNumero(parcdUF))
        End Function

        ''' <summary>Nome da unidade da federação do país ("" quando não cadastrada).</summary>
        Public Function funProcuraNmUF(ByVal parcdPais As Object, ByVal parcdUF As Object) As String
            Return funProcurasgUF(parcdPais, parcdUF, True)
        End Function

        ''' <summary>Nome do município da UF do país ("" quando não cadastrado).</summary>
        Public Function funProcuraNmMunicipio(ByVal parcdPais As Object, ByVal parcdUF As Object, ByVal parcdMunicipio As Object) As String
            Return funValorConsulta("SELECT nmMunicipio FROM Municipio WHERE cdPais = @p0 AND cdUF = @p1 AND cdMunicipio = @p2", funNumero(parcdPais), funNumero(parcdUF), funNumero(parcdMunicipio))
        End Function

        ''' <summary>True quando o país está cadastrado.</summary>
        Public Function funConsistePais(ByVal parcdPais As Object) As Boolean
            If funNumero(parcdPais) = 0 Then Return False
            Return funExisteConsulta("SELECT cdPais FROM Pais WHERE cdPais = @p0", funNumero(parcdPais))
        End Function

        ''' <summary>True quando a unidade da federação pertence ao país e está cadastrada.</summary>
        Public Function funConsisteUF(ByVal parcdPais As Object, ByVal parcdUF As Object) As Boolean
            If funNumero(parcdPais) = 0 OrElse funNumero(parcdUF) = 0 Then Return False
            Return funExisteConsulta("SELECT cdUF FROM UnidadeFederacao WHERE cdPais = @p0 AND cdUF = @p1", funNumero(parcdPais), funNumero(parcdUF))
        End Function

        ''' <summary>
        ''' Descrição do órgão (Localizacao) pelo código reduzido, na estrutura do ano informado; sem
        ''' controle de órgão por ano (ano 0), a do ano mais recente (o cadastro grava o ano corrente).
        ''' </summary>
        Public Function funProcuraDsLocal(ByVal parcdLocalReduzido As Object, ByVal pardtAno As Object) As String
            Return funValorConsulta("SELECT dsLocalizacao FROM Localizacao WHERE cdLocalReduzido = @p0 AND (@p1 = 0 OR dtAno IN (@p1, 0)) ORDER BY dtAno DESC LIMIT 1",
                                    funNumero(parcdLocalReduzido), funNumero(pardtAno))
        End Function

        ''' <summary>Descrição do material ("" quando não cadastrado).</summary>
        Public Function funProcuradsMaterial(ByVal parcdMaterial As Object) As String
            Return funValorConsulta("SELECT dsMaterial FROM Produto WHERE cdMaterial = @p0", funNumero(parcdMaterial))
        End Function

        ''' <summary>Descrição do motivo de movimentação ("" quando não cadastrado).</summary>
        Public Function funProcuraDsMotivo(ByVal parcdMotivo As Object) As String
            Return funValorConsulta("SELECT dsMotivo FROM Motivo WHERE cdMotivo = @p0", funNumero(parcdMotivo))
        End Function

        ''' <summary>
        ''' Nome do leiaute de impressão do tipo de documento (R requisição, E recibo, T transferência
        ''' ...; Q é leiaute de etiqueta); "" quando não cadastrado.
        ''' </summary>
        Public Function funProcuraNmRelatorio(ByVal parcdRelatorio As Object, ByVal partpRelatorio As String) As String
            If UCase(Trim(partpRelatorio)) = "Q" Then
                Return funValorConsulta("SELECT nmRelatorio FROM ParametroEtiqueta WHERE cdRelatorio = @p0", funNumero(parcdRelatorio))
            End If
            Return funValorConsulta("SELECT nmRelatorio FROM ParametroRelatorioVariavel WHERE cdRelatorio = @p0 AND tpRelatorio = @p1", funNumero(parcdRelatorio), Trim(partpRelatorio))
        End Function

        ''' <summary>Nome do banco de dados (DATABASE=) de uma cadeia de conexão.</summary>
        Public Function funRetornaNomeBanco(ByVal parConnect As String) As String
            Dim vlAchou As Match = Regex.Match(If(parConnect, ""), "(?:^|;)\s*(?:DATABASE|Database|database|Initial Catalog)\s*=\s*([^;]*)", RegexOptions.IgnoreCase)
            Return If(vlAchou.Success, vlAchou.Groups(1).Value.Trim(), "")
        End Function

        ''' <summary>As colunas da tabela, em ordem, separadas por vírgula (para copiar linhas entre tabelas de mesma estrutura).</summary>
        Public Function funRetornaCamposTabela(ByVal parTabela As String) As String
            Dim vlRecordset As DAORecordset = Nothing
            Dim vlCampos As New List(Of String)
            If Not supCreateRecordsetParametros("SELECT column_name FROM information_schema.columns WHERE table_schema = current_schema() AND lower(table_name) = lower(@p0) ORDER BY ordinal_position",
                                                vlRecordset, Trim(parTabela)) Then Return ""
            Do While Not vlRecordset.EOF
                vlCampos.Add(CStr(vlRecordset(0).Value))
                vlRecordset.MoveNext()
            Loop
            vlRecordset.Close()
            Return String.Join(", ", vlCampos)
        End Function

        ''' <summary>
        ''' Número em formato americano para o texto de um comando SQL: ponto decimal e sem separador
        ''' de milhar (ex.: "1.234,56" → "1234.56").
        ''' </summary>
        Public Function funConvNumAmericano(ByVal parValor As Object) As String
            If parValor Is Nothing OrElse TypeOf parValor Is DBNull Then Return "0"
            If TypeOf parValor Is String Then
                Dim vlTexto As String = Trim(CStr(parValor))
                If vlTexto = "" Then Return "0"
                If vlTexto.Contains(",") Then vlTexto = vlTexto.Replace(".", "").Replace(",", ".")
                Return vlTexto
            End If
            Return Convert.ToDecimal(parValor).ToString(Globalization.CultureInfo.InvariantCulture)
        End Function

#End Region

#Region "Consistências"

        ''' <summary>True quando o usuário em uso tem acesso ao almoxarifado (PermissaoAlmoxarifado).</summary>
        Public Function funPermissaoAlmoxarifado(ByVal parcdAlmoxarifado As Object) As Boolean
            Return funExisteConsulta("SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado WHERE cdUsuario = @p0 AND cdAlmoxarifado = @p1", glbCdUsuario, funNumero(parcdAlmoxarifado))
        End Function

        ''' <summary>
        ''' True quando o almoxarifado aceita movimento na data: ela é posterior à data de bloqueio
        ''' (Almoxarifado.dtBloqueio, o último dia do último mês bloqueado, como a tela de bloqueio a
        ''' grava). Com parMensagem, a recusa é informada ao usuário.
        ''' </summary>
        Public Function funVerificaDtBloqueio(ByVal parcdAlmoxarifado As Object, ByVal pardtMovimento As Object, Optional ByVal parMensagem As Boolean = True) As Boolean
            Dim vlBloqueio As String = funValorConsulta("SELECT dtBloqueio FROM Almoxarifado WHERE cdAlmoxarifado = @p0", funNumero(parcdAlmoxarifado))
            If vlBloqueio = "" OrElse Not IsDate(pardtMovimento) Then Return True
            Dim vldtBloqueio As Date = CDate(vlBloqueio).Date
            If CDate(pardtMovimento).Date <= vldtBloqueio Then
                If parMensagem Then
                    supSMsgBox("Almoxarifado " & funNumero(parcdAlmoxarifado) & " bloqueado para movimentação até " & Format(vldtBloqueio, "dd/MM/yyyy") & ".", MsgBoxStyle.Exclamation)
                End If
                Return False
            End If
            Return True
        End Function

        ''' <summary>True quando algum almoxarifado ainda aceita movimento anterior à data (sem bloqueio ou bloqueado antes dela).</summary>
        Public Function funVerificaAlmoxarifadosLiberados(ByVal pardtBloqueio As Object) As Boolean
            Return funExisteConsulta("SELECT cdAlmoxarifado FROM Almoxarifado WHERE dtBloqueio IS NULL OR dtBloqueio < @p0", CDate(pardtBloqueio).Date)
        End Function

        ''' <summary>True quando a integração com a contabilidade (CP) está ativa no exercício.</summary>
        Public Function fugVerificaIntegracaoCP(ByVal pardtExercicio As Object) As Boolean
            Return funExisteConsulta("SELECT dtExercicio FROM ParametrosIntegracaoCMCP WHERE dtExercicio = @p0 AND idIntegracao = 2", funNumero(pardtExercicio))
        End Function

        ''' <summary>True quando a integração com a contabilidade (CP) está ativa em algum exercício.</summary>
        Public Function funNBCaspAtivoSemExercicio() As Boolean
            Return funExisteConsulta("SELECT dtExercicio FROM ParametrosIntegracaoCMCP WHERE idIntegracao = 2")
        End Function

        ''' <summary>
        ''' A licença do módulo de centros de custo por órgão: como toda verificação de licença neste
        ''' ambiente, é recusada.
        ''' </summary>
        Public Function fugLicencaLanleLio() As Boolean
            Return False
        End Function

        ''' <summary>True quando nenhum movimento usa o motivo (ele pode ser excluído).</summary>
        Public Function FunXRefMotivo(ByVal parcdMotivo As Object) As Boolean
            Return Not funExisteConsulta("SELECT cdMotivo FROM Movimento WHERE cdMotivo = @p0 LIMIT 1", funNumero(parcdMotivo))
        End Function

        ''' <summary>
        ''' True quando o fabricante não está vinculado a nenhum material (pode ser excluído); senão
        ''' informa o usuário.
        ''' </summary>
        Public Function funVerificaIntegridade(ByVal parcdFabricante As Object) As Boolean
            If funExisteConsulta("SELECT cdFabricante FROM FabricanteMaterial WHERE cdFabricante = @p0 LIMIT 1", funNumero(parcdFabricante)) Then
                supSMsgBox("Existe(m) material(is) vinculado(s) a este fabricante. Exclusão não permitida.", MsgBoxStyle.Exclamation)
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' True quando nenhum item do protocolo/patrimônio (PP) usa a classificação; sem a integração
        ''' com o PP, não há itens a verificar.
        ''' </summary>
        Public Function funPPXRefClassificacao(ByVal parcdClasseReduzido As Object) As Boolean
            If Not glbInIntegradoPP OrElse glbDataBaseODBCPP Is Nothing Then Return True
            Dim vlRecordset As DAORecordset = Nothing
            ' A base do PP não é a do programa: o código, numérico, vai no texto do comando.
            If Not supCreateRecordset("SELECT cdClassificacao FROM Item WHERE cdClassificacao = " & funNumero(parcdClasseReduzido), 0, glbDataBasePP, glbDataBaseODBCPP, 0, glbPlataformaPP, vlRecordset) Then Return False
            Dim vlLivre As Boolean = vlRecordset.EOF
            vlRecordset.Close()
            Return vlLivre
        End Function

        ''' <summary>
        ''' Bloqueia a tabela, na transação aberta, contra gravações de outros usuários até o fim da
        ''' transação (controle multiusuário). parDatabase Nothing é a base do programa.
        ''' </summary>
        Public Function funBloqueiaQualquerBanco(ByVal parDatabase As Object, ByVal parTabela As String) As Boolean
            If Not Regex.IsMatch(If(parTabela, ""), "^\w+$") Then Return False
            Try
                supExecutaParametros("LOCK TABLE " & parTabela & " IN SHARE ROW EXCLUSIVE MODE")
                Return True
            Catch ex As Exception
                supSMsgBox("Não foi possível bloquear a tabela " & parTabela & " para a gravação: " & ex.Message, MsgBoxStyle.Exclamation)
                Return False
            End Try
        End Function

#End Region

#Region "Máscaras"

        ''' <summary>A máscara digitada na tela (9 = dígito) no formato gravado nos parâmetros (# = dígito).</summary>
        Public Function funConverteMasc(ByVal parMascara As String) As String
            Return Trim(If(parMascara, "")).Replace("9", "#")
        End Function

        ''' <summary>
        ''' Consiste a máscara digitada (dígitos 9 separados por ponto, traço ou barra, até 23
        ''' posições); se inválida, informa e devolve o foco ao campo.
        ''' </summary>
        Public Function funConsisteMasc(ByVal parMascara As String, ByVal parCampo As Object) As Boolean
            Dim vlMascara As String = Trim(If(parMascara, ""))
            If vlMascara = "" Then Return True
            If vlMascara.Length > 23 OrElse Not Regex.IsMatch(vlMascara, "^9+([.\-/]9+)*$") Then
                supSMsgBox("Máscara inválida. Use 9 para cada dígito e ponto, traço ou barra entre os níveis (ex.: 99.999.99).", MsgBoxStyle.Exclamation)
                If parCampo IsNot Nothing Then supVoltaCampo(parCampo)
                Return False
            End If
            Return True
        End Function

        ''' <summary>True quando a tabela ainda não tem registros, e a máscara do seu código pode ser alterada.</summary>
        Public Function funPermiteAltMas(ByVal parTabela As String) As Boolean
            If Not Regex.IsMatch(If(parTabela, ""), "^\w+$") Then Return False
            Return Not funExisteConsulta("SELECT 1 FROM " & parTabela & " LIMIT 1")
        End Function

#End Region

    End Module

End Namespace
