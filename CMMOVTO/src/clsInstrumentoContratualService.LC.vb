' The parts of the contractual instrument services (purchase authorizations and service orders
' of the LC integration) that their callers use and the first commit lacks, written from those
' callers (clsNotaCompraService, clsItemEntregueService) and from the tables the rest of the code
' reads: AutorizacaoCompra (one row per item of an instrument), IntegraInstrumentoPedido (what
' was received) and InstrumentoCancelado (what was cancelled), all keyed by unit, year, type,
' number, material, lot and item.
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SUControls
Imports VBLibrary
Imports [AS].Comum
Imports [AS].Comum.modXLIB
Imports CM.Comum

''' <summary>
''' Helpers that the service classes below delegate to: one builds a WHERE condition over
''' instrument-keyed tables, the other reads a single summed value from a parameterised query.
''' </summary>
Friend Module modInstrumentoContratual

    ''' <summary>
    ''' WHERE condition that selects, in a table keyed by instrument, the instruments of the unit
    ''' and type that the note's rows carry (dtAnoAutorizacao/nrAutorizacao). No instrument selects
    ''' nothing.
    ''' </summary>
    Friend Function RetornaListaInstrumentosContratuais(ByVal codigoUnidadeGestora As Short,
                                                        ByVal tipoInstrumentoContratual As Global.CM.Comum.enuTpInstrumentoContratual,
                                                        ByVal pedido As List(Of clsPedido)) As String
        ' Unit and type are fixed for the whole condition, so each key only has to pair the
        ' instrument's year and number.
        Dim chaves As New List(Of String)
        For Each item In pedido
            ' A row with number 0 carries no instrument and adds no key, so a note made only of
            ' such rows ends in the match-nothing branch below.
            If item.nrAutorizacao = 0 Then Continue For
            Dim chave = String.Format("(dtAnoInstrumentoContratual = {0} AND nrInstrumentoContratual = {1})", CInt(item.dtAnoAutorizacao), item.nrAutorizacao)
            ' Keys are compared as text, so several items of the same instrument add a single key,
            ' and the condition grows with instruments, not items.
            If Not chaves.Contains(chave) Then chaves.Add(chave)
        Next
        ' The OR-joined keys are wrapped in parentheses so the unit and type tests apply to every
        ' one of them. With keys K1 and K2, unit 3 and type 2, the result is "cdUnidadeGestora = 3
        ' AND tpInstrumentoContratual = 2 AND (K1 OR K2)". With no keys, "1 = 0" keeps the SQL
        ' well-formed and matches no row.
        Return String.Format("cdUnidadeGestora = {0} AND tpInstrumentoContratual = {1} AND ({2})",
                             CInt(codigoUnidadeGestora), CInt(tipoInstrumentoContratual), If(chaves.Count = 0, "1 = 0", String.Join(" OR ", chaves)))
    End Function

    ''' <summary>Sum of one column over the rows a parameterised query selects (0 when none).</summary>
    Friend Function funSomaParametros(ByVal parSQL As String, ParamArray parValores() As Object) As Decimal
        Dim rs As DAORecordset = Nothing
        ' The function name serves as the result variable; it only leaves 0 when the query opens
        ' and returns a first row.
        funSomaParametros = 0
        If supCreateRecordsetParametros(parSQL, rs, parValores) Then
            ' Only the first column of the first row is read, so the query must put the aggregate
            ' first and return it on one row.
            If Not rs.EOF Then funSomaParametros = CDec(rs(0).Value)
            ' The recordset is closed only inside the branch where it was opened.
            rs.Close()
        End If
    End Function

End Module

