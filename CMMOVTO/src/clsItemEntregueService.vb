Imports [AS].Comum
Imports CM.Comum
Imports SUControls
Imports VBLibrary

''' <summary>
''' Records, removes and reads the ItemEntregue rows that hold how much of each material a purchase
''' note delivered, keyed by warehouse, note number, series, supplier and order. Gravar is the write
''' entry point: it asks one of two private Existe overloads whether a row already exists, then
''' calls Incluir to insert or Alterar to add to the stored quantity. Excluir deletes by the full
''' key, and RetornaListaItensEntregues turns a note's rows into clsPedido objects using one of
''' three queries, calling the private RetornaQuantidadeRecebida overload for totals across notes.
''' Every statement runs against the database on its own, and the class keeps no state between
''' calls. The series is passed through clsNotaCompraService.RetornaFormatacaoCampoNumeroSerie
''' everywhere, so that writes and reads compare the same text.
''' </summary>
Public Class clsItemEntregueService

    ''' <summary>
    ''' Writes one delivered item of a note. It inserts the item when no row has its key. Otherwise
    ''' it adds the quantity to the existing row, and it does that only for contract entries.
    ''' </summary>
    Public Shared Sub Gravar(ByVal tipoEntradaNotaCompra As enumTipoEntradaNotaCompra, _
                             ByVal codigoAlmoxarifado As Short, _
                             ByVal numeroNotaFiscal As String, _
                             ByVal serieNotaFiscal As String, _
                             ByVal codigoFornecedor As Integer, _
                             ByVal numeroPedido As String, _
                             ByVal numeroRequisicao As String, _
                             ByVal codigoMaterial As Integer, _
                             ByVal quantidadeRecebida As Decimal, _
                             ByVal anoInstrumentoContratual As Short, _
                             ByVal numeroInstrumentoContratual As Integer, _
                             ByVal numeroLoteInstrumentoContratual As Integer, _
                             ByVal numeroItemInstrumentoContratual As Integer)

        ' The local has the same name as the Existe functions, so both calls below qualify them
        ' with the class name to reach the functions rather than this Boolean.
        Dim Existe As Boolean

        ' MaterialAcabado entries are identified by requisition and material. Every other type is
        ' identified by contract year, number, lot and item instead.
        If tipoEntradaNotaCompra = enumTipoEntradaNotaCompra.MaterialAcabado Then
            ' Seven arguments select the requisition-key overload, and numeroRequisicao is passed
            ' here. The contract fields given to Gravar are not used for this lookup, but Incluir
            ' still stores them.
            Existe = clsItemEntregueService.Existe(codigoAlmoxarifado, _
                                                   numeroNotaFiscal, _
                                                   serieNotaFiscal, _
                                                   codigoFornecedor, _
                                                   numeroPedido, _
                                                   numeroRequisicao, _
                                                   codigoMaterial)
        Else
            ' Ten arguments select the contract-key overload. numeroRequisicao is left out here,
            ' so for these types the requisition never decides whether a row counts as existing.
            Existe = clsItemEntregueService.Existe(codigoAlmoxarifado, _
                                                   numeroNotaFiscal, _
                                                   serieNotaFiscal, _
                                                   codigoFornecedor, _
                                                   numeroPedido, _
                                                   codigoMaterial, _
                                                   anoInstrumentoContratual, _
                                                   numeroInstrumentoContratual, _
                                                   numeroLoteInstrumentoContratual, _
                                                   numeroItemInstrumentoContratual)
        End If

        ' A worked sequence for an InstrumentoContratual entry: the first call with 10 finds no
        ' row and inserts 10, and a second call with 5 finds it and leaves 15. For
        ' MaterialAcabado, a second call with the same requisition finds the row and changes
        ' nothing.
        If Not Existe Then
            ' quantidadeRecebida becomes the stored starting quantity. Every key column for both
            ' entry types is written, so later lookups by either key can find this row.
            clsItemEntregueService.Incluir(codigoAlmoxarifado, _
                                           numeroNotaFiscal, _
                                           serieNotaFiscal, _
                                           codigoFornecedor, _
                                           numeroPedido, _
                                           numeroRequisicao, _
                                           codigoMaterial, _
                                           quantidadeRecebida, _
                                           anoInstrumentoContratual, _
                                           numeroInstrumentoContratual, _
                                           numeroLoteInstrumentoContratual, _
                                           numeroItemInstrumentoContratual)
        Else
            ' An existing row is changed only for InstrumentoContratual entries. For any other
            ' type an existing row is left as it is and quantidadeRecebida is not written.
            If tipoEntradaNotaCompra = enumTipoEntradaNotaCompra.InstrumentoContratual Then
                ' numeroRequisicao is not passed, so Alterar can reach a row that Existe matched
                ' on the contract key even when that row was inserted under another requisition.
                clsItemEntregueService.Alterar(codigoAlmoxarifado, _
                                               numeroNotaFiscal, _
                                               serieNotaFiscal, _
                                               codigoFornecedor, _
                                               numeroPedido, _
                                               codigoMaterial, _
                                               quantidadeRecebida, _
                                               anoInstrumentoContratual, _
                                               numeroInstrumentoContratual, _
                                               numeroLoteInstrumentoContratual, _
                                               numeroItemInstrumentoContratual)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Requisition key. The contract fields are not compared, so a row with the same requisition
    ''' counts as existing whatever contract item it holds.
    ''' </summary>
    Private Shared Function Existe(ByVal codigoAlmoxarifado As Short, _
                                   ByVal numeroNotaFiscal As String, _
                                   ByVal serieNotaFiscal As String, _
                                   ByVal codigoFornecedor As Integer, _
                                   ByVal numeroPedido As String, _
                                   ByVal numeroRequisicao As String, _
                                   ByVal codigoMaterial As Integer) As Boolean

        ' The statement is assembled as text with positional {n} placeholders. It is filled by
        ' String.Format below, so the placeholder numbers and the argument order must stay in
        ' step.
        Dim sql As String

        ' Only whether any row comes back is used, so the selected column does not matter. The
        ' indentation and line breaks inside the literals only affect how the SQL text looks.
        sql = "SELECT cdMaterial" & vbNewLine
        sql += "                                             FROM ItemEntregue" & vbNewLine
        sql += "                                             WHERE cdAlmoxarifado = {0}" & vbNewLine
        sql += "                                               AND nrNota = {1}" & vbNewLine
        sql += "                                               AND nrSerie = {2}" & vbNewLine
        sql += "                                               AND cdFornecedor = {3}" & vbNewLine
        ' The trailing spaces inside this literal are whitespace in the SQL text and do not change
        ' the filter.
        sql += "                                               AND nrPedido = {4}                                        " & vbNewLine
        sql += "                                               AND nrRequisicao = {5}" & vbNewLine
        sql += "                                               AND cdMaterial = {6}"

        ' The series goes through RetornaFormatacaoCampoNumeroSerie here and in Incluir, Alterar
        ' and Excluir alike. If one of them stored or compared it differently, Existe would miss
        ' the row and Gravar would insert a second one.
        sql = String.Format(sql, codigoAlmoxarifado, clsSQL.StringToSQL(numeroNotaFiscal, False), clsSQL.StringToSQL(clsNotaCompraService.RetornaFormatacaoCampoNumeroSerie(serieNotaFiscal), False), codigoFornecedor, clsSQL.StringToSQL(numeroPedido, False), clsSQL.StringToSQL(numeroRequisicao, False), codigoMaterial)

        ' Assigning to the function name sets the return value. The query's rows are not read,
        ' only tested for presence.
        Existe = clsSQL.ConsultaTemRegistros(sql, Nothing)

    End Function

    ''' <summary>
    ''' Contract key. nrRequisicao is not compared, so a row on another requisition with the same
    ''' contract item counts as existing.
    ''' </summary>
    Private Shared Function Existe(ByVal codigoAlmoxarifado As Short, _
                                   ByVal numeroNotaFiscal As String, _
                                   ByVal serieNotaFiscal As String, _
                                   ByVal codigoFornecedor As Integer, _
                                   ByVal numeroPedido As String, _
                                   ByVal codigoMaterial As Integer, _
                                   ByVal anoInstrumentoContratual As Short, _
                                   ByVal numeroInstrumentoContratual As Integer, _
                                   ByVal numeroLoteInstrumentoContratual As Integer, _
                                   ByVal numeroItemInstrumentoContratual As Integer) As Boolean

        ' Builds the same kind of existence query as the other overload, with the requisition
        ' filter swapped for the four contract columns.
        Dim sql As String

        ' As in the other overload, the selected column is irrelevant and only the presence of a
        ' row counts.
        sql = "SELECT cdMaterial" & vbNewLine
        sql += "                                             FROM ItemEntregue" & vbNewLine
        sql += "                                             WHERE cdAlmoxarifado = {0}" & vbNewLine
        sql += "                                               AND nrNota = {1}" & vbNewLine
        sql += "                                               AND nrSerie = {2}" & vbNewLine
        sql += "                                               AND cdFornecedor = {3}" & vbNewLine
        sql += "                                               AND nrPedido = {4}                                                                                    " & vbNewLine
        sql += "                                               AND cdMaterial = {5}" & vbNewLine
        sql += "                                               AND dtAnoInstrumentoContratual = {6}" & vbNewLine
        sql += "                                               AND nrInstrumentoContratual = {7}" & vbNewLine
        sql += "                                               AND LoteAC = {8}" & vbNewLine
        sql += "                                               AND nrItemAC = {9}"

        ' Placeholder {5} is codigoMaterial here, one position earlier than in the requisition
        ' overload. The four contract values fill {6} to {9} and are written as bare numbers,
        ' while the text values go through clsSQL.StringToSQL.
        sql = String.Format(sql, codigoAlmoxarifado, clsSQL.StringToSQL(numeroNotaFiscal, False), clsSQL.StringToSQL(clsNotaCompraService.RetornaFormatacaoCampoNumeroSerie(serieNotaFiscal), False), codigoFornecedor, clsSQL.StringToSQL(numeroPedido, False), codigoMaterial, _
                                 anoInstrumentoContratual, numeroInstrumentoContratual, numeroLoteInstrumentoContratual, numeroItemInstrumentoContratual)

        ' True as soon as at least one row matches. A caller cannot tell one matching row from
        ' several.
        Existe = clsSQL.ConsultaTemRegistros(sql, Nothing)

    End Function


    ''' <summary>
    ''' Blocks using a contract in this warehouse when another warehouse already has delivered rows
    ''' for it. The two ISUMask parameters supply both the numeric text for the filter and, for the
    ''' warehouse, the Description shown in the message. The condition below joins its tests with
    ''' And rather than AndAlso, so PrefeituraUtilizaInstrumentoContratualGlobal is called even when
    ''' the type is not MaterialAcabado.
    ''' </summary>
    Public Shared Sub InstrumentoContratualEntregueOutroAlmoxarifado(ByVal tipoNotaCompra As enumTipoNotaCompra, _
                                                                     ByVal codigoAlmoxarifado As ISUMask, _
                                                                     ByVal anoInstrumentoContratual As Short, _
                                                                     ByVal tipoInstrumentoContratual As enuTpInstrumentoContratual, _
                                                                     ByVal numeroInstrumentoContratual As ISUMask, _
                                                                     ByVal codigoFornecedor As Integer)

        ' The check runs only when PrefeituraUtilizaInstrumentoContratualGlobal returns False for
        ' this type and the type is MaterialAcabado. In every other case the method returns
        ' without querying.
        If Not clsNotaCompraService.PrefeituraUtilizaInstrumentoContratualGlobal(tipoNotaCompra) And _
           tipoNotaCompra = enumTipoNotaCompra.MaterialAcabado Then
            ' The Using block disposes the query when it ends, whether or not the message below is
            ' raised.
            Using SQL As New clsQuery("", Nothing)
                ' Any delivered row in a different warehouse with the same contract year, number
                ' and supplier blocks it. tipoInstrumentoContratual only feeds the message and is
                ' not part of the filter, and lot and item are not compared either.
                SQL.Append(" SELECT IE.cdAlmoxarifado, A.dsAlmoxarifado ")
                ' Reads ItemEntregue directly, so only contract deliveries already written by
                ' Gravar are seen. A contract not yet delivered anywhere passes the check.
                SQL.Append(" FROM ItemEntregue IE ")
                ' The inner join supplies dsAlmoxarifado for the message. A delivered row whose
                ' warehouse code has no Almoxarifado row is left out and does not block.
                SQL.Append(" INNER JOIN Almoxarifado A ON A.cdAlmoxarifado = IE.cdAlmoxarifado ")
                ' CInt throws InvalidCastException when the mask's text is empty or not numeric,
                ' so both masked fields must be filled before this is called.
                SQL.Append(String.Format(" WHERE IE.cdAlmoxarifado <> {0} ", CInt(codigoAlmoxarifado.Text)))
                ' The year is a Short and is written as a bare number. The note, series and order
                ' are not filtered, so deliveries from any note count.
                SQL.Append(String.Format("   AND IE.dtAnoInstrumentoContratual = {0} ", anoInstrumentoContratual))
                ' Both masked values go through CInt, so text with leading zeros, such as 0042, is
                ' compared as 42.
                SQL.Append(String.Format("   AND IE.nrInstrumentoContratual = {0} ", CInt(numeroInstrumentoContratual.Text)))
                ' The supplier is part of the filter, so the same contract number delivered by a
                ' different supplier in another warehouse does not block.
                SQL.Append(String.Format("   AND IE.cdFornecedor = {0} ", codigoFornecedor))
                ' The query runs here, and HasRecords below tests its result.
                SQL.Open("", -1)

                ' With no matching row the method simply returns, and the caller can go on with
                ' the chosen warehouse.
                If SQL.HasRecords Then
                    ' Quotes cdAlmoxarifado and dsAlmoxarifado as read from the query's current
                    ' row. When several other warehouses hold the contract, only one of them is
                    ' named.
                    LancaMsgInterrupcao("A " & clsInstrumentoContratualService.RetornaDescricaoTipoInstrumentoContratual(tipoInstrumentoContratual, False) & String.Format(" já esta vinculada ao almoxarifado {0} - {1}.", SQL.Field("cdAlmoxarifado").AsString, SQL.Field("dsAlmoxarifado").AsString) & vbNewLine & vbNewLine & _
                                        String.Format("Sua utilização não será permitida para o almoxarifado {0} - {1}.", codigoAlmoxarifado.Text, codigoAlmoxarifado.Description), _
                                         numeroInstrumentoContratual)
                End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Inserts one ItemEntregue row. It is called only by Gravar, after the key that fits the entry
    ''' type found no row.
    ''' </summary>
    Private Shared Sub Incluir(ByVal codigoAlmoxarifado As Short, _
                               ByVal numeroNotaFiscal As String, _
                               ByVal serieNotaFiscal As String, _
                               ByVal codigoFornecedor As Integer, _
                               ByVal numeroPedido As String, _
                               ByVal numeroRequisicao As String, _
                               ByVal codigoMaterial As Integer, _
                               ByVal quantidadeRecebida As Decimal, _
                               ByVal anoInstrumentoContratual As Short, _
                               ByVal numeroInstrumentoContratual As Integer, _
                               ByVal numeroLoteInstrumentoContratual As Integer, _
                               ByVal numeroItemInstrumentoContratual As Integer)

        ' The column list and the VALUES list are positional and must stay in the same order. The
        ' contract number comes before its year in both.
        Dim sql As String

        ' Every column is written whatever the entry type. A MaterialAcabado row also stores the
        ' contract fields it was given, and a contract row stores the requisition.
        sql = "INSERT INTO ItemEntregue" & vbNewLine
        ' The first six columns repeat the note and order identity shared by every query in this
        ' class.
        sql += "                        (cdAlmoxarifado," & vbNewLine
        sql += "                         nrPedido," & vbNewLine
        sql += "                         cdMaterial," & vbNewLine
        sql += "                         cdFornecedor," & vbNewLine
        sql += "                         nrNota," & vbNewLine
        sql += "                         nrSerie," & vbNewLine
        sql += "                         nrRequisicao," & vbNewLine
        sql += "                         qtdeRecebida," & vbNewLine
        sql += "                         nrInstrumentoContratual," & vbNewLine
        sql += "                         dtAnoInstrumentoContratual," & vbNewLine
        sql += "                         LoteAC," & vbNewLine
        sql += "                         nrItemAC)" & vbNewLine
        ' Each value below is formatted on its own with a single {0} placeholder, so no shared
        ' argument order links these lines.
        sql += "                        VALUES" & vbNewLine
        ' The warehouse code, a Short, is written as a bare number.
        sql += String.Format("                        ({0}," & vbNewLine, codigoAlmoxarifado)
        sql += String.Format("                         {0}," & vbNewLine, clsSQL.StringToSQL(numeroPedido, False))
        sql += String.Format("                         {0}," & vbNewLine, codigoMaterial)
        sql += String.Format("                         {0}," & vbNewLine, codigoFornecedor)
        ' Text values go through clsSQL.StringToSQL with False, the same call and flag used by
        ' every filter in this class, so stored and compared text match.
        sql += String.Format("                         {0}," & vbNewLine, clsSQL.StringToSQL(numeroNotaFiscal, False))
        ' The series is formatted the same way as in every lookup, so a later Existe, Alterar or
        ' Excluir on this row compares equal text.
        sql += String.Format("                         {0}," & vbNewLine, clsSQL.StringToSQL(clsNotaCompraService.RetornaFormatacaoCampoNumeroSerie(serieNotaFiscal), False))
        sql += String.Format("                         {0}," & vbNewLine, clsSQL.StringToSQL(numeroRequisicao, False))
        ' The quantity goes through clsSQL.ValorToSQL, the same call Alterar uses for the
        ' increment.
        sql += String.Format("                         {0}," & vbNewLine, clsSQL.ValorToSQL(quantidadeRecebida))
        ' The contract number fills the column listed first for the contract,
        ' nrInstrumentoContratual, ahead of the year on the next line.
        sql += String.Format("                         {0}," & vbNewLine, numeroInstrumentoContratual)
        sql += String.Format("                         {0}," & vbNewLine, anoInstrumentoContratual)
        sql += String.Format("                         {0}," & vbNewLine, numeroLoteInstrumentoContratual)
        ' The last value closes the parenthesis opened by the first value line.
        sql += String.Format("                         {0})", numeroItemInstrumentoContratual)

        ' Runs the INSERT. The result of the call is not checked here.
        clsSQL.Executa(sql, 0)

    End Sub

    ''' <summary>
    ''' Adds quantidadeRecebida to the matching rows of a contract entry. It is called only by
    ''' Gravar, after the contract-key Existe found a row, so the same filter that found the row
    ''' also updates it.
    ''' </summary>
    Private Shared Sub Alterar(ByVal codigoAlmoxarifado As Short, _
                               ByVal numeroNotaFiscal As String, _
                               ByVal serieNotaFiscal As String, _
                               ByVal codigoFornecedor As Integer, _
                               ByVal numeroPedido As String, _
                               ByVal codigoMaterial As Integer, _
                               ByVal quantidadeRecebida As Decimal, _
                               ByVal anoInstrumentoContratual As Short, _
                               ByVal numeroInstrumentoContratual As Integer, _
                               ByVal numeroLoteInstrumentoContratual As Integer, _
                               ByVal numeroItemInstrumentoContratual As Integer)

        ' The statement uses placeholders {0} to {10}, filled by the single String.Format call
        ' below.
        Dim sql As String

        ' Only qtdeRecebida is set. The key columns and the requisition of the matched rows keep
        ' their values.
        sql = "UPDATE ItemEntregue SET" & vbNewLine
        ' Adds to the stored quantity rather than replacing it, so each call accumulates. With 10
        ' stored, a call with 5 gives 15, and repeating the same call gives 20.
        sql += "                         qtdeRecebida = qtdeRecebida + {0}" & vbNewLine
        ' These filters are the same fields as the contract-key Existe, with no nrRequisicao.
        ' Every row with this note, order, material and contract item is updated, whatever its
        ' requisition.
        sql += "                         WHERE cdAlmoxarifado = {1}" & vbNewLine
        ' Filters from nrNota onward are text columns, quoted through StringToSQL in the format
        ' call below.
        sql += "                           AND nrNota = {2}" & vbNewLine
        sql += "                           AND nrSerie = {3}" & vbNewLine
        sql += "                           AND cdFornecedor = {4}" & vbNewLine
        sql += "                           AND nrPedido = {5}                                                                                    " & vbNewLine
        sql += "                           AND cdMaterial = {6}" & vbNewLine
        sql += "                           AND dtAnoInstrumentoContratual = {7}" & vbNewLine
        sql += "                           AND nrInstrumentoContratual = {8}" & vbNewLine
        sql += "                           AND LoteAC = {9}" & vbNewLine
        ' The final filter closes the WHERE clause. Nothing after it limits how many rows are
        ' updated.
        sql += "                           AND nrItemAC = {10}"

        ' The increment takes {0}, so every key value is one position later than in the
        ' contract-key Existe. Adding a filter means renumbering the placeholders and the argument
        ' list together.
        sql = String.Format(sql, clsSQL.ValorToSQL(quantidadeRecebida), codigoAlmoxarifado, clsSQL.StringToSQL(numeroNotaFiscal, False), clsSQL.StringToSQL(clsNotaCompraService.RetornaFormatacaoCampoNumeroSerie(serieNotaFiscal), False), codigoFornecedor, clsSQL.StringToSQL(numeroPedido, False), codigoMaterial, _
                                 anoInstrumentoContratual, numeroInstrumentoContratual, numeroLoteInstrumentoContratual, numeroItemInstrumentoContratual)

        ' A negative quantidadeRecebida passed through Gravar lowers the stored amount, because it
        ' is added as it is.
        clsSQL.Executa(sql, 0)

    End Sub

    ''' <summary>
    ''' Public delete of delivered rows for one note item. It takes no quantity and removes the
    ''' matching rows outright rather than subtracting. Passing values that match nothing leaves the
    ''' table unchanged without any signal here.
    ''' </summary>
    Public Shared Sub Excluir(ByVal codigoAlmoxarifado As Short, _
                              ByVal numeroNotaFiscal As String, _
                              ByVal serieNotaFiscal As String, _
                              ByVal codigoFornecedor As Integer, _
                              ByVal numeroPedido As String, _
                              ByVal numeroRequisicao As String, _
                              ByVal codigoMaterial As Integer, _
                              ByVal anoInstrumentoContratual As Short, _
                              ByVal numeroInstrumentoContratual As Integer, _
                              ByVal numeroLoteInstrumentoContratual As Integer, _
                              ByVal numeroItemInstrumentoContratual As Integer)

        ' The statement uses placeholders {0} to {10}. {5} is the requisition, so from {6} onward
        ' the numbering matches Alterar's.
        Dim sql As String

        ' Matches on both the requisition and the contract fields. The caller must pass exactly
        ' the values given to Gravar for the row, including those that were not part of its entry
        ' type's key.
        sql = "DELETE FROM ItemEntregue" & vbNewLine
        ' The filters combine both keys that Gravar uses, so the WHERE clause is narrower than
        ' either Existe overload.
        sql += "                         WHERE cdAlmoxarifado = {0}" & vbNewLine
        sql += "                           AND nrNota = {1}" & vbNewLine
        sql += "                           AND nrSerie = {2}" & vbNewLine
        sql += "                           AND cdFornecedor = {3}" & vbNewLine
        sql += "                           AND nrPedido = {4}                                                                                    " & vbNewLine
        ' Unlike Alterar, the requisition is compared, so rows of the same contract item under
        ' another requisition are kept.
        sql += "                           AND nrRequisicao = {5}                                                                                    " & vbNewLine
        sql += "                           AND cdMaterial = {6}" & vbNewLine
        sql += "                           AND dtAnoInstrumentoContratual = {7}" & vbNewLine
        sql += "                           AND nrInstrumentoContratual = {8}" & vbNewLine
        sql += "                           AND LoteAC = {9}" & vbNewLine
        ' Every row meeting all eleven conditions is removed, whether that is one row or several.
        sql += "                           AND nrItemAC = {10}"

        ' The arguments run in the same order as the WHERE clause. The text values go through
        ' StringToSQL and the numbers are written bare.
        sql = String.Format(sql, codigoAlmoxarifado, clsSQL.StringToSQL(numeroNotaFiscal, False), clsSQL.StringToSQL(clsNotaCompraService.RetornaFormatacaoCampoNumeroSerie(serieNotaFiscal), False), codigoFornecedor, clsSQL.StringToSQL(numeroPedido, False), clsSQL.StringToSQL(numeroRequisicao, False), codigoMaterial, _
                                  anoInstrumentoContratual, numeroInstrumentoContratual, numeroLoteInstrumentoContratual, numeroItemInstrumentoContratual)

        ' Runs the DELETE.
        clsSQL.Executa(sql, 0)

    End Sub

    ''' <summary>
    ''' Builds the item list for one note in one of three ways. When
    ''' glbSistema.IntegracaoLC.Integrado is False, it reads from orders. When integrated and
    ''' clsNotaFiscalPedidoService.Existe finds the note, it reads from orders plus purchase
    ''' authorizations. Otherwise it reads from authorizations alone. Returns an empty list when
    ''' nothing matches.
    ''' </summary>
    Public Shared Function RetornaListaItensEntregues(ByVal codigoAlmoxarifado As Short, _
                                                      ByVal codigoFornecedor As Integer, _
                                                      ByVal numeroNotaFiscal As String, _
                                                      ByVal serieNotaFiscal As String, _
                                                      ByVal tipoInstrumentoContratual As enuTpInstrumentoContratual) As List(Of clsPedido)

        ' Created before any branch, so the caller gets an empty list rather than Nothing when no
        ' row matches.
        Dim pedidoItensEntregues As New List(Of clsPedido)

        ' glbSistema.IntegracaoLC.Integrado is a global setting read at call time, so the branch
        ' taken can change between calls if that setting changes.
        If Not glbSistema.IntegracaoLC.Integrado Then

            ' NewRaw("") starts an empty query, and the text is built up by the Append calls
            ' below.
            Using SQL As clsQuery = clsQuery.NewRaw("")

                ' Order number and date come from Pedido, the requisition and quantities from
                ' ItemEntregue, and the ordered quantity from ItemPedido.
                SQL.Append("SELECT P.nrPedido, P.dtPedido, IE.nrRequisicao, IE.cdMaterial, PR.daMaterial, IE.qtdeRecebida, IP.qtdePedida, ")
                ' The alias keeps the order item's received total apart from the delivered row's
                ' own qtdeRecebida, which is selected under its own name.
                SQL.Append("       IP.qtdeRecebida AS TotalRecebido ")
                ' Inner joins drop any delivered row whose order, order item or product row is
                ' missing, so such rows never reach the list.
                SQL.Append("FROM ItemEntregue IE ")
                ' The order is matched on warehouse and number, so an order number reused in
                ' another warehouse is not joined.
                SQL.Append("INNER JOIN Pedido P ON P.cdAlmoxarifado = IE.cdAlmoxarifado ")
                SQL.Append("                   AND P.nrPedido = IE.nrPedido ")
                SQL.Append("INNER JOIN ItemPedido IP ON IP.cdAlmoxarifado = P.cdAlmoxarifado ")
                SQL.Append("                        AND IP.nrPedido = P.nrPedido ")
                ' The order item is matched on requisition and material as well, so each delivered
                ' row pairs with exactly the order line it came from.
                SQL.Append("                        AND IP.nrRequisicao = IE.nrRequisicao ")
                SQL.Append("                        AND IP.cdMaterial = IE.cdMaterial ")
                ' Produto supplies the description appended to the padded material code.
                SQL.Append("INNER JOIN Produto PR ON PR.cdMaterial = IE.cdMaterial ")
                ' These four filters identify the note, the same identity Gravar writes. The
                ' series is formatted the same way as when it was stored.
                SQL.Append(String.Format("WHERE IE.cdAlmoxarifado = {0} ", codigoAlmoxarifado))
                SQL.Append(String.Format("  AND IE.cdFornecedor = {0} ", codigoFornecedor))
                SQL.Append(String.Format("  AND IE.nrNota = {0} ", clsSQL.StringToSQL(numeroNotaFiscal, False)))
                SQL.Append(String.Format("  AND IE.nrSerie = {0} ", clsSQL.StringToSQL(clsNotaCompraService.RetornaFormatacaoCampoNumeroSerie(serieNotaFiscal), False)))
                ' The query runs here, and Iterate walks its result rows next.
                SQL.Open("", -1)

                ' Iterate calls the lambda once per result row. Inside the lambda, SQL.Field reads
                ' the current row, and each clsPedido is added to the list captured from the
                ' enclosing method.
                SQL.Iterate(
                Sub()
                    ' The material text is the code padded to seven digits, then a hyphen and the
                    ' description, so code 42 becomes 0000042- followed by the description.
                    ' qtdeRecebida here is the balance this note may hold: ordered 100, received
                    ' 70 in total of which 20 on this note gives 100 - 70 + 20 = 50. Each quantity
                    ' is formatted with the normal quantity mask and turned back into a Decimal
                    ' with CDec.
                    Dim pedido As New clsPedido With { _
                        .nrPedido = SQL.Field("nrPedido").AsString, _
                        .dtPedido = SQL.Field("dtPedido").AsDate, _
                        .nrRequisicao = SQL.Field("nrRequisicao").AsString, _
                        .nmMaterial = VB6Methods.Format6(SQL.Field("cdMaterial").AsInteger, "0000000", 0, 0) & "-" & SQL.Field("daMaterial").AsString, _
                        .qtdeRecebida = CDec(VB6Methods.Format6(SQL.Field("qtdePedida").AsDecimal - SQL.Field("TotalRecebido").AsDecimal + SQL.Field("qtdeRecebida").AsDecimal, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Normal), 0, 0)), _
                        .qtdePedida = CDec(VB6Methods.Format6(SQL.Field("qtdePedida").AsDecimal, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Normal), 0, 0)), _
                        .qtdeEntregue = CDec(VB6Methods.Format6(SQL.Field("qtdeRecebida").AsDecimal, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Normal), 0, 0))}
                    ' qtdeRecebidaGravada starts equal to the quantity stored for this note. Both
                    ' are Decimal values, so later changes to qtdeEntregue do not alter it.
                    pedido.qtdeRecebidaGravada = pedido.qtdeEntregue

                    ' One list entry per joined row, in the order the query returns them. No ORDER
                    ' BY is given.
                    pedidoItensEntregues.Add(pedido)
                End Sub)

            End Using

        Else

            ' Decides between the two integrated queries. Arguments go as warehouse, supplier,
            ' note and series, a different order from this method's own parameters.
            If clsNotaFiscalPedidoService.Existe(codigoAlmoxarifado, codigoFornecedor, numeroNotaFiscal, serieNotaFiscal) Then

                ' Orders and authorizations are both joined, so a delivered row needs a matching
                ' order item and at least one matching AutorizacaoCompra row to appear.
                Using SQL As clsQuery = clsQuery.NewRaw("")

                    ' The selected columns match the non-integrated query up to TotalRecebido, and
                    ' the contract and process columns are added for the cancellation lookups.
                    SQL.Append("SELECT P.nrPedido, P.dtPedido, IE.nrRequisicao, IE.cdMaterial, PR.daMaterial, IE.qtdeRecebida, IP.qtdePedida, ")
                    ' SUM(AC.vlItem) adds the value over all matching authorization rows. The item
                    ' is treated as authorized by value when that sum is above zero.
                    SQL.Append("       IP.qtdeRecebida AS TotalRecebido, IE.dtAnoInstrumentoContratual, IE.nrInstrumentoContratual, SUM(AC.vlItem) AS vlItem, ")
                    ' The process year, type and number feed the second cancellation lookup, and
                    ' AC.cdUnidadeGestora feeds the first and ends up on the result.
                    SQL.Append("       P.dtAnoProcesso, P.cdTipoProcesso, P.nrProcesso, IE.LoteAC, IE.nrItemAC, AC.cdUnidadeGestora ")
                    ' The joins to Pedido, ItemPedido and Produto below match those in the
                    ' non-integrated query.
                    SQL.Append("FROM ItemEntregue IE ")
                    SQL.Append("INNER JOIN Pedido P ON P.cdAlmoxarifado = IE.cdAlmoxarifado ")
                    SQL.Append("                   AND P.nrPedido = IE.nrPedido ")
                    SQL.Append("INNER JOIN ItemPedido IP ON IP.cdAlmoxarifado = P.cdAlmoxarifado ")
                    SQL.Append("                        AND IP.nrPedido = P.nrPedido ")
                    SQL.Append("                        AND IP.nrRequisicao = IE.nrRequisicao ")
                    SQL.Append("                        AND IP.cdMaterial = IE.cdMaterial ")
                    SQL.Append("INNER JOIN Produto PR ON PR.cdMaterial = IE.cdMaterial ")
                    ' The authorization is matched on contract year and number, supplier,
                    ' material, lot and item. The warehouse and the note are not among these
                    ' conditions.
                    SQL.Append("INNER JOIN AutorizacaoCompra AC ON AC.dtAnoInstrumentoContratual = IE.dtAnoInstrumentoContratual ")
                    SQL.Append("                               AND AC.nrInstrumentoContratual = IE.nrInstrumentoContratual ")
                    SQL.Append("                               AND AC.cdFornecedor = IE.cdFornecedor ")
                    SQL.Append("                               AND AC.cdMaterial = IE.cdMaterial ")
                    SQL.Append("                               AND AC.Lote = IE.LoteAC ")
                    ' Matches AC.nrItem to the delivered row's nrItemAC, while the lot pairs
                    ' AC.Lote with IE.LoteAC, so the authorization's columns are named differently
                    ' from ItemEntregue's.
                    SQL.Append("                               AND AC.nrItem = IE.nrItemAC ")
                    ' The same note filters as the other branches, with the series formatted the
                    ' same way.
                    SQL.Append(String.Format("WHERE IE.cdAlmoxarifado = {0} ", codigoAlmoxarifado))
                    SQL.Append(String.Format("  AND IE.cdFornecedor = {0} ", codigoFornecedor))
                    SQL.Append(String.Format("  AND IE.nrNota = {0} ", clsSQL.StringToSQL(numeroNotaFiscal, False)))
                    SQL.Append(String.Format("  AND IE.nrSerie = {0} ", clsSQL.StringToSQL(clsNotaCompraService.RetornaFormatacaoCampoNumeroSerie(serieNotaFiscal), False)))
                    ' Every non-aggregated selected column must appear in this GROUP BY. A column
                    ' added to the SELECT must be added here too, or the database rejects the
                    ' query.
                    SQL.Append("GROUP BY P.nrPedido, P.dtPedido, IE.nrRequisicao, IE.cdMaterial, PR.daMaterial, IE.qtdeRecebida, IP.qtdePedida, ")
                    SQL.Append("       IP.qtdeRecebida, IE.dtAnoInstrumentoContratual, IE.nrInstrumentoContratual, ")
                    ' AC.cdUnidadeGestora is grouped, so authorizations from two management units
                    ' for the same item give two result rows, each with its own summed value.
                    SQL.Append("       P.dtAnoProcesso, P.cdTipoProcesso, P.nrProcesso, IE.LoteAC, IE.nrItemAC, AC.cdUnidadeGestora ")
                    ' The query runs here, and each grouped row becomes one clsPedido below.
                    SQL.Open("", -1)

                    SQL.Iterate(
                    Sub()
                        ' The object is filled field by field here rather than with an
                        ' initializer, because qtdeRecebida is computed in two steps.
                        Dim pedido As New clsPedido

                        ' Order number, date and requisition come straight from the joined order
                        ' and delivered row.
                        pedido.nrPedido = SQL.Field("nrPedido").AsString
                        pedido.dtPedido = SQL.Field("dtPedido").AsDate
                        pedido.nrRequisicao = SQL.Field("nrRequisicao").AsString
                        ' The code is padded to seven digits and joined to the description, as in
                        ' the non-integrated branch.
                        pedido.nmMaterial = VB6Methods.Format6(SQL.Field("cdMaterial").AsInteger, "0000000", 0, 0) & "-" & SQL.Field("daMaterial").AsString
                        ' Holds TotalRecebido only until the balance is worked out below.
                        pedido.qtdeRecebida = CDec(VB6Methods.Format6(SQL.Field("TotalRecebido").AsDecimal, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Normal), 0, 0))
                        ' The ordered quantity comes from ItemPedido, not from the authorization's
                        ' qtItem.
                        pedido.qtdePedida = CDec(VB6Methods.Format6(SQL.Field("qtdePedida").AsDecimal, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Normal), 0, 0))
                        ' qtdeEntregue is this note's own stored quantity for the row.
                        pedido.qtdeEntregue = CDec(VB6Methods.Format6(SQL.Field("qtdeRecebida").AsDecimal, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Normal), 0, 0))
                        ' A null or zero sum gives False.
                        pedido.inAutorizacaoCompraPorValor = SQL.Field("vlItem").AsDecimal > 0
                        ' One extra query per row, keyed by contract, management unit, material,
                        ' lot and item.
                        pedido.qtdeCancelada = clsInstrumentoCanceladoService.RetornaQuantidadeCancelada(SQL.Field("dtAnoInstrumentoContratual").AsShort,
                                                                                                         tipoInstrumentoContratual,
                                                                                                         SQL.Field("nrInstrumentoContratual").AsInteger,
                                                                                                         SQL.Field("cdUnidadeGestora").AsShort,
                                                                                                         SQL.Field("cdMaterial").AsInteger,
                                                                                                         SQL.Field("LoteAC").AsInteger,
                                                                                                         SQL.Field("nrItemAC").AsInteger)

                        ' Unlike the non-integrated branch, this note's own quantity is not added
                        ' back. For example, ordered 100, total received 70 and cancelled 10 gives
                        ' 100 - 70 - 10 = 20.
                        pedido.qtdeRecebida = pedido.qtdePedida - pedido.qtdeRecebida - pedido.qtdeCancelada
                        ' Both integrated branches set inNecessitaRateio to False, while the
                        ' non-integrated branch does not assign it.
                        pedido.inNecessitaRateio = False
                        ' The lot and item are copied onto the object so the caller keeps the
                        ' contract item's identity.
                        pedido.LoteAC = SQL.Field("LoteAC").AsInteger
                        pedido.nrItemAC = SQL.Field("nrItemAC").AsInteger

                        ' Runs after the balance above is computed. The cancelled quantity fetched
                        ' here replaces only pedido.qtdeCancelada and does not change
                        ' qtdeRecebida. Moving this block above the balance would change the
                        ' balance.
                        If clsVersaoSistema.Sistema > 5010300 AndAlso _
                           glbSistema.IntegracaoLC.Integrado Then

                            ' The lookup is keyed by the order's process year, type and number
                            ' plus the material, instead of by contract item.
                            pedido.qtdeCancelada = clsItemInstrumentoCanceladoService.RetornarQuantidadeCancelada(SQL.Field("dtAnoProcesso").AsShort, _
                                                                                                                    SQL.Field("cdTipoProcesso").AsShort, _
                                                                                                                    SQL.Field("nrProcesso").AsInteger, _
                                                                                                                    SQL.Field("cdMaterial").AsInteger)
                        End If

                        ' The authorization year and number are taken from the delivered row's
                        ' contract columns.
                        pedido.dtAnoAutorizacao = SQL.Field("dtAnoInstrumentoContratual").AsShort
                        pedido.nrAutorizacao = SQL.Field("nrInstrumentoContratual").AsInteger
                        ' qtdeRecebidaGravada starts equal to this note's stored quantity, as in
                        ' the other branches.
                        pedido.qtdeRecebidaGravada = pedido.qtdeEntregue
                        ' Read as a Short from the authorization row joined above.
                        pedido.cdUnidadeGestora = SQL.Field("cdUnidadeGestora").AsShort

                        ' One entry per grouped row.
                        pedidoItensEntregues.Add(pedido)
                    End Sub)

                End Using

            Else

                ' Used when the system is integrated but clsNotaFiscalPedidoService.Existe finds
                ' no order link for the note, so rows are read from authorizations alone without
                ' Pedido or ItemPedido.
                Using SQL As clsQuery = clsQuery.NewRaw("")

                    ' AC.vlItem is selected and grouped without being summed, unlike the
                    ' order-linked branch.
                    SQL.Append("SELECT IE.dtAnoInstrumentoContratual, IE.nrInstrumentoContratual, IE.cdMaterial, PR.daMaterial, IE.nrPedido, AC.vlItem, ")
                    ' SUM(AC.qtItem) adds the quantity over the authorization rows in each group
                    ' and becomes qtdePedida.
                    SQL.Append("       IE.LoteAC, IE.nrItemAC, IE.qtdeRecebida, SUM(AC.qtItem) AS qtItem, AC.cdUnidadeGestora ")
                    ' Each delivered row must match at least one authorization on the six
                    ' conditions below to be listed.
                    SQL.Append("FROM ItemEntregue IE ")
                    SQL.Append("INNER JOIN AutorizacaoCompra AC ON AC.dtAnoInstrumentoContratual = IE.dtAnoInstrumentoContratual ")
                    SQL.Append("                               AND AC.nrInstrumentoContratual = IE.nrInstrumentoContratual ")
                    SQL.Append("                               AND AC.cdFornecedor = IE.cdFornecedor ")
                    SQL.Append("                               AND AC.cdMaterial = IE.cdMaterial ")
                    SQL.Append("                               AND AC.Lote = IE.LoteAC ")
                    SQL.Append("                               AND AC.nrItem = IE.nrItemAC ")
                    ' Produto supplies the description shown with the material code.
                    SQL.Append("INNER JOIN Produto PR ON PR.cdMaterial = IE.cdMaterial ")

                    ' With a positive warehouse code, the authorization's cdUnidadeGestora must
                    ' equal the warehouse's. With zero or less, this join is skipped and no
                    ' management-unit match is required, while the WHERE still requires
                    ' IE.cdAlmoxarifado to equal the code.
                    If codigoAlmoxarifado > 0 Then
                        ' Ties the authorization to the management unit of the warehouse that
                        ' received the delivery.
                        SQL.Append("INNER JOIN Almoxarifado A ON A.cdAlmoxarifado = IE.cdAlmoxarifado ")
                        SQL.Append("                         AND A.cdUnidadeGestora = AC.cdUnidadeGestora ")
                    End If

                    ' The warehouse filter applies whether or not the Almoxarifado join was added.
                    SQL.Append(String.Format("WHERE IE.cdAlmoxarifado = {0} ", codigoAlmoxarifado))
                    SQL.Append(String.Format("  AND IE.cdFornecedor = {0} ", codigoFornecedor))
                    SQL.Append(String.Format("  AND IE.nrNota = {0} ", clsSQL.StringToSQL(numeroNotaFiscal, False)))
                    ' The series is formatted the same way as when Gravar stored it.
                    SQL.Append(String.Format("  AND IE.nrSerie = {0} ", clsSQL.StringToSQL(clsNotaCompraService.RetornaFormatacaoCampoNumeroSerie(serieNotaFiscal), False)))
                    ' AC.vlItem is in the GROUP BY, so authorization rows for the same item with
                    ' different values come back as separate entries, each with its own summed
                    ' qtItem.
                    SQL.Append("GROUP BY IE.dtAnoInstrumentoContratual, IE.nrInstrumentoContratual, IE.cdMaterial, PR.daMaterial, IE.nrPedido, AC.vlItem, IE.LoteAC, IE.nrItemAC, IE.qtdeRecebida, AC.cdUnidadeGestora ")
                    ' The query runs here, and each grouped row becomes one clsPedido below.
                    SQL.Open("", -1)

                    ' The lambda reads the current row through SQL.Field on each call and appends
                    ' to the captured list.
                    SQL.Iterate(Sub()

                                    ' nrPedido, dtPedido and nrRequisicao are not assigned in this
                                    ' branch, even though nrPedido is selected.
                                    Dim pedido As New clsPedido

                                    ' The authorization year and number come from the delivered
                                    ' row's contract columns.
                                    pedido.dtAnoAutorizacao = SQL.Field("dtAnoInstrumentoContratual").AsShort
                                    pedido.nrAutorizacao = SQL.Field("nrInstrumentoContratual").AsInteger
                                    ' The material text is the code padded to seven digits, then a
                                    ' hyphen and the description.
                                    pedido.nmMaterial = VB6Methods.Format6(SQL.Field("cdMaterial").AsInteger, "0000000", 0, 0) & "-" & SQL.Field("daMaterial").AsString
                                    ' Here qtdePedida is the summed authorized quantity, not an
                                    ' ordered quantity.
                                    pedido.qtdePedida = CDec(VB6Methods.Format6(SQL.Field("QTITEM").AsDecimal, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Normal), 0, 0))
                                    ' qtdeEntregue is this note's stored quantity, and
                                    ' qtdeRecebidaGravada is copied from it on the next line.
                                    pedido.qtdeEntregue = CDec(VB6Methods.Format6(SQL.Field("qtdeRecebida").AsDecimal, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Normal), 0, 0))
                                    pedido.qtdeRecebidaGravada = pedido.qtdeEntregue
                                    ' Set to False here as in the order-linked integrated branch.
                                    pedido.inNecessitaRateio = False
                                    ' The lot and item are kept so the caller can tell apart
                                    ' several contract items of the same material.
                                    pedido.LoteAC = SQL.Field("LoteAC").AsInteger
                                    pedido.nrItemAC = SQL.Field("nrItemAC").AsInteger
                                    ' True when the grouped vlItem is above zero. A null value
                                    ' gives False.
                                    pedido.inAutorizacaoCompraPorValor = SQL.Field("vlItem").AsDecimal > 0
                                    ' Total received for this contract item in this warehouse
                                    ' across every note, this one included. Each row costs this
                                    ' query plus the cancellation query below.
                                    pedido.qtdeRecebida = RetornaQuantidadeRecebida(codigoAlmoxarifado, _
                                                                                    SQL.Field("dtAnoInstrumentoContratual").AsShort, _
                                                                                    SQL.Field("nrInstrumentoContratual").AsInteger, codigoFornecedor, _
                                                                                    SQL.Field("cdMaterial").AsInteger, _
                                                                                    SQL.Field("LoteAC").AsInteger, _
                                                                                    SQL.Field("nrItemAC").AsInteger)
                                    ' The cancellation lookup is keyed by contract, type,
                                    ' management unit, material, lot and item, the same as in the
                                    ' order-linked branch.
                                    pedido.qtdeCancelada = clsInstrumentoCanceladoService.RetornaQuantidadeCancelada(SQL.Field("dtAnoInstrumentoContratual").AsShort, _
                                                                                                                     tipoInstrumentoContratual, _
                                                                                                                     SQL.Field("nrInstrumentoContratual").AsInteger, _
                                                                                                                     SQL.Field("cdUnidadeGestora").AsShort, _
                                                                                                                     SQL.Field("cdMaterial").AsInteger, _
                                                                                                                     SQL.Field("LoteAC").AsInteger, _
                                                                                                                     SQL.Field("nrItemAC").AsInteger)
                                    ' For example, qtItem 50, received 20 across all notes and
                                    ' cancelled 5 leaves 50 - 20 - 5 = 25.
                                    pedido.qtdeRecebida = pedido.qtdePedida - pedido.qtdeRecebida - pedido.qtdeCancelada
                                    ' The management unit is copied from the authorization row for
                                    ' this group.
                                    pedido.cdUnidadeGestora = SQL.Field("cdUnidadeGestora").AsShort

                                    ' One entry per grouped row, so one delivered row can give
                                    ' several entries when its authorizations differ in vlItem or
                                    ' management unit.
                                    pedidoItensEntregues.Add(pedido)
                                End Sub)

                End Using
            End If

        End If

        ' Holds the entries from whichever of the three branches ran.
        Return pedidoItensEntregues

    End Function

    ''' <summary>
    ''' Sums across all notes for the contract item in the warehouse. Order and requisition are not
    ''' filtered.
    ''' </summary>
    Private Shared Function RetornaQuantidadeRecebida(ByVal codigoAlmoxarifado As Short, _
                                                      ByVal anoInstrumentoContratual As Short, _
                                                      ByVal numeroInstrumentoContratual As Integer, _
                                                      ByVal codigoFornecedor As Integer, _
                                                      ByVal codigoMaterial As Integer, _
                                                      ByVal numeroLoteInstrumentoContratual As Integer, _
                                                      ByVal numeroItemInstrumentoContratual As Integer) As Decimal

        ' Totals one contract item in one warehouse across every note and order. Only
        ' RetornaListaItensEntregues calls it, from the authorization-only branch.
        Dim sql As String

        ' The SUM adds qtdeRecebida over every matching row, whatever the note, order or
        ' requisition.
        sql = "SELECT SUM(qtdeRecebida) AS qtdeRecebida" & vbNewLine
        sql += "                                          FROM ItemEntregue" & vbNewLine
        sql += "                                          WHERE cdAlmoxarifado = {0}" & vbNewLine
        sql += "                                            AND dtAnoInstrumentoContratual = {1}" & vbNewLine
        sql += "                                            AND nrInstrumentoContratual = {2}" & vbNewLine
        sql += "                                            AND cdFornecedor = {3}" & vbNewLine
        sql += "                                            AND cdMaterial = {4}" & vbNewLine
        sql += "                                            AND LoteAC = {5}" & vbNewLine
        sql += "                                            AND nrItemAC = {6}"

        ' All seven values are numbers written bare, so this query needs no text quoting and no
        ' series formatting.
        sql = String.Format(sql, codigoAlmoxarifado, anoInstrumentoContratual, numeroInstrumentoContratual, codigoFornecedor, codigoMaterial, numeroLoteInstrumentoContratual, numeroItemInstrumentoContratual)

        ' LerValorAsDecimal turns the single value of the SUM into a Decimal.
        RetornaQuantidadeRecebida = clsSQL.LerValorAsDecimal(sql)

    End Function

    ''' <summary>
    ''' Sums by note, order, requisition and material without the contract fields. Rows for several
    ''' contract items of the same material are therefore added together.
    ''' </summary>
    Public Shared Function RetornaQuantidadeRecebida(ByVal codigoAlmoxarifado As Short, _
                                                     ByVal codigoFornecedor As Integer, _
                                                     ByVal numeroNotaFiscal As String, _
                                                     ByVal serieNotaFiscal As String, _
                                                     ByVal numeroPedido As String, _
                                                     ByVal numeroRequisicao As String, _
                                                     ByVal codigoMaterial As Integer) As Decimal

        ' Public total for one order line of one note. Rows with the same note, order, requisition
        ' and material but different contract items are added together.
        Dim sql As String

        ' The SUM adds qtdeRecebida over every row that matches the seven filters below.
        sql = "SELECT SUM(qtdeRecebida) AS qtdeRecebida" & vbNewLine
        sql += "                                          FROM ItemEntregue" & vbNewLine
        sql += "                                          WHERE cdAlmoxarifado = {0}" & vbNewLine
        sql += "                                            AND cdFornecedor = {1}" & vbNewLine
        sql += "                                            AND nrNota = {2}" & vbNewLine
        sql += "                                            AND nrSerie = {3}" & vbNewLine
        sql += "                                            AND nrPedido = {4}" & vbNewLine
        sql += "                                            AND nrRequisicao = {5}" & vbNewLine
        sql += "                                            AND cdMaterial = {6}"

        ' The text values go through StringToSQL, and the series is formatted as in every other
        ' statement of this class so it matches the stored text.
        sql = String.Format(sql, codigoAlmoxarifado, codigoFornecedor, clsSQL.StringToSQL(numeroNotaFiscal, False), clsSQL.StringToSQL(clsNotaCompraService.RetornaFormatacaoCampoNumeroSerie(serieNotaFiscal), False), clsSQL.StringToSQL(numeroPedido, False), clsSQL.StringToSQL(numeroRequisicao, False), codigoMaterial)

        ' LerValorAsDecimal turns the single value of the SUM into a Decimal.
        RetornaQuantidadeRecebida = clsSQL.LerValorAsDecimal(sql)

    End Function

End Class
