Imports SULibrary.modSULIB
Imports [AS].Comum
Imports SUControls
Imports VBLibrary

Partial Public Class clsInstrumentoContratualService
    ''' <summary>
    ''' Texts used in user messages, in singular and plural forms.
    ''' </summary>
    Private Const AUTORIZACAO_COMPRA As String = "Autorização de Compra"
    Private Const AUTORIZACOES_COMPRA As String = "Autorizações de Compra"
    Private Const ORDEM_EXECUCAO_SERVIÇO As String = "Ordem de Execução de Serviço"
    Private Const ORDENS_EXECUCAO_SERVIÇOS As String = "Ordens de Execução de Serviços"

#Region " Métodos Públicos "
    ''' <summary>
    ''' Always True when the system is not integrated. Otherwise it shows a message and returns
    ''' False if the material is not on the selected instruments.
    ''' </summary>
    Public Shared Function MaterialExisteInstrumentoContratual(ByVal codigoUnidadeGestora As Short,
                                                               ByVal tipoInstrumentoContratual As Global.CM.Comum.enuTpInstrumentoContratual,
                                                               ByVal pedido As List(Of clsPedido),
                                                               ByVal codigoMaterial As Integer) As Boolean
        ' AndAlso skips the database query entirely when integration is off.
        If glbSistema.IntegracaoLC.Integrado AndAlso Not Existe(codigoUnidadeGestora,
                                                                tipoInstrumentoContratual,
                                                                pedido,
                                                                codigoMaterial) Then
            clsMsg.Exclamacao($"Material digitado não consta na {RetornaDescricaoTipoInstrumentoContratual(tipoInstrumentoContratual)}.")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Builds the distinct authorization numbers in order of first appearance, for example items
    ''' 12, 12, 15 give "(12, 15)". An empty list gives "()".
    ''' </summary>
    Public Shared Function RetornaListaNumerosInstrumentosContratuais(ByVal pedido As List(Of clsPedido)) As String
        Dim numerosPedido As New List(Of String)

        For Each item In pedido
            If Not numerosPedido.Exists(Function(x) x.Equals(item.nrAutorizacao.ToString())) Then
                numerosPedido.Add(item.nrAutorizacao.ToString())
            End If
        Next
        Return "(" & String.Join(", ", numerosPedido.ToArray()) & ")"
    End Function

    ''' <summary>
    ''' True if any AutorizacaoCompra row for the selected instruments of this unit has the
    ''' material. The same table is queried for both instrument types.
    ''' </summary>
    Public Shared Function Existe(ByVal codigoUnidadeGestora As Short,
                                  ByVal tipoInstrumentoContratual As Global.CM.Comum.enuTpInstrumentoContratual,
                                  ByVal pedido As List(Of clsPedido),
                                  ByVal codigoMaterial As Integer) As Boolean
        Return clsSQL.ConsultaTemRegistros($"SELECT cdMaterial
                                             FROM AutorizacaoCompra
                                             WHERE {RetornaListaInstrumentosContratuais(codigoUnidadeGestora, tipoInstrumentoContratual, pedido)}
                                               AND cdMaterial = {codigoMaterial}", Nothing)
    End Function

    ''' <summary>
    ''' Any type other than AutorizacaoCompra gets the service order text.
    ''' </summary>
    Public Shared Function RetornaDescricaoTipoInstrumentoContratual(ByVal tipoInstrumentoContratual As Global.CM.Comum.enuTpInstrumentoContratual,
                                                                     Optional ByVal textoNoPlural As Boolean = False) As String
        If textoNoPlural Then
            Return If(tipoInstrumentoContratual = Global.CM.Comum.enuTpInstrumentoContratual.AutorizacaoCompra,
                      AUTORIZACOES_COMPRA,
                      ORDENS_EXECUCAO_SERVIÇOS)
        Else
            Return If(tipoInstrumentoContratual = Global.CM.Comum.enuTpInstrumentoContratual.AutorizacaoCompra,
                      AUTORIZACAO_COMPRA,
                      ORDEM_EXECUCAO_SERVIÇO)
        End If
    End Function

    ''' <summary>
    ''' True means the typed quantity is over the limit, and the message has already been shown.
    ''' Always False when not integrated. Reads pedido(0), so the list must not be empty while
    ''' integrated.
    ''' </summary>
    Public Shared Function QuantidadeDigitadaMaiorQuantidadeAutorizada(ByVal codigoUnidadeGestora As Short,
                                                                       ByVal tipoInstrumentoContratual As Global.CM.Comum.enuTpInstrumentoContratual,
                                                                       ByVal codigoMaterial As Integer,
                                                                       ByVal descricaoMaterial As String,
                                                                       ByVal quantidadeDigitada As Decimal,
                                                                       ByVal pedido As List(Of clsPedido)) As Boolean
        If glbSistema.IntegracaoLC.Integrado Then
            Dim quantidadeCancelada As Decimal
            Dim quantidadeRecebida As Decimal
            Dim quantidadePendente As Decimal

            ' Only the first item's flag is read, and it applies to all items. Authorizations by
            ' value allow a quantity of at most 1.
            If pedido(0).inAutorizacaoCompraPorValor Then
                If quantidadeDigitada > 1 Then
                    clsMsg.Exclamacao($"Quantidade do material {codigoMaterial} - {descricaoMaterial} ultrapassou a quantidade autorizada nas {RetornaDescricaoTipoInstrumentoContratual(tipoInstrumentoContratual, True)} selecionadas {RetornaListaNumerosInstrumentosContratuais(pedido)}.")
                    Return True
                End If
            Else
                quantidadeCancelada = clsInstrumentoCanceladoService.RetornaQuantidadeCancelada(codigoUnidadeGestora, tipoInstrumentoContratual, pedido, codigoMaterial)
                quantidadeRecebida = clsIntegraInstrumentoPedidoService.RetornaQuantidadeRecebida(codigoUnidadeGestora, tipoInstrumentoContratual, pedido, codigoMaterial)
                ' Pending is authorized minus received minus cancelled. For example, 100 - 30 - 10
                ' = 60: typing 60 passes and typing 61 is rejected.
                quantidadePendente = RetornaQuantidadeAutorizada(codigoUnidadeGestora, tipoInstrumentoContratual, pedido, codigoMaterial) - quantidadeRecebida - quantidadeCancelada

                If quantidadeDigitada > quantidadePendente Then
                    clsMsg.Exclamacao($"A quantidade do material {codigoMaterial} - {descricaoMaterial} ultrapassou a quantidade autorizada nas {RetornaDescricaoTipoInstrumentoContratual(tipoInstrumentoContratual, True)} selecionadas {RetornaListaNumerosInstrumentosContratuais(pedido)}.{vbNewLine}{vbNewLine}A quantidade pendente para receber é de {VB6Methods.Format6(quantidadePendente, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Quantidade), 0, 0)}.")
                    Return True
                End If
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns False at the first item that fails. indice then holds the last position in material
    ''' whose code matches that item, and stays unchanged if none matches.
    ''' </summary>
    Public Shared Function ValorUnitarioEhValido(ByVal codigoAlmoxarifado As Short,
                                                 ByVal codigoFornecedor As Integer,
                                                 ByVal numeroNotaFiscal As String,
                                                 ByVal serieNotaFiscal As String,
                                                 ByVal material() As Global.CM.Comum.typMaterialRequisicao,
                                                 ByVal pedido As List(Of clsPedido),
                                                 ByVal editandoNota As Boolean,
                                                 ByRef indice As Integer) As Boolean
        If glbSistema.IntegracaoLC.Integrado Then
            Dim quantidadeRecebida As Decimal
            Dim listaNumerosInstrumentosContratuais = RetornaListaNumerosInstrumentosContratuais(pedido)
            For Each item In pedido
                ' Items with no delivered quantity are not checked.
                If item.qtdeEntregue > 0 Then
                    ' Reset for each item so that an earlier item's value does not carry over. The
                    ' quantity is looked up only while editing an existing invoice; for a new one
                    ' it stays 0.
                    quantidadeRecebida = 0
                    If editandoNota Then
                        quantidadeRecebida = clsItemEntregueService.RetornaQuantidadeRecebida(codigoAlmoxarifado,
                                                                                              codigoFornecedor,
                                                                                              numeroNotaFiscal,
                                                                                              serieNotaFiscal,
                                                                                              item.nrPedido,
                                                                                              item.nrRequisicao,
                                                                                              item.cdMaterial)
                    End If
                    If Not funNotaValidaQuantidadePrecoLCCM(codigoAlmoxarifado,
                                                            item.cdMaterial,
                                                            codigoFornecedor,
                                                            item.nrPedido,
                                                            item.qtdeEntregue,
                                                            material,
                                                            quantidadeRecebida,
                                                            "Materiais de Consumo",
                                                            listaNumerosInstrumentosContratuais,
                                                            item.dtAnoAutorizacao.ToString(),
                                                            item.vlUnitario) Then
                        ' Starts at 1, so position 0 of material is never matched.
                        For i = 1 To VB6ArrayMethods.UBound6(material, 1)
                            If item.cdMaterial = CInt(material(i).cdMaterial) Then
                                indice = i
                            End If
                        Next
                        Return False
                    End If
                End If
            Next
        End If
        Return True
    End Function

    ''' <summary>
    ''' Looks up the managing unit only for Livre or InstrumentoContratual invoices when
    ''' codigoUnidadeGestora is -1. Any other input is returned as is. -1 in the result means no
    ''' unit was found or chosen. CInt throws if the mask text is not numeric.
    ''' </summary>
    Public Shared Function RetornaUnidadeGestora(ByVal tipoNotaCompra As Global.CM.Comum.enumTipoNotaCompra,
                                                 ByVal anoInstrumentoContratual As Short,
                                                 ByVal tipoInstrumentoContratual As Global.CM.Comum.enuTpInstrumentoContratual,
                                                 ByVal numeroInstrumentoContratual As ISUMask,
                                                 ByVal codigoUnidadeGestora As Short,
                                                 ByVal codigoFornecedor As Integer,
                                                 ByVal nomeFornecedor As String) As Short
        If (tipoNotaCompra = Global.CM.Comum.enumTipoNotaCompra.Livre Or tipoNotaCompra = Global.CM.Comum.enumTipoNotaCompra.InstrumentoContratual) And codigoUnidadeGestora = -1 Then
            Dim unidadeGestora = RetornaCodigoUnidadeGestora(anoInstrumentoContratual, tipoInstrumentoContratual, CInt(numeroInstrumentoContratual.Text), codigoFornecedor)
            If unidadeGestora.Count = 0 Then
                LancaMsgInterrupcao($"{RetornaDescricaoTipoInstrumentoContratual(tipoInstrumentoContratual)} não cadastrada ou não pertence ao fornecedor.", numeroInstrumentoContratual)
                Return -1
            ElseIf unidadeGestora.Count = 1 Then
                ' With exactly one candidate, it is used without asking the user.
                Return CType(unidadeGestora(0).ToString(), Short)
            Else
                Return RetornaUnidadeGestoraConsultaF2(codigoFornecedor, nomeFornecedor, tipoInstrumentoContratual, numeroInstrumentoContratual, unidadeGestora)
            End If
        Else
            Return codigoUnidadeGestora
        End If
    End Function

    ''' <summary>
    ''' Restricts the lookup to the candidate units through the global glbCondicaoSQL, which is not
    ''' cleared here. An empty glbItemSelect after the lookup means nothing was chosen, and -1 is
    ''' returned.
    ''' </summary>
    Private Shared Function RetornaUnidadeGestoraConsultaF2(codigoFornecedor As Integer, nomeFornecedor As String, tipoInstrumentoContratual As Global.CM.Comum.enuTpInstrumentoContratual, numeroInstrumentoContratual As ISUMask, unidadeGestora As List(Of Short)) As Short
        clsMsg.Informacao($"Para o fornecedor {codigoFornecedor}-{nomeFornecedor}, existem duas ou mais {RetornaDescricaoTipoInstrumentoContratual(tipoInstrumentoContratual, True)} utilizando a mesma numeração para diferentes Unidades Gestoras.{vbNewLine}{vbNewLine}Selecione a Unidade Gestora da qual deseja relacionar na nota de compra.")
        glbCondicaoSQL = " AND cdUnidadeGestora IN (" & String.Join(Of Short)(", ", unidadeGestora.ToArray()) & ")"
        funConsultaTabela(enuTabela.UnidadeGestora, "", False)
        If glbItemSelect <> "" Then
            Return CType(glbItemSelect, Short)
        Else
            LancaMsgInterrupcao("Unidade Gestora não selecionada.", numeroInstrumentoContratual)
            Return -1
        End If
    End Function
#End Region

#Region " Métodos Privados "
    Private Shared Function RetornaQuantidadeAutorizada(ByVal codigoUnidadeGestora As Short,
                                                        ByVal tipoInstrumentoContratual As Global.CM.Comum.enuTpInstrumentoContratual,
                                                        ByVal pedido As List(Of clsPedido),
                                                        ByVal codigoMaterial As Integer) As Decimal
        Return clsSQL.LerValorAsDecimal($"SELECT SUM(qtItem) AS QuantidadeAutorizada
                                          FROM AutorizacaoCompra
                                          WHERE {RetornaListaInstrumentosContratuais(codigoUnidadeGestora, tipoInstrumentoContratual, pedido)}
                                            AND cdMaterial = {codigoMaterial}")
    End Function
#End Region

End Class