Partial Public Class clsInstrumentoContratualService

    ''' <summary>
    ''' The two overloads differ only in the order of unit and type, and that order decides whether
    ''' SQL text or a list of view models comes back.
    ''' </summary>
    Public Shared Function RetornaListaInstrumentosContratuais(ByVal codigoUnidadeGestora As Short,
                                                               ByVal tipoInstrumentoContratual As Global.CM.Comum.enuTpInstrumentoContratual,
                                                               ByVal pedido As List(Of clsPedido)) As String
        ' Delegates to the module, so the condition text is built in one place for both callers.
        Return modInstrumentoContratual.RetornaListaInstrumentosContratuais(codigoUnidadeGestora, tipoInstrumentoContratual, pedido)
    End Function

    ''' <summary>The distinct instruments the note's rows carry, for the quantity checks.</summary>
    Public Shared Function RetornaListaInstrumentosContratuais(ByVal tipoInstrumentoContratual As Global.CM.Comum.enuTpInstrumentoContratual,
                                                               ByVal codigoUnidadeGestora As Short,
                                                               ByVal pedido As List(Of clsPedido)) As List(Of clsAutorizacaoCompraViewModel)
        ' One entry per distinct instrument, which later per-instrument quantity checks rely on to
        ' avoid counting an instrument twice.
        Dim lista As New List(Of clsAutorizacaoCompraViewModel)
        For Each item In pedido
            If item.nrAutorizacao = 0 Then Continue For
            ' Distinctness is tested on year and number only, because every entry gets the same
            ' type and unit from the call's arguments.
            If Not lista.Exists(Function(x) x.AnoInstrumentoContratual = item.dtAnoAutorizacao And x.NumeroInstrumentoContratual = item.nrAutorizacao) Then
                lista.Add(New clsAutorizacaoCompraViewModel(item.dtAnoAutorizacao, CShort(tipoInstrumentoContratual), item.nrAutorizacao, codigoUnidadeGestora))
            End If
        Next
        Return lista
    End Function

    ''' <summary>The units that have this instrument of the supplier.</summary>
    Private Shared Function RetornaCodigoUnidadeGestora(ByVal anoInstrumentoContratual As Short,
                                                        ByVal tipoInstrumentoContratual As Global.CM.Comum.enuTpInstrumentoContratual,
                                                        ByVal numeroInstrumentoContratual As Integer,
                                                        ByVal codigoFornecedor As Integer) As List(Of Short)
        ' An empty list results both when the query fails to open and when no row matches.
        Dim lista As New List(Of Short)
        Dim rs As DAORecordset = Nothing
        ' DISTINCT with ORDER BY returns each unit once, in ascending order, however many items
        ' the instrument has there.
        If supCreateRecordsetParametros("SELECT DISTINCT cdUnidadeGestora FROM AutorizacaoCompra WHERE dtAnoInstrumentoContratual = @p0 AND tpInstrumentoContratual = @p1" &
                                        " AND nrInstrumentoContratual = @p2 AND cdFornecedor = @p3 ORDER BY cdUnidadeGestora",
                                        rs, anoInstrumentoContratual, CInt(tipoInstrumentoContratual), numeroInstrumentoContratual, codigoFornecedor) Then
            While Not rs.EOF
                lista.Add(CShort(rs("cdUnidadeGestora").Value))
                rs.MoveNext()
            End While
            rs.Close()
        End If
        Return lista
    End Function

    ''' <summary>
    ''' The items of the instrument (no order number: the note takes them from the instrument).
    ''' An instrument of the supplier that the unit does not have stops the entry.
    ''' </summary>
    Public Shared Function CarregaInstrumentoContratual(ByVal codigoAlmoxarifado As ISUMask,
                                                        ByVal anoInstrumentoContratual As ISUMask,
                                                        ByVal tipoInstrumentoContratual As Global.CM.Comum.enuTpInstrumentoContratual,
                                                        ByVal numeroInstrumentoContratual As ISUMask,
                                                        ByVal codigoUnidadeGestora As Short,
                                                        ByVal codigoFornecedor As Integer,
                                                        ByVal nomeFornecedor As String,
                                                        ByVal tipoNotaCompra As Global.CM.Comum.enumTipoNotaCompra) As List(Of clsInstrumentoContratualViewModel)
        Dim lista As New List(Of clsInstrumentoContratualViewModel)
        Dim rs As DAORecordset = Nothing
        ' The masked fields' text is converted directly, so they must already hold valid numbers;
        ' empty or non-numeric text makes CShort or CInt throw.
        Dim ano As Short = CShort(anoInstrumentoContratual.Text)
        Dim numero As Integer = CInt(numeroInstrumentoContratual.Text)
        Dim dataTexto As String = modLCCM.funRetornaDataInstrumentoContratual(ano, numero, CShort(tipoInstrumentoContratual), codigoUnidadeGestora, codigoFornecedor)
        ' When the text returned for the instrument is not a date, Date.MinValue marks the missing
        ' date, and that same value goes to every item.
        Dim data As Date = If(IsDate(dataTexto), CDate(dataTexto), Date.MinValue)

        ' The query filters by both supplier and unit, and orders by lot and then item so the list
        ' follows the instrument's layout.
        If supCreateRecordsetParametros("SELECT AC.cdMaterial, P.dsMaterial, P.tpMaterial, AC.qtItem, AC.vlItem, AC.vlCotacaoProposta, AC.cdUnidadeGestora, AC.Lote, AC.nrItem" &
                                        " FROM AutorizacaoCompra AC INNER JOIN Produto P ON P.cdMaterial = AC.cdMaterial" &
                                        " WHERE AC.dtAnoInstrumentoContratual = @p0 AND AC.tpInstrumentoContratual = @p1 AND AC.nrInstrumentoContratual = @p2" &
                                        " AND AC.cdFornecedor = @p3 AND AC.cdUnidadeGestora = @p4 ORDER BY AC.Lote, AC.nrItem",
                                        rs, ano, CInt(tipoInstrumentoContratual), numero, codigoFornecedor, codigoUnidadeGestora) Then
            While Not rs.EOF
                ' The order number is left empty. The item's unit is passed to the constructor and
                ' is also copied into CodigoUnidadeGestoraDespesa, so the expense unit starts out
                ' equal to the item's unit.
                lista.Add(New clsInstrumentoContratualViewModel(String.Empty, CInt(rs("cdMaterial").Value),
                                                                CDec(rs("vlCotacaoProposta").Value),
                                                                CDec(rs("qtItem").Value), CDec(rs("vlItem").Value),
                                                                CShort(rs("cdUnidadeGestora").Value), CInt(rs("Lote").Value), CInt(rs("nrItem").Value),
                                                                rs("dsMaterial").Value & "", CShort(Val(rs("tpMaterial").Value & "")), data) With {.CodigoUnidadeGestoraDespesa = CShort(rs("cdUnidadeGestora").Value)})
                rs.MoveNext()
            End While
            rs.Close()
        End If

        ' An empty list covers three cases with one message: an unknown instrument, one of another
        ' supplier, and one of another unit.
        If lista.Count = 0 Then
            modTrataErrosCompat.LancaMsgInterrupcao($"{RetornaDescricaoTipoInstrumentoContratual(tipoInstrumentoContratual)} não cadastrada ou não pertence ao fornecedor {codigoFornecedor}-{nomeFornecedor}.", numeroInstrumentoContratual)
        End If
        Return lista
    End Function

    ''' <summary>
    ''' With the accounting integration (CP), an instrument item is paid through the commitment
    ''' requests (pedidos de empenho) of its bidding process in LC. One request gives the item its
    ''' commitment; more than one leaves the split to the user (True).
    ''' </summary>
    Public Shared Function InstrumentoContratualPossuiMaisDeUmPedidoEmpenho(ByVal anoInstrumentoContratual As ISUMask,
                                                                            ByVal tipoInstrumentoContratual As Global.CM.Comum.enuTpInstrumentoContratual,
                                                                            ByVal numeroInstrumentoContratual As ISUMask,
                                                                            ByVal codigoMaterial As Integer,
                                                                            ByVal codigoUnidadeGestora As Short,
                                                                            ByVal tipoMaterial As Object,
                                                                            ByVal integradoCP As Boolean,
                                                                            ByVal empenho As clsInstrumentoContratualViewModel,
                                                                            ByVal pedido As List(Of clsPedido)) As Boolean
        Dim rs As DAORecordset = Nothing
        Dim empenhos As New List(Of String)

        ' The field is cleared first, so an item with no commitment or with several never keeps a
        ' value left over from an earlier call.
        empenho.NumeroEmpenhoCP = String.Empty
        ' Without CP integration there is nothing to split, and the item goes on with an empty
        ' commitment.
        If Not integradoCP Then Return False

        ' The query runs against the LC database and filters only by instrument year and number.
        ' Val turns non-numeric mask text into 0, which matches no instrument.
        glbSQL = "SELECT DISTINCT PE.nrEmpenho, PE.dtAnoEmpenho FROM dataview_PEDIDOEMPENHO PE" &
                 " WHERE PE.DTANOINSTRUMENTOCONTRATUAL = " & CInt(Val(anoInstrumentoContratual.Text)) &
                 " AND PE.NRINSTRUMENTOCONTRATUAL = " & CInt(Val(numeroInstrumentoContratual.Text))
        If supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.dbOpenDynaset, glbPlataformaLC, rs) Then
            While Not rs.EOF
                ' Each commitment becomes the text "number/year"; commitment 42 gives "42/"
                ' followed by its year.
                empenhos.Add(CStr(rs("nrEmpenho").Value) & "/" & CStr(rs("dtAnoEmpenho").Value))
                rs.MoveNext()
            End While
            rs.Close()
        End If

        ' No rows give an empty field and False. One row fills the field and gives False. Two or
        ' more leave the field empty and return True.
        If empenhos.Count = 1 Then empenho.NumeroEmpenhoCP = empenhos(0)
        Return empenhos.Count > 1
    End Function

    ''' <summary>Material look-up over the items of the instruments the note carries.</summary>
    Public Shared Sub ConsultaF2Material(ByVal Form As ISUForm,
                                         ByVal codigoFornecedor As Integer,
                                         ByVal tipoInstrumentoContratual As Global.CM.Comum.enuTpInstrumentoContratual,
                                         ByVal codigoUnidadeGestora As Short,
                                         ByVal pedido As List(Of clsPedido))
        ' The look-up is configured through shared globals, so the title, columns and returned
        ' field must be set before supConsultaTabela is called.
        glbTituloConsulta = "Materiais da " & RetornaDescricaoTipoInstrumentoContratual(tipoInstrumentoContratual)
        glbNomeTabela = ""
        ' The three field names match the aliases of the SELECT below (cdMaterial, Material,
        ' qtItem), in the same order as the three headings.
        glbCampo = "cdMaterial Material qtItem"
        glbNomeColunas = "[Código] [Material] [Quantidade]"
        glbRetorno = "cdMaterial"
        Dim instrumentos As New List(Of String)
        For Each item In pedido
            ' Repeated instruments are allowed here; Distinct removes them when the condition is
            ' joined.
            If item.nrAutorizacao <> 0 Then instrumentos.Add(String.Format("(AC.dtAnoInstrumentoContratual = {0} AND AC.nrInstrumentoContratual = {1})", CInt(item.dtAnoAutorizacao), item.nrAutorizacao))
        Next
        ' Grouping by material shows each material once, even when it appears in several
        ' instruments or lots. Its quantities are summed and MAX picks a single description.
        ' Without instruments, "1 = 0" yields an empty look-up.
        glbSQL = "SELECT AC.cdMaterial, MAX(P.dsMaterial) AS Material, SUM(AC.qtItem) AS qtItem" &
                 " FROM AutorizacaoCompra AC INNER JOIN Produto P ON P.cdMaterial = AC.cdMaterial" &
                 " WHERE AC.cdFornecedor = " & codigoFornecedor & " AND AC.cdUnidadeGestora = " & codigoUnidadeGestora &
                 " AND AC.tpInstrumentoContratual = " & CInt(tipoInstrumentoContratual) &
                 " AND (" & If(instrumentos.Count = 0, "1 = 0", String.Join(" OR ", instrumentos.Distinct())) & ")" &
                 " GROUP BY AC.cdMaterial"
        supConsultaTabela(glbSQL, Nothing)
    End Sub

