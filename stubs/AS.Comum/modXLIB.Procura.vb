' Stands in for AS.Comum.modXLIB (continued): look-ups of one value by its key in the shared
' tables (warehouse, material, department, physical place, classification, manufacturer ...),
' SQL literals of typed values, grids filled from a query and small helpers of the screens.
' New SQL takes the values as parameters; "" (or 0) when the key is not found.
Imports System.Globalization
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary

Namespace Global.AS.Comum

    ''' <summary>Table read by funProcuraDaProduto (the materials' table).</summary>
    Public Enum enuTabelaProduto
        Material = 1
    End Enum

    ''' <summary>Kind of database object asked of fugExisteViewTabela.</summary>
    Public Enum enuTipoObjetoBanco
        Tabela = 1
        View = 2
    End Enum

    Partial Public Module modXLIB

        ' ---------------------------------------------------------------- helpers

        ''' <summary>The first column of the first row of parSQL (parameters @p0 ...); Nothing when there is none or it is NULL.</summary>
        Friend Function ValorConsulta(parSQL As String, ParamArray parValores() As Object) As Object
            Dim locRs As DAORecordset = Nothing
            If Not supCreateRecordsetParametros(parSQL, locRs, parValores) Then Return Nothing
            If locRs.EOF Then Return Nothing
            Dim locValor As Object = locRs(0).Value
            Return If(TypeOf locValor Is DBNull, Nothing, locValor)
        End Function

        ''' <summary>The text of ValorConsulta ("" when Nothing), without trailing blanks.</summary>
        Friend Function TextoConsulta(parSQL As String, ParamArray parValores() As Object) As String
            Dim locValor As Object = ValorConsulta(parSQL, parValores)
            Return If(locValor Is Nothing, "", RTrim(CStr(locValor)))
        End Function

        ''' <summary>A numeric key typed or read (text, number, NULL) as a Long; Nothing when it is not a number.</summary>
        Friend Function ChaveNumerica(parValor As Object) As Object
            If parValor Is Nothing OrElse TypeOf parValor Is DBNull Then Return Nothing
            Dim locTexto As String = Trim(CStr(parValor))
            If locTexto = "" OrElse Not IsNumeric(locTexto) Then Return Nothing
            Return CLng(Fix(CDec(locTexto)))
        End Function

        ''' <summary>The description of a numeric key: parSQL with @p0; "" when the key is not a number or not found.</summary>
        Friend Function DescricaoPorCodigo(parSQL As String, parCodigo As Object) As String
            Dim locChave As Object = ChaveNumerica(parCodigo)
            If locChave Is Nothing Then Return ""
            Return TextoConsulta(parSQL, locChave)
        End Function

        ' ---------------------------------------------------------------- look-ups

        ''' <summary>Description of warehouse parCodigo.</summary>
        Public Function funProcuraDsAlmoxarifado(ByVal parCodigo As Object) As String
            Return DescricaoPorCodigo("SELECT dsAlmoxarifado FROM Almoxarifado WHERE cdAlmoxarifado = @p0", parCodigo)
        End Function

        ''' <summary>Short description (daMaterial) of material parCodigo; the table and option arguments name the materials' table.</summary>
        Public Function funProcuraDaProduto(ByVal parCodigo As Object, Optional ByVal parTabela As Object = 1, Optional ByVal parOpcao As Object = 0) As String
            Return DescricaoPorCodigo("SELECT daMaterial FROM Produto WHERE cdMaterial = @p0", parCodigo)
        End Function

        ''' <summary>Description of physical place parCodigo (its reduced code).</summary>
        Public Function funProcuraDsLocalFisico(ByVal parCodigo As Object) As String
            Return DescricaoPorCodigo("SELECT dsLocalFisico FROM LocalFisico WHERE cdLocalFisicoReduzido = @p0", parCodigo)
        End Function

        ''' <summary>
        ''' Department parCodigo (reduced code) of year parAno (when departments are kept per year):
        ''' its nature ("S" synthetic, "A" analytic), its code without mask, a blank and its
        ''' description, e.g. "A0101 SECRETARIA"; "" when not found. parNatureza "TODOS" takes any
        ''' nature, otherwise only that one.
        ''' </summary>
        Public Function funProcuraLocalizacao_CM(ByVal parCodigo As Object, ByVal parAno As Object, Optional ByVal parNatureza As String = "TODOS") As String
            Dim locChave As Object = ChaveNumerica(parCodigo)
            If locChave Is Nothing Then Return ""
            Dim locSQL As String = "SELECT inNatureza, cdLocalizacao, dsLocalizacao FROM Localizacao WHERE cdLocalReduzido = @p0"
            Dim locAno As Integer = CInt(Val(If(parAno, 0)))
            Dim locRs As DAORecordset = Nothing
            Dim locOk As Boolean
            If glbInControlaOrgaoAno AndAlso locAno <> 0 Then
                locOk = supCreateRecordsetParametros(locSQL & " AND dtAno = @p1", locRs, locChave, locAno)
            Else
                locOk = supCreateRecordsetParametros(locSQL, locRs, locChave)
            End If
            If Not locOk Then Return ""
            Do Until locRs.EOF
                Dim locNatureza As String = Trim(CStr(If(TypeOf locRs("inNatureza").Value Is DBNull, "", locRs("inNatureza").Value)))
                If UCase(parNatureza) = "TODOS" OrElse String.Equals(locNatureza, Trim(parNatureza), StringComparison.OrdinalIgnoreCase) Then
                    Return locNatureza & Trim(CStr(locRs("cdLocalizacao").Value)) & " " & RTrim(CStr(If(TypeOf locRs("dsLocalizacao").Value Is DBNull, "", locRs("dsLocalizacao").Value)))
                End If
                locRs.MoveNext()
            Loop
            Return ""
        End Function

        ''' <summary>Description of the classification of reduced code parCodigo.</summary>
        Public Function funProcuraClasseRed(ByVal parCodigo As Object) As String
            Return DescricaoPorCodigo("SELECT dsClassificacao FROM Classificacao WHERE cdClasseReduzido = @p0", parCodigo)
        End Function

        ''' <summary>Description of manufacturer parCodigo.</summary>
        Public Function funProcuradsFabricante(ByVal parCodigo As Object) As String
            Return DescricaoPorCodigo("SELECT dsFabricante FROM Fabricante WHERE cdFabricante = @p0", parCodigo)
        End Function

        ''' <summary>
        ''' Field parCampoDescricao of the row of table parTabela whose parCampoChave is parValor
        ''' (names given by the caller's code; the value goes as a parameter).
        ''' </summary>
        Public Function funRetornoDescricao(ByVal parValor As Object, ByVal parTabela As String, ByVal parCampoChave As String, ByVal parCampoDescricao As String) As String
            If parValor Is Nothing OrElse TypeOf parValor Is DBNull OrElse Trim(CStr(parValor)) = "" Then Return ""
            Dim locSQL As String = "SELECT " & parCampoDescricao & " FROM " & parTabela & " WHERE " & parCampoChave & " = @p0"
            Dim locChave As Object = ChaveNumerica(parValor)
            Return TextoConsulta(locSQL, If(locChave, CObj(Trim(CStr(parValor)))))
        End Function

        ''' <summary>
        ''' Takes the next entry (launch) number of the movements: one past the largest in use — in
        ''' Movimento, among the reversed ones kept in MovimentoEstorno and the numbers already taken
        ''' (ControleLancamento, which CM.Comum's funAtualizanrLancamento reserves in too). Each call
        ''' takes a new number, so a caller that draws two before writing them (origin and
        ''' destination rows of a transfer between places) gets two.
        ''' </summary>
        Public Function funProcuraProximoLancamento() As Long
            supExecutaParametros("INSERT INTO ControleLancamento (idControle, nrUltimoLancamento) SELECT 1, 0 WHERE NOT EXISTS (SELECT 1 FROM ControleLancamento WHERE idControle = 1)")
            Dim locValor As Object = ValorConsulta("UPDATE ControleLancamento SET nrUltimoLancamento = GREATEST(nrUltimoLancamento, COALESCE((SELECT MAX(nrLancamento) FROM Movimento), 0)," &
                                                   " COALESCE((SELECT MAX(nrLancamento) FROM MovimentoEstorno), 0)) + 1 WHERE idControle = 1 RETURNING nrUltimoLancamento")
            Return If(locValor Is Nothing, 0L, CLng(locValor))
        End Function

        ''' <summary>Fabrication date of lot parLote of material parMaterial ("" when it has none).</summary>
        Public Function funRetornaDataFabricacaoLote(ByVal parMaterial As Object, ByVal parLote As Object) As String
            Dim locChave As Object = ChaveNumerica(parMaterial)
            If locChave Is Nothing Then Return ""
            Dim locValor As Object = ValorConsulta("SELECT MAX(DATA_FABRICACAO) FROM MaterialVencimento WHERE cdMaterial = @p0 AND nrLote = @p1", locChave, Trim(CStr(If(parLote, ""))))
            If locValor Is Nothing Then Return ""
            Return CDate(locValor).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
        End Function

        ''' <summary>True when table or view parNome exists in the database (parTipo 1 table, 2 view or table).</summary>
        Public Function fugExisteViewTabela(ByVal parNome As String, ByVal parTipo As enuTipoObjetoBanco, ByVal parBanco As Object, ByVal parEsquema As String) As Boolean
            Dim locValor As Object = ValorConsulta("SELECT COUNT(*) FROM information_schema.tables WHERE lower(table_name) = lower(@p0)", Trim(parNome))
            Return locValor IsNot Nothing AndAlso CLng(locValor) > 0
        End Function

        ' ---------------------------------------------------------------- SQL literals

        ''' <summary>
        ''' parValor written as a SQL literal of type parTipo: text between single quotes (quotes
        ''' doubled), numbers with a point, dates as 'yyyy-mm-dd', booleans as -1/0; an empty value
        ''' is NULL (text: '' when parVazioComoTexto).
        ''' </summary>
        Public Function fugAjustaCampoSQL(ByVal parValor As Object, Optional ByVal parTipo As enuContainerDataType = enuContainerDataType.String, Optional ByVal parVazioComoTexto As Boolean = False) As String
            Dim locVazio As Boolean = parValor Is Nothing OrElse TypeOf parValor Is DBNull OrElse (TypeOf parValor Is String AndAlso Trim(CStr(parValor)) = "")
            Select Case TipoSQL(parTipo)
                Case "N"
                    If locVazio Then Return "NULL"
                    ' A document number given as a number ("77/2026") is compared as the text it is.
                    If TypeOf parValor Is String AndAlso Not IsNumeric(parValor) Then Return "'" & Replace(CStr(parValor), "'", "''") & "'"
                    Return supConverteNumeroFormatoAmericano(parValor)
                Case "D"
                    If locVazio OrElse Not IsDate(parValor) Then Return "NULL"
                    Return supRetornaDataSQL(parValor)
                Case "B"
                    If locVazio Then Return "NULL"
                    Return If(CBool(parValor), "-1", "0")
                Case Else
                    If (parValor Is Nothing OrElse TypeOf parValor Is DBNull) AndAlso Not parVazioComoTexto Then Return "NULL"
                    Return "'" & Replace(CStr(If(TypeOf parValor Is DBNull, "", If(parValor, ""))), "'", "''") & "'"
            End Select
        End Function

        ''' <summary>N (number), D (date), B (yes/no) or T (text) for a container data type (1 text, 2 whole, 3 decimal, 4 date, 6 yes/no).</summary>
        Private Function TipoSQL(parTipo As enuContainerDataType) As String
            Select Case CInt(parTipo)
                Case 2, 3 : Return "N"
                Case 4 : Return "D"
                Case 6 : Return "B"
                Case Else : Return "T"
            End Select
        End Function

        ' ---------------------------------------------------------------- screens

        ''' <summary>Fills grid parGrade with the rows of parSQL; True when there is at least one row.</summary>
        Public Function funDataGridRefresh(ByVal parSQL As String, ByVal parBanco As DAODatabase, ByVal parGrade As SUControls.ISUGrid) As Boolean
            Dim locRs As DAORecordset = Nothing
            If Not supCreateRecordset(parSQL, 0, Nothing, parBanco, TipoRecordset.Snapshot, 2, locRs) Then Return False
            parGrade.Recordset = locRs
            Return Not locRs.EOF
        End Function

        ''' <summary>Prepares a screen as the shared library does: centred, with the help of its menu entry.</summary>
        Public Sub subInicializaForm(ByVal parForm As Object)
            supCentralizaForm(parForm)
            funMudaHelp(parForm)
        End Sub

        ''' <summary>
        ''' The characters a code field refuses: quotes, wildcards and separators that would break
        ''' the SQL or the lookups; a material code (parCodigoMaterial) also refuses blanks.
        ''' </summary>
        Public Function funExcluiCaracterEspeciciasDigitacao(ByVal parCodigoMaterial As Boolean) As String
            Dim locCaracteres As String = "'""`´~^¨%&*?@#$!|\<>;{}[]"
            If parCodigoMaterial Then locCaracteres &= " "
            Return locCaracteres
        End Function

        ' ---------------------------------------------------------------- Tab key

        Private glfUltimaTecla As Keys = Keys.None
        Private glfUltimaTeclaShift As Boolean
        Private glfFiltroTeclado As FiltroTeclado

        ''' <summary>Watches the keys pressed in the program (installed at the program's start).</summary>
        Private Class FiltroTeclado
            Implements IMessageFilter
            Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
                Const WM_KEYDOWN As Integer = &H100
                If m.Msg = WM_KEYDOWN Then
                    glfUltimaTecla = CType(CInt(m.WParam) And &HFFFF, Keys)
                    glfUltimaTeclaShift = (Control.ModifierKeys And Keys.Shift) = Keys.Shift
                End If
                Return False
            End Function
        End Class

        ''' <summary>Starts watching the keys, so funPressionadoTab can tell how a field was left.</summary>
        Friend Sub IniciaFiltroTeclado()
            If glfFiltroTeclado IsNot Nothing Then Exit Sub
            glfFiltroTeclado = New FiltroTeclado()
            Try
                Application.AddMessageFilter(glfFiltroTeclado)
            Catch ex As Exception
                ' Without a message loop (a run with no screens) there are no keys to watch.
                Trace.WriteLine("funPressionadoTab: " & ex.Message)
            End Try
        End Sub

        ''' <summary>True when the last key pressed was Tab (or Enter, which the screens take as Tab): the field was left with the keyboard.</summary>
        Public Function funPressionadoTab() As Boolean
            Return (glfUltimaTecla = Keys.Tab OrElse glfUltimaTecla = Keys.Enter) AndAlso Not glfUltimaTeclaShift
        End Function


    End Module

End Namespace
