' Part of CMComum, the product's shared code: CM.Comum.modNFeNFSE — the electronic invoices the
' suppliers send (NF-e of goods, NFS-e of services) as XML files: read into the screen's work
' tables with the problems found (críticas), imported into NFE/NFSE with their items, excluded,
' discarded, exported back to a file, and the link of the notes of purchase to them. The request
' of a validation at the tax authority (SEFAZ) is recorded with its answer; this installation has
' no connection to the SEFAZ web service, so a request stays without answer (not validated).
Imports System.Xml
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary

Namespace Global.CM.Comum

    ''' <summary>
    ''' The module keeps no state of its own: everything lives in the tables and in the caller's
    ''' críticas array. The Fug…Temporaria functions fill the screen's work tables (the caller names
    ''' them). fugImportaNFe and fugImportaNFSe copy one work row into NFE/NFSE. Exclusion and
    ''' discard refuse any document that a NotaFiscal row points to through FK_NFE or FK_NFSE. The
    ''' críticas array is 1-based throughout: AdicionaCritica, TemImpeditiva and GravaCriticas all
    ''' skip slot 0.
    ''' </summary>
    Public Module modNFeNFSE

#Region "Leitura dos arquivos"

        ''' <summary>
        ''' Lê o XML da NF-e (arquivo da pasta escolhida) para as tabelas de trabalho da tela: a nota,
        ''' os itens e as críticas. parCriticas recebe as críticas do arquivo (a partir do índice 1).
        ''' Arquivo ilegível ou incompleto entra só como crítica. False quando a gravação falha.
        ''' </summary>
        Public Function fugGravaNFeTemporaria(ByVal parArquivo As Object, ByVal parTabelaNFe As String, ByVal parTabelaItens As String,
                                              ByVal parTabelaVolumes As String, ByVal parTabelaCriticas As String, ByVal parSituacao As Object,
                                              ByVal parTipo As Object, ByRef parCriticas() As typCriticaNF) As Boolean
            ' CaminhoArquivo accepts a VB6File, a path text or Nothing. Nothing gives "", so
            ' GetFileName yields "" and the load in LeNota fails into an ARQUIVO_NAO_ABRE crítica
            ' instead of throwing here.
            Dim vlCaminho As String = CaminhoArquivo(parArquivo)
            Dim vlNome As String = IO.Path.GetFileName(vlCaminho)
            Try
                ' The number is taken before parsing so that an unreadable file still has its
                ' críticas written under a key. In that case no note row is inserted in
                ' parTabelaNFe.
                Dim vlPkid As Integer = ProximoPkid(parTabelaNFe)
                Dim vlXml As XmlDocument = Nothing
                ' LeNota finds infNFe at any depth and in any namespace, so both a bare NFe and
                ' one wrapped with its protocol are read. It also hands back the loaded document
                ' in vlXml, which is used for the protocol search and for the stored text.
                Dim vlInf As XmlNode = LeNota(vlCaminho, "infNFe", "NF-e", parCriticas, vlXml)
                ' When the file is not XML or has no infNFe, only the críticas are written, under
                ' vlPkid. The result is True unless writing them throws, which the Catch turns
                ' into False.
                If vlInf Is Nothing Then Return GravaCriticas(parTabelaCriticas, "FK_NFE", vlPkid, parCriticas)
                ' The Id attribute carries a letter prefix before the key, so keeping only the
                ' digits leaves the access key. A well-formed Id yields the 44 digits that the
                ' check below expects.
                Dim vlChave As String = New String(Atributo(vlInf, "Id").Where(Function(c) Char.IsDigit(c)).ToArray())
                ' Texto rewrites a slash path such as "ide/nNF" into local-name() steps, so the
                ' default NF-e namespace does not stop the match.
                Dim vlNumero As String = Texto(vlInf, "ide/nNF")
                Dim vlSerie As String = Texto(vlInf, "ide/serie")
                ' The two texts are joined because a file carries either dhEmi (date with time and
                ' offset) or dEmi (date only). DataXml keeps the first 10 characters, so a dhEmi
                ' value is cut to its yyyy-MM-dd part.
                Dim vlEmissao As Object = DataXml(If(Texto(vlInf, "ide/dhEmi"), "") & Texto(vlInf, "ide/dEmi"))
                ' An emitter has either a CNPJ or a CPF element, so the concatenation yields
                ' whichever one is present, or "" when neither is.
                Dim vlCnpj As String = Texto(vlInf, "emit/CNPJ") & Texto(vlInf, "emit/CPF")
                Dim vlRazao As String = Texto(vlInf, "emit/xNome")
                ' The products total (vProd), not the note total, goes into VL_TOTAL_PRODUTOS. A
                ' missing or unparsable value becomes 0.
                Dim vlTotal As Decimal = DecimalXml(Texto(vlInf, "total/ICMSTot/vProd"))
                ' The search starts at the document root because infProt sits beside infNFe, not
                ' inside it. A file without a protocol gives "".
                Dim vlProtocolo As String = Texto(vlXml.DocumentElement, ".//*[local-name()='infProt']/*[local-name()='nProt']")

                ' The completeness test comes first, and the check-digit test runs only when it
                ' passes. A short or missing key therefore produces one crítica (XML_INCOMPLETO),
                ' never both.
                If vlChave.Length <> 44 OrElse vlNumero = "" OrElse vlCnpj = "" OrElse vlEmissao Is Nothing Then
                    AdicionaCritica(parCriticas, enumCritica.XML_INCOMPLETO, "NF-e do arquivo " & vlNome & " incompleta (chave, número, emitente ou emissão).")
                ElseIf Not supCalculaDigitoModulo11(vlChave) Then
                    AdicionaCritica(parCriticas, enumCritica.erroSefaz236_ChavedeAcessoComDigitosVerificadoresdaChaveIncorretos, "Chave de acesso " & vlChave & " com dígito verificador incorreto.")
                End If
                ' The supplier is matched on digits only. An unknown emitter gets a Situacao
                ' crítica, which TemImpeditiva does not count as blocking, so the note can still
                ' be imported and linked once the supplier exists.
                Dim vlcdFornecedor As Object = FornecedorDocumento(vlCnpj)
                If vlcdFornecedor Is Nothing AndAlso vlCnpj <> "" Then
                    AdicionaCritica(parCriticas, enumCritica.Situacao, "Emitente " & vlCnpj & " - " & vlRazao & " não cadastrado como fornecedor.")
                End If

                ' The situation becomes ComCriticas when any blocking crítica is in parCriticas,
                ' including ones the caller passed in. Otherwise it is parSituacao, or
                ' paraImportacao when that is Nothing. The type defaults to 1, a missing emission
                ' date is written as DBNull, and DS_XML keeps the whole document so that export
                ' can rewrite the file.
                supExecutaParametros("INSERT INTO " & parTabelaNFe & " (PKID, NR_NFE, NR_NOTA_FISCAL, NR_SERIE_NOTA_FISCAL, NR_CPF_CNPJ_EMIT, NM_RAZAO_SOCIAL_EMIT, DT_EMISSAO," &
                                     " VL_TOTAL_PRODUTOS, NR_PROTOCOLO, NM_ARQUIVO, FK_NFE_TIPO, FK_NFE_NFSE_SITUACAO, CD_FORNECEDOR, DT_RECEBIMENTO, DS_XML)" &
                                     " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14)",
                                     vlPkid, vlChave, vlNumero, vlSerie, vlCnpj, vlRazao, If(vlEmissao, DBNull.Value), vlTotal, vlProtocolo, vlNome,
                                     CInt(Val(CStr(If(parTipo, 1)))), If(TemImpeditiva(parCriticas), CInt(enumSituacaoArquivoNF.ComCriticas), CInt(Val(CStr(If(parSituacao, enumSituacaoArquivoNF.paraImportacao))))),
                                     If(vlcdFornecedor, DBNull.Value), Now, vlXml.OuterXml)

                ' Items are numbered 1, 2, 3 in document order, from the det children directly
                ' under infNFe. Their own nItem attribute is not used.
                Dim vlItem As Integer = 0
                For Each vlDet As XmlNode In vlInf.SelectNodes("*[local-name()='det']")
                    vlItem += 1
                    ' Each item row points to vlPkid. Quantities and values go through DecimalXml,
                    ' so a missing number is stored as 0.
                    supExecutaParametros("INSERT INTO " & parTabelaItens & " (FK_NFE, NR_ITEM, CD_PRODUTO, DS_PRODUTO, CD_NCM, CD_CFOP, DS_UNIDADE, QT_PRODUTO, VL_UNITARIO, VL_TOTAL)" &
                                         " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9)",
                                         vlPkid, vlItem, Texto(vlDet, "prod/cProd"), Texto(vlDet, "prod/xProd"), Texto(vlDet, "prod/NCM"), Texto(vlDet, "prod/CFOP"),
                                         Texto(vlDet, "prod/uCom"), DecimalXml(Texto(vlDet, "prod/qCom")), DecimalXml(Texto(vlDet, "prod/vUnCom")), DecimalXml(Texto(vlDet, "prod/vProd")))
                Next
                ' Critiques are written after the note and its items. The whole array from index 1
                ' is written, including any entries the caller placed there before this call.
                Return GravaCriticas(parTabelaCriticas, "FK_NFE", vlPkid, parCriticas)
            Catch ex As Exception
                ' The error becomes a crítica in the caller's array, but it is not written to the
                ' críticas table here. The caller sees it only in parCriticas, alongside the
                ' message box and the False result.
                AdicionaCritica(parCriticas, enumCritica.INFRAESTRUTURA_BANCO_DADOS, "Erro na leitura do arquivo " & vlNome & ": " & ex.Message)
                supSMsgBox("Erro na leitura da NF-e do arquivo " & vlNome & ":" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                Return False
            End Try
        End Function

        ''' <summary>Lê o XML da NFS-e (padrão ABRASF) para as tabelas de trabalho da tela, como fugGravaNFeTemporaria.</summary>
        Public Function fugGravaNFSeTemporaria(ByVal parArquivo As Object, ByVal parTabelaNFSe As String, ByVal parTabelaCriticas As String,
                                               ByVal parSituacao As Object, ByVal parTipo As Object, ByRef parCriticas() As typCriticaNF) As Boolean
            ' The path and name are resolved as in fugGravaNFeTemporaria, so a Nothing argument
            ' ends as an ARQUIVO_NAO_ABRE crítica.
            Dim vlCaminho As String = CaminhoArquivo(parArquivo)
            Dim vlNome As String = IO.Path.GetFileName(vlCaminho)
            Try
                ' As for the NF-e, the key is reserved before parsing so that the críticas of an
                ' unreadable file have a value to point to.
                Dim vlPkid As Integer = ProximoPkid(parTabelaNFSe)
                Dim vlXml As XmlDocument = Nothing
                ' InfNfse is found at any depth and in any namespace, so a note inside a list or
                ' reply wrapper is read the same way as a bare one.
                Dim vlInf As XmlNode = LeNota(vlCaminho, "InfNfse", "NFS-e", parCriticas, vlXml)
                ' Without InfNfse, only the críticas are written and no row enters parTabelaNFSe.
                If vlInf Is Nothing Then Return GravaCriticas(parTabelaCriticas, "FK_NFSE", vlPkid, parCriticas)
                ' Numero is taken as a direct child of InfNfse, so the RPS Numero nested deeper is
                ' not picked up here.
                Dim vlNumero As String = Texto(vlInf, "Numero")
                ' The provider's Cnpj is used when present. When it is empty, the Cpf is taken
                ' instead, so the result holds exactly one document or "".
                Dim vlCnpj As String = Texto(vlInf, ".//*[local-name()='PrestadorServico']//*[local-name()='Cnpj']") &
                                       If(Texto(vlInf, ".//*[local-name()='PrestadorServico']//*[local-name()='Cnpj']") = "", Texto(vlInf, ".//*[local-name()='PrestadorServico']//*[local-name()='Cpf']"), "")
                ' RazaoSocial must be a direct child of PrestadorServico. A name found only in a
                ' deeper element gives "".
                Dim vlRazao As String = Texto(vlInf, ".//*[local-name()='PrestadorServico']/*[local-name()='RazaoSocial']")
                ' DataEmissao may carry a time part, and DataXml keeps only its first 10
                ' characters.
                Dim vlEmissao As Object = DataXml(Texto(vlInf, "DataEmissao"))
                ' The services value is searched anywhere below InfNfse in a Valores element. A
                ' missing value becomes 0.
                Dim vlValor As Decimal = DecimalXml(Texto(vlInf, ".//*[local-name()='Valores']/*[local-name()='ValorServicos']"))
                ' O tomador precisa ser a entidade (o CNPJ dela, quando informado nos parâmetros).
                Dim vlTomador As String = Texto(vlInf, ".//*[local-name()='TomadorServico']//*[local-name()='Cnpj']")
                ' The entity's CNPJ comes from ParametrosGerais (key nrCNPJ), reduced to digits.
                ' With no parameter the text is "" and the tomador check below is skipped.
                Dim vlEntidade As String = New String(modCMConsulta.funTexto(modCMConsulta.funValor("SELECT MAX(dsValor) FROM ParametrosGerais WHERE dsChave = 'nrCNPJ'")).Where(Function(c) Char.IsDigit(c)).ToArray())
                ' The tomador check runs only when the note is complete and both documents are
                ' known. A tomador without a Cnpj element is therefore never flagged.
                If vlNumero = "" OrElse vlCnpj = "" OrElse vlEmissao Is Nothing Then
                    AdicionaCritica(parCriticas, enumCritica.XML_INCOMPLETO, "NFS-e do arquivo " & vlNome & " incompleta (número, prestador ou emissão).")
                ElseIf vlEntidade <> "" AndAlso vlTomador <> "" AndAlso vlTomador <> vlEntidade Then
                    AdicionaCritica(parCriticas, enumCritica.CPF_CNPJ_TOMADOR_INFORMACAO_DIVERGENTE, "Tomador " & vlTomador & " da NFS-e " & vlNumero & " não é a entidade.")
                End If
                ' As for the NF-e, an unknown provider only warns (Situacao) and does not block
                ' the import.
                Dim vlcdFornecedor As Object = FornecedorDocumento(vlCnpj)
                If vlcdFornecedor Is Nothing AndAlso vlCnpj <> "" Then
                    AdicionaCritica(parCriticas, enumCritica.Situacao, "Prestador " & vlCnpj & " - " & vlRazao & " não cadastrado como fornecedor.")
                End If
                ' NFS-e has no item table. The RPS number and series are kept, and the situation
                ' follows the same blocking rule as the NF-e.
                supExecutaParametros("INSERT INTO " & parTabelaNFSe & " (PKID, NR_NFSE, CD_NFSE_VERIFICACAO, NR_CPF_CNPJ_PRESTADOR, DS_RAZAO_SOCIAL_PRESTADOR, DT_EMISSAO," &
                                     " VL_SERVICOS, NR_RPS, SERIE_RPS, NM_ARQUIVO, FK_NFSE_TIPO, FK_NFE_NFSE_SITUACAO, CD_FORNECEDOR, DT_RECEBIMENTO, DS_XML)" &
                                     " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14)",
                                     vlPkid, vlNumero, Texto(vlInf, "CodigoVerificacao"), vlCnpj, vlRazao, If(vlEmissao, DBNull.Value), vlValor,
                                     Texto(vlInf, ".//*[local-name()='IdentificacaoRps']/*[local-name()='Numero']"),
                                     Texto(vlInf, ".//*[local-name()='IdentificacaoRps']/*[local-name()='Serie']"), vlNome, CInt(Val(CStr(If(parTipo, 1)))),
                                     If(TemImpeditiva(parCriticas), CInt(enumSituacaoArquivoNF.ComCriticas), CInt(Val(CStr(If(parSituacao, enumSituacaoArquivoNF.paraImportacao))))),
                                     If(vlcdFornecedor, DBNull.Value), Now, vlXml.OuterXml)
                ' All críticas from index 1 are written under FK_NFSE = vlPkid.
                Return GravaCriticas(parTabelaCriticas, "FK_NFSE", vlPkid, parCriticas)
            Catch ex As Exception
                ' The error stays in parCriticas only and is not written to the table.
                AdicionaCritica(parCriticas, enumCritica.INFRAESTRUTURA_BANCO_DADOS, "Erro na leitura do arquivo " & vlNome & ": " & ex.Message)
                supSMsgBox("Erro na leitura da NFS-e do arquivo " & vlNome & ":" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                Return False
            End Try
        End Function

#End Region

#Region "Importação, exclusão, descarte, exportação"

        ''' <summary>
        ''' Importa a NF-e lida (linha parPkid das tabelas de trabalho) para NFE, com os itens e as
        ''' críticas, como importada (ou com críticas), pelo usuário e na data de hoje. Uma chave já
        ''' importada não entra de novo.
        ''' </summary>
        Public Function fugImportaNFe(ByVal parPkid As Object, ByVal parArquivo As String, ByVal parTabelaNFe As String, ByVal parTabelaItens As String,
                                      ByVal parTabelaVolumes As String, ByVal parnrSeqValidacao As Object, ByVal parTabelaCriticas As String) As Boolean
            ' Val of the text turns Nothing or a non-numeric value into 0, which matches no work
            ' row.
            Dim vlPkid As Integer = CInt(Val(CStr(If(parPkid, 0))))
            Try
                ' The key is read from the work row first so that a repeated import can be refused
                ' before anything is written.
                Dim vlChave As String = modCMConsulta.funTexto(modCMConsulta.funValor("SELECT NR_NFE FROM " & parTabelaNFe & " WHERE PKID = @p0", vlPkid))
                ' A key that is already in NFE blocks the import. A blank key skips this check.
                If vlChave <> "" AndAlso modCMConsulta.funValor("SELECT PKID FROM NFE WHERE NR_NFE = @p0", vlChave) IsNot Nothing Then
                    supSMsgBox("A NF-e " & vlChave & " já foi importada.", MsgBoxStyle.Exclamation)
                    Return False
                End If
                ' INSERT … SELECT copies the work row in one statement, and RETURNING PKID hands
                ' the new key to funValor. The CASE keeps ComCriticas and turns every other
                ' situation into NFImportada. For example, a row read as paraImportacao arrives as
                ' NFImportada, while one with a blocking crítica stays ComCriticas.
                Dim vlNovo As Object = modCMConsulta.funValor("INSERT INTO NFE (NR_NFE, NR_NOTA_FISCAL, NR_SERIE_NOTA_FISCAL, NR_CPF_CNPJ_EMIT, NM_RAZAO_SOCIAL_EMIT, DT_EMISSAO, VL_TOTAL_PRODUTOS," &
                                                              " NR_PROTOCOLO, NM_ARQUIVO, FK_NFE_TIPO, FK_NFE_NFSE_SITUACAO, CD_FORNECEDOR, DT_RECEBIMENTO, DS_XML, DT_IMPORTACAO, CD_USUARIO_IMPORTACAO)" &
                                                              " SELECT NR_NFE, NR_NOTA_FISCAL, NR_SERIE_NOTA_FISCAL, NR_CPF_CNPJ_EMIT, NM_RAZAO_SOCIAL_EMIT, DT_EMISSAO, VL_TOTAL_PRODUTOS," &
                                                              " NR_PROTOCOLO, NM_ARQUIVO, FK_NFE_TIPO, CASE WHEN FK_NFE_NFSE_SITUACAO = @p1 THEN @p1 ELSE @p2 END, CD_FORNECEDOR, DT_RECEBIMENTO, DS_XML, @p3, @p4" &
                                                              " FROM " & parTabelaNFe & " WHERE PKID = @p0 RETURNING PKID",
                                                              vlPkid, CInt(enumSituacaoArquivoNF.ComCriticas), CInt(enumSituacaoArquivoNF.NFImportada), Now, glbCdUsuario)
                ' Nothing comes back when the work row does not exist. Nothing has been inserted
                ' then, so the function stops without copying items or críticas.
                If vlNovo Is Nothing Then Return False
                ' Items and críticas are copied with the new NFE key in place of the work key. For
                ' this reason they must run after the header insert.
                supExecutaParametros("INSERT INTO NFE_ITEM (FK_NFE, NR_ITEM, CD_PRODUTO, DS_PRODUTO, CD_NCM, CD_CFOP, DS_UNIDADE, QT_PRODUTO, VL_UNITARIO, VL_TOTAL)" &
                                     " SELECT @p0, NR_ITEM, CD_PRODUTO, DS_PRODUTO, CD_NCM, CD_CFOP, DS_UNIDADE, QT_PRODUTO, VL_UNITARIO, VL_TOTAL FROM " & parTabelaItens & " WHERE FK_NFE = @p1",
                                     CInt(vlNovo), vlPkid)
                supExecutaParametros("INSERT INTO NFE_CRITICA (FK_NFE, CD_CRITICA, DS_CRITICA, FK_NFE_NFSE_CRITICA_PROCESSAMENTO)" &
                                     " SELECT @p0, CD_CRITICA, DS_CRITICA, FK_NFE_NFSE_CRITICA_PROCESSAMENTO FROM " & parTabelaCriticas & " WHERE FK_NFE = @p1", CInt(vlNovo), vlPkid)
                ' A validation request made by fugValidaSefaz on the work row is tied to the
                ' imported note here. A sequence of 0 or Nothing skips the link.
                If CInt(Val(CStr(If(parnrSeqValidacao, 0)))) <> 0 Then
                    supExecutaParametros("UPDATE NFE_VALIDACAO_SEFAZ SET FK_NFE = @p0 WHERE PKID = @p1", CInt(vlNovo), CInt(Val(CStr(parnrSeqValidacao))))
                End If
                Return True
            Catch ex As Exception
                ' parArquivo serves only to name the file in the message. A Nothing value shows an
                ' empty name.
                supSMsgBox("Erro na importação da NF-e do arquivo " & IO.Path.GetFileName(If(parArquivo, "")) & ":" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                Return False
            End Try
        End Function

        ''' <summary>Importa a NFS-e lida (linha parPkid da tabela de trabalho) para NFSE, com as críticas.</summary>
        Public Function fugImportaNFSe(ByVal parPkid As Object, ByVal parArquivo As String, ByVal parTabelaNFSe As String, ByVal parTabelaCriticas As String) As Boolean
            ' As in fugImportaNFe, an absent or non-numeric key becomes 0.
            Dim vlPkid As Integer = CInt(Val(CStr(If(parPkid, 0))))
            Try
                Dim vlRecordset As DAORecordset = Nothing
                ' Number and provider are read first because together they form the duplicate
                ' test. A missing work row ends with False and no message.
                If Not supCreateRecordsetParametros("SELECT NR_NFSE, NR_CPF_CNPJ_PRESTADOR FROM " & parTabelaNFSe & " WHERE PKID = @p0", vlRecordset, vlPkid) Then Return False
                If vlRecordset.EOF Then
                    vlRecordset.Close()
                    Return False
                End If
                Dim vlNumero As String = modCMConsulta.funTexto(vlRecordset(0).Value)
                Dim vlPrestador As String = modCMConsulta.funTexto(vlRecordset(1).Value)
                vlRecordset.Close()
                ' An NFS-e counts as already imported only when both the number and the provider
                ' document match. The same number from another provider is accepted.
                If modCMConsulta.funValor("SELECT PKID FROM NFSE WHERE NR_NFSE = @p0 AND NR_CPF_CNPJ_PRESTADOR = @p1", vlNumero, vlPrestador) IsNot Nothing Then
                    supSMsgBox("A NFS-e " & vlNumero & " do prestador " & vlPrestador & " já foi importada.", MsgBoxStyle.Exclamation)
                    Return False
                End If
                ' Same copy-and-return pattern as the NF-e import. A row with ComCriticas keeps
                ' that situation, and any other becomes NFImportada.
                Dim vlNovo As Object = modCMConsulta.funValor("INSERT INTO NFSE (NR_NFSE, CD_NFSE_VERIFICACAO, NR_CPF_CNPJ_PRESTADOR, DS_RAZAO_SOCIAL_PRESTADOR, DT_EMISSAO, VL_SERVICOS, NR_RPS, SERIE_RPS," &
                                                              " NM_ARQUIVO, FK_NFSE_TIPO, FK_NFE_NFSE_SITUACAO, CD_FORNECEDOR, DT_RECEBIMENTO, DS_XML, DT_IMPORTACAO, CD_USUARIO_IMPORTACAO)" &
                                                              " SELECT NR_NFSE, CD_NFSE_VERIFICACAO, NR_CPF_CNPJ_PRESTADOR, DS_RAZAO_SOCIAL_PRESTADOR, DT_EMISSAO, VL_SERVICOS, NR_RPS, SERIE_RPS," &
                                                              " NM_ARQUIVO, FK_NFSE_TIPO, CASE WHEN FK_NFE_NFSE_SITUACAO = @p1 THEN @p1 ELSE @p2 END, CD_FORNECEDOR, DT_RECEBIMENTO, DS_XML, @p3, @p4" &
                                                              " FROM " & parTabelaNFSe & " WHERE PKID = @p0 RETURNING PKID",
                                                              vlPkid, CInt(enumSituacaoArquivoNF.ComCriticas), CInt(enumSituacaoArquivoNF.NFImportada), Now, glbCdUsuario)
                If vlNovo Is Nothing Then Return False
                ' Only the críticas are copied, since NFS-e has no item table.
                supExecutaParametros("INSERT INTO NFSE_CRITICA (FK_NFSE, CD_CRITICA, DS_CRITICA, FK_NFE_NFSE_CRITICA_PROCESSAMENTO)" &
                                     " SELECT @p0, CD_CRITICA, DS_CRITICA, FK_NFE_NFSE_CRITICA_PROCESSAMENTO FROM " & parTabelaCriticas & " WHERE FK_NFSE = @p1", CInt(vlNovo), vlPkid)
                Return True
            Catch ex As Exception
                supSMsgBox("Erro na importação da NFS-e do arquivo " & IO.Path.GetFileName(If(parArquivo, "")) & ":" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                Return False
            End Try
        End Function

        ''' <summary>Exclui a NF-e importada (itens e críticas), quando nenhuma nota de compra a usa.</summary>
        Public Function fugExcluiNFe(ByVal parPkid As Object, Optional ByVal parTipo As Object = Nothing) As Boolean
            ' The NF-e also has items, so all three tables are cleared.
            Return Exclui("NFE", "NFE_CRITICA", "FK_NFE", parPkid, "NFE_ITEM")
        End Function

        ''' <summary>Exclui a NFS-e importada (e as críticas), quando nenhuma nota de compra a usa.</summary>
        Public Function fugExcluiNFSe(ByVal parPkid As Object, Optional ByVal parTipo As Object = Nothing) As Boolean
            ' An empty items name tells Exclui to skip the item delete.
            Return Exclui("NFSE", "NFSE_CRITICA", "FK_NFSE", parPkid, "")
        End Function

        ''' <summary>
        ''' parChave is both the column in NotaFiscal and the foreign-key column in the críticas and
        ''' items tables. The same name therefore drives the link check and the deletes.
        ''' </summary>
        Private Function Exclui(ByVal parTabela As String, ByVal parCriticas As String, ByVal parChave As String, ByVal parPkid As Object, ByVal parItens As String) As Boolean
            Dim vlPkid As Integer = CInt(Val(CStr(If(parPkid, 0))))
            Try
                ' A single linked purchase note is enough to refuse, and its number is shown.
                ' LIMIT 1 keeps the query to one row.
                Dim vlNota As Object = modCMConsulta.funValor("SELECT nrNota FROM NotaFiscal WHERE " & parChave & " = @p0 LIMIT 1", vlPkid)
                If vlNota IsNot Nothing Then
                    supSMsgBox("O documento está vinculado à nota de compra " & CStr(vlNota) & " e não pode ser excluído.", MsgBoxStyle.Exclamation)
                    Return False
                End If
                ' Children are deleted before the header, so no item or crítica row is left
                ' pointing at a removed PKID.
                If parItens <> "" Then supExecutaParametros("DELETE FROM " & parItens & " WHERE " & parChave & " = @p0", vlPkid)
                supExecutaParametros("DELETE FROM " & parCriticas & " WHERE " & parChave & " = @p0", vlPkid)
                ' A PKID that does not exist deletes nothing and still returns True.
                supExecutaParametros("DELETE FROM " & parTabela & " WHERE PKID = @p0", vlPkid)
                Return True
            Catch ex As Exception
                supSMsgBox("Erro na exclusão do documento:" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                Return False
            End Try
        End Function

        ''' <summary>Descarta a NF-e (não será usada), com o motivo, o usuário e a data.</summary>
        Public Function fugDescartaNFe(ByVal parPkid As Object, ByVal parcdMotivo As Object) As Boolean
            ' Same link rule as exclusion, but the row stays in place and only its situation and
            ' discard data change.
            Return Descarta("NFE", "FK_NFE", parPkid, parcdMotivo)
        End Function

        ''' <summary>Descarta a NFS-e (não será usada), com o motivo, o usuário e a data.</summary>
        Public Function fugDescartaNFSe(ByVal parPkid As Object, ByVal parcdMotivo As Object) As Boolean
            Return Descarta("NFSE", "FK_NFSE", parPkid, parcdMotivo)
        End Function

        ''' <summary>
        ''' Descarta shares the table and foreign-key names with Exclui and takes a reason code
        ''' instead of an items table.
        ''' </summary>
        Private Function Descarta(ByVal parTabela As String, ByVal parChave As String, ByVal parPkid As Object, ByVal parcdMotivo As Object) As Boolean
            Dim vlPkid As Integer = CInt(Val(CStr(If(parPkid, 0))))
            Try
                ' A document used by a purchase note cannot be discarded, just as it cannot be
                ' excluded.
                If modCMConsulta.funValor("SELECT nrNota FROM NotaFiscal WHERE " & parChave & " = @p0 LIMIT 1", vlPkid) IsNot Nothing Then
                    supSMsgBox("O documento está vinculado a uma nota de compra e não pode ser descartado.", MsgBoxStyle.Exclamation)
                    Return False
                End If
                ' A missing reason becomes 0. A PKID that does not exist updates nothing and still
                ' returns True.
                supExecutaParametros("UPDATE " & parTabela & " SET FK_NFE_NFSE_SITUACAO = @p0, DT_DESCARTE = @p1, CD_USUARIO_DESCARTE = @p2, CD_MOTIVO_DESCARTE = @p3 WHERE PKID = @p4",
                                     CInt(enumSituacaoArquivoNF.Descartada), Now, glbCdUsuario, CInt(Val(CStr(If(parcdMotivo, 0)))), vlPkid)
                Return True
            Catch ex As Exception
                supSMsgBox("Erro no descarte do documento:" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                Return False
            End Try
        End Function

        ''' <summary>Grava na pasta o XML da NF-e (ou NFS-e) importada, com o nome do arquivo original.</summary>
        Public Function fugExportaNFeNFSe(ByVal parPkid As Object, ByVal parPasta As String, ByVal parTipoDocumento As Object) As Boolean
            ' Only a type equal to enumTipoDocumento.NFSe selects NFSE. Nothing (which defaults to
            ' 1) and any other value select NFE.
            Dim vlNFSe As Boolean = CInt(Val(CStr(If(parTipoDocumento, 1)))) = enumTipoDocumento.NFSe
            Try
                Dim vlRecordset As DAORecordset = Nothing
                ' The third column is the document number and serves only as the fallback file
                ' name.
                If Not supCreateRecordsetParametros("SELECT NM_ARQUIVO, DS_XML, " & If(vlNFSe, "NR_NFSE", "NR_NFE") & " FROM " & If(vlNFSe, "NFSE", "NFE") & " WHERE PKID = @p0",
                                                    vlRecordset, CInt(Val(CStr(If(parPkid, 0))))) Then Return False
                ' A missing row ends with False and no message.
                If vlRecordset.EOF Then
                    vlRecordset.Close()
                    Return False
                End If
                Dim vlNome As String = modCMConsulta.funTexto(vlRecordset(0).Value)
                Dim vlXml As String = If(vlRecordset(1).Value Is Nothing, "", CStr(vlRecordset(1).Value))
                ' When no original name was stored, the key or number plus ".xml" is used.
                If vlNome = "" Then vlNome = modCMConsulta.funTexto(vlRecordset(2).Value) & ".xml"
                vlRecordset.Close()
                ' Without stored XML there is nothing to write, so the user is told and nothing is
                ' created on disk.
                If vlXml = "" Then
                    supSMsgBox("O XML do documento " & vlNome & " não está guardado.", MsgBoxStyle.Exclamation)
                    Return False
                End If
                Dim vlPasta As String = supLocalizaArquivo(If(parPasta, ""))
                ' CreateDirectory does nothing when the folder already exists, so the write below
                ' always has a folder.
                IO.Directory.CreateDirectory(vlPasta)
                ' The text is written as UTF-8 without a byte-order mark. A file of the same name
                ' in the folder is replaced.
                IO.File.WriteAllText(IO.Path.Combine(vlPasta, vlNome), vlXml, New Text.UTF8Encoding(False))
                Return True
            Catch ex As Exception
                supSMsgBox("Erro na exportação do documento:" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                Return False
            End Try
        End Function

#End Region

#Region "Validação na SEFAZ e críticas"

        ''' <summary>
        ''' Registra o pedido de validação da NF-e na SEFAZ; parnrSequencia recebe o número do pedido
        ''' (a resposta é lida por fugValidaXmlSefaz). Sem conexão com o serviço, o pedido fica sem
        ''' resposta.
        ''' </summary>
        Public Function fugValidaSefaz(ByVal parPkid As Object, ByRef parnrSequencia As Object) As Boolean
            Try
                ' The request row is tied to the work-table row (FK_NFE_TEMP). It is recorded at
                ' once with return code 0 and a fixed "not validated" message, since no answer can
                ' arrive. fugImportaNFe later moves the link to the imported note.
                Dim vlSequencia As Object = modCMConsulta.funValor("INSERT INTO NFE_VALIDACAO_SEFAZ (FK_NFE_TEMP, DT_SOLICITACAO, CD_USUARIO, CD_RETORNO, DS_RETORNO)" &
                                                                   " VALUES (@p0, @p1, @p2, 0, @p3) RETURNING PKID",
                                                                   CInt(Val(CStr(If(parPkid, 0)))), Now, glbCdUsuario, "Sem conexão com o serviço de consulta da SEFAZ: NF-e não validada.")
                ' parnrSequencia receives 0 when no row was created, so later lookups find no
                ' request.
                parnrSequencia = If(vlSequencia Is Nothing, 0, CInt(vlSequencia))
                ' True means only that the request was recorded, not that the note was validated.
                Return vlSequencia IsNot Nothing
            Catch ex As Exception
                supSMsgBox("Erro no pedido de validação da NF-e:" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                Return False
            End Try
        End Function

        ''' <summary>O código da resposta da SEFAZ ao pedido (0 quando sem resposta: não validada).</summary>
        Public Function fugValidaXmlSefaz(ByVal parnrSequencia As Object) As enumValidacaoSefaz
            ' A request that does not exist, or a sequence of 0, reads as code 0, the same as no
            ' answer.
            Dim vlRetorno As Object = modCMConsulta.funValor("SELECT CD_RETORNO FROM NFE_VALIDACAO_SEFAZ WHERE PKID = @p0", CInt(Val(CStr(If(parnrSequencia, 0)))))
            Return CType(If(vlRetorno Is Nothing, 0, CInt(vlRetorno)), enumValidacaoSefaz)
        End Function

        ''' <summary>A mensagem da resposta ao pedido de validação, para o registro da tela.</summary>
        Public Function fugRetiraMensagemXmlSefaz(ByVal parnrNFe As Object, ByVal parnrSequencia As Object) As String
            Dim vlMensagem As String = modCMConsulta.funTexto(modCMConsulta.funValor("SELECT DS_RETORNO FROM NFE_VALIDACAO_SEFAZ WHERE PKID = @p0", CInt(Val(CStr(If(parnrSequencia, 0))))))
            ' The result is "NF-e <number>: <message>", with a fixed text when the stored message
            ' is empty.
            Return "NF-e " & modCMConsulta.funTexto(parnrNFe) & ": " & If(vlMensagem = "", "sem resposta da SEFAZ.", vlMensagem)
        End Function

        ''' <summary>Dá por revista a crítica do tipo na NF-e (não impede mais o uso); True quando havia a crítica.</summary>
        Public Function fugRemoveCriticaNFe(ByVal parPkid As Object, ByVal parCritica As enumCritica) As Boolean
            ' All rows of that crítica type on the note are marked CodigoRevisado, not deleted.
            ' The result compares the affected row count with 0, so it is False when the note
            ' never had that crítica.
            Return supExecutaParametros("UPDATE NFE_CRITICA SET FK_NFE_NFSE_CRITICA_PROCESSAMENTO = @p0 WHERE FK_NFE = @p1 AND CD_CRITICA = @p2",
                                        CInt(enumCriticaArquivoNF.CodigoRevisado), CInt(Val(CStr(If(parPkid, 0)))), CInt(parCritica)) > 0
        End Function

        ''' <summary>Dá por revista a crítica do tipo na NFS-e; True quando havia a crítica.</summary>
        Public Function fugRemoveCriticaNFSe(ByVal parPkid As Object, ByVal parCritica As enumCritica) As Boolean
            ' Same rule as for the NF-e, applied to NFSE_CRITICA.
            Return supExecutaParametros("UPDATE NFSE_CRITICA SET FK_NFE_NFSE_CRITICA_PROCESSAMENTO = @p0 WHERE FK_NFSE = @p1 AND CD_CRITICA = @p2",
                                        CInt(enumCriticaArquivoNF.CodigoRevisado), CInt(Val(CStr(If(parPkid, 0)))), CInt(parCritica)) > 0
        End Function

#End Region

#Region "Consultas"

        ''' <summary>A chave de acesso da NF-e (PKID informado); "" quando não há.</summary>
        Public Function fugRetornaNrNFE(ByVal parPkid As Object) As String
            ' Nothing and DBNull return "" without a query. Any other value goes through Val, so
            ' text gives key 0.
            If parPkid Is Nothing OrElse TypeOf parPkid Is DBNull Then Return ""
            Return modCMConsulta.funTexto(modCMConsulta.funValor("SELECT NR_NFE FROM NFE WHERE PKID = @p0", CInt(Val(CStr(parPkid)))))
        End Function

        ''' <summary>O número da NFS-e (PKID informado); "" quando não há.</summary>
        Public Function fugRetornaNrNFSE(ByVal parPkid As Object) As String
            ' Same guard as for the NF-e number.
            If parPkid Is Nothing OrElse TypeOf parPkid Is DBNull Then Return ""
            Return modCMConsulta.funTexto(modCMConsulta.funValor("SELECT NR_NFSE FROM NFSE WHERE PKID = @p0", CInt(Val(CStr(parPkid)))))
        End Function

        ''' <summary>A situação (FK_NFE_NFSE_SITUACAO) da NF-e ou NFS-e; 0 quando não há.</summary>
        Public Function fugRetornaSituacaoNFeNFse2(ByVal parPkid As Object, ByVal parTipoDocumento As Object) As Integer
            ' The table is chosen the same way as in fugExportaNFeNFSe: only the NFSe type selects
            ' NFSE.
            Dim vlTabela As String = If(CInt(Val(CStr(If(parTipoDocumento, 1)))) = enumTipoDocumento.NFSe, "NFSE", "NFE")
            Return modCMConsulta.funInteiro(modCMConsulta.funValor("SELECT FK_NFE_NFSE_SITUACAO FROM " & vlTabela & " WHERE PKID = @p0", CInt(Val(CStr(If(parPkid, 0))))))
        End Function

        ''' <summary>O PKID da NF-e da chave de acesso; 0 quando não importada.</summary>
        Public Function fugRetornaPkidNFe(ByVal parnrNFe As Object) As Integer
            ' The key text is compared as given, without reducing it to digits.
            Return modCMConsulta.funInteiro(modCMConsulta.funValor("SELECT PKID FROM NFE WHERE NR_NFE = @p0", modCMConsulta.funTexto(parnrNFe)))
        End Function

        ''' <summary>O PKID da NFS-e do número e do prestador (CPF/CNPJ; vazio: qualquer); 0 quando não importada.</summary>
        Public Function fugRetornaPkidNFSe(ByVal parnrNFSe As Object, ByVal parCpfCnpj As Object) As Integer
            ' The document is reduced to digits, and "" drops the provider condition. When several
            ' rows match, MIN returns the lowest PKID.
            Return modCMConsulta.funInteiro(modCMConsulta.funValor("SELECT MIN(PKID) FROM NFSE WHERE NR_NFSE = @p0 AND (@p1 = '' OR NR_CPF_CNPJ_PRESTADOR = @p1)",
                                                                   modCMConsulta.funTexto(parnrNFSe), SoDigitos(parCpfCnpj)))
        End Function

        ''' <summary>
        ''' O comando da consulta (F2) das NF-e nas situações informadas (lista "a,b"; 0 = as que não
        ''' estão em nenhuma nota de compra); a primeira coluna é a chave de acesso.
        ''' </summary>
        Public Function fugRetornaSQLConsultaNFE(ByVal parChave As Object, ByVal parSituacoes As Object) As String
            ' Newest emission comes first. The chosen key is in the first column because the
            ' comment above says the lookup uses it.
            Return "SELECT NFE.NR_NFE AS ChaveAcesso, NFE.NR_NOTA_FISCAL AS Numero, NFE.NR_SERIE_NOTA_FISCAL AS Serie," &
                   " NFE.DT_EMISSAO AS Emissao, NFE.NM_RAZAO_SOCIAL_EMIT AS Emitente, NFE.VL_TOTAL_PRODUTOS AS Valor" &
                   " FROM NFE WHERE " & FiltroSituacao("NFE", "FK_NFE", parSituacoes) & " ORDER BY NFE.DT_EMISSAO DESC, NFE.NR_NOTA_FISCAL"
        End Function

        ''' <summary>O comando da consulta (F2) das NFS-e do fornecedor (0: todos) nas situações informadas; a primeira coluna é o número.</summary>
        Public Function fugRetornaSQLConsultaNFSE(ByVal parStatus As Object, ByVal parcdFornecedor As Object, ByVal parSituacoes As Object) As String
            ' Val keeps the supplier value numeric before it is joined into the SQL text. A value
            ' of 0 or Nothing drops the supplier condition.
            Dim vlFornecedor As Integer = CInt(Val(CStr(If(parcdFornecedor, 0))))
            Return "SELECT NFSE.NR_NFSE AS Numero, NFSE.CD_NFSE_VERIFICACAO AS Verificacao, NFSE.DT_EMISSAO AS Emissao," &
                   " NFSE.DS_RAZAO_SOCIAL_PRESTADOR AS Prestador, NFSE.VL_SERVICOS AS Valor" &
                   " FROM NFSE WHERE " & FiltroSituacao("NFSE", "FK_NFSE", parSituacoes) &
                   If(vlFornecedor <> 0, " AND NFSE.CD_FORNECEDOR = " & vlFornecedor, "") & " ORDER BY NFSE.DT_EMISSAO DESC, NFSE.NR_NFSE"
        End Function

        ''' <summary>
        ''' FiltroSituacao turns the list into an OR of two conditions. For example, "0, 3" gives
        ''' "(NOT EXISTS (…NotaFiscal.FK_NFE = NFE.PKID) OR NFE.FK_NFE_NFSE_SITUACAO IN (3))".
        ''' </summary>
        Private Function FiltroSituacao(ByVal parTabela As String, ByVal parChave As String, ByVal parSituacoes As Object) As String
            Dim vlCodigos As New List(Of Integer)
            For Each vlParte As String In CStr(If(parSituacoes, "")).Split(","c)
                ' Blank parts are skipped. A non-numeric part becomes 0 through Val and so asks
                ' for the unlinked documents.
                If Trim(vlParte) <> "" Then vlCodigos.Add(CInt(Val(vlParte)))
            Next
            Dim vlFiltros As New List(Of String)
            ' Code 0 is not a situation. It means "not used by any purchase note" and is tested by
            ' the absence of a NotaFiscal row.
            If vlCodigos.Contains(0) Then vlFiltros.Add("NOT EXISTS (SELECT 1 FROM NotaFiscal WHERE NotaFiscal." & parChave & " = " & parTabela & ".PKID)")
            Dim vlSituacoes As List(Of Integer) = vlCodigos.Where(Function(c) c <> 0).ToList()
            If vlSituacoes.Count > 0 Then vlFiltros.Add(parTabela & ".FK_NFE_NFSE_SITUACAO IN (" & String.Join(", ", vlSituacoes) & ")")
            ' An empty or blank list gives "1 = 1", so every document is listed.
            Return If(vlFiltros.Count = 0, "1 = 1", "(" & String.Join(" OR ", vlFiltros) & ")")
        End Function

#End Region

#Region "Auxiliares"

        ''' <summary>O caminho completo do arquivo (VB6File da pasta, ou o texto do caminho).</summary>
        Private Function CaminhoArquivo(ByVal parArquivo As Object) As String
            ' Nothing gives "". That empty path later fails to load and is reported as a crítica.
            If parArquivo Is Nothing Then Return ""
            ' A VB6File from the folder list already carries its full path.
            If TypeOf parArquivo Is VB6File Then Return DirectCast(parArquivo, VB6File).Path
            ' Any other value is taken as a path text and passed through supLocalizaArquivo.
            Return supLocalizaArquivo(CStr(parArquivo))
        End Function

        ''' <summary>
        ''' O nó parNo (os dados da nota) do XML do arquivo, lido em parXml; Nothing, com a crítica em
        ''' parCriticas, quando o arquivo não é XML ou não tem o nó.
        ''' </summary>
        Private Function LeNota(ByVal parCaminho As String, ByVal parNo As String, ByVal parTipoNota As String, ByRef parCriticas() As typCriticaNF, ByRef parXml As XmlDocument) As XmlNode
            ' The name is used only in the crítica texts.
            Dim vlNome As String = IO.Path.GetFileName(parCaminho)
            ' parXml is always set, even when loading fails, so the caller's variable is never
            ' left as Nothing.
            parXml = New XmlDocument
            Try
                ' A missing file and malformed XML both raise here, and both end as one
                ' ARQUIVO_NAO_ABRE crítica.
                parXml.Load(parCaminho)
            Catch ex As Exception
                AdicionaCritica(parCriticas, enumCritica.ARQUIVO_NAO_ABRE, "Arquivo " & vlNome & " não pôde ser lido como XML: " & ex.Message)
                Return Nothing
            End Try
            ' The node is searched by local name at any depth, so wrappers and namespaces do not
            ' matter.
            Dim vlInf As XmlNode = No(parXml, parNo)
            ' A valid XML of another kind, for example an NFS-e read as an NF-e, gets
            ' XML_INCOMPLETO, which counts as blocking.
            If vlInf Is Nothing Then AdicionaCritica(parCriticas, enumCritica.XML_INCOMPLETO, "Arquivo " & vlNome & " não é uma " & parTipoNota & " (sem " & parNo & ").")
            Return vlInf
        End Function

        Private Function No(ByVal parXml As XmlDocument, ByVal parNome As String) As XmlNode
            ' When several elements share the name, SelectSingleNode returns the first one in
            ' document order.
            Return parXml.SelectSingleNode("//*[local-name()='" & parNome & "']")
        End Function

        ''' <summary>O texto do caminho relativo ("a/b", sem namespace) ou da expressão XPath; "" quando não há.</summary>
        Private Function Texto(ByVal parNo As XmlNode, ByVal parCaminho As String) As String
            ' A Nothing node gives "". This keeps calls like Texto(vlDet, …) free of separate
            ' checks.
            If parNo Is Nothing Then Return ""
            Dim vlExpressao As String = parCaminho
            If Not parCaminho.Contains("[") Then
                vlExpressao = String.Join("/", parCaminho.Split("/"c).Select(Function(p) "*[local-name()='" & p & "']"))
            End If
            Dim vlNo As XmlNode = parNo.SelectSingleNode(vlExpressao)
            ' Surrounding spaces are removed, and a missing node reads as "".
            Return If(vlNo Is Nothing, "", vlNo.InnerText.Trim())
        End Function

        Private Function Atributo(ByVal parNo As XmlNode, ByVal parNome As String) As String
            ' Attributes is Nothing for nodes that are not elements. The If avoids calling the
            ' indexer on it.
            Dim vlAtributo As XmlAttribute = If(parNo.Attributes Is Nothing, Nothing, parNo.Attributes(parNome))
            Return If(vlAtributo Is Nothing, "", vlAtributo.Value)
        End Function

        Private Function DataXml(ByVal parTexto As String) As Object
            Dim vlTexto As String = Trim(If(parTexto, ""))
            ' Only the first 10 characters are kept, so a date with time and offset parses as its
            ' date part.
            If vlTexto.Length >= 10 Then vlTexto = vlTexto.Substring(0, 10)
            Dim vlData As Date
            ' The text must be exactly yyyy-MM-dd in the invariant culture. Anything else gives
            ' Nothing, which the readers treat as a missing emission date.
            If Date.TryParseExact(vlTexto, "yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, vlData) Then Return vlData
            Return Nothing
        End Function

        Private Function DecimalXml(ByVal parTexto As String) As Decimal
            Dim vlValor As Decimal
            ' The invariant culture reads a point as the decimal separator, as XML numbers are
            ' written. Text that fails to parse becomes 0.
            If Decimal.TryParse(Trim(If(parTexto, "")), Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, vlValor) Then Return vlValor
            Return 0
        End Function

        Private Function SoDigitos(ByVal parTexto As Object) As String
            ' Nothing and DBNull become "" before filtering, so the result is always a text of
            ' digits, possibly empty.
            Return New String(CStr(If(parTexto Is Nothing OrElse TypeOf parTexto Is DBNull, "", parTexto)).Where(Function(c) Char.IsDigit(c)).ToArray())
        End Function

        ''' <summary>O fornecedor cadastrado com o CPF/CNPJ; Nothing quando não há.</summary>
        Private Function FornecedorDocumento(ByVal parCpfCnpj As String) As Object
            ' An empty document returns Nothing without a query, so no supplier with a blank
            ' document is matched.
            If parCpfCnpj = "" Then Return Nothing
            ' regexp_replace (PostgreSQL) strips everything but digits from the stored document,
            ' so a formatted register matches a plain digit string. When several suppliers share
            ' the document, MIN returns the lowest code.
            Return modCMConsulta.funValor("SELECT MIN(cdFornecedor) FROM Fornecedor WHERE regexp_replace(COALESCE(NrCGCCPF, ''), '[^0-9]', '', 'g') = @p0", SoDigitos(parCpfCnpj))
        End Function

        Private Function ProximoPkid(ByVal parTabela As String) As Integer
            ' COALESCE makes an empty table start at 1.
            Return modCMConsulta.funInteiro(modCMConsulta.funValor("SELECT COALESCE(MAX(PKID), 0) + 1 FROM " & parTabela))
        End Function

        Private Sub AdicionaCritica(ByRef parCriticas() As typCriticaNF, ByVal parTipo As enumCritica, ByVal parTexto As String)
            ' A Nothing array first becomes one slot (index 0), which is never used, so the first
            ' crítica lands at index 1.
            If parCriticas Is Nothing Then ReDim parCriticas(0)
            ' Each call grows the array by one. For example, Nothing gives bounds 0 to 1, and the
            ' next call gives 0 to 2.
            ReDim Preserve parCriticas(UBound(parCriticas) + 1)
            parCriticas(UBound(parCriticas)).tpCritica = parTipo
            parCriticas(UBound(parCriticas)).dsCritica = parTexto
        End Sub

        ''' <summary>As críticas que impedem o uso do documento (as demais só avisam).</summary>
        Private Function TemImpeditiva(ByVal parCriticas() As typCriticaNF) As Boolean
            ' No array means no críticas, so nothing blocks.
            If parCriticas Is Nothing Then Return False
            ' The loop starts at 1, matching AdicionaCritica, which leaves slot 0 empty.
            For vlIndice As Integer = 1 To UBound(parCriticas)
                Select Case parCriticas(vlIndice).tpCritica
                    ' Only these five kinds block the document. Situacao,
                    ' INFRAESTRUTURA_BANCO_DADOS and any other kind only warn and do not set
                    ' ComCriticas.
                    Case enumCritica.ARQUIVO_NAO_ABRE, enumCritica.XML_INCOMPLETO, enumCritica.erroSefaz236_ChavedeAcessoComDigitosVerificadoresdaChaveIncorretos,
                         enumCritica.Impeditiva, enumCritica.CPF_CNPJ_TOMADOR_INFORMACAO_DIVERGENTE
                        Return True
                End Select
            Next
            Return False
        End Function

        Private Function GravaCriticas(ByVal parTabela As String, ByVal parChave As String, ByVal parPkid As Integer, ByVal parCriticas() As typCriticaNF) As Boolean
            ' No array or no table name writes nothing and counts as success.
            If parCriticas Is Nothing OrElse parTabela = "" Then Return True
            For vlIndice As Integer = 1 To UBound(parCriticas)
                ' Every crítica is stored with processing afdmComErro. The text is cut to 500
                ' characters, and a Nothing text is stored as "".
                supExecutaParametros("INSERT INTO " & parTabela & " (" & parChave & ", CD_CRITICA, DS_CRITICA, FK_NFE_NFSE_CRITICA_PROCESSAMENTO) VALUES (@p0, @p1, @p2, @p3)",
                                     parPkid, CInt(parCriticas(vlIndice).tpCritica), Left(If(parCriticas(vlIndice).dsCritica, ""), 500), CInt(enumCriticaProcessamentoNFe.afdmComErro))
            Next
            ' The result is always True here, because an insert failure throws to the caller's
            ' Catch instead.
            Return True
        End Function

#End Region

    End Module

End Namespace
