' Gives lookup, validation and balance queries over commitments (empenhos) held in one shared
' container, locEmpenhos, which is filled through BuscaEmpenhos for a year, management unit (UG)
' and supplier. The lookup, validation and balance methods call BuscaEmpenhos only while the
' container holds no rows, so later calls with other arguments reuse the rows already loaded until
' Limpar empties them. AbreConsulta turns the loaded rows into a literal SQL query, shows the
' library's selection grid and leaves the container cursor on the chosen row, which
' FormataEmpenhoAnoSel then reads. Most methods report a problem through MsgRetorno or a message
' box and return their default value instead of raising an error.
Option Explicit On
Imports CM.Comum

Partial Friend Class clsConsultaEmpenhos
    ''' <summary>
    ''' Shared by every method: both the loaded rows and the cursor position carry over from one
    ''' call to the next.
    ''' </summary>
    Private locEmpenhos As New SULibrary.clsContainer
    Private locMsgRetorno As String = ""
    Private locEmpenhoSelecionado As String = ""
    ''' <summary>
    ''' Holds the year, as text, taken from the emission date the grid returns; AbreConsulta matches
    ''' it against dtAnoEmissao.
    ''' </summary>
    Private locAnoEmpenhoSelecionado As String = ""
    Private locSaldoaPagar As Decimal
    Private locSaldoEstornar As Decimal

    ''' <summary>
    ''' Takes the first active entry of glfMatrizIntegracaoCP whose dtExercicio equals the year,
    ''' starting at index 1; if no entry matches, the result is "". Outside the desktop environment
    ''' the path is built from the application folder plus a year subfolder (year 2024 gives
    ''' &lt;app&gt;\2024\CPODBC.INI); on the desktop the entry's own dsCaminho is used.
    ''' </summary>
    Private Function funRetornaCaminhoCPODBCPorAno(ByVal parDtAno As Short) As String
        On Error GoTo TrataErro

        funRetornaCaminhoCPODBCPorAno = ""
        Dim locIteLista As Short

        For locIteLista = 1 To VBLibrary.VB6ArrayMethods.UBound6(glfMatrizIntegracaoCP, 1)
            If glfMatrizIntegracaoCP(locIteLista).inAtivado = 0 Then Continue For
            If glfMatrizIntegracaoCP(locIteLista).dtExercicio = parDtAno Then
                If Not SULibrary.modSULIB.supAmbienteDesktop() Then
                    funRetornaCaminhoCPODBCPorAno = System.IO.Path.Combine(SULibrary.modSULIB.supCaminhoAplicacao(), parDtAno) & "\CPODBC.INI"
                Else
                    funRetornaCaminhoCPODBCPorAno = glfMatrizIntegracaoCP(locIteLista).dsCaminho & "\CPODBC.INI"

                End If
                Exit Function
            End If
        Next

        Exit Function
TrataErro:
        SULibrary.modSULIB.supSMsgBox(SULibrary.modSULIB.supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Function
        Resume
    End Function

    Public ReadOnly Property MsgRetorno() As String
        Get
            MsgRetorno = locMsgRetorno
        End Get
    End Property

    Public ReadOnly Property EmpenhoSelecionado() As String
        Get
            EmpenhoSelecionado = locEmpenhoSelecionado
        End Get
    End Property

    Public ReadOnly Property SaldoApagar() As Decimal
        Get
            SaldoApagar = locSaldoaPagar
        End Get
    End Property
    Public ReadOnly Property SaldoEstornar() As Decimal
        Get
            SaldoEstornar = locSaldoEstornar
        End Get
    End Property

    ''' <summary>
    ''' Only gives a correct year if the container cursor is still on the selected row, as
    ''' AbreConsulta leaves it. Val removes the leading zeros, so "000123" with year 2024 gives
    ''' "123/2024".
    ''' </summary>
    Public Function FormataEmpenhoAnoSel() As String
        FormataEmpenhoAnoSel = ""
        If locEmpenhoSelecionado <> "" Then
            FormataEmpenhoAnoSel = Val(locEmpenhoSelecionado) & "/" & locEmpenhos.FieldByName("dtAnoEmissao").AsString
        End If
    End Function

    Public Function AbreConsulta(ByVal parAnoExericio As Short, ByVal parcdUG As Short, ByVal parcdFornecedor As Integer) As Boolean
        AbreConsulta = False
        Try

            If Not BuscaEmpenhos(parAnoExericio, parcdUG, parcdFornecedor) Then
                Exit Function
            End If

            If locEmpenhos.Count = 0 Then
                locMsgRetorno = "Não há Empenhos para consulta."
                Exit Function
            End If

            ' The grid reads its settings from these library globals, so all of them must be set
            ' before supConsultaTabela2 is called.
            SULibrary.modSUSQL.glbConnect = SULibrary.modSUSQL.glbDataBaseODBC.Connect
            SULibrary.modSULIB.glbTituloConsulta = "Empenho"
            SULibrary.modSULIB.glbNomeTabela = ""
            SULibrary.modSULIB.glbCampo = "cdUnidadeGestora @nrEmpenho dtEmissaoEmpenho cdDespesa dsNaturezaDespesa vlEmpenhadoLiquido vlAliquidar nmFornecedor"
            SULibrary.modSULIB.glbNomeColunas = "[UG] [Empenho] [Emissão] [Despesa] [Natureza da Despesa] [Empenhado] [A Liquidar] [Fornecedor]"
            SULibrary.modSULIB.glbTamanhoColunas = "6 9 10 8 25 12 12 25"
            ' Two return fields are listed, so supRetiraRetorno is called twice below in this
            ' order: number first, then emission date.
            SULibrary.modSULIB.glbRetorno = "nrEmpenho dtEmissaoEmpenho"
            SULibrary.modSULIB.glbSQL = MontaSQLContainer()
            SULibrary.modSULIB.glbMensagemConsulta = "Empenho não cadastrado."
            SULibrary.modSULIB.supConsultaTabela2("SOMENTEPADRAO", SULibrary.modSULIB.glbSQL, 10000, Nothing)

            If SULibrary.modSULIB.glbItemSelect <> "" Then

                locEmpenhoSelecionado = SULibrary.modSULIB.supRetiraRetorno()
                ' Keeps only the year of the returned emission date, because the container row is
                ' matched by number and dtAnoEmissao.
                locAnoEmpenhoSelecionado = CStr(Year(CDate(SULibrary.modSULIB.supRetiraRetorno())))
                locEmpenhos.MoveFirst()

                ' Moves the cursor onto the chosen row; if no row matches, the loop ends with the
                ' cursor at EOF.
                While Not locEmpenhos.EOF()
                    If locEmpenhos.FieldByName("nrEmpenho").AsString = locEmpenhoSelecionado AndAlso locEmpenhos.FieldByName("dtAnoEmissao").AsString = locAnoEmpenhoSelecionado Then
                        Exit While
                    Else
                        locEmpenhos.MoveNext()
                    End If
                End While

                ' Clears the selection so a later grid call does not see this choice.
                SULibrary.modSULIB.glbItemSelect = VBLibrary.VB6VariantMethods.Null6
            End If

            AbreConsulta = True
        Catch erro As Exception
            SULibrary.modSULIB.supSMsgBox(SULibrary.modSULIB.supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try
    End Function

    ''' <summary>
    ''' Builds one constant SELECT per row whose vlEmpenhadoLiquido is positive and joins them with
    ''' UNION, so the grid queries the loaded data rather than a table. If no row qualifies, the
    ''' result is "". Text values have their single quotes doubled, and amounts are written as
    ''' quoted "0.00" strings.
    ''' </summary>
    Private Function MontaSQLContainer() As String
        Dim lociItemSQL As String = ""
        Try

            lociItemSQL = ""
            locEmpenhos.MoveFirst()

            While Not locEmpenhos.EOF()
                If locEmpenhos.FieldByName("vlEmpenhadoLiquido").AsCurrency > 0 Then
                    If lociItemSQL <> "" Then
                        lociItemSQL = lociItemSQL & " UNION " & vbNewLine
                    End If

                    lociItemSQL = lociItemSQL & "SELECT "
                    ' The SQL pads the UG to four digits: 12 becomes '0012'.
                    lociItemSQL = lociItemSQL & "( RIGHT ( '0000' + CAST ( " & locEmpenhos.FieldByName("CdUnidadeGestora").AsInteger & " as VARCHAR ( 4 ) ) , 4 ) ) AS cdUnidadeGestora"

                    lociItemSQL = lociItemSQL & ", '" & Replace(locEmpenhos.FieldByName("nrEmpenho").AsString, "'", "''") & "' as nrEmpenho"
                    lociItemSQL = lociItemSQL & ", '" & Replace(locEmpenhos.FieldByName("dtEmissaoEmpenho").AsString, "'", "''") & "' as dtEmissaoEmpenho"

                    lociItemSQL = lociItemSQL & ", '" & Replace(locEmpenhos.FieldByName("nmFornecedor").AsString, "'", "''") & "' as nmFornecedor"

                    lociItemSQL = lociItemSQL & ", " & locEmpenhos.FieldByName("cdDespesa").AsInteger & " as cdDespesa"
                    lociItemSQL = lociItemSQL & ", '" & Replace(locEmpenhos.FieldByName("dsNaturezaDespesa").AsString, "'", "''") & "' as dsNaturezaDespesa"
                    lociItemSQL = lociItemSQL & ", '" & VBLibrary.VB6Methods.Format6(locEmpenhos.FieldByName("vlEmpenhadoLiquido").AsCurrency, "0.00", 0, 0) & "' as vlEmpenhadoLiquido"

                    lociItemSQL = lociItemSQL & ", '" & VBLibrary.VB6Methods.Format6(locEmpenhos.FieldByName("vlALiquidar").AsCurrency, "0.00", 0, 0) & "' as vlALiquidar"

                End If

                locEmpenhos.MoveNext()

            End While

            Return lociItemSQL

        Catch erro As Exception
            SULibrary.modSULIB.supSMsgBox(SULibrary.modSULIB.supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Function

    ''' <summary>
    ''' Returns VlALiquidar minus vlALiquidarNaoEfetivado; the two SELIC locals stay 0, so their
    ''' term adds nothing. The method also sets SaldoApagar to VlAPagar and SaldoEstornar to
    ''' VlAPagar plus vlEmLiquidacao (negative values count as 0) plus vlALiquidarNaoEfetivado. For
    ''' example, with VlALiquidar 1000, not-effected 200, VlAPagar 300 and EmLiquidacao -50, it
    ''' returns 800 and SaldoEstornar is 500.
    ''' </summary>
    Public Function BuscaSaldoEmpenho(ByVal parAnoExericio As Short, ByVal parcdUG As Short, ByVal parcdFornecedor As Integer, ByVal parnrEmpenho As String) As Decimal

        Dim lociItemChave As String = ""
        Dim lociItemValor As String = ""
        Dim lociSaldoSELIC As Decimal = 0
        Dim lociSaldoSelicNaoConcil As Decimal = 0
        Dim lociTotalEmLiquidacao As Decimal = 0
        Try
            locSaldoaPagar = 0
            If locEmpenhos.Count = 0 Then
                If Not BuscaEmpenhos(parAnoExericio, parcdUG, parcdFornecedor) Then
                    Exit Function
                End If
            End If

            ' Turns "123/2024" into the six-digit key "000123": the digits before the slash are
            ' left-padded with zeros. The year is the last four characters.
            lociItemChave = VBLibrary.VB6Methods.String6(6 - (InStr(1, parnrEmpenho, "/") - 1), "0") & Mid$(parnrEmpenho, 1, (InStr(1, parnrEmpenho, "/") - 1))
            lociItemValor = Right(parnrEmpenho, 4)

            'Pesquisa no container
            If locEmpenhos.LocateWhere(String.Format("nrEmpenho = {0} And dtAnoEmissao = {1}", lociItemChave, lociItemValor), True) Then
                locSaldoaPagar = locEmpenhos.FieldByName("VlAPagar").AsCurrency
                lociTotalEmLiquidacao = locEmpenhos.FieldByName("vlEmLiquidacao").AsCurrency
            Else
                locSaldoEstornar = 0
                locMsgRetorno = "Empenho não encontrado (" & parnrEmpenho & ")."
                ' Leaving here returns 0, and MsgRetorno says the commitment was not found.
                Exit Function
            End If
            BuscaSaldoEmpenho = locEmpenhos.FieldByName("VlALiquidar").AsCurrency - (locEmpenhos.FieldByName("vlALiquidarNaoEfetivado").AsCurrency + (lociSaldoSelicNaoConcil - lociSaldoSelic))

            locSaldoEstornar = CDec(locSaldoaPagar + IIf(lociTotalEmLiquidacao < 0, 0, lociTotalEmLiquidacao) + locEmpenhos.FieldByName("vlALiquidarNaoEfetivado").AsCurrency + (lociSaldoSelicNaoConcil - lociSaldoSelic))

            Exit Function
        Catch erro As Exception
            SULibrary.modSULIB.supSMsgBox(SULibrary.modSULIB.supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Function

    ''' <summary>
    ''' Pads the number part to six digits. With a slash, the digits before it are used; without
    ''' one, the last four characters are taken as the year, so "1232024" also gives "000123".
    ''' </summary>
    Public Function FormataEmpenho(ByVal parnrEmpenho As String) As String
        Try
            FormataEmpenho = ""
            If Trim(parnrEmpenho) = "" Then
                Exit Function
            End If
            If InStr(parnrEmpenho, "/") > 0 Then
                FormataEmpenho = VBLibrary.VB6Methods.String6(6 - (InStr(1, parnrEmpenho, "/") - 1), "0") & Mid$(parnrEmpenho, 1, (InStr(1, parnrEmpenho, "/") - 1))
                Exit Function
            End If
            FormataEmpenho = VBLibrary.VB6Methods.String6(6 - (VBLibrary.VB6Methods.Len6(parnrEmpenho) - 4), "0") & Mid$(parnrEmpenho, 1, VBLibrary.VB6Methods.Len6(parnrEmpenho) - 4)
        Catch erro As Exception
            SULibrary.modSULIB.supSMsgBox(SULibrary.modSULIB.supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Function
    ''' <summary>
    ''' Matches on the padded number only, not on the year.
    ''' </summary>
    Public Function ExisteEmpenhoIntegrado(ByVal parAnoExericio As Short, ByVal parcdUG As Short, ByVal parcdFornecedor As Integer, ByVal parnrEmpenho As String) As Boolean
        Dim lociItemChave As String = ""

        ExisteEmpenhoIntegrado = False
        Try
            If locEmpenhos.Count = 0 Then
                If Not BuscaEmpenhos(parAnoExericio, parcdUG, parcdFornecedor) Then
                    Exit Function
                End If
            End If

            lociItemChave = VBLibrary.VB6Methods.String6(6 - (InStr(1, parnrEmpenho, "/") - 1), "0") & Mid$(parnrEmpenho, 1, (InStr(1, parnrEmpenho, "/") - 1))
            ExisteEmpenhoIntegrado = locEmpenhos.Locate("nrEmpenho", lociItemChave)

        Catch erro As Exception
            SULibrary.modSULIB.supSMsgBox(SULibrary.modSULIB.supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Function

    ''' <summary>
    ''' Returns False when the commitment is not found or when the movement date is earlier than the
    ''' emission date, and sets MsgRetorno in both cases. The result starts as True, so it stays
    ''' True when BuscaEmpenhos fails or an exception is caught.
    ''' </summary>
    Public Function ValidaEmissaoEmpenhoIntegrado(ByVal parAnoExericio As Short, ByVal parcdUG As Short, ByVal parcdFornecedor As Integer, ByVal parnrEmpenho As String, ByVal pardtMovimento As Date) As Boolean
        Dim lociItemChave As String = ""

        ValidaEmissaoEmpenhoIntegrado = True
        Try
            If locEmpenhos.Count = 0 Then
                If Not BuscaEmpenhos(parAnoExericio, parcdUG, parcdFornecedor) Then
                    Exit Function
                End If
            End If

            lociItemChave = VBLibrary.VB6Methods.String6(6 - (InStr(1, parnrEmpenho, "/") - 1), "0") & Mid$(parnrEmpenho, 1, (InStr(1, parnrEmpenho, "/") - 1))

            If locEmpenhos.LocateWhere(String.Format("nrEmpenho = {0} And dtAnoEmissao = {1}", lociItemChave, Right(parnrEmpenho, 4)), True) Then
                If pardtMovimento < locEmpenhos.FieldByName("dtEmissaoEmpenho").AsDate Then

                    ValidaEmissaoEmpenhoIntegrado = False
                    locMsgRetorno = "A data de emissão do empenho (" & VBLibrary.VB6Methods.Format6(locEmpenhos.FieldByName("dtEmissaoEmpenho").AsDate, "dd/mm/yyyy", 0, 0) & ") é maior que a data de movimento (" & VBLibrary.VB6Methods.Format6(pardtMovimento, "dd/mm/yyyy", 0, 0) & ")."
                End If
            Else
                locMsgRetorno = "Empenho não encontrado (" & parnrEmpenho & ")."
                ValidaEmissaoEmpenhoIntegrado = False
            End If

        Catch erro As Exception
            SULibrary.modSULIB.supSMsgBox(SULibrary.modSULIB.supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Function

    Private Sub Class_Finalize()
        locEmpenhos = Nothing
    End Sub

    ''' <summary>
    ''' Clears the loaded rows, so the next lookup calls BuscaEmpenhos again; SaldoEstornar and the
    ''' selected year keep their values.
    ''' </summary>
    Public Sub Limpar()
        Try
            locEmpenhos.DeleteAll()
            locEmpenhoSelecionado = ""
            locMsgRetorno = ""
            locSaldoaPagar = 0
        Catch erro As Exception
            SULibrary.modSULIB.supSMsgBox(SULibrary.modSULIB.supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Splits "123/2024" into numbers and uses the year as the exercise year for loading. Unlike
    ''' the other methods, it raises exceptions on a failed load or a missing row instead of showing
    ''' a message, and a malformed string fails in CInt or the array index.
    ''' </summary>
    Public Function ObterUnidadeGestoraDoEmpenho(ByVal cdFornecedor As Integer, ByVal nrEmpenhoCompleto As String, ByVal ug As Short) As Integer
        Dim empenho() As String = nrEmpenhoCompleto.Split(CChar("/"))
        Dim nrEmpenho As Integer = CInt(empenho(0))
        Dim anoEmissao As Integer = CInt(empenho(1))
        If locEmpenhos.Count = 0 Then
            If Not BuscaEmpenhos(CShort(anoEmissao), ug, cdFornecedor) Then
                Throw New Exception("Não foi possível carregar os empenhos")
            End If
        End If

        If Not locEmpenhos.LocateWhere(String.Format("nrEmpenho = {0} and dtAnoEmissao = {1}", nrEmpenho, anoEmissao), True) Then
            Throw New Exception("Não foi possível localizar o empenho")
        End If

        Return CInt(locEmpenhos.FieldByName("CdUnidadeGestora").AsInteger)
    End Function

End Class
