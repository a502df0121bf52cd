' Stands in for the enumerations of SULibrary that go with its routines, under the names the
' programs use:
' - what supVerificaErro answers (1 = try the failing line again, 2 = give up and clear the screen):
'   Erro, TipoErro, enuTipoErro, UltimaOperacao;
' - the database platform compared with glbPlataforma (1 = Access, 2 = SQL Server, 3 = Oracle);
'   each name has the value its callers test, as the same tests written with numbers elsewhere
'   in the programs show (the keep-alive of mdiPrincipal: "<> 1", "= 2" @@VERSION, "= 3" DUAL);
' - the options of supCreateRecordset (any value reads the whole result; see TipoRecordset);
' - message box styles (enuMsgStyle, MsgBoxStyle values).
Namespace Global.SULibrary

    Public Enum Erro
        EM_ESPERA = 1
        INCONCLUSIVO = 2
        [Resume] = 1
        tudoOKMsg = 2
    End Enum

    Public Enum TipoErro
        ERRO_RESUME = 1
        sgTperrResume = 1
        ERRO_SAIR = 2
        sgTperrResumeNext = 2
    End Enum

    Public Enum enuTipoErro
        emWarning = 1
        emModoContinuar = 2
    End Enum

    Public Enum UltimaOperacao
        supRETRY = 1
        supIGNORE = 2
    End Enum

    Public Enum TipoPlataforma
        Desktop = 1
        enum_SuAdvanced = 2
    End Enum

    Public Enum TipoPlataformaDB
        Outra = 1
    End Enum

    Public Enum Plataforma
        DBNET = 1
    End Enum

    Public Enum enuPlataforma
        SQL_SERVER = 1
        SQLSERVER = 2
        OUTROS_BANCOS = 2
        POSTGRES = 3
    End Enum

    Public Enum enuTipoRecordSet
        Leitura = 4
        Gravacao = 2
    End Enum

    Public Enum enAbreTabela
        enAbreTabelaSomenteLeitura = 4
    End Enum

    Public Enum enuTipoLeituraRecordset
        emSomenteLeitura = 4
        emExclusivo = 2
    End Enum

    Public Enum enuFonteDados
        Microsoft_SQLServer = 2
    End Enum

    Public Enum supRecordsetTypeConstants
        rsOpenDynamic = 16
        rsOpenForwardOnly = 8
    End Enum

    Public Enum tagTipoRecordset
        tagForwardOnly = 8
    End Enum

    Public Enum DAOUseODBC
        dbUseDefaultType = 0
    End Enum

    Public Enum enuTipoCursor
        clrClientCursor = 0
    End Enum

    Public Enum SMSG_PREDEFINIDO
        supVbOKOnly = MsgBoxStyle.OkOnly
        supVbCritical = MsgBoxStyle.Critical
        supVbExclamation = MsgBoxStyle.Exclamation
    End Enum

    Public Enum tagSMsgBoxOpções
        tagSMsgBoxOk = MsgBoxStyle.OkOnly
        tagSMsgBoxIconExclamation = MsgBoxStyle.Exclamation
        tagSMsgBoxIconError = MsgBoxStyle.Critical
    End Enum

    Public Enum enuSMsgBoxTipo
        icoInformacao = MsgBoxStyle.Information
    End Enum

    Public Enum TipoBotao
        OKOnly = MsgBoxStyle.OkOnly
    End Enum

    Public Enum TipoIcone
        Critico = MsgBoxStyle.Critical
        Aviso = MsgBoxStyle.Exclamation
    End Enum

    Public Enum DBAConcurrency
        LockTypeReadOnly = 4
    End Enum

    Public Enum CursorType
        UseClientSide = 4
    End Enum

    ''' <summary>Numbers of reports (supInicializaRelatorio) under their names.</summary>
    Public Enum eRel
        RelatorioVencimentoMaterial = 65
    End Enum

    ''' <summary>Names of the products in messages.</summary>
    Public Class clsSetup
        Public Const supMSG_GOVBR_CM As String = "GOVBR CM"
        Public Const supMSG_GOVBR_CP As String = "GOVBR CP"
    End Class

    Public Enum enStsErro
        DeadLock = 1
        Foreign_Key = 2
    End Enum

    Public Enum MSGError
        Tratada = 1
        Desabilitada = 2
    End Enum

    Public Enum enLockTypeRecordset
        enLockSomenteLeitura = 4
        enLockEscrita = 2
    End Enum

    Public Enum enuRecordsetType
        enuRecordsetType_ForwardOnly = 8
    End Enum

    ''' <summary>Message box styles under the names of the data controls (SUSControlBD).</summary>
    Public NotInheritable Class SUSControlBD
        Public Enum SUMessageBoxStyle
            GCritical = MsgBoxStyle.Critical
            GExclamation = MsgBoxStyle.Exclamation
        End Enum
    End Class

    ''' <summary>Options of supCreateRecordset under the names of the compatibility constants.</summary>
    Public NotInheritable Class SUConstantesCompat
        Public Const snpPesquisa As Integer = 0
    End Class

    Public Enum enuMsgStyle
        dtMB_CRITICAL = MsgBoxStyle.Critical
        dtMB_EXCLAMATION = MsgBoxStyle.Exclamation
    End Enum

    ''' <summary>Kinds and options of recordsets as the programs name them in supCreateRecordset calls.</summary>
    Public Module modSUConstantes
        Public Const tpSomenteLeitura As Integer = 4
        Public Const tpComando As Integer = 64
        Public Const TableTypeDynaset As Integer = 2
        Public Const OpenForwardOnlyUltimoRegistro As Integer = 0
        Public Const OpenForwardOnlyCarregaTodosRegistros As Integer = 0
        Public Const TABELA_DINAMICA As Integer = 2
        Public Const TIPO_RECORDSET_EXECUTA As Integer = 64
        Public Const NORMAL As Integer = 0
        Public Const SnpForwardOnly As Integer = 8
        Public Const TYPE_SNAPSHOT As Integer = 4
        Public Const glbTipoCURSOR_P_FWD_ONLY As Integer = 8
        Public Const glbTipoCURSOR_DML As Integer = 64
        Public Const DAOStandart As Integer = 0
        Public Const DAOForwardOnly As Integer = 8
        Public Const supOpenRecordset As Integer = 4
        Public Const supOpenStatic As Integer = 4
        Public Const supRecordsetConexaoLeitura As Integer = 4
        Public Const supForwardOnly As Integer = 8
        Public Const sulRecordSetPadrao As Integer = 4
        Public Const TIPO_RECORDSET_CONSULTA As Integer = 4
        Public Const vbSQLConsulta As Integer = 4
        Public Const rddbOpenDynamic As Integer = 16
        Public Const enuTipoCursorSomenteLeitura As Integer = 4
        Public Const TYPE_SQLPASSTHROUGH As Integer = 64
        Public Const ADO_OptimisticTable As Integer = 2
        Public Const ADO_OptimisticReadOnly As Integer = 4
        Public Const ADO_DescReadOnly As Integer = 4
        Public Const rsInformixDinamico As Integer = 16
        Public Const RSTRO As Integer = 4
        Public Const tpExecucaoDireta As Integer = 64
        Public Const WWW_OPEN_SNAPSHOT As Integer = 4
        Public Const SnpSingleRecord As Integer = 4
        Public Const tpSnapShot As Integer = 4
        Public Const tpSQLSomenteLeitura As Integer = 4
        Public Const ABSOLUTA As Integer = 0
        Public Const SERVIDOR_LOCAL As Integer = 4
        Public Const eTipoSelect As Integer = 4
        Public Const RecordsetTypeSnapshot As Integer = 4
        Public Const rtForwardOnly As Integer = 8
        Public Const TIPO_SNAPSHOT As Integer = 4
        Public Const duOpenSnapshot As Integer = 4
        Public Const STANDARD As Integer = 4
        Public Const DB_OPEN_DYNASET As Integer = 2
        Public Const trOpenStatic As Integer = 4
        Public Const tpExecutaSQL As Integer = 64
        Public Const eTipoManutencao As Integer = 64
        Public Const eAbreTabela As Integer = 2
        Public Const eSelect As Integer = 0
        Public Const eForwardOnly As Integer = 8
        ' message box styles (MsgBoxStyle values) under the programs' names; icoPergunta asks Yes/No (its caller waits for vbYes)
        Public Const icoCritico As Integer = MsgBoxStyle.Critical
        Public Const icoPergunta As Integer = MsgBoxStyle.Question Or MsgBoxStyle.YesNo
        Public Const icoAlerta As Integer = MsgBoxStyle.Exclamation
        Public Const vbSMsgBoxCritical As Integer = MsgBoxStyle.Critical
        Public Const vbSMsgBoxExclamation As Integer = MsgBoxStyle.Exclamation
        Public Const eMsgCritical As Integer = MsgBoxStyle.Critical
        Public Const MSGBOX_DEFBUTTON2 As Integer = MsgBoxStyle.DefaultButton2
        ' types of clsContainer fields / fugAjustaCampoSQL (enuContainerDataType)
        Public Const eString As Integer = enuContainerDataType.String
        Public Const eInteger As Integer = enuContainerDataType.Integer
        Public Const eDateContainer As Integer = enuContainerDataType.Data
        ' report numbers
        Public Const CTEReport61 As Integer = 61
        ''' <summary>What supCreateRecordset gives when it succeeds (True), as some callers compare it.</summary>
        Public Const SUCesso As Boolean = True
        Public Const SUCCEED As Boolean = True
    End Module

End Namespace
