Imports SULibrary
Imports VBLibrary

Partial Friend Class clsClassificacaoMaterial
	Implements IDisposable
	' ------------------------------------------------------------------------------------------------------
	' CM0010
	' ------------------------------------------------------------------------------------------------------
	
	Private cInfo As New [AS].Comum.clsContainerDB
	
	Private locMascClasse As String = "" 
	
	Private cSistema As [AS].Comum.clsSistema
	
	Private Sub Class_Initialize_VB6()
		
		' SBRT .......: Class_Initialize
		' OBJETIVO ...: Rotina que efetua a iniciação do Objeto
		' PARAMETROS .: --
		' RETORNO ....: --
		
		' Inicilizando Variáveis
		Call cInfo.Inicializar("CLASSIFICACAO", [AS].Comum.enuBancoSuprimentos.BdCM)
		
		' Inicializando Variaveis Auxiliares
		locMascClasse = [AS].Comum.modXLIB.funLeParametro("dsMascaraClassificacao")
		' The object is still built with an empty mask. Codes are then checked against an empty
		' layout.
		If locMascClasse = "" Then
			Call supSMsgBox("Máscara de classificação não cadastrada.", vbExclamation)
		End If
		
	End Sub

' $PP Sistema = {"cSistema"}
	Public Property Sistema() As [AS].Comum.clsSistema
		Get
			' When no system object was given, a warning is shown and the property returns
			' Nothing.
			If cSistema Is Nothing Then
				Call supSMsgBox("Atenção. Não foram informadas as dependências [clsSistema] para utilização deste recurso [clsClassificacaoMaterial].", vbExclamation)
			Else
				Sistema = cSistema
			End If
		End Get
		Set(ByVal Value As [AS].Comum.clsSistema)
			cSistema = Value
		End Set
	End Property
	
	Public ReadOnly Property Mascara() As String
		Get
			Mascara = locMascClasse
		End Get
	End Property
	
	Public Function InicializaContainer(ByVal parCdClassificacao As String) As Boolean
		
		Dim locTexSql As String
		Dim locNivel As Short
		
		' FUNCAO:		InicializaContainer
		' TIPO:			Pública
		' OBJETIVO:		Inicializa o Container para uma Classificação
		'                   informada pelo usuário
		
		'UPGRADE_WARNING: Dim has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
		On Error GoTo Erro
		
		' Inicializando Objetos
		locTexSql = ""
		InicializaContainer = False
		
		' Enquanto Máscara não Completa
		If ValidaCodigoClassificacao((parCdClassificacao)) = False Then
			Exit Function
		End If
		
		' Se Houver Nível Superior
		If ConsisteNivelSuperior((parCdClassificacao)) = False Then
			Exit Function
		End If
		
		' Limpando o Container
		Call cInfo.Data.DeleteAll()
		' Fields are dropped too, so the memory field added below is not created twice when this
		' is called again.
		Call cInfo.Data.DeleteFields()
		
		' Confere a Existência do Código no Banco
		locTexSql = " SELECT * FROM CLASSIFICACAO "
		' Single quotes are doubled so the code can sit inside the SQL literal.
		locTexSql = locTexSql & " WHERE cdClassificacao = '" & Replace(supTiraMascara(parCdClassificacao, locNivel), "'", "''") & "'"
		Call cInfo.Data.LoadFromSQL(locTexSql, Nothing, 0, False)
		' cdClassificacaoPai is memory-only: it is filled here for the save and delete steps and
		' is never written as a column.
		Call cInfo.Data.AddField("cdClassificacaoPai", enuContainerDataType.tpNUMBER)
		cInfo.Data.FieldByName("cdClassificacaoPai").MemoryField = True
		
		' Se o Código Digitado não Existe - Insere
		If cInfo.Data.EOF = True Then
			
			' Inserindo Novo
			Call cInfo.Data.Insert()
			' 2009-06-17. Trocando o Tratamento da máscara.
			' Incluindo função supDesceNivelMascara
			cInfo.Data.FieldByName("cdClassificacaoPai").AsString = supDesceNivelMascara(supTiraMascara(parCdClassificacao, VB6SpecialMethods.ByVal6(cInfo.Data.FieldByName("nrNivel").AsInteger)), Mascara)
			cInfo.Data.FieldByName("nrNivel").AsInteger = locNivel
			cInfo.Data.FieldByName("cdClassificacao").AsString = supTiraMascara(parCdClassificacao, locNivel)
			' A new entry always starts as analytic "A". It becomes "S" only when a child is saved
			' under it.
			cInfo.Data.FieldByName("inNatureza").AsString = "A"
			
			' Se o Código Digitado Já Existe - Edita
		Else
			
			' $NOVA 07.6289
			
			' Populando O Pai - $NOVA 07.6289
			' 2009-06-17. Trocando o Tratamento da máscara.
			' Incluindo função supDesceNivelMascara
			cInfo.Data.FieldByName("cdClassificacaoPai").AsString = supDesceNivelMascara(supTiraMascara(cInfo.Data.FieldByName("cdClassificacao").AsString, VB6SpecialMethods.ByVal6(cInfo.Data.FieldByName("nrNivel").AsInteger)), Mascara)
			
		End If
		
		' Saindo
		InicializaContainer = True
		
		Exit Function
		
