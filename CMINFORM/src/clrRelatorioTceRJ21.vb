' Produces a monthly fixed-width statement of storeroom (almoxarifado) operations for either
' consumption or permanent material, one page per storeroom. Field events check the date range
' (start not after end, at most 31 days), the managing unit and the storeroom against the user's
' permissions. sbbButtonBar_Imprime opens the storeroom and material recordsets kept in the class
' fields, may run subExecutaRecalculo, and then opens a modal form whose continuation,
' continuaModal, loops over the storerooms, queries balances and movement totals, and prints each
' page. sbbButtonBar_Imprime must therefore run before continuaModal, which reads and closes those
' shared recordsets.
Imports System.IO
Imports SULibrary
Imports SUControls
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6VariantMethods
Imports VBLibrary.VB6FileMethods
Imports VisualBasic6_Support
Imports CM.Comum
Imports [AS].Comum

Public Class clrRelatorioTceRJ21

    Inherits SUControlador
    ''' <summary>
    ''' Holds only a TOP 1 probe of PRODUTO for the chosen material type, used as an existence
    ''' check; it is closed by the no-material branch of the print or at the end of continuaModal.
    ''' </summary>
    Dim snpMaterial As DAORecordset
    ''' <summary>
    ''' Storeroom rows to report, one printed page each; opened in sbbButtonBar_Imprime, walked and
    ''' closed in continuaModal.
    ''' </summary>
    Dim snpAlmoxarifado As DAORecordset
    ''' <summary>
    ''' Scratch date that is only ever passed to supValidaData by the date checks in this class.
    ''' </summary>
    Dim glfData As Date
    ''' <summary>
    ''' Set in Form_Load so that the first Form_Paint clears the form once more and then drops the
    ''' flag.
    ''' </summary>
    Dim glfPrimeiraVez As Boolean

    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    'Properties
    Public Property mskcdAlmoxarifado As ISUMask
    Public Property mskUnidadeGestora As ISUMask
    Public Property mskdtFim As ISUMask
    Public Property mskdtInicial As ISUMask
    Public Property sbbButtonBar As ISUButtonBar
    Public Property OptMatConsumo As ISUOptionButton
    Public Property OptMatPermanente As ISUOptionButton

    ''' <summary>
    ''' The flag is cleared before supLimpaForm runs, so later paints do nothing even if clearing
    ''' raises an error.
    ''' </summary>
    Public Sub Form_Paint()

        Try

            If glfPrimeiraVez Then
                glfPrimeiraVez = False
                supLimpaForm(Form)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Sends the typed managing unit code to lookup 16 through the global glbCondicaoSQL; an empty
    ''' unit sends an empty condition.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_ButtonClick()
        Try
            glbCondicaoSQL = Trim(mskUnidadeGestora.Text)

            funConsultaTabela(16, "", False)

            ' glbItemSelect holds the lookup's choice; an empty string means nothing was picked
            ' and the field is left unchanged.
            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = glbItemSelect
                ' Moving focus with TAB makes the field's Leave handler validate the picked code.
                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Proposes an end date only when the field is empty on entry; an existing value is kept.
    ''' </summary>
    Public Sub mskdtFim_Enter()

        Try

            If String.IsNullOrEmpty(mskdtFim.Text) Then
                ' Uses fugUltimoDiaMes for the start date's month and year and joins
                ' day/month/year without zero padding, so a start of 05/03/2024 yields text of the
                ' form day/3/2024.
                mskdtFim.Text = fugUltimoDiaMes(Month(CDate6(mskdtInicial.FormattedText)), Year(CDate6(mskdtInicial.FormattedText))) & "/" & Month(CDate6(mskdtInicial.FormattedText)) & "/" & Year(CDate6(mskdtInicial.FormattedText))
            End If

        Catch ex As Exception
            supTrataErro(Err, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Leaves quietly when the field fails validation, is empty or is not a date; only a complete
    ''' date is compared with the start date.
    ''' </summary>
    Public Sub mskdtFim_Leave()

        Try

            If supValidaCampo(mskdtFim) = False Then Exit Sub
            If supCampoPreenchido(mskdtFim) = False Then Exit Sub
            If supValidaData(mskdtFim, glfData) = False Then Exit Sub

            ' A negative day difference means the end date precedes the start date.
            If DateDiff6("d", mskdtInicial.FormattedText, mskdtFim.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                supSMsgBox("Data inicial não pode ser maior que data final.", vbExclamation + vbOK)
                supVoltaCampo(mskdtFim)
            End If

            ' The span is counted in days, so 01/01 to 01/02 (31 days) passes while 01/01 to 02/02
            ' (32 days) is rejected as not monthly.
            If DateDiff6("d", CDate6(mskdtInicial.FormattedText), CDate6(mskdtFim.FormattedText), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > 31 Then

                supSMsgBox("O período informado deve ser mensal.", vbExclamation + vbOK)
                supVoltaCampo(mskdtFim)

            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub mskdtInicial_Enter()

        Try

            If String.IsNullOrEmpty(mskdtInicial.Text) Then
                ' Defaults to the first of the current month, with the month not zero-padded, e.g.
                ' "01/7/2024".
                mskdtInicial.Text = "01/" & Month(Now) & "/" & Year(Now)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub mskdtInicial_Leave()

        Try
            If (supValidaCampo(mskdtInicial) = False) Then Exit Sub
            If (supCampoPreenchido(mskdtInicial) = False) Then Exit Sub
            If (supValidaData(mskdtInicial, glfData) = False) Then Exit Sub

            ' The comparison runs only when an end date has already been typed, so the start date
            ' can be filled in first.
            If mskdtFim.Text <> "" _
                AndAlso DateDiff6("d", mskdtInicial.FormattedText, mskdtFim.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then

                supSMsgBox("Data inicial não pode ser maior que data final.", vbExclamation + vbOK)
                supVoltaCampo(mskdtInicial)

            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Lookup 78 picks a managing unit; its result is read from the global glbItemSelect.
    ''' </summary>
    Public Sub mskUnidadeGestora_ButtonClick()

        Try

            funConsultaTabela(78, "", False)

            ' Unlike the storeroom lookup, this one tests for Null and resets glbItemSelect to
            ' Null6 after use, so a later lookup does not reuse an old choice.
            If IsNull(glbItemSelect) = False Then
                mskUnidadeGestora.Text = glbItemSelect
                glbItemSelect = Null6
                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' An empty code means no unit filter and shows "Todas". Otherwise the code is checked against
    ''' the user's unit permissions, its description is shown, and supVoltaCampo is then called on
    ''' the storeroom field.
    ''' </summary>
    Public Sub mskUnidadeGestora_Leave()

        Try
            If supValidaCampo(mskUnidadeGestora) Then

                If Trim(mskUnidadeGestora.Text) = "" Then

                    mskUnidadeGestora.Description = "Todas"
                    Exit Sub
                End If

                ' CInt raises on non-numeric text; the Catch then shows the translated error.
                If fugValidaPermissaoUG(glbCdUsuario, CInt(Trim(mskUnidadeGestora.Text)), True) = False Then
                    supVoltaCampo(mskUnidadeGestora)
                    Exit Sub
                End If

                mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(mskUnidadeGestora.Text)
                supVoltaCampo(mskcdAlmoxarifado)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Checks the dates, builds the storeroom list for the chosen material type, confirms that
    ''' material of that type exists, offers a recalculation, and then hands control to
    ''' continuaModal through the modal form.
    ''' </summary>
    Public Sub sbbButtonBar_Imprime()

        On Error GoTo Trata_Erro

        ' frm is the modal form later opened with "continuaModal" as the method it continues with.
        Dim frm As clrRelatorioCompRodape = supInicializaFormModal(Of frmRelatorioCompRodape, clrRelatorioCompRodape)()

        ' Either invalid date stops the print before any query is run.
        If Not supValidaData(mskdtInicial, glfData) Then
            supVoltaCampo(mskdtInicial)
            Exit Sub
        End If

        If Not supValidaData(mskdtFim, glfData) Then
            supVoltaCampo(mskdtFim)
            Exit Sub
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        ' Consumption material: lists the storerooms the user is permitted on, optionally narrowed
        ' to one storeroom and one managing unit, ordered by code, which sets the page order.
        If OptMatConsumo.Value = True Then

            glbSQL = "SELECT cdUnidadeGestora, cdAlmoxarifado, dsAlmoxarifado FROM Almoxarifado"
            glbSQL &= " WHERE Almoxarifado.cdAlmoxarifado In "
            glbSQL &= " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado WHERE cdUsuario = " & glbCdUsuario & " ) "

            If mskcdAlmoxarifado.Text <> "" Then
                glbSQL = glbSQL & " And Almoxarifado.cdAlmoxarifado = " & CInt(mskcdAlmoxarifado.Text)
            End If

            ' Unit codes that compare as text at or above "9990" add no unit filter.
            If mskUnidadeGestora.Text <> "" And mskUnidadeGestora.Text < "9990" Then
                glbSQL = glbSQL & " And Almoxarifado.cdUnidadeGestora = " & CInt(mskUnidadeGestora.Text)
            End If

            glbSQL = glbSQL & " ORDER BY Almoxarifado.cdAlmoxarifado"

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.ForwardOnly, glbPlataforma, snpAlmoxarifado) Then Exit Sub

            ' An empty list ends the print: the form is cleared, the pointer restored and the
            ' recordset closed.
            If snpAlmoxarifado.EOF Then
                supSMsgBox("Não existem dados a imprimir !", vbExclamation + vbOK)
                supLimpaForm((Form))
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                snpAlmoxarifado.Close()
                Exit Sub
            End If

        Else

            ' Permanent material has no storeroom choice: one synthetic row with cdAlmoxarifado 0
            ' makes continuaModal run its loop once, matching the queries there that filter on
            ' cdAlmoxarifado = 0. The row exists only if Almoxarifado has at least one record.
            glbSQL = "SELECT TOP 1 CAST(0 AS INTEGER) AS cdAlmoxarifado FROM Almoxarifado"
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.ForwardOnly, glbPlataforma, snpAlmoxarifado) Then Exit Sub

        End If


        ' Only checks that at least one product of the chosen type (TPMATERIAL 1 or 2) exists.
        glbSQL = "SELECT TOP 1 cdMaterial FROM PRODUTO "

        If OptMatConsumo.Value = True Then
            glbSQL &= " WHERE TPMATERIAL=1"
        Else
            glbSQL &= " WHERE TPMATERIAL=2"
        End If


        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.ForwardOnly, glbPlataforma, snpMaterial) Then Exit Sub

        ' Nothing to report: both recordsets are closed here, since continuaModal will not run to
        ' close them.
        If snpMaterial.EOF Then
            supSMsgBox("Não existe material cadastrado.", vbExclamation + vbOK)
            snpMaterial.Close()
            snpAlmoxarifado.Close()
            supLimpaForm((Form))
            supVoltaCampo(mskdtInicial)
            Exit Sub
        End If

        ' The recalculation is optional, with No as the default button; it runs before printing,
        ' so the balances read in continuaModal come from the recalculated movements.
        If supFMsgBox("Deseja efetuar o recálculo das movimentações da Unidades Gestoras e Almoxarifados selecionados?", vbQuestion + vbYesNo + vbDefaultButton2, 7) = vbYes Then
            subExecutaRecalculo()
        End If

        glbTipoModeloTCERJ = "Modelo21"

        ' The modal form is given the name of the continuation method rather than a delegate.
        supAbreFormModal(frm, "continuaModal", True)

        ' Only in a desktop environment is continuaModal called directly here; otherwise the
        ' callback name passed to supAbreFormModal is the only reference to it.
        If (supAmbienteDesktop()) Then

            continuaModal()

        End If

        Exit Sub

Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub

    ''' <summary>
    ''' For each storeroom row it reads the opening balance, donation entries, entry and exit totals
    ''' per operation code and the closing balance, adjusts the exit lines, and prints one framed
    ''' page with signature blocks. It depends on the field recordsets opened by
    ''' sbbButtonBar_Imprime and closes them at the end.
    ''' </summary>
    Public Sub continuaModal()

        Dim snpMovimento As DAORecordset
        Dim snpEntSda As DAORecordset
        Dim strContador As String

        ' Sets up report 103; a setup failure or a cancel at that point clears the form and prints
        ' nothing.
        If Not supInicializaRelatorio(103, "<SR>", Nothing) Then
            supLimpaForm(Form)
            Exit Sub
        ElseIf glbRelatorioCancelado Then
            supLimpaForm(Form)
            Exit Sub
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
        strContador = Month(CDate6(mskdtInicial.FormattedText)) & Year(CDate6(mskdtFim.FormattedText))

        'Vlr Dos Itens de Entrada
        Dim vlrItemEntCmp As Decimal
        Dim vlrItemEntDoc As Decimal
        Dim vlrItemEntTfr As Decimal
        Dim vlrItemEntDev As Decimal

        'Vlr Dos Itens de Saída
        Dim vlrItemSdaReq As Decimal
        Dim vlrItemSdaBxa As Decimal

        'Vlr Total do Item de Estoque
        Dim vlrEstoqueItem As Decimal

        'Número de Almoxarifados
        Dim intNumeroAlmox As Integer
        Dim indContador As Integer

        Dim ValorMesAnterior As Decimal

        'Valor das operações efetuadas no mês
        Dim vlTotalEntradas As Decimal

        Dim strExtenso As String
        Dim tamExt As Short

        Dim dtIniComp As Boolean
        Dim mesIni As Short
        Dim anoFatu As Short


        ' True when the end date's day equals fugUltimoDiaMes for the start month (using the end
        ' date's year). The header then names just the month; otherwise it also prints the exact
        ' day range.
        dtIniComp = (DateAndTime.Day(CDate6(mskdtFim.FormattedText)) = fugUltimoDiaMes(Month(CDate6(mskdtInicial.FormattedText)), Year(CDate6(mskdtFim.FormattedText))))
        mesIni = Month(CDate6(mskdtInicial.FormattedText))
        anoFatu = Year(CDate6(mskdtInicial.FormattedText))
        indContador = 0

        ' MoveLast followed by MoveFirst makes RecordCount hold the full row count, which is used
        ' as the progress denominator.
        snpAlmoxarifado.MoveLast(0)
        snpAlmoxarifado.MoveFirst()
        intNumeroAlmox = snpAlmoxarifado.RecordCount

        Do While Not snpAlmoxarifado.EOF

            ' Checked before each storeroom; on cancel the storeroom recordset is closed here and
            ' the loop ends, and the cleanup after the loop tolerates a second close.
            supVerificaCancelamento()

            If glbRelatorioCancelado = True Then
                snpAlmoxarifado.Close()
                Exit Do
            End If

            indContador = indContador + 1

            ' The progress percentage counts storerooms done, e.g. the second of four shows
            ' 2*100/4 = 50.0 %.
            frmCancelaRelatorio.lblPrimeiraLinha(3).Text = "Almoxarifado: " & snpAlmoxarifado("cdAlmoxarifado").Value & " - " & Format6(indContador * 100 / intNumeroAlmox, "0.0", 0, 0) & " %"
            frmCancelaRelatorio.lblPrimeiraLinha(3).Refresh()

            ' All totals are reset for each storeroom so that each page shows only its own
            ' figures.
            vlrItemEntCmp = 0
            vlrItemEntDoc = 0
            vlrItemEntTfr = 0
            vlrItemEntDev = 0

            vlrItemSdaReq = 0
            vlrItemSdaBxa = 0

            vlrEstoqueItem = 0

            ValorMesAnterior = 0
            vlTotalEntradas = 0

            'Pegar o Valor do Saldo Anterior do Item de Estoque
            glbSQL = ""
            glbSQL = glbSQL & " SELECT SUM(MV1.sldValor) as Total "
            glbSQL = glbSQL & " FROM MOVIMENTO MV1 "
            glbSQL = glbSQL & "   ,PRODUTO "
            glbSQL = glbSQL & " WHERE PRODUTO.cdmaterial = MV1.cdmaterial "

            If OptMatConsumo.Value = True Then
                glbSQL = glbSQL & " AND PRODUTO.TPMATERIAL=1"
            Else
                glbSQL = glbSQL & " AND PRODUTO.TPMATERIAL=2"
            End If

            glbSQL = glbSQL & " AND MV1.nrLancamento = ( SELECT MAX ( nrLancamento )"
            glbSQL = glbSQL & "      FROM MOVIMENTO MV2"
            glbSQL = glbSQL & "      Where MV2.cdMaterial = MV1.cdMaterial"

            If OptMatConsumo.Value = True Then
                glbSQL = glbSQL & " AND MV2.cdAlmoxarifado = " & snpAlmoxarifado("cdAlmoxarifado").Value
            Else
                glbSQL = glbSQL & " AND MV2.cdAlmoxarifado = 0 "
            End If
            glbSQL = glbSQL & "      AND MV2.dtmovimento = (SELECT MAX ( dtmovimento ) FROM MOVIMENTO MV3"
            glbSQL = glbSQL & "                   Where MV3.cdMaterial = MV2.cdMaterial"
            glbSQL = glbSQL & "                 AND MV3.cdAlmoxarifado = MV2.cdAlmoxarifado"
            glbSQL = glbSQL & "                 AND MV3.dtmovimento < " & supRetornaDataSQL(CDate6(mskdtInicial.FormattedText)) & ")) "

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.ForwardOnly, glbPlataforma, snpEntSda) Then Exit Sub

            Do While Not snpEntSda.EOF
                ' SUM over no rows returns Null, which counts as 0.
                ValorMesAnterior = ValorMesAnterior + If(IsNull(snpEntSda!Total), 0, snpEntSda!Total.Value)
                snpEntSda.MoveNext()
            Loop
            snpEntSda.Close()

            ''Pegar o Valor total das Entradas no Almoxarifado

            glbSQL = "SELECT SUM(Movimento.qtdeEntrada) AS TotalQuantidadeEntrada, "
            glbSQL = glbSQL & " SUM(Movimento.qtdeEntrada * Movimento.vlCustoItem)"
            glbSQL = glbSQL & " AS TotalValorEntrada, NotaFiscal.inDoacao"
            glbSQL = glbSQL & " FROM Movimento, NotaFiscal"
            glbSQL = glbSQL & " WHERE Movimento.cdAlmoxarifado = NotaFiscal.cdAlmoxarifado"
            glbSQL = glbSQL & " AND Movimento.cdFornecedor = NotaFiscal.cdFornecedor"
            glbSQL = glbSQL & " AND Movimento.nrNota = NotaFiscal.nrNota"
            glbSQL = glbSQL & " AND Movimento.nrSerie = NotaFiscal.nrSerie"

            If OptMatConsumo.Value = True Then
                glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado = " & snpAlmoxarifado("cdAlmoxarifado").Value
            Else
                glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado = 0"
            End If

            glbSQL = glbSQL & " AND Movimento.dtMovimento >= " & supRetornaDataSQL(CDate6(mskdtInicial.FormattedText))

            glbSQL = glbSQL & " AND Movimento.dtMovimento <= " & supRetornaDataSQL(CDate6(mskdtFim.FormattedText))

            glbSQL = glbSQL & " AND NotaFiscal.inDoacao = TRUE"

            glbSQL = glbSQL & " AND EXISTS (SELECT CDMATERIAL FROM PRODUTO "
            glbSQL = glbSQL & "             WHERE MOVIMENTO.CDMATERIAL = PRODUTO.CDMATERIAL AND PRODUTO.TPMATERIAL=" & _
                                                        If(OptMatConsumo.Value = True, "1", "2") & ")"

            glbSQL = glbSQL & " GROUP BY NotaFiscal.inDoacao"

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.ForwardOnly, glbPlataforma, snpMovimento) Then Exit Sub

            ' Without donations no row comes back and vlrItemEntDoc stays 0.
            If Not snpMovimento.EOF Then vlrItemEntDoc = vlrItemEntDoc + snpMovimento("TotalValorEntrada").Value

            snpMovimento.Close()


            'Agora pegamos o Total de cada finalidades da entrada

            glbSQL = "SELECT sum(qtdeEntrada) AS TotalQuantidadeEntrada, "
            glbSQL = glbSQL & " Sum(qtdeEntrada * vlCustoItem) AS TotalValorEntrada, "
            If OptMatConsumo.Value = True Then
                glbSQL = glbSQL & " Sum(qtdeSaida * vlCustoItem)"
            Else
                glbSQL = glbSQL & " Sum(qtdeRequisitada * vlCustoitem) "
            End If
            glbSQL = glbSQL & " AS TotalValorSaida, cdOperacao"
            glbSQL = glbSQL & " FROM Movimento"

            If OptMatConsumo.Value = True Then
                glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & snpAlmoxarifado("cdAlmoxarifado").Value
            Else
                glbSQL = glbSQL & " WHERE cdAlmoxarifado = 0"
            End If

            glbSQL = glbSQL & " AND Movimento.dtMovimento >= " & supRetornaDataSQL(CDate6(mskdtInicial.FormattedText))
            glbSQL = glbSQL & " AND Movimento.dtMovimento <= " & supRetornaDataSQL(CDate6(mskdtFim.FormattedText))

            glbSQL = glbSQL & " AND EXISTS (SELECT CDMATERIAL FROM PRODUTO "
            glbSQL = glbSQL & "             WHERE MOVIMENTO.CDMATERIAL = PRODUTO.CDMATERIAL AND PRODUTO.TPMATERIAL=" & _
                                                        If(OptMatConsumo.Value = True, "1", "2") & ")"

            glbSQL = glbSQL & " GROUP BY cdOperacao"

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.ForwardOnly, glbPlataforma, snpEntSda) Then Exit Sub

            Do While Not snpEntSda.EOF
                ' The operation code decides which line a total feeds: 1 and 2 add exit value to
                ' requisitions, 6 adds entry value to transfers, 0, 7, 8 and 12 add entry value to
                ' purchases, 3 adds exit value to returns, and 4, 5, 9 and 15 add exit value to
                ' write-offs. Any other code is ignored.
                Select Case snpEntSda("cdOperacao").Value
                    Case 1, 2
                        vlrItemSdaReq = vlrItemSdaReq + snpEntSda!TotalValorSaida.Value

                    Case 6
                        vlrItemEntTfr = vlrItemEntTfr + snpEntSda!TotalValorEntrada.Value

                    Case 0, 7, 8, 12
                        vlrItemEntCmp = vlrItemEntCmp + snpEntSda!TotalValorEntrada.Value

                    Case 3
                        vlrItemEntDev = vlrItemEntDev + snpEntSda!TotalValorSaida.Value
                    Case 4, 5, 9, 15
                        vlrItemSdaBxa = vlrItemSdaBxa + snpEntSda!TotalValorSaida.Value

                End Select

                snpEntSda.MoveNext()

            Loop

            Decimal.Add(vlrItemSdaReq, vlrItemSdaBxa)

            ''Pegar o Valor Mês Atual do Estoque
            'Pegar o Valor do Saldo Atual do Material
            glbSQL = ""
            ' Closing balance: the same latest-movement lookup as the opening balance, but it
            ' includes movements on the end date itself (<=).
            glbSQL = glbSQL & " SELECT SUM(MV1.sldValor) as Total "
            glbSQL = glbSQL & " FROM MOVIMENTO MV1,PRODUTO "
            glbSQL = glbSQL & " WHERE PRODUTO.cdmaterial = MV1.cdmaterial "

            If OptMatConsumo.Value = True Then
                glbSQL = glbSQL & " AND PRODUTO.TPMATERIAL=1"
            Else
                glbSQL = glbSQL & " AND PRODUTO.TPMATERIAL=2"
            End If

            glbSQL = glbSQL & " AND MV1.nrLancamento = ( SELECT MAX ( nrLancamento )"
            glbSQL = glbSQL & "      FROM MOVIMENTO MV2"
            glbSQL = glbSQL & "      Where MV2.cdMaterial = MV1.cdMaterial"

            If OptMatConsumo.Value = True Then
                glbSQL = glbSQL & " AND MV2.cdAlmoxarifado = " & snpAlmoxarifado("cdAlmoxarifado").Value
            Else
                glbSQL = glbSQL & " AND MV2.cdAlmoxarifado = 0 "
            End If

            glbSQL = glbSQL & "      AND MV2.dtmovimento = (SELECT MAX ( dtmovimento ) FROM MOVIMENTO MV3"
            glbSQL = glbSQL & "                   Where MV3.cdMaterial = MV2.cdMaterial"
            glbSQL = glbSQL & "                 AND MV3.cdAlmoxarifado = MV2.cdAlmoxarifado"
            glbSQL = glbSQL & "                 AND MV3.dtmovimento <= " & supRetornaDataSQL(CDate6(mskdtFim.FormattedText)) & ")) "

            ' No recordset argument is given, so the result is read from the shared glbSnapShot.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.ForwardOnly, glbPlataforma) Then Exit Sub

            Do While Not glbSnapShot.EOF
                vlrEstoqueItem = vlrEstoqueItem + If(IsNull(glbSnapShot!Total), 0, glbSnapShot!Total.Value)
                glbSnapShot.MoveNext()
            Loop
            glbSnapShot.Close()

            ' Purchases are printed net of the donation total, because the per-operation totals
            ' above do not look at the invoice donation flag.
            vlrItemEntCmp = vlrItemEntCmp - vlrItemEntDoc

            ' For permanent material the requisitions line is set equal to net purchases.
            If OptMatPermanente.Value = True Then
                vlrItemSdaReq = vlrItemEntCmp
            End If

            If OptMatConsumo.Value = True Then
                vlTotalEntradas = vlrItemEntCmp + vlrItemEntDoc + vlrItemEntDev + vlrItemEntTfr + ValorMesAnterior

                If vlrItemSdaReq > vlrItemSdaBxa Then
                    vlrItemSdaReq = vlTotalEntradas - vlrEstoqueItem - vlrItemSdaBxa
                Else
                    vlrItemSdaBxa = vlTotalEntradas - vlrEstoqueItem - vlrItemSdaReq
                End If

            End If

            ' The per-operation recordset is closed only now, after its totals have been used.
            snpEntSda.Close()

            ' Every storeroom after the first starts on a new page.
            If indContador > 1 Then
                supNovaPagina()
            End If

            'Imprime linhas sobre a declaração do Fundo e Entidade
            strContador = "+-----------------------------------------------------------------------------------------------------------+"
            supImprimeLinha(strContador, "")
            strContador = "|                                                                                                           |"
            supImprimeLinha(strContador, "")
            strContador = "|                                 BENS EM ALMOXARIFADO                                                      |"
            supImprimeLinha(strContador, "")
            strContador = "|                           DEMONSTRATIVO MENSAL DAS OPERAÇÕES                                              |"
            supImprimeLinha(strContador, "")
            strContador = "|                                                                                                           |"
            supImprimeLinha(strContador, "")
            strContador = "+-----------------------------------------------------------------------------------------------------------+"
            supImprimeLinha(strContador, "")
            strContador = "| ORGÃO/ENTIDADE/FUNDO                               |MUNICÍPIO                                             |"
            supImprimeLinha(strContador, "")
            strContador = "|                                                    |                                                      |"
            supImprimeLinha(strContador, "")


            If OptMatConsumo.Value = True Then
                ' Consumption pages show the managing unit's description and permanent pages show
                ' the "Entidade" parameter. Left(x & Space(50), 50) pads short text and truncates
                ' long text to exactly 50 characters.
                strContador = "| " & Left(FunRetornaDsUnidadeGestora(snpAlmoxarifado("cdUnidadeGestora").Value) & Space(50), 50) & " |" & Left(funLeParametro("Municipio") & Space(54), 54) & "|"
                supImprimeLinha(strContador, "")
            Else
                strContador = "| " & Left(funLeParametro("Entidade") & Space(50), 50) & " |" & Left(funLeParametro("Municipio") & Space(54), 54) & "|"
                supImprimeLinha(strContador, "")
            End If

            strContador = "+-----------------------------------------------------------------------------------------------------------+"
            supImprimeLinha(strContador, "")
            strContador = "| UNIDADE DE CONTROLE                                                                                       |"
            supImprimeLinha(strContador, "")
            strContador = "|                                                                                                           |"
            supImprimeLinha(strContador, "")
            ' Permanent pages leave the control unit box empty, since their only row is the
            ' synthetic storeroom 0.
            If OptMatConsumo.Value = True Then
                strContador = "| " & Left(snpAlmoxarifado("cdAlmoxarifado").Value & " - " & snpAlmoxarifado("dsAlmoxarifado").Value & Space(106), 106) & "|"
                supImprimeLinha(strContador, "")
            End If
            strContador = "+-----------------------------------------------------------------------------------------------------------+"
            supImprimeLinha(strContador, "")
            strContador = "|                                                                                                           |"
            supImprimeLinha(strContador, "")

            ' A whole-month period prints only the month and year; a partial one also prints the
            ' start and end dates as typed.
            If dtIniComp Then
                strContador = "|                                    Mês de " & funMes(mesIni) & " de " & anoFatu & "                                               |"
                supImprimeLinha(strContador, "")
            Else
                strContador = "|                                    Mês de " & funMes(mesIni) & " de " & anoFatu & ", período do dia " & mskdtInicial.FormattedText & " a " & mskdtFim.FormattedText & "       |"
                supImprimeLinha(strContador, "")

            End If

            strContador = "|                                                                                                           |"
            supImprimeLinha(strContador, "")
            strContador = "|                                      Material " & If(OptMatConsumo.Value = True, "de Consumo", "Permanente") & "                                                  |"
            supImprimeLinha(strContador, "")
            strContador = "+-----------------------------------------------------------------------------------------------------------+"
            supImprimeLinha(strContador, "")
            strContador = "|     DISCRIMINAÇÃO                                  R$                                   R$                |"
            supImprimeLinha(strContador, "")
            strContador = "+-----------------------------------------------------------------------------------------------------------+"
            supImprimeLinha(strContador, "")

            'Imprime Saldo do mês Anterior

            strContador = "| 01 - Saldo do mês anterior                                                       " & Left(Format6(ValorMesAnterior, "#,###,##0.00", 0, 0) & Space(25), 25) & "|"
            supImprimeLinha(strContador, "")

            strContador = "|                                                                                                           |"
            supImprimeLinha(strContador, "")
            strContador = "| 02 - ENTRADAS                                                                                             |"
            supImprimeLinha(strContador, "")
            ' Entry amounts are padded to 60 characters after a fixed 47-character label, which
            ' keeps the right border in place.
            strContador = "|      Compras(1)                               " & Left(Format6(vlrItemEntCmp, "#,###,##0.00", 0, 0) & Space(60), 60) & "|"
            supImprimeLinha(strContador, "")
            strContador = "|      Doações(2)                               " & Left(Format6(vlrItemEntDoc, "#,###,##0.00", 0, 0) & Space(60), 60) & "|"
            supImprimeLinha(strContador, "")
            strContador = "|      Transferências(3)                        " & Left(Format6(vlrItemEntTfr, "#,###,##0.00", 0, 0) & Space(60), 60) & "|"
            supImprimeLinha(strContador, "")
            strContador = "|      Devoluções(4)                            " & Left(Format6(vlrItemEntDev, "#,###,##0.00", 0, 0) & Space(60), 60) & "|"
            supImprimeLinha(strContador, "")

            strContador = "|                                                                                                           |"
            supImprimeLinha(strContador, "")
            strContador = "| 03 - SOMA(01+02)                                                                                          |"
            supImprimeLinha(strContador, "")
            strContador = "|                                                                                  " & Left(Format6(vlTotalEntradas, "#,###,##0.00", 0, 0) & Space(25), 25) & "|"
            supImprimeLinha(strContador, "")
            strContador = "|                                                                                                           |"
            supImprimeLinha(strContador, "")
            strContador = "| 04 - SAÍDAS                                                                                               |"
            supImprimeLinha(strContador, "")
            strContador = "|      Requisições para uso(5)                  " & Left(Format6(vlrItemSdaReq, "#,###,##0.00", 0, 0) & Space(60), 60) & "|"
            supImprimeLinha(strContador, "")
            strContador = "|      Baixas(6)                                " & Left(Format6(vlrItemSdaBxa, "#,###,##0.00", 0, 0) & Space(60), 60) & "|"
            supImprimeLinha(strContador, "")
            strContador = "|                                                                                                           |"
            supImprimeLinha(strContador, "")
            strContador = "| 05 - VALOR EM ESTOQUE EM " & mskdtFim.FormattedText & "  (03-04)                                     " & Left(Format6(vlrEstoqueItem, "#,###,#0.00", 0, 0) & Space(25), 25) & "|"
            supImprimeLinha(strContador, "")
            strContador = "|                                                                                                           |"
            supImprimeLinha(strContador, "")
            strContador = "+-----------------------------------------------------------------------------------------------------------+"
            supImprimeLinha(strContador, "")
            strContador = "|  Declaro que o estoque em " & mskdtFim.FormattedText & " de Material " & If(OptMatConsumo.Value = True, "de Consumo", "Permanente") & "                                               |"
            supImprimeLinha(strContador, "")
            ' tamExt is 19 plus the length of the formatted stock value, so the row always totals
            ' 109 characters: 17 + len + 1 + (90 - len) + 1. For a value formatted to 8
            ' characters, tamExt = 27 and 82 spaces are added.
            tamExt = 19 + Len6(Format6(vlrEstoqueItem, "#,###,#0.00", 0, 0))
            strContador = "|  importa em R$ " & Format6(vlrEstoqueItem, "#,###,#0.00", 0, 0) & "(" & Space(109 - tamExt) & "|"
            supImprimeLinha(strContador, "<CR>")

            ' The stock value in words comes from glbGenericas.NumeroPorExtenso, is closed with "
            ' )", and is passed to supWordWrapString with width 70 and tamExt; the result is
            ' stored in glbErro.
            strExtenso = glbGenericas.NumeroPorExtenso(vlrEstoqueItem, True)

            glbErro = supWordWrapString(strExtenso & " )", 70, tamExt, True)

            strContador = "|                                                                                                           |"
            supImprimeLinha(strContador, "")
            strContador = "+-----------------------------------------------------------------------------------------------------------+"
            supImprimeLinha(strContador, "")
            strContador = "| Responsavél pelos Bens em Almoxarifado                      | Cargo                                       |"
            supImprimeLinha(strContador, "")
            ' Names, positions and registration numbers of the signers come from globals, each
            ' padded or cut to its column width.
            strContador = "| " & Left(glbElaNome & Space(59), 59) & " | " & Left(glbElaCargo & Space(43), 43) & " |"
            supImprimeLinha(strContador, "")
            strContador = "+-----------------------------------------------------------------------------------------------------------+"
            supImprimeLinha(strContador, "")
            strContador = "| Matrícula                                 |Data             | Assinatura                                  |"
            supImprimeLinha(strContador, "")
            ' Every signature block prints the same global glbData in its date column.
            strContador = "| " & Left(glbElaMatr & Space(41), 41) & " | " & Left(glbData & Space(15), 15) & " |                                             |"
            supImprimeLinha(strContador, "")
            strContador = "+-----------------------------------------------------------------------------------------------------------+"
            supImprimeLinha(strContador, "")
            strContador = "+-----------------------------------------------------------------------------------------------------------+"
            supImprimeLinha(strContador, "")
            strContador = "| Responsável pela Conferência                                | Cargo                                       |"
            supImprimeLinha(strContador, "")
            strContador = "| " & Left(glbConfNome & Space(59), 59) & " | " & Left(glbConfCargo & Space(43), 43) & " |"
            supImprimeLinha(strContador, "")
            strContador = "+-----------------------------------------------------------------------------------------------------------+"
            supImprimeLinha(strContador, "")
            strContador = "+-----------------------------------------------------------------------------------------------------------+"
            supImprimeLinha(strContador, "")
            strContador = "| Matrícula                                 |Data             | Assinatura                                  |"
            supImprimeLinha(strContador, "")
            strContador = "| " & Left(glbConfMatr & Space(41), 41) & " | " & Left(glbData & Space(15), 15) & " |                                             |"
            supImprimeLinha(strContador, "")
            strContador = "+-----------------------------------------------------------------------------------------------------------+"
            supImprimeLinha(strContador, "")
            strContador = "+-----------------------------------------------------------------------------------------------------------+"
            supImprimeLinha(strContador, "")
            strContador = "| Responsável pelo Visto                                      | Cargo                                       |"
            supImprimeLinha(strContador, "")
            strContador = "| " & Left(glbVistoNome & Space(59), 59) & " | " & Left(glbVistoCargo & Space(43), 43) & " |"
            supImprimeLinha(strContador, "")
            strContador = "+-----------------------------------------------------------------------------------------------------------+"
            supImprimeLinha(strContador, "")
            strContador = "| Matrícula                                 |Data             | Assinatura                                  |"
            supImprimeLinha(strContador, "")
            strContador = "| " & Left(glbVistoMatr & Space(41), 41) & " | " & Left(glbData & Space(15), 15) & " |                                             |"
            supImprimeLinha(strContador, "")
            strContador = "+-----------------------------------------------------------------------------------------------------------+"
            supImprimeLinha(strContador, "")
            strContador = " Deliberação TCE-RJ Nº 200/96 - Modelo 21"
            supImprimeLinha(strContador, "")

            ' Advances to the next storeroom; the loop ends at EOF or when a cancel closes the
            ' recordset.
            snpAlmoxarifado.MoveNext()
        Loop

        ' Errors are ignored while closing because snpAlmoxarifado may already be closed by a
        ' cancel inside the loop.
        On Error Resume Next
        snpAlmoxarifado.Close()
        snpMaterial.Close()
        On Error GoTo 0

        ' The report is finalized and the form cleared even when the loop ended through a cancel.
        supFinalizaRelatorio(Nothing)

        supLimpaForm((Form))

    End Sub

    ''' <summary>
    ''' Restores the defaults: consumption material, both filters enabled and empty, and the current
    ''' month from day 01 to the day from fugUltimoDiaMes, with day and month zero-padded (e.g.
    ''' 01/03/2024).
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()

        Try

            mskcdAlmoxarifado.Enabled = True
            OptMatConsumo.Value = True
            mskUnidadeGestora.Enabled = True

            mskdtInicial.Text = "01/" & Month(Now).ToString("00") & "/" & Year(Now)
            mskdtFim.Text = fugUltimoDiaMes(Month(Now), Year(Now)).ToString("00") & "/" & Month(Now).ToString("00") & "/" & Year(Now)

            mskcdAlmoxarifado.Clear()
            mskcdAlmoxarifado.Description = ""
            mskUnidadeGestora.Clear()
            mskUnidadeGestora.Description = ""
            OptMatConsumo.Value = True
            OptMatPermanente.Value = False
            supVoltaCampo(mskdtInicial)

        Catch ex As Exception
            supTrataErro(Err, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Prepares the form's appearance and help, clears it, and applies button permissions.
    ''' </summary>
    Public Sub Form_Load()

        On Error GoTo Trata_Erro

        supTornaLabelTransparente(Form)
        supCentralizaForm(Form)
        funMudaHelp(Form)

        ' The flag lets Form_Paint clear the form once more after the first paint.
        glfPrimeiraVez = True
        supLimpaForm(Form)

        supAtribuiPermissaoBotoes(Form)

        Exit Sub

Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub

    ''' <summary>
    ''' Month names are padded to nine characters so the header line keeps the same width for every
    ''' month; a value outside 1 to 12 matches no case and the function returns Nothing.
    ''' </summary>
    Private Function funMes(ByVal pMes As Short) As String
        Try
            Select Case Val(pMes)
                Case 1 : Return "Janeiro  "
                Case 2 : Return "Fevereiro"
                Case 3 : Return "Março    "
                Case 4 : Return "Abril    "
                Case 5 : Return "Maio     "
                Case 6 : Return "Junho    "
                Case 7 : Return "Julho    "
                Case 8 : Return "Agosto   "
                Case 9 : Return "Setembro "
                Case 10 : Return "Outubro  "
                Case 11 : Return "Novembro "
                Case 12 : Return "Dezembro "
            End Select
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    ''' <summary>
    ''' Validates the storeroom code only after both dates are valid; empty means all storerooms,
    ''' and a typed code must exist, belong to the typed managing unit, and be permitted for the
    ''' user.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_Leave()
        Dim strMSG As String = ""

        Try

            If supValidaCampo(mskdtInicial) = False Then Exit Sub
            If supValidaCampo(mskdtFim) = False Then Exit Sub

            If supValidaCampo(mskcdAlmoxarifado) = False Then Exit Sub

            If String.IsNullOrEmpty(mskcdAlmoxarifado.Text) Or mskcdAlmoxarifado.Text = "0" Then
                mskcdAlmoxarifado.Clear()
                mskcdAlmoxarifado.Description = "Todos"
                Exit Sub
            End If

            If supCampoPreenchido(mskcdAlmoxarifado) = False Then Exit Sub

            ' An empty description returned by the lookup is taken to mean the code is not
            ' registered.
            mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)

            If mskcdAlmoxarifado.Description = "" Then
                supSMsgBox("Código do Almoxarifado não cadastrado.", vbExclamation + vbOK)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If

            ' The storeroom-to-unit check runs only when a managing unit has been typed; strMSG
            ' receives the refusal text.
            If Not mskUnidadeGestora.Text = "" Then
                If fugValidaAlmoxarifadoPorUGInformada(mskcdAlmoxarifado.Text, mskUnidadeGestora.Text, strMSG) Then
                Else
                    supSMsgBox(strMSG, vbExclamation + vbOK)
                    supVoltaCampo(mskcdAlmoxarifado)
                    Exit Sub
                End If
            End If

            ' The permission check comes last, after the code is known to exist.
            If funPermissaoAlmoxarifado(mskcdAlmoxarifado.Text) = False Then
                supSMsgBox("M0002 - Acesso não permitido a este almoxarifado!", vbExclamation + vbOK)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Consumption material re-enables both filters and resets them to all storerooms and all
    ''' units.
    ''' </summary>
    Public Sub OptMatConsumo_Click()
        If OptMatConsumo.Value = True Then
            mskcdAlmoxarifado.Clear()
            mskcdAlmoxarifado.Description = "Todos"
            mskcdAlmoxarifado.Enabled = True
            mskUnidadeGestora.Enabled = True
            mskUnidadeGestora.Description = "Todas"
        End If
    End Sub

    ''' <summary>
    ''' Permanent material uses only storeroom 0 in the queries, so both filters are cleared and
    ''' disabled.
    ''' </summary>
    Public Sub OptMatPermanente_Click()
        If OptMatPermanente.Value = True Then
            mskcdAlmoxarifado.Clear()
            mskcdAlmoxarifado.Enabled = False
            mskUnidadeGestora.Clear()
            mskUnidadeGestora.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Recalculates movements after checking storeroom block dates and the accounting integration.
    ''' It creates the error table if needed, runs the stored routine, writes error messages to
    ''' Calculo.log and other messages to Estatis.log, then reports the outcome. Any runtime error
    ''' rolls back and clears the form.
    ''' </summary>
    Private Sub subExecutaRecalculo()

        ' This local recordset shadows the class field, so the storeroom list opened for printing
        ' is left untouched.
        Dim snpAlmoxarifado As DAORecordset
        Dim objProgresso As clsProgresso
        Dim strPathCalc As String
        Dim strPathEst As String

        On Error GoTo Trata_Erro

        objProgresso = New clsProgresso

        strPathCalc = Path.Combine(supCaminhoAplicacao, "Calculo.log")
        strPathEst = Path.Combine(supCaminhoAplicacao, "Estatis.log")

        glbSQL = "SELECT * FROM Almoxarifado"
        ' A typed storeroom limits the check to that one; otherwise every storeroom the user is
        ' permitted on is checked.
        If Not mskcdAlmoxarifado.Text = "" Then
            glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & CInt(mskcdAlmoxarifado.Text)
        Else
            glbSQL = glbSQL & " WHERE cdAlmoxarifado IN"
            glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado"
            glbSQL = glbSQL & " WHERE cdUsuario = " & glbCdUsuario & ")"
        End If

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.ForwardOnly, glbPlataforma, snpAlmoxarifado) Then Exit Sub

        Do While Not snpAlmoxarifado.EOF
            ' Storerooms with a block date are checked against the start date, or against their
            ' own block date when the start field is empty. A single failing check aborts the
            ' whole recalculation.
            If Not IsNull(snpAlmoxarifado!dtBloqueio) Then
                If Not funVerificaDtBloqueio(snpAlmoxarifado!cdAlmoxarifado.Value, CDate6(If(String.IsNullOrEmpty(mskdtInicial.Text), snpAlmoxarifado!dtBloqueio.Value, mskdtInicial.FormattedText)), True) Then
                    snpAlmoxarifado.Close()

                    Exit Sub
                End If
            End If

            snpAlmoxarifado.MoveNext()
        Loop
        snpAlmoxarifado.Close()

        ' While the integration is active the recalculation is refused and the form is cleared.
        If funNBCaspAtivoSemExercicio() Then
            supSMsgBox("Atenção! Não é permitida a realização do recálculo de movimento enquanto a integração com a contabilidade estiver Ativa. " & vbNewLine _
                       & vbNewLine & "Caso seja necessário realizar o recálculo, a integração deverá ser desativada e os ajustes decorrentes do recálculo deverão " & String.Format("ser realizados manualmente no {0}.", "GOVBR CP"), vbExclamation)
            supLimpaForm((Form))

            Exit Sub

        End If

        With objProgresso
            .Mensagem(1) = "Recálculo de Movimento"
            .Mensagem(2) = ""
            .Mensagem(3) = "Aguarde..."
            .Mensagem(4) = ""
            .TipoImagem = enuImagemProgresso.Energia
            ' The progress window has no cancel button, so the recalculation runs to completion or
            ' until an error.
            .BotaoCancela = False
            .MostraJanela()

        End With

        ' A catalog check on SYSOBJECTS creates MENSAGEMERRO only when it is missing; the messages
        ' are read from it after the run.
        glbSQL = "IF NOT EXISTS (SELECT NAME FROM SYSOBJECTS WHERE NAME = 'MENSAGEMERRO' AND TYPE = 'U')"
        glbSQL &= " CREATE TABLE [DBO].[MENSAGEMERRO] (DSFUNCAO  CHAR(20) NOT NULL, TPMENSAGEM CHAR(10) NOT NULL, DSMENSAGEM VARCHAR(1000) NULL)"
        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.Dynaset, glbPlataforma) Then Exit Sub

        ' fun_RecriaStore must succeed before the routine runs; on failure the progress window is
        ' hidden and the method stops.
        glbErro = fun_RecriaStore
        If glbErro = False Then
            objProgresso.EscondeJanela()
            objProgresso = Nothing
            supSMsgBox("Ocorreu um erro na criação das rotinas de recálculo.", 10)
            Exit Sub
        End If

        ' The old Calculo.log is deleted so that the Append below holds only this run's errors;
        ' Estatis.log is opened for Output, which overwrites it.
        If Not String.IsNullOrEmpty(Dir6(strPathCalc, FileAttribute.Normal)) Then
            Kill(strPathCalc)
        End If
        ' Runs the recalculation for the typed storeroom code (empty means no single storeroom)
        ' starting from the start date.
        subOtimizado(mskcdAlmoxarifado.Text, CStr(0), CStr(CDate6(mskdtInicial.Text)), "", "", False, CStr(0))

        ' If the log write fails, the method stops here and the progress window is not hidden.
        If supLogAtualizacao("STORED PROCEDURE", "EXECUÇÃO DO RECALCULO DE MOVIMENTO" & " - " & "cdAlmoxarifado" & ":" & mskcdAlmoxarifado.Text & ";" & _
                                                                    "dtMovimento" & ":" & mskdtFim.Text & ";") = False Then
            Exit Sub
        End If

        ' Messages of type 'Erro' from the recalculation go to Calculo.log, all other types to
        ' Estatis.log.
        glbSQL = "SELECT * FROM MensagemErro WHERE dsFuncao = 'Recalculo' AND tpMensagem = 'Erro'"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.ForwardOnly, glbPlataforma) Then Exit Sub

        FileOpen6(1, strPathCalc, OpenMode.Append, OpenAccess.Default, OpenShare.Default, -1)
        Do While Not glbSnapShot.EOF
            FilePrintLine6(1, glbSnapShot("dsMensagem").Value)
            glbSnapShot.MoveNext()
        Loop
        FileClose6(1)
        glbSnapShot.Close()

        glbSQL = "SELECT * FROM MensagemErro WHERE dsFuncao = 'Recalculo' AND tpMensagem <> 'Erro'"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.ForwardOnly, glbPlataforma) Then Exit Sub

        FileOpen6(1, strPathEst, OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)
        Do While Not glbSnapShot.EOF
            FilePrintLine6(1, glbSnapShot("dsMensagem").Value)
            glbSnapShot.MoveNext()
        Loop
        FileClose6(1)
        glbSnapShot.Close()

        objProgresso.EscondeJanela()
        objProgresso = Nothing

        If Not String.IsNullOrEmpty(Dir6(strPathCalc, FileAttribute.Normal)) Then
            ' A non-empty Calculo.log means errors were written, and the user is offered to open
            ' it; otherwise only completion is reported.
            If FileLen(strPathCalc) > 0 Then
                glbSQL = "Ocorreram Erro(s) no Recálculo do Movimento." & Chr(13) & Chr(13) & "Verificar o arquivo CALCULO.LOG, para fazer os devidos acertos."
                glbSQL = glbSQL & Chr(13) & Chr(13) & "As estatísticas de processamento estão gravadas no arquivo Estatis.log"
                glbSQL = glbSQL & Chr(13) & Chr(13) & " Deseja abrir o arquivo Calculo.log ?"

                If supFMsgBox(glbSQL, vbQuestion + vbYesNo, 0) = vbYes Then
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
                    Call supAbreArquivo(Nothing, strPathCalc)
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                End If
            Else
                glbSQL = "Término do recálculo."
                glbSQL = glbSQL & Chr(13) & Chr(13) & "As estatísticas de processamento estão gravadas no arquivo Estatis.log"

                supSMsgBox(glbSQL, vbInformation)
            End If
        Else
            glbSQL = "Término do recálculo."
            glbSQL = glbSQL & Chr(13) & Chr(13) & "As estatísticas de processamento estão gravadas no arquivo Estatis.log"

            supSMsgBox(glbSQL, vbInformation)
        End If

        ' Outside the desktop environment the statistics file is opened for the user.
        If Not supAmbienteDesktop() Then
            supAbreArquivo(Me.Form, strPathEst)
        End If

        ' Sets inAtualizouMovimento8Decimais to -1 only after a full run: no storeroom typed (Val
        ' of empty or "0" is 0) and an empty start date, and only if the flag was not already -1.
        If funLeParametro("inAtualizouMovimento8Decimais") <> "-1" And Val(mskcdAlmoxarifado.Text) = 0 And String.IsNullOrEmpty(mskdtInicial.Text) Then
            If Not funGravaParametro("inAtualizouMovimento8Decimais", CStr(-1)) Then
                supSMsgBox("Não foi possível gravar o parâmetro 'inAtualizouMovimento8Decimais'.", vbInformation)
            End If
        End If

        Exit Sub

' Any runtime error shows its number and translated text, then calls supRollback and clears the
' form.
Trata_Erro:

        supSMsgBox("Ocorreu um erro ao executar a rotina de recálculo dos movimentos." & vbCr & Err.Number & " - " & supRetornaErroTraduzido(Err, False), vbCritical)
        supRollback()
        supLimpaForm(Form)

    End Sub

End Class
