' Prints the movement report for the inventory selected on the form. ImprimeInventario opens a
' report model, optionally preceded by an opening term printed on another model. It then walks the
' shared recordset snpRelatorio, printing a header block for each run of rows with the same
' cdOperacao and a layout for each row that depends on that code, and counts every row in iTotal.
' After that it prints a summary page, an optional commission page and an optional closing term,
' then finalizes the report. Rows form one group only while they are contiguous, so snpRelatorio
' must already be open and sorted by cdOperacao. Each line is composed in the shared glfLinha
' buffer with supMontaLinha and emitted with supImprimeLinha.
Imports VBLibrary
Imports SULibrary
Imports SUControls
Imports CM.Comum
Imports [AS].Comum

Partial Public Class clrInventario
    Inherits SUControlador

    ''' <summary>
    ''' When checked, the report begins with an opening term on model 45 and ends with a closing
    ''' term on that same model.
    ''' </summary>
    Public WithEvents chkUtilizaTermoAbertura As SUControls.ISUCheckBox
    ''' <summary>
    ''' Its formatted text is printed in the header as the closing date of the inventory.
    ''' </summary>
    Public WithEvents mskdtFinal As SUControls.ISUMask
    ''' <summary>
    ''' Its text is word-wrapped under the "Observações" label in every group header.
    ''' </summary>
    Public WithEvents txtdsObservacao As SUControls.ISUMask
    ''' <summary>
    ''' Its text is both printed as the ordinance number and turned into the commission ID that
    ''' loads the commission data.
    ''' </summary>
    Public WithEvents mskComissao As SUControls.ISUMask
    ''' <summary>
    ''' When checked, a separate commission page is added after the operations summary.
    ''' </summary>
    Public WithEvents chkComissaoInventario As SUControls.ISUCheckBox


    ''' <summary>
    ''' Nothing is returned, and the report opens only when supInicializaRelatorio succeeds. Any
    ''' runtime error jumps to DeuMerda, which shows the translated message and leaves the report
    ''' wherever it stopped.
    ''' </summary>
    Private Sub ImprimeInventario()
        ' Holds the lot and expiry rows for code 5. It is opened and closed once for each such
        ' row.
        Dim snpSaldo As DAORecordset
        On Error GoTo DeuMerda

        ' Starts at -1 and becomes 0 after the first row is printed, so the page feed at the top
        ' of the group loop is skipped for the first group.
        Dim intControle As Int16

        'Variaveis usadas no relatorio de comissao
        Dim clsDadosComissao As clsComissaoInvetario

        ' Counts rows per operation code 0 to 6. A code outside that range raises an index error
        ' and goes to the error handler.
        Dim iTotal(6) As Int16
        Dim cdTipoOperacao As Int16
        Dim strLinha As String

        'Verifica se utiliza termo de abertura
        If Me.chkUtilizaTermoAbertura.Value Then

            'Iniclia modelo de relatorio para termo de abertura.
            If supInicializaRelatorio(45, "<@" & Trim(glbGenericas.NomeCliente) & "@>", Nothing) = False Then
                'O relatorio não foi inicializado!
                Exit Sub
            End If
            ' The opening term is printed on model 45. The form feed and the layout change below
            ' then switch the rest of the report to model 42 with the starting page number.
            Call ImprimeTermoAbertura()

            'Reinicializa o relatorio com o modelo passado como parametro
            strLinha = VB6VariantMethods.Chr6(12S)
            Call supImprimeLinha(strLinha, "")

            'Define o numero de pagina inicial
            glbErro = supAlteraLayOutRelatorio(42, "<@" & Trim(glbGenericas.NomeCliente) & "@>" & _
                                                    "<PAG:" & VB6Methods.Format6(Me.msknrPaginaInicial.Text, "00000", 0, 0) & ">")
            ' Marks that a page break has just occurred, so the first group does not emit an extra
            ' form feed.
            glbSaltouPagina = True
        Else
            ' Without an opening term, model 42 is opened directly, with the client name and the
            ' starting page number formatted as five digits.
            If supInicializaRelatorio(42, "<@" & Trim(glbGenericas.NomeCliente) & "@>" & _
                                                        "<PAG:" & VB6Methods.Format6(Me.msknrPaginaInicial.Text, "00000", 0, 0) & ">", Nothing) = False Then
                Exit Sub
            End If
        End If

        intControle = -1
        cdTipoOperacao = -1

        'Inicializa o loop de impressao, onde todas as operacoes realizadas no inventario selecionado estarao contidas.
        Do While (snpRelatorio.EOF = False)

            'Pega o tipo da operação feita
            cdTipoOperacao = snpRelatorio!cdOperacao.Value

            ' Both operands are Int16 values, so the test is bitwise. For the first group,
            ' intControle = -1 makes Not intControle 0 and no feed is printed. For later groups,
            ' Not 0 gives -1, so a form feed is printed unless a page break has just happened.
            If (Not glbSaltouPagina) And (Not intControle) Then
                strLinha = VB6VariantMethods.Chr6(12S)
                Call supImprimeLinha(strLinha, "")
            End If

            glfLinha = Space(132)
            Call supMontaLinha(glfLinha, "Inventário: ", 12, "E", 1)
            Call supMontaLinha(glfLinha, VB6Methods.Format6(Me.mskcdInventario.Text, "###0", 0, 0), 4, "E", 13)

            ' A blank store code is treated as 0. Either blank or 0 prints "Geral" instead of the
            ' store code and description.
            If (If(String.IsNullOrEmpty(mskcdAlmoxarifado.Text), 0, mskcdAlmoxarifado.Text) = 0) Then
                Call supMontaLinha(glfLinha, "Geral", 5, "E", 20)
            Else
                Call supMontaLinha(glfLinha, "Almoxarifado: ", 14, "E", 20)
                Call supMontaLinha(glfLinha, VB6Methods.Format6(Me.mskcdAlmoxarifado.Text, "###0", 0, 0), 4, "E", 34)
                Call supMontaLinha(glfLinha, Left(Me.lbldsAlmoxarifado.Caption & Space(30), 30), 30, "E", 39)
            End If

            Call supMontaLinha(glfLinha, "Início: ", 8, "E", 70)
            Call supMontaLinha(glfLinha, mskdtInicio.FormattedText, 10, "E", 78)

            Call supMontaLinha(glfLinha, "Encerramento: ", 14, "E", 94)
            Call supMontaLinha(glfLinha, mskdtFinal.FormattedText, 10, "E", 108)

            Call supImprimeLinha(glfLinha, "<N>")


            Call supImprimeLinha("", "")

            glfLinha = Space(132)
            Call supMontaLinha(glfLinha, "Responsável: ", 13, "E", 7)
            Call supMontaLinha(glfLinha, Me.txtnmResponsavel.Text, 40, "E", 20)
            Call supImprimeLinha(glfLinha, "<N>")

            glfLinha = Space(132)
            Call supMontaLinha(glfLinha, "Observações: ", 13, "E", 7)
            Call supImprimeLinha(glfLinha, "<N><CR>")

            ' Wraps the observation text across the following report lines, so long observations
            ' do not overflow the 132-column line.
            Call supWordWrapString(Me.txtdsObservacao.Text, 100, 19, True)

            ' Prints the column header for this operation code before any of the group's rows.
            Call ImprimeInventario_ImprimeCabecalho(mskcdAlmoxarifado.Text, snpRelatorio, cdTipoOperacao)

            ' The inner loop lasts while rows keep the code the group started with. The explicit
            ' EOF exit below is what stops it after the last row.
            Do While (cdTipoOperacao = snpRelatorio!cdOperacao.Value)
                ' The row is counted before the cancellation check, so a cancelled report still
                ' counts the row it stopped on.
                iTotal(snpRelatorio!cdOperacao.Value) += 1

                If (glbRelatorioCancelado = True) Then Exit Do

                If glbSaltouPagina Then
                    ' After an automatic page break, the column header is printed again at the top
                    ' of the new page.
                    Call ImprimeInventario_ImprimeCabecalho(mskcdAlmoxarifado.Text, snpRelatorio, cdTipoOperacao)
                End If

                ' Code 0 rows print the material balance from qtdeMaterial. The other codes use
                ' qtdeOperacao.
                If (snpRelatorio!cdOperacao.Value = 0) Then
                    glfLinha = Space(132)
                    Call supMontaLinha(glfLinha, VB6Methods.Format6(snpRelatorio!cdMaterial.Value, "000000", 0, 0), 6, "D", 1)
                    Call supMontaLinha(glfLinha, Left(funProcuraDaProduto(snpRelatorio!cdMaterial.Value, 1, 0), 50), 50, "E", 9)
                    Call supMontaLinha(glfLinha, snpRelatorio!cdLocalFisico.Value & " - " & funProcuraDsLocalFisico(snpRelatorio!cdLocalFisico.Value), 42, "E", 61)
                    Call supMontaLinha(glfLinha, VB6Methods.Format6(snpRelatorio!qtdeMaterial.Value, "#,##0.00", 0, 0), 14, "D", 105)
                    Call supImprimeLinha(glfLinha, "")
                End If

                ' Codes 1, 2 and 3 share one layout: material, physical location and quantity
                ' moved.
                If snpRelatorio!cdOperacao.Value = 1 Or snpRelatorio!cdOperacao.Value = 2 Or snpRelatorio!cdOperacao.Value = 3 Then
                    glfLinha = Space(132)
                    Call supMontaLinha(glfLinha, VB6Methods.Format6(snpRelatorio!cdMaterial.Value, "000000", 0, 0), 6, "D", 1)
                    Call supMontaLinha(glfLinha, Left(funProcuraDaProduto(snpRelatorio!cdMaterial.Value, 1, 0), 50), 50, "E", 9)
                    Call supMontaLinha(glfLinha, snpRelatorio!cdLocalFisico.Value & " - " & funProcuraDsLocalFisico(snpRelatorio!cdLocalFisico.Value), 42, "E", 61)
                    Call supMontaLinha(glfLinha, VB6Methods.Format6(snpRelatorio!qtdeOperacao.Value, "#,##0.00", 0, 0), 14, "D", 105)
                    Call supImprimeLinha(glfLinha, "")
                End If

                ' A location transfer uses two lines: first the material, then the source location
                ' at column 17, the destination at column 61 and the quantity.
                If (snpRelatorio!cdOperacao.Value) = 4 Then
                    glfLinha = Space(132)
                    Call supMontaLinha(glfLinha, VB6Methods.Format6(snpRelatorio!cdMaterial.Value, "000000", 0, 0), 6, "D", 1)
                    Call supMontaLinha(glfLinha, funProcuraDaProduto(snpRelatorio!cdMaterial.Value, 1, 0), 50, "E", 9)
                    Call supImprimeLinha(glfLinha, "")

                    Call supMontaLinha(glfLinha, snpRelatorio!cdLocalFisico.Value & " - " & funProcuraDsLocalFisico(snpRelatorio!cdLocalFisico.Value), 42, "E", 17)
                    Call supMontaLinha(glfLinha, snpRelatorio!cdLocalFisicoNovo.Value & " - " & funProcuraDsLocalFisico(snpRelatorio!cdLocalFisicoNovo.Value), 42, "E", 61)
                    Call supMontaLinha(glfLinha, VB6Methods.Format6(snpRelatorio!qtdeOperacao.Value, "#,##0.00", 0, 0), 14, "D", 105)
                    Call supImprimeLinha(glfLinha, "")
                End If

                ' Code 5 lists every lot and expiry date for the row's store and material, ordered
                ' by expiry date.
                If (snpRelatorio!cdOperacao.Value = 5) Then
                    glfLinha = Space(132)
                    Call supMontaLinha(glfLinha, VB6Methods.Format6(snpRelatorio!cdMaterial.Value, "000000", 0, 0), 6, "D", 1)
                    Call supMontaLinha(glfLinha, funProcuraDaProduto(snpRelatorio!cdMaterial.Value, 1, 0), 50, "E", 9)

                    ' The inventory number comes from Val of the form text, so a non-numeric entry
                    ' filters on 0.
                    glbSQL = "SELECT * FROM MovimentoVencimentoInventario WHERE cdInventario = " & Val(Me.mskcdInventario.Text)
                    glbSQL &= " AND cdAlmoxarifado = " & snpRelatorio!cdAlmoxarifado.Value
                    glbSQL &= " AND cdMaterial = " & snpRelatorio!cdMaterial.Value

                    glbSQL &= " ORDER BY dtValidade"

                    If supCreateRecordset(glbSQL, tpSQLSomenteLeitura, glbDatabase, glbDataBaseODBC, tpSnapShot, glbPlataforma, snpSaldo) Then

                    Do While (snpSaldo.EOF = False)
                        ' The first lot fills columns 61 onward of the line that already holds the
                        ' material code and name. The buffer is cleared afterwards, so later lots
                        ' sit on lines of their own.
                        Call supMontaLinha(glfLinha, snpSaldo!nrLote.Value, 20, "E", 61)
                        Call supMontaLinha(glfLinha, VB6Methods.Format6(snpSaldo!dtValidade.Value, "dd/mm/yyyy", 0, 0), 10, "E", 82)
                        Call supMontaLinha(glfLinha, VB6Methods.Format6(snpSaldo!sldQuantidade.Value, "#,##0.00", 0, 0), 14, "D", 105)
                        Call supImprimeLinha(glfLinha, "")

                        glfLinha = Space(132)

                        snpSaldo.MoveNext()
                    Loop

                    Call snpSaldo.Close()
                    End If
                End If

                ' Code 6 is a transfer between stores. It shows the destination store code and its
                ' description in place of a physical location.
                If (snpRelatorio!cdOperacao.Value = 6) Then
                    glfLinha = Space(132)
                    Call supMontaLinha(glfLinha, VB6Methods.Format6(snpRelatorio!cdMaterial.Value, "000000", 0, 0), 6, "D", 1)
                    Call supMontaLinha(glfLinha, funProcuraDaProduto(snpRelatorio!cdMaterial.Value, 1, 0), 50, "E", 9)
                    Call supMontaLinha(glfLinha, snpRelatorio!cdAlmoxarifadoNovo.Value & " - " & funProcuraDsAlmoxarifado(snpRelatorio!cdAlmoxarifadoNovo.Value), 42, "E", 61)
                    Call supMontaLinha(glfLinha, VB6Methods.Format6(snpRelatorio!qtdeOperacao.Value, "#,##0.00", 0, 0), 14, "D", 105)
                    Call supImprimeLinha(glfLinha, "")
                End If

                intControle = 0

                ' Moving past the last row makes EOF true. The exit that follows is needed because
                ' the While test would otherwise read cdOperacao with no current row.
                snpRelatorio.MoveNext()

                If snpRelatorio.EOF Then Exit Do
            Loop

            If (glbRelatorioCancelado = True) Then Exit Do
        Loop
        'Imprime o resumo das movimentacoes de inventario.
        Call supNovaPagina()
        ' The summary always begins on a new page, after all groups or after a cancellation.
        Call supImprimeLinha("              Operações Listadas              ", "<N>")
        Call supImprimeLinha(VB6Methods.String6(50, "-"), "")

        Call supImprimeLinha("Saldos dos Materiais....................: " & iTotal(0), "<N>")
        Call supImprimeLinha("Operacao: Inclusões.....................: " & iTotal(1), "<N>")
        Call supImprimeLinha("Operacao: Acertos (Acréscimo)...........: " & iTotal(2), "<N>")
        Call supImprimeLinha("Operacao: Acertos (Baixa)...............: " & iTotal(3), "<N>")
        Call supImprimeLinha("Operacao: Transferências de Local Físico: " & iTotal(4), "<N>")
        Call supImprimeLinha("Operação: Acertos de Validade...........: " & iTotal(5), "<N>")
        Call supImprimeLinha("Operação: Transferências de Almoxarifado: " & iTotal(6), "<N>")
        Call supImprimeLinha("", "")
        ' The total counts only real operations (codes 1 to 6) and leaves out balance rows. For
        ' example, 10 balances, 3 inclusions and 2 transfers give a total of 5.
        Call supImprimeLinha("Total de Operações......................: " & (iTotal(1) + iTotal(2) + iTotal(3) + iTotal(4) + iTotal(5) + iTotal(6)), "<N>")
        Call supImprimeLinha(VB6Methods.String6(50, "-"), "")

        'Imprime a comissão do inventário
        If chkComissaoInventario.Value Then
            ' A new instance is created for each print, so commission data never carries over from
            ' an earlier run.
            clsDadosComissao = New clsComissaoInvetario()

            Call supNovaPagina()
            Call supImprimeLinha("              Comissão do Inventário              ", "<N>")
            Call supImprimeLinha(VB6Methods.String6(50, "-"), "")
            Call supImprimeLinha("", "")

            ' The ID resolved from the ordinance text selects the commission. If initialization
            ' fails, only "Não informado." is printed.
            If clsDadosComissao.Inicializa(clsDadosComissao.RetornaID(Me.mskComissao.Text)) Then

                glfLinha = Space(132)
                Call supMontaLinha(glfLinha, "Número da Portaria: ", 20, "D", 1)
                Call supMontaLinha(glfLinha, Me.mskComissao.Text, 15, "E", 21)
                Call supMontaLinha(glfLinha, Me.mskComissao.Description, 50, "E", 37)
                Call supImprimeLinha(glfLinha, "")

                glfLinha = Space(132)
                Call supMontaLinha(glfLinha, "Data de Publicação: ", 20, "E", 1)
                Call supMontaLinha(glfLinha, VB6Methods.Format6(clsDadosComissao.DataPublicacao, "DD/MM/YYYY", 0, 0), 10, "E", 21)

                Call supMontaLinha(glfLinha, "Inicio da Vigência: ", 20, "E", 32)
                Call supMontaLinha(glfLinha, VB6Methods.Format6(clsDadosComissao.DataInicioVigencia, "DD/MM/YYYY", 0, 0), 10, "E", 52)

                Call supMontaLinha(glfLinha, "Final da Vigência: ", 19, "E", 63)
                Call supMontaLinha(glfLinha, VB6Methods.Format6(clsDadosComissao.DataFinalVigencia, "DD/MM/YYYY", 0, 0), 10, "E", 82)

                Call supImprimeLinha(glfLinha, "")

                Call supImprimeLinha("", "")
                Call supImprimeLinha("              Membros da Comissão              ", "<N>")

                Call supImprimeLinha("", "")
                Call supImprimeLinha("", "")
                Call supImprimeLinha("", "")

                Call supImprimeLinha("", "")
                Call supImprimeLinha("", "")

                ' Members are printed two per row, each as a signature line, a name and a
                ' position. Another member follows the current one when Count is greater than
                ' Index.
                clsDadosComissao.Membros.MoveFirst()
                Do While clsDadosComissao.Membros.EOF = False
                    ' Saves the current position so the second member of a pair can be read by
                    ' moving Index ahead and then restoring it.
                    Dim intIndiceMembro As Integer = clsDadosComissao.Membros.Index

                    glfLinha = Space(132)

                    ' When a second member follows, a second signature line is placed at column
                    ' 56. Otherwise the row has a single column.
                    If clsDadosComissao.Membros.Count > clsDadosComissao.Membros.Index Then
                        Call supMontaLinha(glfLinha, "_________________________", 25, "E", 5)
                        Call supMontaLinha(glfLinha, "_________________________", 25, "E", 56)
                    Else
                        Call supMontaLinha(glfLinha, "_________________________", 25, "E", 5)
                    End If
                    Call supImprimeLinha(glfLinha, "")

                    If clsDadosComissao.Membros.Count > clsDadosComissao.Membros.Index Then
                        Call supMontaLinha(glfLinha, Left(clsDadosComissao.Nome_Integrante, 50), 50, "E", 5)
                        ' Index is moved ahead only long enough to read the second member's name,
                        ' then returned to intIndiceMembro. The later MoveNext calls then advance
                        ' from the first member of the pair.
                        clsDadosComissao.Membros.Index = clsDadosComissao.Membros.Index + 1
                        Call supMontaLinha(glfLinha, Left(clsDadosComissao.Nome_Integrante, 50), 50, "E", 56)
                        clsDadosComissao.Membros.Index = intIndiceMembro
                    Else
                        Call supMontaLinha(glfLinha, Left(clsDadosComissao.Nome_Integrante, 50), 50, "E", 5)
                    End If
                    Call supImprimeLinha(glfLinha, "")

                    If clsDadosComissao.Membros.Count > clsDadosComissao.Membros.Index Then
                        Call supMontaLinha(glfLinha, Left(clsDadosComissao.Descricao_Cargo, 50), 50, "E", 5)
                        ' The position titles follow the same forward-and-restore step as the
                        ' names, so the second column matches the second member.
                        clsDadosComissao.Membros.Index = clsDadosComissao.Membros.Index + 1
                        Call supMontaLinha(glfLinha, Left(clsDadosComissao.Descricao_Cargo, 50), 50, "E", 56)
                        clsDadosComissao.Membros.Index = intIndiceMembro
                    Else
                        Call supMontaLinha(glfLinha, Left(clsDadosComissao.Descricao_Cargo, 50), 50, "E", 5)
                    End If
                    Call supImprimeLinha(glfLinha, "")

                    Call supImprimeLinha("", "")
                    Call supImprimeLinha("", "")

                    Call supImprimeLinha("", "")
                    Call supImprimeLinha("", "")

                    ' A pair consumes two members and a single row consumes one. This keeps every
                    ' member printed exactly once as the loop walks to EOF.
                    If clsDadosComissao.Membros.Count > clsDadosComissao.Membros.Index Then
                        clsDadosComissao.Membros.MoveNext()
                        clsDadosComissao.Membros.MoveNext()
                    Else
                        clsDadosComissao.Membros.MoveNext()
                    End If

                Loop


            Else
                ' Shown when the commission could not be loaded from the ordinance number entered.
                Call supImprimeLinha("Não informado.              ", "<N>")
            End If
        End If

        'Verifica se utiliza termo de abertura
        If Me.chkUtilizaTermoAbertura.Value Then
            ' The closing term starts on its own page, and the layout goes back to model 45, the
            ' model of the opening term.
            Call supNovaPagina()

            'Exibe o termo de encerramento de inventario, no final do relatorio.
            glbErro = supAlteraLayOutRelatorio(45, "<@" & Trim(glbGenericas.NomeCliente) & "@>")
            Call ImprimeTermoEncerramento()
        End If

        'Finaliza o relatorio
        supFinalizaRelatorio(Nothing)
        ' Ends the normal path so the error handler below runs only when an error jumps to it.
        Exit Sub

' Shows the translated error as a critical message and leaves the routine. The report is not
' finalized on this path.
DeuMerda:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume
    End Sub


End Class