Erro: 
		Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		
		' Retorno
		InicializaContainer = False
		Exit Function
		Resume
		
	End Function
	
	Public Function ConsisteNivelSuperior(ByVal parCdClassificacao As String) As Boolean
		
		Dim locTexSql As String
		Dim locNivel As Short
		Dim locAuxNivel As String
		Dim locRst As DAORecordset
		Dim locMsg As String
		
		' FUNCAO:		ConsisteNivelSuperior
		' TIPO:			Pública
		' OBJETIVO:		Verifica a Existência do Nível Superior
		'                   para a Criação de Nível Inferior
		
		'UPGRADE_WARNING: Dim has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
		On Error GoTo Erro
		
		' Pega o Código Anterior
		' 2009-06-17. Trocando o Tratamento da máscara.
		' Incluindo função supDesceNivelMascara
		locAuxNivel = supDesceNivelMascara(supTiraMascara(parCdClassificacao, locNivel), Mascara)
		locTexSql = "SELECT * FROM Classificacao "
		' The parent code is trimmed so padding does not stop it from matching the stored code.
		locTexSql = locTexSql & " WHERE cdClassificacao = '" & Replace(Trim(locAuxNivel), "'", "''") & "'"
		locMsg = ""
		ConsisteNivelSuperior = False
		
		If Not supCreateRecordset(locTexSql, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbFORWARDONLY, glbPlataforma, locRst) Then
			GoTo Erro
		End If
		
		' A missing parent is accepted only when locNivel is not above 1, that is, for a top-level
		' code.
		If locRst.RecordCount = 0 Then
			If locNivel > 1 Then
				Call supSMsgBox("Nível superior não cadastrado.", vbExclamation)
				Call locRst.Close()
				Exit Function
			End If
		Else
			' A parent still analytic ("A") that already has materials linked cannot receive a
			' child. PesquisaMaterial returning True means materials were found, and creation is
			' refused.
			If locRst("inNatureza").Value = "A" Then
				locMsg = "Operação não permitida. " & vbCrLf & "Há materiais vinculados ao nível superior desta classificação, não sendo permitida a criação de um analítico." & vbCrLf & "Materiais vinculados ao nível superior: "
				If PesquisaMaterial(CInt(locRst("cdClasseReduzido").Value), True, locMsg) = True Then
					Call locRst.Close()
					Exit Function
				End If
			End If
		End If
		
		' Retorno
		Call locRst.Close()
		ConsisteNivelSuperior = True
		
		Exit Function
		
Erro: 
		Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		
	End Function
	
	Public Sub ConsultaTabela()
		
		' SBRT .........: ConsultaTabela
		' OBJETIVO .....: Consultar Tabela
		
		glbConnect = glbDataBaseODBC.Connect
		
		glbTituloConsulta = "Classificação"
		glbNomeTabela = ""
		' The fields, headers and widths are parallel space-separated lists, one entry per grid
		' column, and must keep the same count and order.
		glbCampo = "cdClassificacao cdClasseReduzido dsClassificacao"
		glbNomeColunas = "[Código] [Reduzido] [Descrição]"
		glbTamanhoColunas = "10 9 80"
		' The classification code is the value handed back from the lookup.
		glbRetorno = "cdClassificacao"
		
		glbSQL = "SELECT cdClassificacao"
		glbSQL = glbSQL & " , cdClasseReduzido "
		glbSQL = glbSQL & " , dsClassificacao "
		glbSQL = glbSQL & " FROM Classificacao "
		glbSQL = glbSQL & " WHERE dsClassificacao @ "
		glbSQL = glbSQL & " ORDER BY cdClassificacao"
		
		frmConsultaTabela.Width = 9000
		Call supConsultaTabela2("", glbSQL, 0, Nothing)
		
	End Sub
	
