' Produces a report of consumption ranked by value for a date range and an optional
' classification, and writes a semicolon-separated graph file. Printing validates both dates,
' starts report 29 with a client and period header, and then MontaCurvaABC builds a grouped query.
' Its rows, sorted from largest to smallest consumption value, go to MontaCurvaABCMaterialAlmox.
' That routine totals the values, writes item and cumulative value percentages to Grafico.txt,
' buffers fixed-width lines and prints them. The fields locdtInicial and locdtFinal are shared by
' the header, the query and the file title, and subInicializaCampos resets the form after load and
' after each print.
Option Strict Off
Option Explicit On
Imports SULibrary
Imports [AS].Comum
Imports CM.Comum
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6FileMethods
Imports VBLibrary.VB6VariantMethods

Public Class clrCurvaABC
    Inherits SULibrary.SUControlador
    Public WithEvents mskcdClasseReduzido As SUControls.ISUMask
    Public WithEvents mskdtInicial As SUControls.ISUMask
    Public WithEvents mskdtFinal As SUControls.ISUMask
    Public WithEvents sbbButtonBar As SUControls.ISUButtonBar
    ''' <summary>
    ''' These two options choose the shape of the query's SELECT and GROUP BY clauses in
    ''' MontaCurvaABC.
    ''' </summary>
    Public WithEvents optMaterial As SUControls.ISUOptionButton
    Public WithEvents lbldsClassificacao As SUControls.ISULabel
    Public WithEvents optAlmoxarifado As SUControls.ISUOptionButton
    Public WithEvents Frame3D9 As SUControls.ISUFrame
    Public WithEvents Frame3D1 As SUControls.ISUFrame
    Public WithEvents Frame3D10 As SUControls.ISUFrame

    Private locCabecalho As String = ""
    Private locdtInicial As String = ""
    Private locdtFinal As String = ""
    ''' <summary>
    ''' Month divisor placed in every aggregate of the query; Imprime sets it to 1, so the sums pass
    ''' through unchanged.
    ''' </summary>
    Private locqtMeses As Short
    Private locSQL As String = ""
    ''' <summary>
    ''' Filled from the classification lookup in mskcdClasseReduzido_Leave and cleared by
    ''' subInicializaCampos.
    ''' </summary>
    Private locCdClassificacao As String = ""
    Private loccdLocalizacao As String = ""
    ''' <summary>
    ''' Lets Form_Paint clear the form only on its first paint.
    ''' </summary>
    Private locPrimeiraVez As Boolean = True

    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub

    Public Sub mskcdClasseReduzido_ButtonClick()
        On Error GoTo Tratar_Erro
        ' Opens lookup table 6. A chosen value arrives in glbItemSelect and is copied to the
        ' field. The global is then reset so a later lookup cannot reuse it, and a TAB keystroke
        ' moves focus on as if the user had tabbed out.
        Call funConsultaTabela(6, "", False)
        If glbItemSelect <> "" Then
            mskcdClasseReduzido.Text = glbItemSelect
            glbItemSelect = Null6
            Call modRotinas.SendKeys("{TAB}", False)
        End If
        Exit Sub
Tratar_Erro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub


    Public Sub sbbButtonBar_Imprime()
        On Error GoTo Tratar_Erro

        ' locdtInicial and locdtFinal are passed here and set nowhere else in this class. The
        ' header, the query filters and the graph-file title all read them, so both checks must
        ' pass before anything is built.
        If supValidaData(mskdtInicial, locdtInicial) = False Then
            Exit Sub
        End If

        If supValidaData(mskdtFinal, locdtFinal) = False Then
            Exit Sub
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        ' A divisor of one month leaves the SQL sums unchanged, e.g. a SUM of 120 / 1 = 120.
        locqtMeses = 1

        ' The header holds the client name in upper case and the validated period, each part
        ' wrapped in <@ ... @> markers.
        locCabecalho = "<@" & UCase(glbGenericas.NomeCliente) & "@>"
        locCabecalho = locCabecalho & " <@ Período: " & locdtInicial & " até " & locdtFinal & "@>"

        ' The hourglass is dropped while supInicializaRelatorio runs and set again for the query
        ' and printing. If initialization returns False, nothing is printed.
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        If supInicializaRelatorio(29, locCabecalho, Nothing) = False Then
            Exit Sub
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        Call MontaCurvaABC()

        Call supFinalizaRelatorio(Nothing)

        ' Clearing after printing resets the classification and the options. The dates keep their
        ' values because subInicializaCampos only fills empty date fields.
        Call sbbButtonBar_Limpa()

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub
Tratar_Erro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub


    Public Sub sbbButtonBar_Limpa()
        On Error GoTo Tratar_Erro

        Call subInicializaCampos()
        Call supVoltaCampo(mskdtInicial)

        Exit Sub
Tratar_Erro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub


    Public Sub Form_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        On Error GoTo Tratar_Erro

        Exit Sub
Tratar_Erro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub


    Public Sub Form_Load()
        On Error GoTo Tratar_Erro

        Call supTornaLabelTransparente(Me.Form)
        Call supCentralizaForm(Me.Form)
        Call supAtribuiPermissaoBotoes(Me.Form)
        Call subInicializaCampos()

        Exit Sub
Tratar_Erro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub


    Public Sub Form_Paint()
        On Error GoTo Tratar_Erro

        ' The flag makes the clear run once; later repaints skip it.
        If locPrimeiraVez = True Then
            locPrimeiraVez = False
            Call supLimpaForm(Me.Form)
        End If

        Exit Sub
Tratar_Erro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub


    ''' <summary>
    ''' Builds the SQL in glbSQL, opens a static snapshot and hands it to the detail routine with
    ''' the grouping key "MATERIAL" in both option modes.
    ''' </summary>
    Private Sub MontaCurvaABC()

        Dim snpParametro As DAORecordset
        Dim locAgrupaPor As String = ""
        On Error GoTo Tratar_Erro

        ' Warehouse mode adds warehouse and location columns; material mode selects product
        ' columns only.
        If optMaterial.Value = True Then
            glbSQL = "SELECT  "
        Else
            glbSQL = "SELECT Movimento.cdAlmoxarifado, Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, "
        End If

        glbSQL = glbSQL & "Produto.tpMaterial,Produto.cdMaterial, Produto.daMaterial, Produto.cdUnidadeMedida, "
        ' Each aggregate is divided by locqtMeses to give a per-month figure.
        glbSQL = glbSQL & "(SUM(Movimento.qtdeRequisitada)/" & locqtMeses & ")  AS qtdeRequisitada, "
        glbSQL = glbSQL & "(SUM(Movimento.qtdeEntrada)/" & locqtMeses & ")  AS qtdeDevolvida, "
        glbSQL = glbSQL & "(SUM(Movimento.qtdeSaida)/" & locqtMeses & ")  AS qtdeEntregue, "

        ' Valor is the net outgoing cost: (entries × cost − exits × cost) × −1. For example, 2 in
        ' and 5 out at cost 10 gives (20 − 50) × −1 = 30.
        glbSQL = glbSQL & "(SUM((Movimento.qtdeEntrada * Movimento.vlCustoItem) - "
        glbSQL = glbSQL & "(Movimento.qtdeSaida * Movimento.vlCustoItem))/" & locqtMeses & " * -1)  AS Valor "

        ' Movements are joined to locations by reduced organ code and to products by material.
        ' Products are joined to classifications so the class filter can apply.
        glbSQL = glbSQL & "FROM ((Localizacao INNER JOIN Movimento ON "
        glbSQL = glbSQL & "Localizacao.cdLocalReduzido = Movimento.cdOrgaoReduzido) "
        glbSQL = glbSQL & "INNER JOIN Produto ON Movimento.cdMaterial = "
        glbSQL = glbSQL & "Produto.cdMaterial) "

        glbSQL = glbSQL & " INNER JOIN Classificacao ON "
        glbSQL = glbSQL & " Produto.cdClasseReduzido = Classificacao.cdClasseReduzido "

        glbSQL = glbSQL & " WHERE Movimento.cdOperacao IN (1, 2, 3, 10, 11) "

        If mskcdClasseReduzido.Text <> "" Then
            ' Val keeps the leading numeric part of the typed text, and CLng places it in the SQL
            ' as a number without quotes.
            glbSQL = glbSQL & " AND Classificacao.cdClasseReduzido = " & CLng(Val(mskcdClasseReduzido.Text))
        End If

        If mskdtInicial.Text <> "" Then
            ' Dates are rewritten as month/day/year inside #...# literals, the order that # date
            ' literals use.
            glbSQL = glbSQL & " AND Movimento.dtMovimento >= #" & Format6(locdtInicial, "mm/dd/yyyy", 0, 0) & "#"
        End If

        If mskdtFinal.Text <> "" Then
            glbSQL = glbSQL & " AND Movimento.dtMovimento <= #" & Format6(locdtFinal, "mm/dd/yyyy", 0, 0) & "#"
        End If

        glbSQL = glbSQL & " AND tpMaterial = 1"

        If optMaterial.Value = True Then
            glbSQL = glbSQL & " GROUP BY  Produto.tpMaterial, Produto.cdMaterial, Produto.daMaterial, "
            glbSQL = glbSQL & " Produto.cdUnidadeMedida "

            ' Ordering by the same expression without the × −1 sorts ascending from the most
            ' negative net, which puts the largest Valor first. For example, nets of −30 and −10
            ' give Valor 30 and then 10.
            glbSQL = glbSQL & "ORDER BY (SUM((Movimento.qtdeEntrada * Movimento.vlCustoItem) - (Movimento.qtdeSaida * Movimento.vlCustoItem))/" & locqtMeses & " )  "
        Else
            glbSQL = glbSQL & " GROUP BY Movimento.cdAlmoxarifado, Produto.tpMaterial, Produto.cdMaterial, Produto.daMaterial, "
            glbSQL = glbSQL & "Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, Produto.cdUnidadeMedida "

            glbSQL = glbSQL & "ORDER BY (SUM((Movimento.qtdeEntrada * Movimento.vlCustoItem) - (Movimento.qtdeSaida * Movimento.vlCustoItem))/" & locqtMeses & " )  "
        End If

        ' If the open fails, the sub is left without a message.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpSQL_StaticCursor, glbPlataforma, snpParametro) Then Exit Sub

        ' Both option modes pass "MATERIAL", so the location-level branches of the detail routine
        ' are not reached from here.
        locAgrupaPor = "MATERIAL"

        ' An empty result shows a message and raises glbRelatorioCancelado before returning, so
        ' the detail routine never runs.
        If snpParametro.EOF = True Then
            snpParametro.Close()
            Call supSMsgBox("Não existem dados para a geração do relatório!", vbExclamation)
            glbRelatorioCancelado = True
            Exit Sub
        End If

        Call MontaCurvaABCMaterialAlmox(snpParametro, locAgrupaPor)

        Exit Sub
Tratar_Erro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub



    ''' <summary>
    ''' Makes two passes over the recordset. The first sums Valor into zzValorTotal. The second
    ''' walks the rows with a control break on the group code, emitting one buffered line per group
    ''' with running totals, and then prints the buffer with page headings. On normal completion it
    ''' closes the graph file and the recordset.
    ''' </summary>
    Public Sub MontaCurvaABCMaterialAlmox(ByVal snpParametro As DAORecordset, ByVal parAgrupa As String)
        On Error GoTo Tratar_Erro

        Dim locCdMaterial As String = ""

        Dim locCdMaterialAnt As String = ""

        Dim locMatAnt As String = ""
        Dim locAlmoxAnt As String = ""
        Dim zzReq As Short
        Dim zzDev As Short

        Dim locValor As Decimal

        Dim locTotal As Decimal
        Dim locTotalReq As Decimal
        Dim locTotalDev As Decimal

        ' Per-level running totals, used only when parAgrupa is "REQUISITANTE" and indexed by the
        ' level number returned through zzReq.
        Dim locImprTotalValor() As Decimal

        ' Stays "S" until the first group starts, so the first code change only opens totals
        ' instead of printing an empty previous group.
        Dim locS_N As String = "S"

        Dim K As Short

        Dim locTitulo As String = ""
        Dim locDescricao As String = ""

        ' Fixed-length strings pad or cut values to the column widths: 30 for location, 46 for
        ' material and 6 for the code.
        Dim zzLocalizacao As New VB6FixedString(30)
        Dim zzMaterial As New VB6FixedString(46)
        Dim zzClasseReduzido As New VB6FixedString(6)

        Dim locLinhaExcel As String = ""
        Dim smpValorAcumulado As Decimal
        Dim smpAcumulado As Decimal

        Dim zzValorTotal As Decimal
        Dim zzQtdeMaterial As Integer
        Dim zzValorMaterial As Decimal

        ' Buffered report lines; printing happens only after the whole recordset has been
        ' processed.
        Dim zzDescricao() As typString
        Dim zzDesc As Integer

        ' arquivo de gráfico
        Dim zzNumArq As Short

        If parAgrupa = "REQUISITANTE" Then
            glbSQL = supTiraMascara(glbMascLocal, zzReq)
            ReDim locImprTotalValor(zzReq)
            For K = 0 To zzReq
                locImprTotalValor(K) = 0
            Next K
        End If

        Call snpParametro.MoveFirst()

        ' The buffer starts with upper bound 2 and grows to 5. zzDesc is incremented before each
        ' write, so the first line lands in slot 3 and each later write grows the array by one.
        ' Slots 1 and 2 and the last three slots stay unwritten for the print loop to skip.
        zzDesc = 2
        ReDim zzDescricao(zzDesc)

        locS_N = "S"

        ReDim Preserve zzDescricao(UBound6(zzDescricao, 1) + 3)

        smpAcumulado = 0
        zzQtdeMaterial = 0

        ' First pass: the grand total is the denominator of every percentage below.
        zzValorTotal = 0
        While Not snpParametro.EOF
            zzValorTotal = zzValorTotal + snpParametro("Valor").Value
            snpParametro.MoveNext()
        End While

        ' A zero total leaves nothing to rank and would divide by zero in the percentages, so the
        ' routine stops here.
        If zzValorTotal = 0 Then
            Call supSMsgBox("Não houve consumo no período!", vbExclamation)
            snpParametro.Close()
            Exit Sub
        End If

        zzNumArq = FreeFile6(0)
        ' Append mode adds each run's block to the same Grafico.txt in the application folder
        ' instead of replacing it.
        FileOpen6(zzNumArq, supCaminhoAplicacao() & "\Grafico.txt", OpenMode.Append, OpenAccess.Default, OpenShare.Default, -1)
        locLinhaExcel = "Análise de Consumo pela Curva ABC - Período: " & locdtInicial & " até " & locdtFinal
        FilePrintLine6(zzNumArq, locLinhaExcel)

        ' Column header for the semicolon-separated pairs written per group below.
        locLinhaExcel = "% Itens;% Valor"
        FilePrintLine6(zzNumArq, locLinhaExcel)

        ' The second pass starts again from the first row.
        Call snpParametro.MoveFirst()

        smpValorAcumulado = 0

        Do While snpParametro.EOF = False

            ' Cancellation closes the graph file before leaving.
            If glbRelatorioCancelado = True Then
                FileClose6(zzNumArq)
                Exit Sub
            End If

            If parAgrupa = "MATERIAL" Then
                ' The group key is the material code padded to six digits, e.g. 42 becomes
                ' "000042"; other modes use the masked location code.
                locCdMaterial = Format6(snpParametro("cdMaterial").Value, "000000", 0, 0)
            Else
                locCdMaterial = supEditaMascara(CStr(snpParametro("cdLocalizacao").Value), glbMascLocal)
            End If
            If parAgrupa = "REQUISITANTE" Then
                glbSQL = supTiraMascara(locCdMaterial, zzReq)
            End If
            ' A row with the same code as the previous one joins the current group's totals.
            ' Values are rounded to two decimals through Format6 text, which Option Strict Off
            ' converts back to Decimal.
            If locCdMaterial = locCdMaterialAnt Then
                If parAgrupa <> "REQUISITANTE" Then
                    locTotal = locTotal + Format6(snpParametro("Valor").Value, "0.00", 0, 0)
                    locTotalReq = locTotalReq + CDec(snpParametro("qtdeRequisitada").Value)
                    locTotalDev = locTotalDev + CDec(snpParametro("qtdeDevolvida").Value)
                End If
                smpAcumulado = smpAcumulado + Format6(snpParametro("Valor").Value, "0.00", 0, 0)
            Else
                ' For the first group, totals are seeded from this row and nothing is printed.
                If locS_N = "S" Then
                    If parAgrupa <> "REQUISITANTE" Then
                        locTotal = Format6(snpParametro("Valor").Value, "0.00", 0, 0)
                        locTotalReq = snpParametro("qtdeRequisitada").Value
                        locTotalDev = snpParametro("qtdeDevolvida").Value
                    End If

                    smpAcumulado = Format6(snpParametro("Valor").Value, "0.00", 0, 0)

                    locS_N = "N"
                Else
                    ' The code has changed, so the previous group's total is taken before the
                    ' totals are re-seeded below.
                    If parAgrupa = "REQUISITANTE" Then
                        glbSQL = supTiraMascara(locCdMaterialAnt, zzReq)
                        locValor = locImprTotalValor(zzReq)
                    Else
                        locValor = locTotal
                    End If

                    ' Each emitted line takes the next slot and grows the buffer by one, which
                    ' keeps three trailing slots unwritten.
                    zzDesc = zzDesc + 1
                    ReDim Preserve zzDescricao(UBound6(zzDescricao, 1) + 1)
                    zzDescricao(zzDesc).Texto = Space(136)


                    If parAgrupa = "MATERIAL" Then
                        ' The description is looked up from the previous code, since the current
                        ' row already belongs to the next group.
                        zzMaterial.Value = funProcuraDaProduto(CInt(Val(locCdMaterialAnt)), 0, 0)
                        zzClasseReduzido.Value = locCdMaterialAnt
                        Call supMontaLinha(zzDescricao(zzDesc).Texto, zzClasseReduzido.Value & "  " & zzMaterial.Value, 54, "E", 2)
                        ' The item share counts rows before this one, because zzQtdeMaterial is
                        ' raised after each row. With 10 rows and a new code on the fourth row, it
                        ' is 3 / 10 × 100 = 30.00.
                        Call supMontaLinha(zzDescricao(zzDesc).Texto, Format6((zzQtdeMaterial / snpParametro.RecordCount) * 100, "#,##0.00", 0, 0), 6, "D", 60)
                        locLinhaExcel = Format6((zzQtdeMaterial / snpParametro.RecordCount) * 100, "#,##0.00", 0, 0)
                        Call supMontaLinha(zzDescricao(zzDesc).Texto, Format6(locValor, "#,##0.00", 0, 0), 17, "D", 67)
                        ' Value share and cumulative share use the grand total. A group of 250
                        ' against 1000 gives 25.00; with 150 accumulated before it, the cumulative
                        ' columns show 400 and 40.00.
                        Call supMontaLinha(zzDescricao(zzDesc).Texto, Format6((locValor / zzValorTotal * 100), "#,##0.00", 0, 0), 8, "D", 86)
                        smpValorAcumulado = smpValorAcumulado + locValor
                        Call supMontaLinha(zzDescricao(zzDesc).Texto, Format6(smpValorAcumulado, "#,##0.00", 0, 0), 17, "D", 95)
                        Call supMontaLinha(zzDescricao(zzDesc).Texto, Format6(smpValorAcumulado / zzValorTotal * 100, "#,##0.00", 0, 0), 8, "D", 114)
                        locLinhaExcel = locLinhaExcel & ";" & Format6(smpValorAcumulado / zzValorTotal * 100, "#,##0.00", 0, 0)
                        ' The graph file gets the item share and the cumulative value share,
                        ' separated by a semicolon.
                        FilePrintLine6(zzNumArq, locLinhaExcel)
                    Else
                        zzLocalizacao.Value = locCdMaterialAnt & " - " & funProcuradsLocalizacao(supTiraMascara(locCdMaterialAnt, glbErro), snpParametro("dtAno").Value)

                        Call supMontaLinha(zzDescricao(zzDesc).Texto, zzLocalizacao.Value, 32, "E", 2)

                    End If


                    ' Totals restart from the current row, the first of the new group.
                    If parAgrupa = "REQUISITANTE" Then
                        locImprTotalValor(zzReq) = Format6(snpParametro("Valor").Value, "0.00", 0, 0)
                    Else
                        locTotal = Format6(snpParametro("Valor").Value, "0.00", 0, 0)
                        locTotalReq = snpParametro("qtdeRequisitada").Value
                        locTotalDev = snpParametro("qtdeDevolvida").Value
                    End If
                    ' In location mode, the previous and current codes are cut to K levels with
                    ' supRetornaNNiveisMascara. Where they differ, that level's subtotal is
                    ' printed and zeroed.
                    If parAgrupa = "REQUISITANTE" Then
                        locMatAnt = locCdMaterial
                        locAlmoxAnt = locCdMaterialAnt
                        glbSQL = supTiraMascara(locCdMaterialAnt, zzDev)

                        For K = If(zzReq = zzDev, zzReq, zzDev) To UBound6(locImprTotalValor, 1)
                            locImprTotalValor(K) = 0
                        Next K
                        For K = If(zzReq = zzDev, zzReq, zzDev) - 1 To 1 Step -1

                            locMatAnt = supRetornaNNiveisMascara(locMatAnt, K)
                            locAlmoxAnt = supRetornaNNiveisMascara(locAlmoxAnt, K)
                            If locMatAnt <> locAlmoxAnt Then
                                zzLocalizacao.Value = locAlmoxAnt & " - " & funProcuradsLocalizacao(supTiraMascara(locAlmoxAnt, glbErro), snpParametro("dtAno").Value)
                                locValor = locImprTotalValor(K)

                                zzDesc = zzDesc + 1

                                ReDim Preserve zzDescricao(UBound6(zzDescricao, 1) + 1)
                                zzDescricao(zzDesc).Texto = Space(136)

                                Call supMontaLinha(zzDescricao(zzDesc).Texto, zzLocalizacao.Value, 32, "E", 2)
                                Call supMontaLinha(zzDescricao(zzDesc).Texto, Format6(locValor, "#,##0.00", 0, 0), 17, "D", 111)

                                locImprTotalValor(K) = 0
                            End If
                        Next K
                    End If

                End If

                ' The previous code changes only on a code break, so later rows are compared
                ' against the code that opened the group.
                locCdMaterialAnt = locCdMaterial
            End If
            locValor = snpParametro("Valor").Value

            ' A slot is taken for every row, but in material mode nothing is written to it, so
            ' those blanks are skipped at print time.
            zzDesc = zzDesc + 1

            ReDim Preserve zzDescricao(UBound6(zzDescricao, 1) + 1)
            zzDescricao(zzDesc).Texto = Space(136)


            If parAgrupa <> "MATERIAL" Then
                zzClasseReduzido.Value = Format6(snpParametro("cdMaterial").Value, "000000", 0, 0)
                zzMaterial.Value = snpParametro("daMaterial").Value
                Call supMontaLinha(zzDescricao(zzDesc).Texto, zzClasseReduzido.Value & "  " & Microsoft.VisualBasic.Left(zzMaterial.Value, 32), 32, "E", 10)
            End If

            zzValorMaterial = zzValorMaterial + snpParametro("Valor").Value

            ' Location mode adds the row value to every level from zzReq down to 1.
            If parAgrupa = "REQUISITANTE" Then
                glbSQL = supTiraMascara(locCdMaterial, zzReq)
                For K = zzReq To 1 Step -1
                    locImprTotalValor(K) = locImprTotalValor(K) + Format6(snpParametro("Valor").Value, "0.00", 0, 0)
                Next K
            End If
            snpParametro.MoveNext()

            ' Counted after the row is handled, so the item share at a break excludes the row that
            ' starts the new group.
            zzQtdeMaterial = zzQtdeMaterial + 1

        Loop

        ' The loop prints a group only when the next one starts, so the last group is emitted
        ' here. zzQtdeMaterial now equals RecordCount, which makes its item share 100.00.
        If parAgrupa = "REQUISITANTE" Then
            locValor = locImprTotalValor(zzReq)
        Else
            locValor = locTotal
        End If

        zzDesc = zzDesc + 1

        ReDim Preserve zzDescricao(UBound6(zzDescricao, 1) + 1)
        zzDescricao(zzDesc).Texto = Space(136)
        If parAgrupa = "MATERIAL" Then
            zzClasseReduzido.Value = locCdMaterialAnt
            zzMaterial.Value = funProcuraDaProduto(CInt(Val(locCdMaterialAnt)), 0, 0)
            Call supMontaLinha(zzDescricao(zzDesc).Texto, zzClasseReduzido.Value & "  " & zzMaterial.Value, 54, "E", 2)
            Call supMontaLinha(zzDescricao(zzDesc).Texto, Format6((zzQtdeMaterial / snpParametro.RecordCount) * 100, "#,##0.00", 0, 0), 6, "D", 60)
            locLinhaExcel = Format6((zzQtdeMaterial / snpParametro.RecordCount) * 100, "#,##0.00", 0, 0)
            Call supMontaLinha(zzDescricao(zzDesc).Texto, Format6(locValor, "#,##0.00", 0, 0), 17, "D", 67)
            Call supMontaLinha(zzDescricao(zzDesc).Texto, Format6(locValor / zzValorTotal * 100, "#,##0.00", 0, 0), 8, "D", 86)
            smpValorAcumulado = smpValorAcumulado + locValor
            Call supMontaLinha(zzDescricao(zzDesc).Texto, Format6(smpValorAcumulado, "#,##0.00", 0, 0), 17, "D", 95)
            Call supMontaLinha(zzDescricao(zzDesc).Texto, Format6(smpValorAcumulado / zzValorTotal * 100, "#,##0.00", 0, 0), 8, "D", 114)
            locLinhaExcel = locLinhaExcel & ";" & Format6(smpValorAcumulado / zzValorTotal * 100, "#,##0.00", 0, 0)
            FilePrintLine6(zzNumArq, locLinhaExcel)
        Else
            zzLocalizacao.Value = locCdMaterialAnt & " - " & funProcuradsLocalizacao(supTiraMascara(locCdMaterialAnt, glbErro), snpParametro("dtAno").Value)

            Call supMontaLinha(zzDescricao(zzDesc).Texto, zzLocalizacao.Value, 32, "E", 2)
        End If


        ' Location mode finishes by printing every remaining level subtotal from zzReq − 1 down to
        ' 1.
        If parAgrupa = "REQUISITANTE" Then
            For K = zzReq - 1 To 1 Step -1
                locCdMaterialAnt = supRetornaNNiveisMascara(locCdMaterialAnt, K)
                zzLocalizacao.Value = locCdMaterialAnt & " - " & funProcuradsLocalizacao(supTiraMascara(locCdMaterialAnt, glbErro), snpParametro("dtAno").Value)
                locValor = locImprTotalValor(K)

                zzDesc = zzDesc + 1

                ReDim Preserve zzDescricao(UBound6(zzDescricao, 1) + 1)
                zzDescricao(zzDesc).Texto = Space(136)

                Call supMontaLinha(zzDescricao(zzDesc).Texto, zzLocalizacao.Value, 32, "E", 2)
                Call supMontaLinha(zzDescricao(zzDesc).Texto, Format6(locValor, "#,##0.00", 0, 0), 17, "D", 111)

            Next K
        End If

        locValor = zzValorMaterial

        ' Toda vez que entrar no Loop será atualizada a linha de impressão. Enquanto a tela não mudar, gera apenas uma linha
        ' com as informações do mat/adm, quando houver bastantes materiais, será impresso uma nova página com novo cabeçalho
        ' e atualizado a página

        For zzDesc = 1 To UBound6(zzDescricao, 1)
            ' Cancellation stops printing, but the closing rule line and the file and recordset
            ' closes below still run.
            If glbRelatorioCancelado = True Then
                Exit For
            End If
            locTitulo = "Análise de Consumo pela Curva ABC"

            ' Headings are reprinted whenever glbSaltouPagina is non-zero. If a classification was
            ' typed, its description is added without the first character of the lookup result.
            If glbSaltouPagina <> 0 Then

                If Trim(mskcdClasseReduzido.Text) <> "" Then
                    locDescricao = "CLASSIFICAÇÃO: " & Mid(funProcuraClassificacao_CM(mskcdClasseReduzido.Text), 2)

                    Call supImprimeLinha(Microsoft.VisualBasic.Left(locDescricao, 130), "")
                End If

                Call supImprimeLinha(locTitulo, "<N>")

                Call supImprimeLinha("", "")

                locDescricao = " MATERIAL                                                    Item             CONSUMO                     ACUMULADO      "
                Call supImprimeLinha(locDescricao, "<N>")

                locDescricao = "                                                   %            Valor        % do Total            Valor       % do Total"
                Call supImprimeLinha(locDescricao, "<N>")

                locDescricao = " ------------------------------------------------------------------------------------------------------------------------"
                Call supImprimeLinha(locDescricao, "<N>")

            End If

            ' Blank slots, both from the buffer layout and from material-mode rows, are skipped
            ' here.
            If Trim(zzDescricao(zzDesc).Texto) <> "" Then
                Call supImprimeLinha(zzDescricao(zzDesc).Texto, "")
            End If
        Next zzDesc

        locDescricao = " ------------------------------------------------------------------------------------------------------------------------"
        Call supImprimeLinha(locDescricao, "<N>")

        FileClose6(zzNumArq)
        snpParametro.Close()

        Exit Sub
Tratar_Erro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        ' zzNumArq stays 0 until FreeFile6 assigns it, so the graph file is closed only if it was
        ' opened.
        If zzNumArq <> 0 Then
            FileClose6(zzNumArq)
        End If
        Exit Sub
        Resume
    End Sub


    Public Sub mskcdClasseReduzido_Enter()
        On Error GoTo Tratar_Erro

        Exit Sub
Tratar_Erro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub


    Public Sub mskcdClasseReduzido_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        On Error GoTo Tratar_Erro

        Select Case KeyCode
        End Select

        Exit Sub
Tratar_Erro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub


    Public Sub mskcdClasseReduzido_Leave()
        On Error GoTo Tratar_Erro

        Dim locClasseReduzido As String = ""
        If supValidaCampo(mskcdClasseReduzido) = False Then
            Exit Sub
        End If

        ' An empty field is allowed and leaves the classification filter off.
        If String.IsNullOrEmpty(mskcdClasseReduzido.Text) Then
            Exit Sub
        End If

        lbldsClassificacao.Caption = ""
        If mskcdClasseReduzido.Text <> "" Then

            locClasseReduzido = funProcuraClassificacao_CM(CInt(mskcdClasseReduzido.Text))

            ' A blank lookup result means the code is not registered, and focus returns to the
            ' field.
            If locClasseReduzido = "" Then
                Call supSMsgBox("Classificação não cadastrada!", vbExclamation)
                Call supVoltaCampo(mskcdClasseReduzido)
                Exit Sub
            Else
                ' Results starting with "S" carry a code from the second character up to the first
                ' space, and the caption is the text after that space. For example, "S12 TOOLS"
                ' gives code "12" and caption "TOOLS". Other results only set the caption.
                If Microsoft.VisualBasic.Left(locClasseReduzido, 1) = "S" Then
                    locCdClassificacao = Mid(locClasseReduzido, 2, InStr(locClasseReduzido, " ") - 2)
                    lbldsClassificacao.Caption = Microsoft.VisualBasic.Right(locClasseReduzido, Len6(locClasseReduzido) - InStr(locClasseReduzido, " "))
                Else
                    locCdClassificacao = ""
                    lbldsClassificacao.Caption = Microsoft.VisualBasic.Right(locClasseReduzido, Len6(locClasseReduzido) - InStr(locClasseReduzido, " "))
                End If
            End If

        End If

        ' A found classification locks the field until subInicializaCampos re-enables it.
        mskcdClasseReduzido.Enabled = False

        Exit Sub
Tratar_Erro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub


    Public Sub mskdtFinal_Enter()
        On Error GoTo Tratar_Erro

        Exit Sub
Tratar_Erro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub


    Public Sub mskdtFinal_Leave()
        On Error GoTo Tratar_Erro

        If supValidaCampo(mskdtFinal) = False Then
            Exit Sub
        End If

        ' Runs the same date check as printing, passing locdtFinal.
        If supValidaData(mskdtFinal, locdtFinal) = False Then
            Exit Sub
        End If

        Exit Sub
Tratar_Erro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub


    Public Sub mskdtInicial_Enter()
        On Error GoTo Tratar_Erro

        Exit Sub
Tratar_Erro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub


    Public Sub mskdtInicial_Leave()
        On Error GoTo Tratar_Erro

        If supValidaCampo(mskdtInicial) = False Then
            Exit Sub
        End If

        ' Runs the same date check as printing, passing locdtInicial.
        If supValidaData(mskdtInicial, locdtInicial) = False Then
            Exit Sub
        End If

        Exit Sub
Tratar_Erro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub


    Private Sub subInicializaCampos()
        On Error GoTo Tratar_Erro

        loccdLocalizacao = ""

        mskcdClasseReduzido.Clear()
        locCdClassificacao = ""

        lbldsClassificacao.Caption = ""
        ' The warehouse option is the default after every reset.
        optAlmoxarifado.Value = True
        optMaterial.Value = False

        sbbButtonBar.Buttons.Item("Imprime").Enabled = True

        mskcdClasseReduzido.Enabled = True
        mskdtInicial.Enabled = True
        mskdtFinal.Enabled = True

        ' Empty dates default to the current month: day 01, and the day before the first of the
        ' next month, e.g. day 30 for a 30-day month.
        If String.IsNullOrEmpty(mskdtInicial.Text) Then
            mskdtInicial.Text = "01/" & Format6(Now, "mm/yyyy", 0, 0)
        End If

        If String.IsNullOrEmpty(mskdtFinal.Text) Then
            mskdtFinal.Text = DateAdd6("d", -1, DateAdd6("m", 1, mskdtInicial.FormattedText))
        End If

        Exit Sub
Tratar_Erro:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub
End Class
