' Declares data-only record types and one enumeration, with no methods, shared state or required
' call order; most fields are String, with a few Short or Integer fields. With Option Strict Off,
' assigning a number to a String field, or a string to a Short field, converts implicitly at run
' time and throws on text that is not numeric.
Option Strict Off
Option Explicit On

''' <summary>
''' Each Structure is a value type, so assigning one or passing it ByVal copies every field, and
''' String fields left unassigned hold Nothing rather than an empty string.
''' </summary>
Structure typAutorImpressao
    Dim cdTipoDocumento As String
    Dim dsTipoDocumento As String
    Dim cdSerie As String
    Dim dsSerieDocumento As String
    Dim nrInicial As String
    Dim nrFinal As String
    Dim inRegimeEspecial As String
    Dim qtTaloes As String

End Structure


Structure typTabelaCampo
    ' Campos de Procedimento
    Dim cdTabelaCampo As String
    Dim dsTabelaCampo As String
    Dim vlTabelaCampo As String
    Dim vlTabelaPeso As String
End Structure

Structure tpRelatorios
    '/***********************************************
    '' * Typedef para declaracao da estrutura de Tipo de Dados que irao guardar
    '' * Codigo: identificador que ira indicar o codigo das descricoes que serão
    '' * geradas pela rotina CriaDSRelatorio
    '' ***********************************************/
    '/********* Soma por Item *********/
    Dim cdAlmoxarifado As String
    Dim cdClassificacao As String
    Dim sldQuantidade As String
    Dim sldValor As String
End Structure

''' <summary>
''' The explicit values fix the integer each member converts to, so reordering the members leaves 0
''' and 1 unchanged.
''' </summary>
Public Enum enuTipoRelatorioInventario
    Mensal = 0
    Anual = 1
End Enum

Structure glbBoletimFicha
    ''' <summary>
    ''' Short limits this value to the range -32768 to 32767.
    ''' </summary>
    Dim nrPosTabBoletim As Short
    Dim dsCodigo As String
    Dim dsLabelTela As String
    Dim dsConteudoAtual As String
End Structure

Structure glbCampoBoletim

    Dim cdTipoCadastro As Short
    'int - sem sinal
    Dim nrCampoBoletim As Short
    'short - sem sinal
    Dim nmCampoBoletim As String
    Dim inAcesso As Short

End Structure

Structure glbCamposTabela

    Dim inChave As String
    Dim chPrimaria As String
    Dim chUnica As String
    Dim nmCampoTraduzido As String
    Dim nmCampo As String
    Dim tpCampo As Short
    Dim vlTamanhoCampo As Short
    Dim nrCampoIntegracao As String
    Dim inPosicaoInicial As String
    Dim inQtdadeBytes As String
    Dim inExportar As String
    Dim dsConteudoCampo As String

End Structure

Structure glbCamposTabela2

    ''' <summary>
    ''' These fields match nmCampo, tpCampo and nrCampoIntegracao of glbCamposTabela in type, but as
    ''' a separate Structure it cannot be assigned to or from that type except field by field.
    ''' </summary>
    Dim nmcampo2 As String
    Dim tpcampo2 As Short
    Dim nrcampoIntegracao2 As String

End Structure

Structure glbDocControle
    Dim cdTipoDocumento As String
    Dim dsTipoDocumento As String
    Dim dtEmissaoIntimacao As String
    Dim nrFormulario As String
    Dim dtEntregaDoc As String
    Dim dtDevolucaoDoc As String
    Dim inEntregue As String
    Dim inDevolucao As String
End Structure

Structure glbEstatistica
    Dim vlInicialSerie As String
    Dim vlFinalSerie As String
    Dim vlInicialEixoX As String
    Dim vlFinalEixoX As String
End Structure

Structure glbIdParametrosTabela
    Dim dsLabelTela As String
    Dim dsIdentificacaoCampo As String
    Dim idObrigatorio As String
    ''' <summary>
    ''' Unlike tpCampo in glbCamposTabela, which is Short, this one is a String, so comparing the
    ''' two relies on implicit conversion.
    ''' </summary>
    Dim tpCampo As String
    Dim vlTamanhoCampo As Short
    Dim vlDecimaisCampo As Short
End Structure

Structure glbOrdem

    Dim nrCampoBoletim As String
    Dim dsLabelTela As String
    Dim dsLabelRelatorio As String
    Dim dsIdentificacaoCampo As String
    Dim tpOrdem As String
    Dim inQuebra As String
    Dim inContador As String
    ''' <summary>
    ''' This is the only numeric field of the structure, so it can be incremented directly while the
    ''' other fields stay text.
    ''' </summary>
    Dim vlContador As Integer
    Dim inTotal As String

End Structure

Structure glbScriptCalculo

    Dim nrSequencia As String
    Dim dsComando As String
    '(1) √ - Comando/Se√ß√£o Come√ßando em 1
    Dim inObrigatorio As String
    '(1) - Obrigat√≥rio
    Dim dsCampoFormula As String
    '(5) - Cod ou Field ou Vari√°vel; F√≥rmula
    Dim dsObservacao As String
    '(1) √ - Obs necessita de folder para o observacao
    Dim vlCalculado As String
    Dim tpCampo As String

End Structure