' $PP cdClasseReduzido={"cInfo.Data.FieldByName(""cdClasseReduzido"").AsInteger"}
	Public Property cdClasseReduzido() As Integer
		Get
			cdClasseReduzido = cInfo.Data.FieldByName("cdClasseReduzido").AsInteger
		End Get
		Set(ByVal Value As Integer)
			cInfo.Data.FieldByName("cdClasseReduzido").AsInteger = Value
		End Set
	End Property
	
' $PP cdClassificacao={"cInfo.Data.FieldByName(""cdClassificacao"").AsString"}
	Public Property cdClassificacao() As String
		Get
			cdClassificacao = cInfo.Data.FieldByName("cdClassificacao").AsString
		End Get
		Set(ByVal Value As String)
			' The value is padded with "0" up to the mask, so the stored code always follows the
			' mask layout.
			cInfo.Data.FieldByName("cdClassificacao").AsString = supCompletaMascara(Value, Mascara, "0")
		End Set
	End Property

' $PP cdClassificacaoPai={"cInfo.Data.FieldByName(""cdClassificacaoPai"").AsString"}
	Public Property cdClassificacaoPai() As String
		Get
			cdClassificacaoPai = cInfo.Data.FieldByName("cdClassificacaoPai").AsString
		End Get
		Set(ByVal Value As String)
			cInfo.Data.FieldByName("cdClassificacaoPai").AsString = Value
		End Set
	End Property
	
	Private Function ValidaCodigoClassificacao(ByVal parCdClassificacao As String) As Boolean
		
		Dim locI As Short
		Dim locCdClassificacao As String
		
		' FUNCAO:		ValidaCodigoClassificacao
		' TIPO:			Privada
		' OBJETIVO:		Faz a Validação do Código de Classificação
		'                   Informado pelo usuário em relação a Máscara
		
		'UPGRADE_WARNING: Dim has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
		On Error GoTo Erro
		
		' Validando o Tamanho
		locCdClassificacao = supCompletaMascara(parCdClassificacao, Mascara, "0")
		ValidaCodigoClassificacao = False
		' The code is padded with "0" to the mask first, so only codes longer than the mask fail
		' here.
		If Len((locCdClassificacao)) > Len((Mascara)) Then
			Call supSMsgBox("Código de Classificação não corresponde à máscara.", vbExclamation)
			Exit Function
		End If
		
		' Validando o Código da Máscara
		For locI = 1 To Len((locCdClassificacao)) Step 1
			Select Case Mid(Mascara, locI, 1)
				Case "#"
					If InStr("0123456789", Mid(locCdClassificacao, locI, 1)) = 0 Then
						Exit For
					End If
				Case "X"
					If InStr("0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ", Mid(locCdClassificacao, locI, 1)) = 0 Then
						Exit For
					End If
				Case "A"
					If InStr("ABCDEFGHIJKLMNOPQRSTUVWXYZ", Mid(locCdClassificacao, locI, 1)) = 0 Then
						Exit For
					End If
				Case "."
					If Mid(locCdClassificacao, locI, 1) <> "." Then
						Exit For
					End If
			End Select
		Next 
		
		' Consistindo
		If locI <= Len((locCdClassificacao)) Then
			Call supSMsgBox("Código de Classificação não corresponde à máscara.", vbExclamation)
			Exit Function
		End If
		
		' Retorno
		ValidaCodigoClassificacao = True
		
		Exit Function
		
Erro: 
		Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		
		' Retorno
		ValidaCodigoClassificacao = False
		Exit Function
		Resume
		
	End Function
	
	Public Property dsClassificacao() As String
		Get
			dsClassificacao = cInfo.Data.FieldByName("dsClassificacao").AsString
		End Get
		Set(ByVal Value As String)
			cInfo.Data.FieldByName("dsClassificacao").AsString = Value
		End Set
	End Property
	
	Public ReadOnly Property nrNivel() As Integer
		Get
			nrNivel = cInfo.Data.FieldByName("nrNivel").AsInteger
		End Get
	End Property
	
	Public ReadOnly Property inNatureza() As String
		Get
			inNatureza = cInfo.Data.FieldByName("inNatureza").AsString
		End Get
	End Property
	
	Private Sub Class_Terminate_VB6()
		
		' SBRT .......: Class_Terminate
		' OBJETIVO ...: Rotina que efetua a Finalização do Objeto
		' PARAMETROS .: --
		' RETORNO ....: --
		
		'UPGRADE_NOTE: Object cInfo may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
		cInfo = Nothing
		
	End Sub
	
	Public Function VerificaIntegridade(Optional ByVal parMostraMensagem As Boolean = False) As Boolean
		
		' FUNCAO:		VerificaIntegridade
		' TIPO:			Pública
		' OBJETIVO:		Verifica a Integridade do Objeto
		
		'UPGRADE_WARNING: Dim has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
		On Error GoTo Erro
		
		' Verifica se Possui Sub-Nivel
		VerificaIntegridade = False
		' Grouping entries ("S") are not checked against the material table. Those without
		' children go straight to the external link check.
		If inNatureza = "S" Then
			If PossuiFilhos((cdClassificacao)) = True Then
				If parMostraMensagem = True Then
					Call supSMsgBox("Não podem ser excluídas as classificações que possuem subníveis cadastrados.", vbExclamation)
					Exit Function
				Else
					Exit Function
				End If
			Else
				GoTo Saindo
			End If
		End If
		
		' Verificacao na Tabela de Material
		If PesquisaMaterial(cdClasseReduzido, parMostraMensagem, Nothing) = True Then
			Exit Function
		End If
		
