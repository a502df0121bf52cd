' Part of CMComum, the product's shared code: CM.Comum.modCMLIB (continued) — the state the
' reports of the Informações module share (signatures of the audit-court reports, the model being
' printed, the formatted document), and small enumerations of those screens.
Imports SULibrary

Namespace Global.CM.Comum



    ''' <summary>Plataforma do banco de dados (glbPlataforma).</summary>
    Public Enum enumPlataforma
        tpAccess = 1
        tpSQLServer2000 = 2
        tpVistaDBF = 4
    End Enum

    ''' <summary>Forma de execução de um comando (o tipo que supCreateRecordset recebe para comandos sem linhas).</summary>
    Public Enum enumConsulta
        tpExecuteSQL = 4
    End Enum

    ''' <summary>Dados do documento formatado em impressão (quantas vezes a parte repetida se repete).</summary>
    Public Structure typFormataDocumento
        Public nrRepeticoes As Integer
    End Structure

    Partial Public Module modCMLIB

        ''' <summary>A máscara das quantidades nas grades do movimento.</summary>
        Public Const EnuMascaraMOVIMENTO As [AS].Comum.enuTipoMascara = [AS].Comum.enuTipoMascara.Formatacao

        ''' <summary>Modelo do relatório do TCE-RJ em impressão (Modelo20, Modelo21): decide quais assinaturas a tela de rodapé pede.</summary>
        Public glbTipoModeloTCERJ As String = ""

        ''' <summary>Assinaturas do rodapé dos relatórios do tribunal de contas: quem elaborou, conferiu e vistou, e a data.</summary>
        Public glbElaNome As String = ""
        Public glbElaMatr As String = ""
        Public glbElaCargo As String = ""
        Public glbConfNome As String = ""
        Public glbConfMatr As String = ""
        Public glbConfCargo As String = ""
        Public glbVistoNome As String = ""
        Public glbVistoMatr As String = ""
        Public glbVistoCargo As String = ""
        Public glbData As String = ""

        ''' <summary>Uso do log e data de expiração do sistema (tabela Parametros), lidos na entrada do módulo de Informações.</summary>
        Public glbInUtilizacaoLog As Object
        Public glbDtExpiracao As Object

        ''' <summary>A hierarquia dos menus montada para a janela principal (liberada ao fechar).</summary>
        Public glbHierarquiaMenus As Object

        ''' <summary>O documento formatado em impressão.</summary>
        Public glbFormataDocumento As typFormataDocumento

        ''' <summary>Executa parAcao sobre o objeto quando ele é do tipo T (ex.: um controle que pode ser de outro tipo na tela).</summary>
        Public Sub subFazSeForTipo(Of T As Class)(ByVal parObjeto As Object, ByVal parAcao As Action(Of T))
            Dim vlObjeto As T = TryCast(parObjeto, T)
            If vlObjeto IsNot Nothing Then parAcao(vlObjeto)
        End Sub

    End Module

End Namespace
