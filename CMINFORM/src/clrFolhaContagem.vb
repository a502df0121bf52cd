' Builds and prints a counting sheet for stock on hand. Lookup buttons and Leave handlers fill and
' check the UG, almoxarifado, classification, physical location and material fields, and
' sbbButtonBar_Imprime turns the filled fields into one SQL query whose rows it prints grouped by
' almoxarifado and location. Lookups return their pick through the shared glbItemSelect, and
' glbCondicaoSQL passes extra criteria into a lookup. The Leave handlers also set state the print
' depends on: mskcdClasseReduzido_Leave sets glfClassificacao and glfLike, and mskcdMaterial_Leave
' forces blocked products into the report. A finished print calls sbbButtonBar_Limpa to restore
' the field defaults.
Imports Torravo.CM.clrFolhaContagem
Imports VisualBasic = Microsoft.VisualBasic
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SULibrary.modSUPRINT
Imports SULibrary.modSUFORMS
Imports CM.Comum.modCMLIB
Imports CM.Comum.modCMUG
Imports [AS].Comum.modXLIB
Imports [AS].Comum.modPROCURA
Imports VBLibrary.VB6Methods


''' <summary>
''' The control properties are assigned from outside and are read directly by the handlers, so each
''' one must be set before the handler that uses it runs.
''' </summary>
Public Class clrFolhaContagem

    Inherits SULibrary.SUControlador

    Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub

    ' Copia de propriedades de controles do form
    Public Property mskcdAlmoxarifado As SUControls.ISUMask
    Public Property mskUnidadeGestora As SUControls.ISUMask
    Public Property mskcdClasseReduzido As SUControls.ISUMask
    Public Property mskcdLocalFisico As SUControls.ISUMask
    Public Property mskcdMaterial As SUControls.ISUMask
    Public Property sbbButtonBar As SUControls.ISUButtonBar
    Public Property chkBloqueado As SUControls.ISUCheckBox

    Public Property optAlmoxarifadoNumerico As SUControls.ISUOptionButton
    Public Property optAlmoxarifadoAlfabetico As SUControls.ISUOptionButton
    Public Property optMaterialNumerico As SUControls.ISUOptionButton
    Public Property optMaterialAlfabetico As SUControls.ISUOptionButton
    Public Property chkValor As SUControls.ISUCheckBox
    Public Property chkDsCompleta As SUControls.ISUCheckBox

    Public Property lbldsAlmoxarifado As SUControls.ISULabel
    Public Property lbldsClassificacao As SUControls.ISULabel
    Public Property lbldaMaterial As SUControls.ISULabel


    ' Variáveis globais do form
    Dim glfClassificacao As String = ""
    ''' <summary>
    ''' Holds 0 or -1. mskcdClasseReduzido_Leave stores a Boolean test here, and True converts to
    ''' -1. The print query treats any nonzero value as a filter on the classification prefix in
    ''' glfClassificacao.
    ''' </summary>
    Dim glfLike As Int16
    ''' <summary>
    ''' Stays True from Form_Load until the first Form_Paint, so supLimpaForm runs once per load.
    ''' </summary>
    Dim glfPrimeiraVez As Boolean

    ''' <summary>
    ''' Passes the typed UG through glbCondicaoSQL so the lookup can narrow its list. A non-empty
    ''' glbItemSelect means a row was picked, and the TAB moves focus on so that the field's Leave
    ''' checks run on the new code.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_ButtonClick()
        Try
            ' Passa UG
            glbCondicaoSQL = Trim(mskUnidadeGestora.Text)

            ' Chama consulta
            funConsultaTabela(16, "", False)

            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supTrataErro(Err, Nothing)
        End Try
    End Sub

    Public Sub mskcdClasseReduzido_ButtonClick()
        Try

            ' Chama consulta
            funConsultaTabela(6, "", False)

            If glbItemSelect <> "" Then
                mskcdClasseReduzido.Text = glbItemSelect
                SendKeys("{TAB}", False)

            End If
        Catch ex As Exception
            supTrataErro(Err, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup pattern as the other buttons, with no extra criteria passed in.
    ''' </summary>
    Public Sub mskCdLocalFisico_ButtonClick()
        Try

            ' Chama consulta
            funConsultaTabela(18, "", False)

            If glbItemSelect <> "" Then
                mskcdLocalFisico.Text = glbItemSelect
                SendKeys("{TAB}", False)

            End If
        Catch ex As Exception
            supTrataErro(Err, Nothing)
        End Try
    End Sub
    '<DESCRICAO.....: Rotina de saída do campo cdLocalFisico,validando assim como exibindo seu Descricao>
    Public Sub mskcdLocalFisico_Leave()
        Try
            ' A field rejected by supValidaCampo is left as it is. An empty field is accepted
            ' without a lookup, which leaves the print without a location filter.
            If Not supValidaCampo(mskcdLocalFisico) Then
                Exit Sub
            End If

            'Evita chamada ao clicar na lupa
            If String.IsNullOrEmpty(mskcdLocalFisico.Text) Then
                Exit Sub
            End If

            '<Carrega a descrição do local físico fornecido>
            mskcdLocalFisico.Description = funProcuraDsLocalFisico(mskcdLocalFisico.Text)

            ' An empty description means the code matched no location. The field is cleared and
            ' focus returned, so an unknown code does not stay in the field.
            If mskcdLocalFisico.Description = "" Then
                supSMsgBox("Local Físico não cadastrado.", vbExclamation)
                mskcdLocalFisico.Clear()
                supVoltaCampo(mskcdLocalFisico)
                Exit Sub
            End If
        Catch ex As Exception
            supTrataErro(Err, Nothing)
        End Try
    End Sub


    Public Sub mskcdMaterial_ButtonClick()
        Try
            ' Chama consulta
            funConsultaTabela(12, "", False)

            If glbItemSelect <> "" Then
                mskcdMaterial.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supTrataErro(Err, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The OR clause makes the lookup also list units whose code is above 9990.
    ''' </summary>
    Public Sub mskUnidadeGestora_ButtonClick()
        Try
            ' inclui condição
            glbCondicaoSQL = "OR UG.cdUnidadeGestora > 9990"
            funConsultaTabela(78, "", False)
            ' Unlike the other buttons, this one tests for Null. glbItemSelect is reset to Null
            ' after use, so a later lookup that picks nothing is not taken for this pick.
            If Not IsNull(glbItemSelect) Then
                mskUnidadeGestora.Text = glbItemSelect
                glbItemSelect = VBLibrary.VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            ' Errors here are shown as a translated message box instead of going through
            ' supTrataErro.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskUnidadeGestora_Leave()
        Try
            ' Valida Unidade Gestora
            If Not supValidaCampo(mskUnidadeGestora) Then Exit Sub

            ' An empty UG passes. A filled one must be allowed for glbCdUsuario; if it is not,
            ' focus returns and the field stays enabled.
            If mskUnidadeGestora.Text <> "" Then
                ' Verifica se UG tem Permissão de acesso
                If Not fugValidaPermissaoUG(glbCdUsuario, Trim(mskUnidadeGestora.Text), True) Then
                    supVoltaCampo(mskUnidadeGestora)
                    Exit Sub
                End If

                ' Carrega Descrição Unidade Gestora
                mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(mskUnidadeGestora.Text)
            End If
            ' Reached for an empty or accepted UG. The field locks so later almoxarifado checks
            ' use a fixed unit, and only sbbButtonBar_Limpa enables it again.
            mskUnidadeGestora.Enabled = False
        Catch ex As Exception
            supTrataErro(Err, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prints a header block on the first row, after a page break or on an almoxarifado change, and
    ''' a location sub-header when the location changes. Each material gets one line with blank
    ''' underscore columns for the count. The method leaves early when the query fails, returns no
    ''' rows or the report cannot start.
    ''' </summary>
    Public Sub sbbButtonBar_Imprime()
        Try
            Dim strLocal As String
            Dim strLinha As String
            Dim strSQL As String
            Dim intAlmoxarifadoAnterior As Int16
            Dim tabMaterial As VBLibrary.DAORecordset ' Tabela
            ' Forces the header on the first row, even though intAlmoxarifadoAnterior already
            ' equals that row's almoxarifado.
            Dim inPrimeiraPagina As Boolean

            strLocal = ""
            strLinha = ""
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

            ' Montagem da SQL
            strSQL = "SELECT DISTINCT Almoxarifado.cdUnidadeGestora, Almoxarifado.cdAlmoxarifado, Almoxarifado.dsAlmoxarifado, "
            ' DISTINCT drops repeated rows from the joins. CodigoLocal is an alias so the loop can
            ' read the location code apart from Saldo.cdLocalFisico.
            strSQL = strSQL & " Produto.cdMaterial, Produto.daMaterial,"
            strSQL = strSQL & " Produto.cdUnidadeMedida, "
            strSQL = strSQL & " Classificacao.cdClassificacao, Saldo.sldQuantidade, "

            'Dados do Local Físico apropriados da Contagempor Almoxarifado
            strSQL = strSQL & " LocalFisico.cdLocalFisico AS CodigoLocal, LocalFisico.dsLocalFisico,"
            strSQL = strSQL & " Saldo.cdLocalFisico, Saldo.sldValor, Saldo.vlCustoMedio"


            ' Tables are joined by WHERE equalities, and the IN subquery limits rows to the
            ' almoxarifados listed in PermissaoAlmoxarifado for glbCdUsuario.
            strSQL = strSQL & " FROM Almoxarifado, Saldo, Produto, Classificacao, SaldoLocalFisico, LocalFisico"
            strSQL = strSQL & " WHERE Almoxarifado.cdAlmoxarifado = Saldo.cdAlmoxarifado"
            strSQL = strSQL & " AND Saldo.cdMaterial = Produto.cdMaterial"
            strSQL = strSQL & " AND Produto.cdClasseReduzido = Classificacao.cdClasseReduzido"

            'Relaciona com SaldoLocalFisico
            strSQL = strSQL & " AND Saldo.cdMaterial = SaldoLocalFisico.cdMaterial"

            'Relaciona com Local Físico
            strSQL = strSQL & " AND SaldoLocalFisico.cdLocalFisicoReduzido = LocalFisico.cdLocalFisicoReduzido"

            ' Tabela de permissão de almoxarifado
            strSQL = strSQL & " AND Almoxarifado.cdAlmoxarifado IN"
            strSQL = strSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado"
            ' Each filter below is added only when its field holds text. A UG of 9990 or more adds
            ' no UG filter, so every permitted almoxarifado is included.
            strSQL = strSQL & " WHERE cdUsuario = " & glbCdUsuario & ")"

            ' Filtro Unidade Gestora
            If mskUnidadeGestora.Text <> "" And Val(mskUnidadeGestora.Text) < 9990 Then strSQL = strSQL & " AND Almoxarifado.cdUnidadeGestora = " & CLng(mskUnidadeGestora.Text)

            ' Filtro Almoxarifado
            If mskcdAlmoxarifado.Text <> "" Then strSQL = strSQL & " AND Almoxarifado.cdAlmoxarifado = " & CLng(mskcdAlmoxarifado.Text)

            ' Filtro Local Físico
            If mskcdLocalFisico.Text <> "" Then strSQL = strSQL & " AND LocalFisico.cdLocalFisicoReduzido = " & CLng(mskcdLocalFisico.Text)

            ' Filtro Classificação
            If mskcdClasseReduzido.Text <> "" Then
                ' glfLike and glfClassificacao come from the last mskcdClasseReduzido_Leave. A
                ' nonzero glfLike matches every cdClassificacao that starts with the stored code,
                ' using * as the wildcard, so a stored code X gives LIKE 'X*'. Otherwise only the
                ' exact reduced class is matched.
                If glfLike Then        ' Inclusão do Like
                    strSQL = strSQL & " AND cdClassificacao LIKE '" & Replace(glfClassificacao, "'", "''") & "*'"
                Else
                    ' CLng raises an error on non-numeric text, and the Catch then handles it, so
                    ' no report starts.
                    strSQL = strSQL & " AND Classificacao.cdClasseReduzido = " & CLng(mskcdClasseReduzido.Text)
                End If
            End If

            ' Filtro Material
            If mskcdMaterial.Text <> "" Then strSQL = strSQL & " AND Produto.cdMaterial = " & CLng(mskcdMaterial.Text)

            ' Verifica se irá Somar produtos Bloqueados 
            If chkBloqueado.Value = 0 Then
                ' Não conta os produtos com bloqueio
                strSQL = strSQL & " AND (Produto.inBloqueio = 0 OR Produto.inBloqueio IS NULL)"
            End If
            ' Escolha da ordenação dos almoxarifados
            If optAlmoxarifadoNumerico.Value Then
                ' Ordenação por Código
                strSQL = strSQL & " ORDER BY Almoxarifado.cdAlmoxarifado, "
            Else
                ' Ordenação Alfabética
                strSQL = strSQL & " ORDER BY dsAlmoxarifado, "
            End If

            ' Dados do Local Físico o Saldo
            strSQL = strSQL & " LocalFisico.cdLocalFisico,"

            ' Escolha da ordenação do Produto
            If optMaterialNumerico.Value Then
                ' Ordenação por Código
                strSQL = strSQL & " Produto.cdMaterial"
            Else
                ' Ordenação Alfabética
                strSQL = strSQL & " Produto.daMaterial"
            End If

            ' The ORDER BY groups rows by almoxarifado, then location code, then material. The
            ' loop depends on this order because it finds group changes by comparing each row with
            ' the previous one. A False return ends the print here, and the Finally restores the
            ' pointer.
            If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDatabaseODBC, SULibrary.TipoRecordset.enuDynaset, glbPlataforma, tabMaterial) Then
                Exit Sub
            End If

            ' An empty result closes the recordset and shows a message, and nothing is sent to the
            ' printer.
            If tabMaterial.EOF Then
                ' Não existem dados a imprimir.
                tabMaterial.Close()
                supSMsgBox("Não existem dados a imprimir.", vbExclamation)
                Exit Sub
            End If

            ' The pointer is normal while supInicializaRelatorio runs and becomes an hourglass
            ' again for the loop. A False return closes the recordset and leaves.
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

            ' Inicializaçao da impressora
            If supInicializaRelatorio(31, Parametros_Cab() & "<1/6>", Nothing) = False Then
                tabMaterial.Close()
                Exit Sub
            End If

            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass
            '<Atribui valor para salto de almoxarifado> 

            intAlmoxarifadoAnterior = tabMaterial!cdAlmoxarifado.Value
            inPrimeiraPagina = True

            ' Stops at the last row or when glbRelatorioCancelado turns True. A cancelled run
            ' still closes, finalizes and clears below.
            Do While tabMaterial.EOF = False AndAlso glbRelatorioCancelado = False
                '<Verifica alterarções para geraçao de cabeçalho>
                If glbSaltouPagina = True OrElse inPrimeiraPagina = True OrElse intAlmoxarifadoAnterior <> tabMaterial!cdAlmoxarifado.Value Then
                    '<Volta página preserva uma linha para verificaçao de quebra e ruptura>
                    If glbSaltouPagina = False AndAlso inPrimeiraPagina = False AndAlso glbLinhasRestantes >= 5 Then
                        ' Two blank lines separate almoxarifados on the same page, but only when
                        ' at least 5 lines remain. A change with glbLinhasRestantes at 4 prints
                        ' its header at once, and nothing is added after a page break or on the
                        ' first row.
                        supImprimeLinha("", "")
                        supImprimeLinha("", "")
                    End If
                    '<Imprime caçalho>

                    strLinha = "UNIDADE GESTORA: " & Format6(tabMaterial!cdUnidadeGestora.Value, "0000", 0, 0)
                    ' The UG code is padded to four digits, so 7 prints as 0007, and its
                    ' description is fetched again for every header.
                    strLinha = strLinha & " - " & FunRetornaDsUnidadeGestora(tabMaterial!cdUnidadeGestora.Value)
                    supImprimeLinha(strLinha, "<N>")

                    strLinha = "ALMOXARIFADO: " & Format6(tabMaterial!cdAlmoxarifado.Value, "0000", 0, 0)
                    strLinha = strLinha & (" - " & tabMaterial!dsAlmoxarifado.Value)
                    supImprimeLinha(strLinha, "<N>")

                    supImprimeLinha("", "")

                    ' A new header always reprints the location line. strLocal records it so the
                    ' else branch does not print it a second time.
                    strLinha = "   LOCAL FISICO: " & tabMaterial!CodigoLocal.Value & " - " & tabMaterial!dsLocalFisico.Value
                    supImprimeLinha(strLinha, "")

                    strLocal = tabMaterial!CodigoLocal.Value

                    ' With chkValor = 1 the heading adds a second QUANTIDADE/VAL.TOTAL pair for
                    ' the balance figures printed after the underscore blanks.
                    If chkValor.Value = 1 Then
                        supImprimeLinha("      MATERIAL                                        UN        QUANTIDADE          VAL.TOTAL       QUANTIDADE         VAL.TOTAL", "<N>")
                    Else
                        supImprimeLinha("      MATERIAL                                        UN        QUANTIDADE          VAL.TOTAL     ", "<N>")
                    End If

                    ' This is the only place it is updated, so each almoxarifado change triggers
                    ' the header once.
                    intAlmoxarifadoAnterior = tabMaterial!cdAlmoxarifado.Value
                Else
                    ' verifica se localização é diferente
                    If strLocal <> tabMaterial!CodigoLocal.Value Then

                        ' Same almoxarifado and page but a new CodigoLocal: only the location line
                        ' and the column heading repeat, without the UG and almoxarifado lines.
                        strLinha = "   LOCAL FISICO: " & tabMaterial!CodigoLocal.Value & " - " & tabMaterial!dsLocalFisico.Value
                        supImprimeLinha(strLinha, "")

                        If chkValor.Value = 1 Then
                            supImprimeLinha("      MATERIAL                                        UN        QUANTIDADE          VAL.TOTAL       QUANTIDADE         VAL.TOTAL", "<N>")
                        Else
                            supImprimeLinha("      MATERIAL                                        UN        QUANTIDADE          VAL.TOTAL     ", "<N>")
                        End If
                        strLocal = tabMaterial!CodigoLocal.Value
                    End If
                End If

                '<Atualiza Frm_Cancela_Relatorio>
                frmCancelaRelatorio.lblPrimeiraLinha(3).Text = "Processando Material " & tabMaterial!cdMaterial.Value
                ' Refresh repaints the progress label right away, inside the loop.
                frmCancelaRelatorio.lblPrimeiraLinha(3).Refresh()
                ' Fixed-width line: 7 spaces, a six-digit material code (42 prints as 000042), 3
                ' spaces, then a 35-character description column, so the description starts at
                ' offset 16.
                strLinha = Space(7)
                strLinha = strLinha & Format6(tabMaterial!cdMaterial.Value, "000000", 0, 0)
                strLinha = strLinha & Space(3)
                ' With chkDsCompleta = 1 the column is left blank and the full text is printed
                ' below the line. Otherwise the short name is padded with 35 spaces and then cut
                ' to 35, which truncates longer names.
                If chkDsCompleta.Value = 1 Then
                    strLinha = strLinha & Space(35)
                Else
                    strLinha = strLinha & Left(tabMaterial!daMaterial.Value & Space(35), 35)
                End If
                strLinha = strLinha & Space(3)
                ' The unit abbreviation is padded to three characters, so UN becomes "UN ".
                ' Math.Max keeps Space from getting a negative count when the abbreviation is
                ' longer, and in that case the line grows wider.
                strLinha = strLinha & funProcuraSgUnidadeMedida(tabMaterial!cdUnidadeMedida.Value) & Space(Math.Max(0, 3 - Len6(funProcuraSgUnidadeMedida(tabMaterial!cdUnidadeMedida.Value))))
                strLinha = strLinha & Space(4)
                strLinha = strLinha & Space(3)
                ' Two 14-character underscore blanks, separated by a space, leave room to write
                ' the counted figures by hand.
                strLinha = strLinha & "______________"
                strLinha = strLinha & Space(1)
                strLinha = strLinha & "______________"
                strLinha = strLinha & Space(1)
                '<Imprime o Valor Total se selecionado>
                If chkValor.Value = 1 Then
                    ' The quantity uses the glbMascaraQtdeMaterial mask and is right-aligned in 16
                    ' characters by prefixing 16 minus its length in spaces. A 6-character result,
                    ' for example, gets 10 spaces.
                    strLinha = strLinha & String6(16 - Len6(Format6(tabMaterial!sldQuantidade.Value, glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.Tipo0), 0, 0)), " ") & Format6(tabMaterial!sldQuantidade.Value, glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.Tipo0), 0, 0)
                    strLinha = strLinha & Space(1)

                    ' The value normally uses thousands separators, e.g. 1234567.5 gives
                    ' "1,234,567.50" (12 characters), padded with 5 spaces to 17. Only when that
                    ' text exceeds 17 characters does it fall back to plain "0.00".
                    If Len6(Format6(tabMaterial!sldValor.Value, "#,##0.00", 0, 0)) > 17 Then
                        ' The plain "0.00" form is right-aligned in 17 characters the same way.
                        strLinha = strLinha & String6(17 - Len6(Format6(tabMaterial!sldValor.Value, "0.00", 0, 0)), " ") & Format6(tabMaterial!sldValor.Value, "0.00", 0, 0)
                    Else
                        strLinha = strLinha & String6(17 - Len6(Format6(tabMaterial!sldValor.Value, "#,##0.00", 0, 0)), " ") & Format6(tabMaterial!sldValor.Value, "#,##0.00", 0, 0)
                    End If
                    strLinha = strLinha & String6(1, " ")
                End If

                ' With chkDsCompleta = 1 the line goes out with the <CR> option, and
                ' supWordWrapString prints the full description from funProcuradsMaterial. The 35
                ' and 16 match the description column's width and its starting offset.
                If chkDsCompleta.Value = 0 Then
                    supImprimeLinha(strLinha, "")
                Else
                    supImprimeLinha(strLinha, "<CR>")
                    ' Impressao linha(s) de descricao do Produto.
                    glbErro = supWordWrapString(funProcuradsMaterial(tabMaterial!cdMaterial.Value), 35, 16, True)

                End If
                ' Cleared after the first row, so later headers come only from page breaks or
                ' almoxarifado changes.
                inPrimeiraPagina = False
                tabMaterial.MoveNext()

            Loop

            ' Also reached after a cancel. The report is finalized and sbbButtonBar_Limpa resets
            ' the form for the next print.
            tabMaterial.Close()
            supFinalizaRelatorio(Nothing)
            sbbButtonBar_Limpa()

        Catch ex As Exception
            supTrataErro(Err, Nothing)
        Finally
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        End Try
    End Sub

    ''' <summary>
    ''' Restores defaults: numeric order for almoxarifado and material, values printed, short
    ''' descriptions and blocked products excluded. It enables the UG and chkBloqueado fields that
    ''' the Leave handlers locked and puts focus back on the UG field. glfClassificacao and glfLike
    ''' keep their values, but the print reads them only while a class code is filled, and entering
    ''' one runs mskcdClasseReduzido_Leave again.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        'Rotina responsável pela limpeza de todos os campos do form, sendo que esta pode ser chamada pelo botão acc.
        Try


            'Limpar os parametros na tela de inventário
            lbldsAlmoxarifado.Caption = ""
            mskcdClasseReduzido.Clear()
            lbldsClassificacao.Caption = ""
            mskcdMaterial.Clear()
            mskcdLocalFisico.Clear()
            lbldaMaterial.Caption = ""
            ' Both buttons of each option pair are set explicitly so only the numeric one is
            ' selected.
            optAlmoxarifadoNumerico.Value = True
            optAlmoxarifadoAlfabetico.Value = False
            optMaterialNumerico.Value = True
            optMaterialAlfabetico.Value = False
            mskUnidadeGestora.Clear()
            mskcdAlmoxarifado.Clear()
            mskUnidadeGestora.Enabled = True
            supVoltaCampo(mskUnidadeGestora)
            chkValor.Value = 1
            chkDsCompleta.Value = 0
            chkBloqueado.Value = 0
            chkBloqueado.Enabled = True
        Catch ex As Exception
            supTrataErro(Err, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Only sets glfPrimeiraVez; the form clearing waits for the first Form_Paint.
    ''' </summary>
    Public Sub Form_Load()
        Try
            glfPrimeiraVez = True
            supTornaLabelTransparente(Form)
            supCentralizaForm(Form)
            supAtribuiPermissaoBotoes(Form)

        Catch ex As Exception
            supTrataErro(Err, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs supLimpaForm on the first paint after Form_Load; later paints do nothing.
    ''' </summary>
    Public Sub Form_Paint()
        If glfPrimeiraVez Then
            glfPrimeiraVez = False
            supLimpaForm(Form)
        End If
    End Sub

    ''' <summary>
    ''' Empty or zero text (Val gives 0) skips all checks. With a UG below 9990,
    ''' fugValidaAlmoxarifadoPorUGInformada checks that the almoxarifado belongs to it and supplies
    ''' the error text. Otherwise an empty description means the code does not exist. Both paths
    ''' then check the user's permission.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_Leave()
        Try
            Dim strDsErro As String

            If Not supValidaCampo(mskcdAlmoxarifado) Then Exit Sub

            If Val(mskcdAlmoxarifado.Text) <> 0 Then
                ' Ug Informada, busca Almoxarifados associados
                If mskUnidadeGestora.Text <> "" And Val(mskUnidadeGestora.Text) < 9990 Then

                    strDsErro = ""

                    ' Verifica se o Almoxarifado pertence a Unidade Gestora informada
                    If Not fugValidaAlmoxarifadoPorUGInformada(mskcdAlmoxarifado.Text, mskUnidadeGestora.Text, strDsErro) Then
                        supSMsgBox(strDsErro, vbExclamation)
                        supVoltaCampo(mskcdAlmoxarifado)
                        Exit Sub
                    End If

                    ' Carrega Descrição Almoxarifado
                    lbldsAlmoxarifado.Caption = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)

                Else

                    ' Carrega Descrição Almoxarifado
                    lbldsAlmoxarifado.Caption = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)

                    If lbldsAlmoxarifado.Caption = "" Then
                        supSMsgBox("Almoxarifado não cadastrado !", vbExclamation)
                        supVoltaCampo(mskcdAlmoxarifado)
                        Exit Sub
                    End If
                End If
                ' Verifica se o usuário tem permissão para acessar o almoxarifado informado
                If Not funPermissaoAlmoxarifado(mskcdAlmoxarifado.Text) Then
                    ' A denied almoxarifado gets focus back but keeps its code. The print query
                    ' also limits rows to the almoxarifados in PermissaoAlmoxarifado for
                    ' glbCdUsuario.
                    supSMsgBox("Acesso não permitido a este almoxarifado!", vbExclamation)
                    supVoltaCampo(mskcdAlmoxarifado)
                End If
            End If

        Catch ex As Exception
            supTrataErro(Err, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Valida campo e procura na tab. de classificação
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub mskcdClasseReduzido_Leave()
        Try
            Dim tabClassificacao As VBLibrary.DAORecordset ' Tabela

            ' Faz as críticas de preenchimento do campo
            If Not supValidaCampo(mskcdClasseReduzido) Then Exit Sub

            'Evita chamada ao clicar na lupa
            If String.IsNullOrEmpty(mskcdClasseReduzido.Text) Then
                Exit Sub
            End If

            If Not supCampoPreenchido(mskcdClasseReduzido) Then Exit Sub

            ' Procurar pelo código da classificação na tabela de classificação
            glfLike = 0
            ' glfLike is cleared before the lookup, so a code that is not found leaves the print
            ' on the exact cdClasseReduzido filter.
            glbSQL = "SELECT * FROM Classificacao "
            glbSQL = glbSQL & " WHERE cdClasseReduzido = " & CLng(mskcdClasseReduzido.Text)

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDatabaseODBC, SULibrary.TipoRecordset.enuDynaset, glbPlataforma, tabClassificacao) Then Exit Sub

            If tabClassificacao.EOF Then
                ' Classificação não cadastrada!
                tabClassificacao.Close()
                supSMsgBox("Classificação não cadastrada!", vbExclamation)
                supVoltaCampo(mskcdClasseReduzido)
                Exit Sub
            End If

            ' The first matching row gives the label text, the full code kept in glfClassificacao
            ' and the inNatureza flag. "S" stores -1 in glfLike, and any other value stores 0.
            lbldsClassificacao.Caption = tabClassificacao!dsclassificacao.Value

            ' Carrega nova classificacao
            glfClassificacao = tabClassificacao!cdClassificacao.Value
            ' Verifica se inclui ou não o Like
            glfLike = (tabClassificacao!inNatureza.Value = "S")
            tabClassificacao.Close()

        Catch ex As Exception
            supTrataErro(Err, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A material is accepted only if it exists and funProcuraTpMaterial returns 1. When a class
    ''' code above 0 is filled, its classification must also start with glfClassificacao. Any
    ''' failure shows a message and returns focus.
    ''' </summary>
    Public Sub mskcdMaterial_Leave()

        Try

            ' Faz as críticas de preenchimento do campo
            If Not supValidaCampo(mskcdMaterial) Then Exit Sub

            'Evita chamada ao clicar na lupa
            If String.IsNullOrEmpty(mskcdMaterial.Text) Then
                Exit Sub
            End If

            ' <Verifica se o campo foi preenchido>
            If Not supCampoPreenchido(mskcdMaterial) Then Exit Sub

            '<Procura Produto>
            lbldaMaterial.Caption = funProcuraDaProduto(mskcdMaterial.Text, 1, 0)
            If lbldaMaterial.Caption = "" Then
                supSMsgBox("Produto não cadastrado !", vbExclamation)
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            Else
                If funProcuraTpMaterial(mskcdMaterial.Text) <> 1 Then
                    supSMsgBox("Produto não é material de consumo.", vbExclamation)
                    supVoltaCampo(mskcdMaterial)
                    Exit Sub
                End If
            End If
            ' <Consiste classificação>
            If Val(mskcdClasseReduzido.Text) > 0 Then
                ' Like with a trailing * is a prefix test, so any classification starting with
                ' glfClassificacao passes. It uses the class stored by the last class Leave, so it
                ' depends on that handler having run first.
                If Not (funProcuraClassificacaoMaterial(mskcdMaterial.Text) Like (glfClassificacao & "*")) Then
                    ' <O Produto não pertence à classificação informada!>
                    supSMsgBox("O Produto não pertence à classificação informada!", vbExclamation)
                    supVoltaCampo(mskcdMaterial)
                    Exit Sub
                End If
            End If

            ' Desabilita o campo chkBloqueado
            chkBloqueado.Value = 1
            ' Accepting a material ticks and locks chkBloqueado, so the print includes that
            ' product even when it is blocked. sbbButtonBar_Limpa unlocks the box.
            chkBloqueado.Enabled = False

        Catch ex As Exception
            supTrataErro(Err, Nothing)
        End Try
    End Sub
    Private Function Parametros_Cab() As String
        Parametros_Cab = String.Format("<@{0}@> ", glbGenericas.NomeCliente)
    End Function

End Class