Saindo: 
		
		' If Sistema was never set, reading cSistema raises an error. The handler reports it and
		' returns False, which blocks deletion.
		If funVerificaClassificacaoSP(parMostraMensagem) = False Then
			Exit Function
		End If
		
		VerificaIntegridade = True
		
		Exit Function
		
Erro: 
		Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		
		' Retorno
		VerificaIntegridade = False
		Exit Function
		Resume
		
	End Function
	
	Private Function funVerificaClassificacaoSP(Optional ByVal parMostraMensagem As Boolean = False) As Boolean
		
		Dim locSql As String
		Dim locRst As DAORecordset
		
		'UPGRADE_WARNING: Dim has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
		On Error GoTo Erro
		
		' Inicializando Variaveis
		locSql = ""
		funVerificaClassificacaoSP = False
		
		' Only when integration is active. A single row in the external table is enough to refuse
		' deletion.
		If cSistema.IntegracaoSP.Integrado Then
			
			locSql = "SELECT TOP 1 1 FROM " & cSistema.IntegracaoSP.NomeBase & ".DBO.ClassificacaoSP "
			locSql = locSql & " WHERE cdClasseReduzido = " & CStr(cdClasseReduzido)
			If Not supCreateRecordset(locSql, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbFORWARDONLY, glbPlataforma, locRst) Then
				GoTo Erro
			End If
			
			' Se Encontrou algum Registro
			If Not locRst.EOF Then
				
				If parMostraMensagem Then
					Call supSMsgBox(String.Format("Esta classificação está sendo utilizada no {0} SP e não pode ser excluída.", "GOVBR"), vbExclamation)
				End If
				Call locRst.Close()
				Exit Function
				
			End If
			Call locRst.Close()
			
		End If
		
		funVerificaClassificacaoSP = True
		
		Exit Function
		
