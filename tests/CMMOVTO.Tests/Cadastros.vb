' The register rows the CMMOVTO tests write before driving a screen, and their removal: storerooms
' (with their management unit, the session user's permission and the movement date), units of
' measure, materials (an opening balance recorded as Implantação do Saldo records it: a movement of
' operation 0 and the product's own recalculation; lots), suppliers, CFOPs, órgãos requisitantes,
' projects and reasons; general parameters. Each code is the next free one. Dispose removes them
' (and gives the parameters back their values), and with a storeroom, material or supplier every row
' of any table that names it (movements, balances, notas, requisições ...).
' Also the small helpers the tests share (beside GARTATOR.Tests' Telas, which this project compiles
' too): reading rows, typing into fields (a button is pressed with Telas.Clica), answering the reversal's dialog (DadosEstorno).
Imports System.Windows.Forms
Imports Xunit

Friend Class Cadastros
    Implements IDisposable

    ''' <summary>What was written, in order: the table's key column and the code.</summary>
    Private ReadOnly glfEscritos As New List(Of KeyValuePair(Of String, Integer))
    ''' <summary>The general parameters changed (Telas.Parametros), given back their values by Dispose.</summary>
    Private ReadOnly glfParametros As New List(Of IDisposable)

    ''' <summary>The rows, each as its columns' values joined by "|" (numbers with a point, as in 2.5).</summary>
    Friend Shared Function Linhas(parSQL As String, ParamArray parValores() As Object) As List(Of String)
        Dim locRs As VBLibrary.DAORecordset = Nothing
        Dim locLinhas As New List(Of String)
        Assert.True(SULibrary.modSUSQL.supCreateRecordsetParametros(parSQL, locRs, parValores))
        Do Until locRs.EOF
            Dim locCampos As New List(Of String)
            For i As Integer = 0 To locRs.Fields.Count - 1
                Dim locValor As Object = locRs(i).Value
                locCampos.Add(If(TypeOf locValor Is Decimal, CDec(locValor).ToString("0.####", Globalization.CultureInfo.InvariantCulture),
                                 If(TypeOf locValor Is Date, CDate(locValor).ToString("dd/MM/yyyy"), Convert.ToString(locValor, Globalization.CultureInfo.InvariantCulture)).Trim()))
            Next
            locLinhas.Add(String.Join("|", locCampos))
            locRs.MoveNext()
        Loop
        locRs.Close()
        Return locLinhas
    End Function

    ''' <summary>Each material's balance in the storeroom (Saldo): material|quantity|value|average cost, by material.</summary>
    Friend Shared Function Saldos(parAlmox As Integer) As List(Of String)
        Return Linhas("SELECT cdMaterial, sldQuantidade, sldValor, vlCustoMedio FROM Saldo WHERE cdAlmoxarifado = @p0 ORDER BY cdMaterial", parAlmox)
    End Function

    ''' <summary>Types text into a field and leaves it for the next one, as the user does with Tab (Leave/Validate run).</summary>
    Friend Shared Sub Digita(parTela As Form, parCampo As Control, parTexto As String, parProximo As Control)
        parTela.ActiveControl = parCampo
        parCampo.Text = parTexto
        parTela.ActiveControl = parProximo
        Programa.ProcessaEventos()
    End Sub

    ''' <summary>Types each field given with its text (control, text, control, text ...) and leaves it for the next one; the last control given is the one left to.</summary>
    Friend Shared Sub Preenche(parTela As Form, ParamArray parCampos() As Object)
        For i As Integer = 0 To parCampos.Length - 3 Step 2
            Digita(parTela, DirectCast(parCampos(i), Control), CStr(parCampos(i + 1)), DirectCast(parCampos(i + 2), Control))
        Next
    End Sub

    Private Function Insere(parTabela As String, parCampo As String, parColunas As String, parValores As String, ParamArray parOutros() As Object) As Integer
        Dim locCodigo As Integer = Telas.Proximo(parTabela, parCampo)
        Dim locParametros As New List(Of Object) From {locCodigo}
        locParametros.AddRange(parOutros)
        SULibrary.modSUSQL.supExecutaParametros("INSERT INTO " & parTabela & " (" & parCampo & ", " & parColunas & ") VALUES (@p0, " & parValores & ")", locParametros.ToArray())
        glfEscritos.Add(New KeyValuePair(Of String, Integer)(parTabela & "." & parCampo, locCodigo))
        Return locCodigo
    End Function

    ''' <summary>
    ''' A storeroom in a management unit of its own, open to the session's user, with its movement
    ''' date (today unless given).
    ''' </summary>
    Friend Function Almoxarifado(Optional parDtMovimento As Date = Nothing) As Integer
        Dim locUG As Integer = Insere("UnidadeGestoraCM", "cdUnidadeGestora", "dtVigencia, dsUnidadeGestora, idSituacao", "@p1, @p2, 1", New Date(2000, 1, 1), "UG de teste")
        Dim locAlmox As Integer = Insere("Almoxarifado", "cdAlmoxarifado", "dsAlmoxarifado, inTransferencia, cdUnidadeGestora", "@p1, 0, @p2", "Almoxarifado de teste", locUG)
        SULibrary.modSUSQL.supExecutaParametros("INSERT INTO PermissaoAlmoxarifado (cdUsuario, cdAlmoxarifado) VALUES (@p0, @p1)", SULibrary.modSULIB.glbCdUsuario, locAlmox)
        SULibrary.modSUSQL.supExecutaParametros("INSERT INTO DataMovimento (cdAlmoxarifado, dtMovimento) VALUES (@p0, @p1)", locAlmox, If(parDtMovimento = Nothing, Today, parDtMovimento))
        Return locAlmox
    End Function

    Friend Function Unidade() As Integer
        Return Insere("UnidadeMedida", "cdUnidadeMedida", "dsUnidadeMedida, sgUnidadeMedida", "'Unidade de teste', 'UT'")
    End Function

    ''' <summary>The physical place (an analytic LocalFisico) of this fixture's materials, written on first use.</summary>
    Friend ReadOnly Property LocalFisico As Integer
        Get
            If glfLocalFisico = 0 Then glfLocalFisico = Insere("LocalFisico", "cdLocalFisicoReduzido", "cdLocalFisico, dsLocalFisico, inNatureza", "@p1, 'Local de teste', 'A'", "LT" & Telas.Proximo("LocalFisico", "cdLocalFisicoReduzido"))
            Return glfLocalFisico
        End Get
    End Property
    Private glfLocalFisico As Integer

    ''' <summary>Another analytic physical place.</summary>
    Friend Function OutroLocalFisico() As Integer
        Return Insere("LocalFisico", "cdLocalFisicoReduzido", "cdLocalFisico, dsLocalFisico, inNatureza", "@p1, 'Outro local de teste', 'A'", "LT" & Telas.Proximo("LocalFisico", "cdLocalFisicoReduzido"))
    End Function

    ''' <summary>A stockable material of the type given (1 consumo, 2 bens, 3 obras) kept at LocalFisico, without lots or place control.</summary>
    Friend Function Material(parUnidade As Integer, Optional parTipo As Integer = 1) As Integer
        Dim locLocal As Integer = LocalFisico
        Dim locCodigo As Integer = Telas.Proximo("Produto", "cdMaterial")
        Return Insere("Produto", "cdMaterial", "daMaterial, dsMaterial, tpMaterial, cdUnidadeMedida, inControleLocalFisico, inControleVencimento, cdLocalFisico, inBloqueio, inEstocavel",
                      "@p1, @p1, @p2, @p3, 0, 0, @p4, 0, -1", "Material de teste " & locCodigo, parTipo, parUnidade, locLocal)
    End Function

    ''' <summary>
    ''' Gives the material a balance in the storeroom as Implantação do Saldo does: a movement of
    ''' operation 0 on the date and its line at the material's place, then the product's
    ''' recalculation (Movimento's running balance and Saldo) and the material's totals in Produto.
    ''' </summary>
    Friend Sub Saldo(parAlmox As Integer, parMaterial As Integer, parQtde As Decimal, parCusto As Decimal, Optional parData As Date = Nothing)
        Dim locData As Date = If(parData = Nothing, Today, parData)
        Dim locMensagem As String = ""
        Dim locLancamento As Integer = Telas.Proximo("Movimento", "nrLancamento")
        Dim locLocal As Integer = CInt(Telas.Valor("SELECT cdLocalFisico FROM Produto WHERE cdMaterial = @p0", parMaterial))
        SULibrary.modSUSQL.supExecutaParametros("INSERT INTO MovimentoLocalFisico (cdAlmoxarifado, cdMaterial, cdLocalFisicoReduzido, dtMovimento, nrLancamento, vlCusto, qtdeEntrada, qtdeSaida, sldQuantidade)" &
                                                " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, 0, @p6)", parAlmox, parMaterial, locLocal, locData, locLancamento, parCusto, parQtde)
        SULibrary.modSUSQL.supExecutaParametros("INSERT INTO SaldoLocalFisico (cdAlmoxarifado, cdLocalFisicoReduzido, cdMaterial, sldQuantidade, sldValor) VALUES (@p0, @p1, @p2, @p3, @p4)",
                                                parAlmox, locLocal, parMaterial, parQtde, Math.Round(parQtde * parCusto, 2))
        SULibrary.modSUSQL.supExecutaParametros("INSERT INTO Movimento (nrLancamento, cdAlmoxarifado, cdMaterial, cdOperacao, dtMovimento, qtdeEntrada, qtdeSaida, vlCustoItem, vlCustoMedio, cdFornecedor, cdOrgaoReduzido)" &
                                                " VALUES (@p0, @p1, @p2, 0, @p3, @p4, 0, @p5, @p6, 0, 0)",
                                                locLancamento, parAlmox, parMaterial, locData, parQtde, parCusto, parCusto)
        Assert.True(CM.Comum.modRECALC.funRecalculaMovimento(parAlmox, parMaterial, locData, locMensagem), locMensagem)
        SULibrary.modSUSQL.supExecutaParametros("UPDATE Produto SET sldQuantidade = S.q, sldValor = S.v, vlCustoMedio = CASE WHEN S.q = 0 THEN 0 ELSE ROUND(S.v / S.q, 4) END" &
                                                " FROM (SELECT SUM(sldQuantidade) AS q, SUM(sldValor) AS v FROM Saldo WHERE cdMaterial = @p0) S WHERE cdMaterial = @p0", parMaterial)
    End Sub

    ''' <summary>
    ''' Materials of a new unit of measure, one for each pair of parSaldos: the quantity and cost of
    ''' its balance in the storeroom, given as Saldo gives it (an empty pair: no balance).
    ''' </summary>
    Friend Function Materiais(parAlmox As Integer, ParamArray parSaldos As Decimal()()) As Integer()
        Dim locUnidade As Integer = Unidade()
        Dim locMateriais = parSaldos.Select(Function(s) Material(locUnidade)).ToArray()
        For i As Integer = 0 To parSaldos.Length - 1
            If parSaldos(i).Length > 0 Then Saldo(parAlmox, locMateriais(i), parSaldos(i)(0), parSaldos(i)(1))
        Next
        Return locMateriais
    End Function

    ''' <summary>
    ''' Puts the material under lot control and gives it a lot in the storeroom with its balance, as
    ''' the implantation records a lot (MaterialVencimento, and MovimentoVencimento under the
    ''' material's opening balance there).
    ''' </summary>
    Friend Sub Lote(parAlmox As Integer, parMaterial As Integer, parLote As String, parValidade As Date, parQtde As Decimal)
        SULibrary.modSUSQL.supExecutaParametros("UPDATE Produto SET inControleVencimento = -1 WHERE cdMaterial = @p0", parMaterial)
        SULibrary.modSUSQL.supExecutaParametros("INSERT INTO MaterialVencimento (cdAlmoxarifado, cdMaterial, nrLote, dtValidade, DATA_FABRICACAO, sldQuantidade) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)",
                                                parAlmox, parMaterial, parLote, parValidade, parValidade.AddYears(-1), parQtde)
        SULibrary.modSUSQL.supExecutaParametros("INSERT INTO MovimentoVencimento (cdAlmoxarifado, cdMaterial, nrLote, dtValidade, sldQuantidade, nrLancamento, dtMovimento, qtdeMovimentada, cdOperacao)" &
                                                " SELECT @p0, @p1, @p2, @p3, @p4, nrLancamento, dtMovimento, @p4, 99 FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdMaterial = @p1 AND cdOperacao = 0",
                                                parAlmox, parMaterial, parLote, parValidade, parQtde)
    End Sub

    Friend Function Fornecedor() As Integer
        Return Insere("Fornecedor", "cdFornecedor", "nmFornecedor, nmFantasia, NrCGCCPF", "'Fornecedor de teste', 'Fornecedor de teste', '11222333000181'")
    End Function

    ''' <summary>An órgão requisitante (Localizacao) of the current year, open to the session's user (UsuarioOrgao, year 0 as frmUsuarioOrgao saves it without the shipped year control).</summary>
    Friend Function Orgao() As Integer
        Dim locCodigo As Integer = Telas.Proximo("Localizacao", "cdLocalReduzido")
        SULibrary.modSUSQL.supExecutaParametros("INSERT INTO UsuarioOrgao (cdUsuario, cdOrgao, dtAno) VALUES (@p0, @p1, @p2)", SULibrary.modSULIB.glbCdUsuario, "T" & locCodigo, 0)
        Return Insere("Localizacao", "cdLocalReduzido", "dtAno, cdLocalizacao, dsLocalizacao, inNatureza", "@p1, @p2, 'Órgão de teste', 'A'", Today.Year, "T" & locCodigo)
    End Function

    ''' <summary>An operação fiscal (CFOP) of entry.</summary>
    Friend Function CFOP() As Integer
        Return Insere("OperacaoFiscal", "cdCFOP", "dsCFOP", "'Operação de teste'")
    End Function

    Friend Function Projeto() As Integer
        Return Insere("Projeto", "cdProjeto", "dsProjeto", "'Projeto de teste'")
    End Function

    Friend Function Motivo() As Integer
        Return Insere("Motivo", "cdMotivo", "dsMotivo", "'Motivo de teste'")
    End Function

    ''' <summary>Sets a general parameter as Parâmetros Gerais saves it (Telas.Parametros: the globals read again); Dispose gives it back its value.</summary>
    Friend Sub Parametro(parNome As String, parValor As Object)
        glfParametros.Add(Telas.Parametros(parNome, CStr(parValor)))
    End Sub

    ''' <summary>
    ''' Removes what was written, last first; a storeroom, material or supplier from every table with
    ''' that column.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For i As Integer = glfParametros.Count - 1 To 0 Step -1
            glfParametros(i).Dispose()
        Next
        For i As Integer = glfEscritos.Count - 1 To 0 Step -1
            Dim locTabela As String = glfEscritos(i).Key.Split("."c)(0)
            Dim locCampo As String = glfEscritos(i).Key.Split("."c)(1)
            Dim locTabelas As New List(Of String) From {locTabela}
            If {"cdAlmoxarifado", "cdMaterial", "cdFornecedor"}.Contains(locCampo) Then
                locTabelas = Linhas("SELECT c.table_name FROM information_schema.columns c JOIN information_schema.tables t ON t.table_name = c.table_name AND t.table_schema = c.table_schema" &
                                    " WHERE c.table_schema = 'public' AND t.table_type = 'BASE TABLE' AND c.column_name = @p0", locCampo.ToLower())
            End If
            For Each locNome In locTabelas
                SULibrary.modSUSQL.supExecutaParametros("DELETE FROM " & locNome & " WHERE CAST(" & locCampo & " AS varchar) = @p0", CStr(glfEscritos(i).Value))
            Next
            If locTabela = "Localizacao" Then SULibrary.modSUSQL.supExecutaParametros("DELETE FROM UsuarioOrgao WHERE cdOrgao = @p0", "T" & glfEscritos(i).Value)
        Next
    End Sub

End Class

''' <summary>
''' Answers the reversal's dialog (frmDadosEstorno, shown modal) while it is in use: the date it
''' proposes stays, the justification is typed and Estorna clicked.
''' </summary>
Friend Class DadosEstorno
    Implements IDisposable

    Private ReadOnly glfTimer As New Timer() With {.Interval = 100}
    Private ReadOnly glfRespondidos As New HashSet(Of Form)

    Friend Sub New(parJustificativa As String)
        AddHandler glfTimer.Tick, Sub()
                                      Dim locDialogo = Application.OpenForms.OfType(Of Torravo.CM.frmDadosEstorno)().FirstOrDefault(Function(f) f.Visible AndAlso Not glfRespondidos.Contains(f))
                                      If locDialogo Is Nothing Then Return
                                      glfRespondidos.Add(locDialogo)
                                      ' Its first paint clears it and proposes the date.
                                      locDialogo.Refresh()
                                      Programa.ProcessaEventos()
                                      Cadastros.Digita(locDialogo, locDialogo.mskJustificativa, parJustificativa, locDialogo.sbbButtonBar)
                                      locDialogo.sbbButtonBar.Buttons("Estorna").PerformClick()
                                  End Sub
        glfTimer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        glfTimer.Stop()
        glfTimer.Dispose()
    End Sub

End Class
