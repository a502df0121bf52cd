Imports [AS].Comum

''' <summary>
''' Keeps the links between a supplier invoice (store, invoice number, series, supplier) and
''' purchase order numbers in NotaFiscalPedido.
''' </summary>
Public Class clsNotaFiscalPedidoService

    ''' <summary>
    ''' Deletes any matching row before inserting, so saving the same five-field link again leaves
    ''' one row instead of a duplicate.
    ''' </summary>
    Public Shared Sub Gravar(ByVal codigoAlmoxarifado As Short,
                             ByVal numeroNotaFiscal As String,
                             ByVal serieNotaFiscal As String, 
                             ByVal codigoFornecedor As Integer,
                             ByVal numeroPedido As String)
        Excluir(codigoAlmoxarifado,
                numeroNotaFiscal,
                serieNotaFiscal,
                codigoFornecedor,
                numeroPedido)
        Incluir(codigoAlmoxarifado,
                numeroNotaFiscal,
                serieNotaFiscal,
                codigoFornecedor,
                numeroPedido)
    End Sub

    ''' <summary>
    ''' Removes the link to a single order only. The public overload below, without numeroPedido,
    ''' removes every order link of the invoice.
    ''' </summary>
    Private Shared Sub Excluir(ByVal codigoAlmoxarifado As Short,
                               ByVal numeroNotaFiscal As String,
                               ByVal serieNotaFiscal As String,
                               ByVal codigoFornecedor As Integer,
                               ByVal numeroPedido As String)
        ' Every query here formats the series with RetornaFormatacaoCampoNumeroSerie. Stored and
        ' compared values must use the same format, or deletes and lookups will miss rows.
        clsSQL.Executa(String.Format("DELETE FROM NotaFiscalPedido
                         WHERE cdAlmoxarifado = {0}
                           AND nrNota = {1}
                           AND nrSerie = {2}
                           AND cdFornecedor = {3}
                           AND nrPedido = {4}",
                       codigoAlmoxarifado,
                       clsSQL.StringToSQL(numeroNotaFiscal, False),
                       clsSQL.StringToSQL(clsNotaCompraService.RetornaFormatacaoCampoNumeroSerie(serieNotaFiscal), False),
                       codigoFornecedor,
                       clsSQL.StringToSQL(numeroPedido, False)), 0)
    End Sub

    Public Shared Sub Excluir(ByVal codigoAlmoxarifado As Short,
                              ByVal numeroNotaFiscal As String,
                              ByVal serieNotaFiscal As String,
                              ByVal codigoFornecedor As Integer)
        clsSQL.Executa(String.Format("DELETE FROM NotaFiscalPedido
                         WHERE cdAlmoxarifado = {0}
                           AND nrNota = {1}
                           AND nrSerie = {2}
                           AND cdFornecedor = {3}",
                       codigoAlmoxarifado,
                       clsSQL.StringToSQL(numeroNotaFiscal, False),
                       clsSQL.StringToSQL(clsNotaCompraService.RetornaFormatacaoCampoNumeroSerie(serieNotaFiscal), False),
                       codigoFornecedor), 0)
    End Sub

    Private Shared Sub Incluir(ByVal codigoAlmoxarifado As Short,
                               ByVal numeroNotaFiscal As String,
                               ByVal serieNotaFiscal As String,
                               ByVal codigoFornecedor As Integer,
                               ByVal numeroPedido As String)
        clsSQL.Executa(String.Format("INSERT INTO NotaFiscalPedido
                        (cdAlmoxarifado,
                         nrNota,
                         nrSerie,
                         cdFornecedor,
                         nrPedido)
                        VALUES
                        ({0},
                         {1},
                         {2},
                         {3},
                         {4})",
                        codigoAlmoxarifado,
                        clsSQL.StringToSQL(numeroNotaFiscal, False),
                        clsSQL.StringToSQL(clsNotaCompraService.RetornaFormatacaoCampoNumeroSerie(serieNotaFiscal), False),
                        codigoFornecedor,
                        clsSQL.StringToSQL(numeroPedido, False)), 0)
    End Sub

    ''' <summary>
    ''' True when the invoice has at least one linked order. Note that the supplier comes before the
    ''' invoice number here, unlike in Gravar and Excluir.
    ''' </summary>
    Public Shared Function Existe(ByVal codigoAlmoxarifado As Short,
                                  ByVal codigoFornecedor As Integer,
                                  ByVal numeroNotaFiscal As String,
                                  ByVal serieNotaFiscal As String) As Boolean
        Return clsSQL.ConsultaTemRegistros(String.Format("SELECT nrPedido
                                             FROM NotaFiscalPedido
                                             WHERE cdAlmoxarifado = {0}
                                               AND cdFornecedor = {1}
                                               AND nrNota = {2}
                                               AND nrSerie = {3}",
                                           codigoAlmoxarifado,
                                           codigoFornecedor,
                                           clsSQL.StringToSQL(numeroNotaFiscal, False),
                                           clsSQL.StringToSQL(clsNotaCompraService.RetornaFormatacaoCampoNumeroSerie(serieNotaFiscal), False)), Nothing)
    End Function

End Class
