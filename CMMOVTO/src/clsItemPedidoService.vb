Imports CM.Comum
Imports [AS].Comum
Imports SULibrary
Imports VBLibrary

''' <summary>
''' Reads and updates ItemPedido rows. The key of a row is warehouse, order number, requisition
''' number and material.
''' </summary>
Public Class clsItemPedidoService
    ''' <summary>
    ''' Adds a delivered quantity to the received total of one order item and stores the
    ''' purchase date. For example, 10 already received plus 4 delivered writes 14.
    ''' </summary>
    Public Shared Sub Alterar(codigoAlmoxarifado As Short,
                              numeroPedido As String,
                              numeroRequisicao As String,
                              codigoMaterial As Integer,
                              quantidadeEntregue As Decimal,
                              dataCompra As DateTime)
        ' The delivered quantity is added inside the UPDATE, in the same way that Estornar
        ' subtracts it.
        Dim texto = String.Format("UPDATE ItemPedido SET
                         qtdeRecebida = qtdeRecebida + {0},
                         dtCompra = {1}
                         WHERE cdAlmoxarifado = {2}
                           AND nrPedido = {3}
                           AND nrRequisicao = {4}
                           AND cdMaterial = {5}",
                     clsSQL.ValorToSQL(quantidadeEntregue),
                     clsSQL.DataToSQL(dataCompra),
                     codigoAlmoxarifado,
                     clsSQL.StringToSQL(numeroPedido, False),
                     clsSQL.StringToSQL(numeroRequisicao, False),
                     codigoMaterial)

        clsSQL.Executa(texto, 0)
    End Sub

    ''' <summary>
    ''' Undoes Alterar by subtracting quantidadeEntregue from qtdeRecebida in SQL. dtCompra is
    ''' left as it was.
    ''' </summary>
    Public Shared Sub Estornar(codigoAlmoxarifado As Short,
                              numeroPedido As String,
                              numeroRequisicao As String,
                              codigoMaterial As Integer,
                              quantidadeEntregue As Decimal)
        Dim texto = String.Format("UPDATE ItemPedido SET
                         qtdeRecebida = qtdeRecebida - {0}
                         WHERE cdAlmoxarifado = {1}
                           AND nrPedido = {2}
                           AND nrRequisicao = {3}
                           AND cdMaterial = {4}",
                     clsSQL.ValorToSQL(quantidadeEntregue),
                     codigoAlmoxarifado,
                     clsSQL.StringToSQL(numeroPedido, False),
                     clsSQL.StringToSQL(numeroRequisicao, False),
                     codigoMaterial)

        clsSQL.Executa(texto, 0)
    End Sub

    ''' <summary>
    ''' Shows the warning itself when the material is not on any chosen order, so callers only
    ''' need to check the result.
    ''' </summary>
    Public Shared Function MaterialExistePedido(codigoAlmoxarifado As Short,
                                                pedido As List(Of clsPedido),
                                                codigoMaterial As Integer) As Boolean
        If Not Existe(codigoAlmoxarifado, pedido, codigoMaterial) Then
            clsMsg.Exclamacao("Material digitado não consta no(s) pedido(s) de compra.")
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Matches the material against every chosen order and requisition pair, using the OR
    ''' filter from RetornaListaPedidos.
    ''' </summary>
    Private Shared Function Existe(codigoAlmoxarifado As Short,
                                   pedido As List(Of clsPedido),
                                   codigoMaterial As Integer) As Boolean
        Dim texto = String.Format("SELECT cdMaterial
                                             FROM ItemPedido
                                             WHERE cdAlmoxarifado = {0}
                                               AND {1}
                                               AND cdMaterial = {2}", codigoAlmoxarifado, RetornaListaPedidos(pedido), codigoMaterial)

        Return clsSQL.ConsultaTemRegistros(texto, Nothing)
    End Function

    ''' <summary>
    ''' Returns True, after warning the user, when the typed quantity exceeds the pending
    ''' quantity. The pending quantity is the total ordered minus the total received, summed
    ''' over all chosen orders. For example, 100 ordered and 60 received leaves 40 pending, so
    ''' typing 40 passes and 40.5 is rejected.
    ''' </summary>
    Public Shared Function QuantidadeDigitadaMaiorQuantidadePedida(codigoAlmoxarifado As Integer,
                                                      codigoMaterial As Integer,
                                                      descricaoMaterial As String,
                                                      quantidadeDigitada As Decimal,
                                                      pedido As List(Of clsPedido)) As Boolean
        Dim quantidadePedida = RetornaQuantidadePedida(codigoAlmoxarifado, pedido, codigoMaterial)
        Dim quantidadeRecebida = RetornaQuantidadeRecebida(codigoAlmoxarifado, pedido, codigoMaterial)
        Dim quantidadePendente = quantidadePedida - quantidadeRecebida

        If quantidadeDigitada > quantidadePendente Then
            clsMsg.Exclamacao(String.Format("Quantidade do material {0} - {1} ultrapassou a quantidade pedida do(s) pedido(s) de compra.{2}{3}" &
                                            "A quantidade pendente para receber é de {4}.",
                                            codigoMaterial,
                                            descricaoMaterial,
                                            vbNewLine,
                                            vbNewLine,
                                            VB6Methods.Format6(quantidadePendente, glbMascaraQtdeMaterial.Mascara, 0, 0))
                                            )

            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Builds the material lookup query for the chosen orders and leaves it in glbSQL. The
    ''' lookup opened at the end takes no query argument.
    ''' </summary>
    Public Shared Sub ConsultaF2Material(Form As SUControls.ISUForm,
                                                tipoNotaCompra As enumTipoNotaCompra,
                                                codigoAlmoxarifado As Short,
                                                pedido As List(Of clsPedido))
        Dim texto As New Text.StringBuilder
        Dim Integrado As Boolean
        Dim listaPedidos As New List(Of String)
        Dim listaAutorizacao As New List(Of String)

        listaPedidos.Clear()
        listaAutorizacao.Clear()

        ' Integrado becomes True only when the integration is on and at least one order has a
        ' nonzero nrAutorizacao. In that case listaAutorizacao is never empty.
        For Each objeto In pedido
            If Not listaPedidos.Exists(Function(x) x = objeto.nrPedido) Then
                listaPedidos.Add(clsSQL.StringToSQL(objeto.nrPedido, False))
            End If

            If glbSistema.IntegracaoLC.Integrado Then
                ' nrAutorizacao is tested as a Boolean, so any nonzero value counts as
                ' authorised.
                If objeto.nrAutorizacao Then
                    Integrado = True
                    If Not listaAutorizacao.Exists(Function(x) x = objeto.nrAutorizacao.ToString) Then
                        listaAutorizacao.Add(objeto.nrAutorizacao.ToString)
                    End If
                End If
            End If
        Next

        texto.Clear()
        ' IP.nrPedido is selected and grouped, so a material ordered on two orders gives two
        ' rows, each with that order's total. MID keeps only the first 100 characters of the
        ' description.
        texto.AppendLine(" SELECT P.cdMaterial, Sum(IP.qtdePedida) AS TotalQtd, MID(P.dsMaterial,1, 100) AS Material, UM.dsUnidadeMedida, IP.nrPedido ")
        texto.AppendLine(" FROM ItemPedido IP ")
        texto.AppendLine(" INNER JOIN Produto P ON P.cdMaterial = IP.cdMaterial ")
        texto.AppendLine(" INNER JOIN UnidadeMedida UM ON UM.cdUnidadeMedida = P.cdUnidadeMedida ")

        ' The contract join is added only when an authorisation was collected. This keeps the
        ' IN list below from being empty and limits items to the instruments of those
        ' authorisations.
        If glbSistema.IntegracaoLC.Integrado And Integrado Then
            texto.AppendLine(" INNER JOIN Pedido PE ON PE.cdAlmoxarifado = IP.cdAlmoxarifado ")
            texto.AppendLine("                     AND PE.nrPedido = IP.nrPedido ")
            texto.AppendLine(" INNER JOIN IntegraInstrumentoPedido IIP ON IIP.dtAnoProcesso = PE.dtAnoProcesso ")
            texto.AppendLine("                                        AND IIP.cdTipoProcesso = PE.cdTipoProcesso ")
            texto.AppendLine("                                        AND IIP.nrProcesso = PE.nrProcesso ")
            texto.AppendLine("                                        AND IIP.cdMaterial = IP.cdMaterial ")
            texto.AppendLine(String.Format("                                        AND IIP.nrInstrumentoContratual IN ({0})", String.Join(", ", listaAutorizacao.ToArray)))
        End If

        texto.AppendLine(String.Format(" WHERE IP.cdAlmoxarifado = {0}", codigoAlmoxarifado))
        texto.AppendLine(String.Format("   AND IP.nrPedido IN ({0})", String.Join(", ", listaPedidos.ToArray)))
        ' Blocked products are hidden. A NULL inBloqueio counts as not blocked.
        texto.AppendLine("   AND (P.inBloqueio = 0 OR P.inBloqueio IS NULL)")
        texto.AppendLine(" GROUP BY P.cdMaterial, MID(P.dsMaterial, 1, 100), UM.dsUnidadeMedida, IP.nrPedido")

        glbSQL = texto.ToString

        ' Only purchase notes use the paginated ItemPedido lookup. Returns and every other
        ' type open lookup 51.
        If tipoNotaCompra = enumTipoNotaCompra.Compra Then
            sugConsultaTabelaPaginada(Form, enuTabela.ItemPedido_PedidoCompra, False)
        ElseIf tipoNotaCompra = enumTipoNotaCompra.Devolucao Then
            funConsultaTabela(51, "", False)
        Else
            funConsultaTabela(51, "", False)
        End If
    End Sub

    ''' <summary>
    ''' This overload sums over every chosen order and requisition pair. The overload below is
    ''' limited to one pair.
    ''' </summary>
    Private Shared Function RetornaQuantidadePedida(codigoAlmoxarifado As Integer, pedido As List(Of clsPedido), codigoMaterial As Integer) As Decimal
        Dim texto = String.Format("SELECT SUM(qtdePedida) AS QuantidadePedida
                                          FROM ItemPedido
                                          WHERE cdAlmoxarifado = {0}
                                            AND {1}
                                            AND cdMaterial = {2}", codigoAlmoxarifado, RetornaListaPedidos(pedido), codigoMaterial)

        Return clsSQL.LerValorAsDecimal(texto)
    End Function

    Private Shared Function RetornaQuantidadePedida(codigoAlmoxarifado As Integer, numeroPedido As String, numeroRequisicao As String, codigoMaterial As Integer) As Decimal
        Dim texto = String.Format("SELECT SUM(qtdePedida) AS QuantidadePedida
                                          FROM ItemPedido
                                          WHERE cdAlmoxarifado = {0}
                                            AND nrPedido = {1}
                                            AND nrRequisicao = {2}
                                            AND cdMaterial = {3}", codigoAlmoxarifado, clsSQL.StringToSQL(numeroPedido, False), clsSQL.StringToSQL(numeroRequisicao, False), codigoMaterial)

        Return clsSQL.LerValorAsDecimal(texto)
    End Function

    ''' <summary>
    ''' This is the received counterpart of RetornaQuantidadePedida. Both must use the same pair
    ''' filter, or the pending quantity mixes different sets of orders.
    ''' </summary>
    Private Shared Function RetornaQuantidadeRecebida(codigoAlmoxarifado As Integer, pedido As List(Of clsPedido), codigoMaterial As Integer) As Decimal
        Dim texto = String.Format("SELECT SUM(qtdeRecebida) AS QuantidadeRecebida
                                          FROM ItemPedido
                                          WHERE cdAlmoxarifado = {0}
                                            AND {1}
                                            AND cdMaterial = {2}",
                                     codigoAlmoxarifado,
                                     RetornaListaPedidos(pedido),
                                     codigoMaterial)

        Return clsSQL.LerValorAsDecimal(texto)
    End Function

    Private Shared Function RetornaQuantidadeRecebida(codigoAlmoxarifado As Integer, numeroPedido As String, numeroRequisicao As String, codigoMaterial As Integer) As Decimal
        Dim texto = String.Format("SELECT SUM(qtdeRecebida) AS qtdeRecebida
                                          FROM ItemPedido
                                          WHERE cdAlmoxarifado = {0}
                                            AND nrPedido = {1}
                                            AND nrRequisicao = {2}
                                            AND cdMaterial = {3}",
                                     codigoAlmoxarifado,
                                     clsSQL.StringToSQL(numeroPedido, False),
                                     clsSQL.StringToSQL(numeroRequisicao, False),
                                     codigoMaterial)

        Return clsSQL.LerValorAsDecimal(texto)
    End Function

    ''' <summary>
    ''' Builds one condition per distinct order and requisition pair, for example "((pair1) OR
    ''' (pair2))". The outer parentheses keep the OR from escaping the surrounding AND
    ''' conditions. Duplicate pairs appear once, and an empty list yields "(())".
    ''' </summary>
    Private Shared Function RetornaListaPedidos(pedido As List(Of clsPedido)) As String
        Dim lista As New List(Of String)

        For Each objeto In pedido
            Dim filtro As String = String.Format("nrPedido = {0} AND nrRequisicao = {1} ", clsSQL.StringToSQL(objeto.nrPedido, False), clsSQL.StringToSQL(objeto.nrRequisicao, False))
            If Not lista.Exists(Function(x) x.Equals(filtro)) Then
                lista.Add(filtro)
            End If
        Next

        Return "((" & String.Join(") OR (", lista.ToArray()) & "))"
    End Function

    ''' <summary>
    ''' Gives one view model per distinct order and requisition pair. Entry types other than
    ''' ComPedido return an empty list.
    ''' </summary>
    Public Shared Function RetornaListaPedidosCompra(tipoEntradaNotaCompra As enumTipoEntradaNotaCompra,
                                      pedido As List(Of clsPedido)) As List(Of clsPedidoViewModel)
        Dim lista As New List(Of clsPedidoViewModel)

        If tipoEntradaNotaCompra = enumTipoEntradaNotaCompra.ComPedido Then
            For Each objeto In pedido
                If Not lista.Exists(Function(x) x.NumeroPedido = objeto.nrPedido And x.NumeroRequisicao = objeto.nrRequisicao) Then
                    lista.Add(New clsPedidoViewModel(objeto.nrPedido, objeto.nrRequisicao))
                End If
            Next
        End If

        Return lista
    End Function
End Class