Erro: 
		Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		Exit Function
		Resume
		
	End Function
	
	Public Function Grava(ByRef parRetorno As String) As Boolean
		
		Dim locTexSql As String
		
		' FUNCAO:		Grava
		' TIPO:			Pública
		' OBJETIVO:		Faz a Gravação dos Dados do Container
		
		On Error GoTo Erro
		
		' Não Gravando Nível Anterior
		' Verificando Existência de Classe para o Código da Classificação
		Grava = False
		' A zero key means no reduced code has been given yet. The next one is MAX + 1: a highest
		' of 41 gives 42, and an empty table gives 1. If the lookup fails, the function returns 0
		' and the save stops with the no-more-codes message.
		If cdClasseReduzido = 0 Then
			cdClasseReduzido = FunProcuraProximoCodigo()
			If cdClasseReduzido = 0 Then
				parRetorno = "Não existem mais códigos automáticos disponíveis."
				Exit Function
			End If
		End If
		
		' Se Nível > 1
		If cInfo.Data.FieldByName("nrNivel").AsInteger > 1 Then
			
			' Update com Sub-Nível
			locTexSql = "UPDATE CLASSIFICACAO"
			locTexSql = locTexSql & " SET inNatureza = """ & supDuplicaAspas("S") & """"
			locTexSql = locTexSql & " WHERE cdClassificacao = """ & supDuplicaAspas(cInfo.Data.FieldByName("cdClassificacaoPai").AsString) & """"
			If Not supCreateRecordset(locTexSql, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbEXECUTE, glbPlataforma) Then
				GoTo Erro
			End If
			
		End If
		
		' Inserindo a Classificação
		cInfo.Servico = [AS].Comum.enumContainerDBServico.ccctUpdateWithInsert
		' The reduced code is the key, and only the description is listed for update.
		cInfo.CamposChave = "cdClasseReduzido"
		cInfo.CamposUpdate = "dsClassificacao"
		If cInfo.Executar(True) = False Then
			parRetorno = "Não foi possível efetuar a operação."
			Exit Function
		End If
		
		' Retorno
		Grava = True
		
		Exit Function
		
Erro: 
		parRetorno = supRetornaErroTraduzido(Err, True)
		
	End Function
	
	Public Function Exclui(ByRef parRetorno As String) As Boolean
		
		Dim locTexSql As String
		
		'UPGRADE_WARNING: Dim has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
		On Error GoTo Erro
		
		' Inicializando Variaveis
		locTexSql = ""
		Exclui = False
		
		' Excluindo
		cInfo.Servico = [AS].Comum.enumContainerDBServico.ccctDelete
		cInfo.CamposChave = "cdClasseReduzido"
		' The row is deleted by its reduced code before the parent is checked, so PossuiFilhos
		' below no longer sees it.
		If cInfo.Executar(True) = False Then
			parRetorno = "Não foi possível efetuar a operação."
			Exit Function
		End If
		
		' Se Exclusão em Nível 1 - Verifica Existência de Nível Anterior
		' Se Nível 1 - Não Exclui Máscara
		If nrNivel > 1 Then
			' Runs after the delete, so the removed child is no longer counted. If only the parent
			' itself is left, it goes back to the analytic nature "A".
			If PossuiFilhos(cdClassificacaoPai) = False Then
				locTexSql = "UPDATE CLASSIFICACAO SET "
				locTexSql = locTexSql & " inNatureza = 'A' "
				locTexSql = locTexSql & " WHERE cdClassificacao = '" & Replace(cdClassificacaoPai, "'", "''") & "'"
				If Not supCreateRecordset(locTexSql, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbEXECUTE, glbPlataforma) Then
					GoTo Erro
				End If
			End If
		End If
		
		' Retorno
		Exclui = True
		
		Exit Function
		
Erro: 
		parRetorno = supRetornaErroTraduzido(Err, True)
		Exit Function
		Resume
		
	End Function
	
	Private Function FunProcuraProximoCodigo() As Integer
		
		Dim locTexSql As String
		Dim locRst As DAORecordset
		
		'UPGRADE_WARNING: Dim has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
		On Error GoTo Erro
		
		locTexSql = " SELECT MAX(cdClasseReduzido) AS PROXIMO FROM CLASSIFICACAO "
		
		If Not supCreateRecordset(locTexSql, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbFORWARDONLY, glbPlataforma, locRst) Then
			GoTo Erro
		End If
		
		' MAX returns NULL when the table is empty, so numbering then starts at 1.
		If Not IsNull(locRst("Proximo")) Then
			FunProcuraProximoCodigo = locRst("Proximo").Value + 1
		Else
			FunProcuraProximoCodigo = 1
		End If
		
		' Fechando o Recordset
		Call locRst.Close()
		
		Exit Function
		
Erro: 
		Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		Exit Function
		Resume
		
	End Function
	
	Private Function PossuiFilhos(ByVal parClasse As String) As Boolean
		
		Dim locTexSql As String
		Dim locRst As DAORecordset
		
		On Error GoTo Erro
		
		locTexSql = "SELECT Count(cdClassificacao) AS nrFilhos FROM CLASSIFICACAO "
		' Any code that starts with this one is counted as a descendant, not just the direct
		' children.
		locTexSql = locTexSql & " WHERE cdClassificacao LIKE '" & Replace(Trim(parClasse), "'", "''") & "%'"
		
		If Not supCreateRecordset(locTexSql, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbFORWARDONLY, glbPlataforma, locRst) Then
			GoTo Erro
		End If
		
		' A LIKE prefix search also matches the entry itself, so one row means no sub-levels. For
		' example, "01" matching "01" and "01.02" counts 2 and returns True.
		PossuiFilhos = locRst("nrFilhos").Value > 1
		
		' Fechando Recordset
		Call locRst.Close()
		
		Exit Function
		
Erro: 
		Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		Exit Function
		Resume
		
	End Function
	
	Public Sub New()
		MyBase.New()
		Class_Initialize_VB6()
	End Sub
	
	Public Overloads Sub Dispose() Implements IDisposable.Dispose
		Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub
	
	Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
		' Releases the container. No finalizer is declared, so this runs only through Dispose.
		Call Class_Terminate_VB6()
	End Sub
End Class