End Class

Partial Public Class clsIntegraInstrumentoPedidoService

    ''' <summary>What was received of one item of the instrument, from the supplier.</summary>
    Public Shared Function RetornaQuantidadeRecebida(ByVal anoInstrumentoContratual As Short,
                                                     ByVal tipoInstrumentoContratual As enuTpInstrumentoContratual,
                                                     ByVal numeroInstrumentoContratual As Integer,
                                                     ByVal codigoUnidadeGestora As Short,
                                                     ByVal codigoFornecedor As Integer,
                                                     ByVal codigoMaterial As Integer,
                                                     ByVal numeroLote As Integer,
                                                     ByVal numeroItem As Integer) As Decimal
        ' The sum covers every receipt of the item from that supplier. Lot and item are part of
        ' the key, so the same material in two lots is counted separately.
        Return funSomaParametros("SELECT SUM(qtdeRecebida) FROM IntegraInstrumentoPedido WHERE dtAnoInstrumentoContratual = @p0 AND tpInstrumentoContratual = @p1" &
                                 " AND nrInstrumentoContratual = @p2 AND cdUnidadeGestora = @p3 AND cdFornecedor = @p4 AND cdMaterial = @p5 AND Lote = @p6 AND nrItem = @p7",
                                 anoInstrumentoContratual, CInt(tipoInstrumentoContratual), numeroInstrumentoContratual, codigoUnidadeGestora, codigoFornecedor, codigoMaterial, numeroLote, numeroItem)
    End Function

End Class

Partial Public Class clsInstrumentoCanceladoService

    ''' <summary>What was cancelled of one item of the instrument.</summary>
    Public Shared Function RetornaQuantidadeCancelada(ByVal anoInstrumentoContratual As Short,
                                                      ByVal tipoInstrumentoContratual As enuTpInstrumentoContratual,
                                                      ByVal numeroInstrumentoContratual As Integer,
                                                      ByVal codigoUnidadeGestora As Short,
                                                      ByVal codigoMaterial As Integer,
                                                      ByVal numeroLote As Integer,
                                                      ByVal numeroItem As Integer) As Decimal
        ' Unlike the received quantity, this sum has no supplier filter, so it counts every
        ' cancellation of the item within the unit.
        Return funSomaParametros("SELECT SUM(qtItemCancelado) FROM InstrumentoCancelado WHERE dtAnoInstrumentoContratual = @p0 AND tpInstrumentoContratual = @p1" &
                                 " AND nrInstrumentoContratual = @p2 AND cdUnidadeGestora = @p3 AND cdMaterial = @p4 AND Lote = @p5 AND nrItem = @p6",
                                 anoInstrumentoContratual, CInt(tipoInstrumentoContratual), numeroInstrumentoContratual, codigoUnidadeGestora, codigoMaterial, numeroLote, numeroItem)
    End Function

End Class
