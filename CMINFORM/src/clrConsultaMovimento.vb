' Runs a filtered query over stock movements (originals, reversals or both) and lists the results
' in a virtual grid with tooltips and a printable report. The filter fields are checked as the
' user leaves each one. sbbButtonBar_Consulta builds one SQL statement in glbSQL by calling
' subMontaConsulta up to three times, joined with UNION, using the operation-code list from
' funValidaOperacoesSelecionadas. It then copies each result row into the in-memory container
' glfMovimento. The grid's Fetch event, the tooltip routines and sbbButtonBar_Imprime all read
' from that container rather than from the database, so they show whatever the last successful
' query loaded.
Imports SULibrary
Imports SULibrary.clsContainer
Imports SULibrary.clsConfiguracaoRelatorio
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SULibrary.modSUPRINT
Imports SUControls
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6VariantMethods
Imports VisualBasic6_Support
Imports [AS].Comum.modXLIB
Imports [AS].Comum.modPROCURA
Imports CM.Comum
Imports CM.Comum.modCMLIB

Public Class clrConsultaMovimento
    Inherits SUControlador

    ''' <summary>
    ''' Entry and exit group checkboxes and their sub-options; funValidaOperacoesSelecionadas turns
    ''' the sub-options into operation codes, and the two group boxes only set or clear their
    ''' children.
    ''' </summary>
    Public WithEvents chkEntradas As ISUCheckBox
    Public WithEvents chkImplantacaoSaldo As ISUCheckBox
    Public WithEvents chkNota As ISUCheckBox
    Public WithEvents chkDevRequisicao As ISUCheckBox
    Public WithEvents chkTransferenciaEntrada As ISUCheckBox
    Public WithEvents chkAcertoEntrada As ISUCheckBox
    Public WithEvents chkSaidas As ISUCheckBox
    Public WithEvents chkBaixaInserviveis As ISUCheckBox
    Public WithEvents chkAplicacaoImediata As ISUCheckBox
    Public WithEvents chkDevNota As ISUCheckBox
    Public WithEvents chkRequisicao As ISUCheckBox
    Public WithEvents chkTransferenciaSaida As ISUCheckBox
    Public WithEvents chkAcertoSaida As ISUCheckBox
    Public WithEvents mskNrLancamento As ISUMask
    Public WithEvents trgMovimentos As ISUGrid
    Public WithEvents mskUnidadeGestora As ISUMask
    Public WithEvents mskCdAlmoxarifado As ISUMask
    Public WithEvents mskcdProduto As ISUMask
    Public WithEvents mskcdClasseReduzido As ISUMask
    Public WithEvents mskPeriodoInicial As ISUMask
    Public WithEvents mskPeriodoFinal As ISUMask
    Public WithEvents sbbButtonBar As ISUButtonBar
    Public WithEvents chkOriginais As ISUCheckBox
    Public WithEvents chkEstornados As ISUCheckBox


    ''' <summary>
    ''' Holds the text of a rejection from fugValidaAlmoxarifadoPorUGInformada, which receives it as
    ''' an argument and shows it when the almoxarifado does not belong to the typed UG.
    ''' </summary>
    Private glfMensagem As String = ""
    ''' <summary>
    ''' Set in Form_Load so that only the first Form_Paint clears the form; every later paint leaves
    ''' the filters alone.
    ''' </summary>
    Private glfPrimeiraVez As Boolean
    ''' <summary>
    ''' Only read in sbbButtonBar_Limpa, where False keeps the typed launch number instead of
    ''' clearing it. Callers set it False just around supLimpaForm and back to True at once, so any
    ''' other clear still empties the number.
    ''' </summary>
    Private glfLimpaLancamento As Boolean
    ''' <summary>
    ''' Comma-separated operation codes, for example "1,7". It must be filled before
    ''' subMontaConsulta runs, because that method puts it directly inside the SQL IN (...) clause.
    ''' </summary>
    Private glfOperacoes As String = ""

    ''' <summary>
    ''' In-memory result set shared by the query, the grid, the tooltips and the printout; its
    ''' fields are declared once in Form_Load, and each query replaces its rows.
    ''' </summary>
    Private glfMovimento As New clsContainer

    ''' <summary>
    ''' Upper limit on the rows a query may load; sbbButtonBar_Consulta refuses a larger result
    ''' instead of filling the grid.
    ''' </summary>
    Const ConstMaxRegistrosGrid As Short = 10000

    ''' <summary>
    ''' These captions act as the container's field keys, so AddField, FieldByName and the grid
    ''' column mapping must all use these same constants.
    ''' </summary>
    Const NR_LANCAMENTO As String = "Numero de Lançamento"
    Const CD_UNIDADEGESTORA As String = "Código da Unidade Gestora"
    Const CD_ALMOXARIFADO As String = "Código do Almoxarifado"
    Const DT_MOVIMENTO As String = "Data de Movimento"
    Const CD_FORNECEDOR As String = "Código do Fornecedor"
    Const DS_FORNECEDOR As String = "Descrição do Fornecedor"
    Const NR_DOCUMENTO As String = "Número do Documento"
    Const DS_OPERACAO As String = "Descrição da Operação"
    Const QTD_ITENS As String = "Quantidade de Itens"
    Const VL_UNITARIO As String = "Valor Unitário"
    Const VL_MOVIMENTO As String = "Valor do Movimento"
    Const DS_HISTORICO As String = "Descrição do Histórico"
    Const CD_MATERIAL As String = "Código do Material"

    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' Sets all five entry sub-options to match the group box; any value other than 1 clears them.
    ''' </summary>
    Public Sub chkEntradas_Click() Handles chkEntradas.Click
        If chkEntradas.Value = 1 Then
            chkImplantacaoSaldo.Value = 1
            chkNota.Value = 1
            chkDevRequisicao.Value = 1
            chkTransferenciaEntrada.Value = 1
            chkAcertoEntrada.Value = 1
        Else
            chkImplantacaoSaldo.Value = 0
            chkNota.Value = 0
            chkDevRequisicao.Value = 0
            chkTransferenciaEntrada.Value = 0
            chkAcertoEntrada.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' Sets all six exit sub-options to match the group box, the same way chkEntradas_Click does
    ''' for entries.
    ''' </summary>
    Public Sub chkSaidas_Click() Handles chkSaidas.Click
        If chkSaidas.Value = 1 Then
            chkBaixaInserviveis.Value = 1
            chkAplicacaoImediata.Value = 1
            chkDevNota.Value = 1
            chkRequisicao.Value = 1
            chkTransferenciaSaida.Value = 1
            chkAcertoSaida.Value = 1
        Else
            chkBaixaInserviveis.Value = 0
            chkAplicacaoImediata.Value = 0
            chkDevNota.Value = 0
            chkRequisicao.Value = 0
            chkTransferenciaSaida.Value = 0
            chkAcertoSaida.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' Declares the container fields before any query can run, because later code reads and writes
    ''' them only by name.
    ''' </summary>
    Public Sub Form_Load()
        Try

            Call funMudaHelp(Form)

            ' The declared types decide which accessor each field uses later, such as AsCurrency
            ' for the three value columns and AsDate for the movement date.
            glfMovimento.AddField(NR_LANCAMENTO, enuContainerDataType.supInteger)
            glfMovimento.AddField(CD_UNIDADEGESTORA, enuContainerDataType.supString)
            glfMovimento.AddField(CD_ALMOXARIFADO, enuContainerDataType.supInteger)
            glfMovimento.AddField(DT_MOVIMENTO, enuContainerDataType.supDate)
            glfMovimento.AddField(CD_FORNECEDOR, enuContainerDataType.supInteger)
            glfMovimento.AddField(DS_FORNECEDOR, enuContainerDataType.supString)
            glfMovimento.AddField(NR_DOCUMENTO, enuContainerDataType.supString)
            glfMovimento.AddField(DS_OPERACAO, enuContainerDataType.supString)
            glfMovimento.AddField(QTD_ITENS, enuContainerDataType.supCurrency)
            glfMovimento.AddField(VL_UNITARIO, enuContainerDataType.supCurrency)
            glfMovimento.AddField(VL_MOVIMENTO, enuContainerDataType.supCurrency)
            glfMovimento.AddField(DS_HISTORICO, enuContainerDataType.supString)
            glfMovimento.AddField(CD_MATERIAL, enuContainerDataType.supInteger)

            Call supCentralizaForm(Form)
            Call supTornaLabelTransparente(Form)
            Call supAtribuiPermissaoBotoes(Form)

            ' Leaves the actual clearing to the first paint, after the form is on screen.
            glfPrimeiraVez = True

        Catch excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' The flag is cleared before supLimpaForm, so a repaint triggered during the clear does not
    ''' clear the form a second time.
    ''' </summary>
    Public Sub Form_Paint()
        If glfPrimeiraVez Then
            glfPrimeiraVez = False
            ' True here means the first clear also empties the launch-number field.
            glfLimpaLancamento = True
            Call supLimpaForm(Form)
        End If

    End Sub


    ''' <summary>
    ''' Typing a launch number and leaving the field runs a query at once, using that number as the
    ''' only filter.
    ''' </summary>
    Public Sub mskNrLancamento_Leave()

        Try

            ' Moving into the results grid does not start a new query, so clicking a row does not
            ' reload the data.
            If Form.ActiveControl6 Is trgMovimentos Then _
                Exit Sub

            ' Clears the other filters while keeping the number, then queries. The query repeats
            ' this same clear, so leftover filters never narrow a lookup by number.
            If mskNrLancamento.Text <> "" Then
                glfLimpaLancamento = False
                Call supLimpaForm(Form)
                glfLimpaLancamento = True
                Call sbbButtonBar_Consulta()
            End If

        Catch excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub mskUnidadeGestora_Leave()
        Try

            If supValidaCampo(mskUnidadeGestora) Then

                If mskUnidadeGestora.Text <> "" Then

                    ' If the user lacks permission for this UG, focus goes back to the field and
                    ' the description is not filled.
                    If Not modCMUG.fugValidaPermissaoUG(glbCdUsuario, Trim(mskUnidadeGestora.Text), True) Then Call supVoltaCampo(mskUnidadeGestora) : Exit Sub

                    mskUnidadeGestora.Description = modCMUG.FunRetornaDsUnidadeGestora(mskUnidadeGestora.Text)
                Else
                    mskUnidadeGestora.Description = "Todos"
                End If
                mskUnidadeGestora.Enabled = False

            End If

        Catch excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Opens lookup 16 and copies the chosen code into the field.
    ''' </summary>
    Public Sub mskCdAlmoxarifado_ButtonClick()
        Try

            ' Passes the current UG text to the lookup through the shared glbCondicaoSQL.
            glbCondicaoSQL = Trim(mskUnidadeGestora.Text)
            Call funConsultaTabela(16, "", False)

            If glbItemSelect <> "" Then
                mskCdAlmoxarifado.Text = glbItemSelect
                glbItemSelect = Null6
                ' Tabbing out of the field makes its Leave handler validate the chosen code.
                ' glbItemSelect is reset first so the value does not carry over to the next
                ' lookup.
                SendKeys("{TAB}", False)
            End If

        Catch excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' An empty field means all almoxarifados. Otherwise the code must exist, belong to the typed
    ''' UG when that check applies, and be allowed for the current user.
    ''' </summary>
    Public Sub mskCdAlmoxarifado_Leave()
        Try
            ' Lets pending UI events finish before validating, so the text is final when it is
            ' read.
            DoEvents6()
            If Not supValidaCampo(mskCdAlmoxarifado) Then Exit Sub

            If String.IsNullOrEmpty(mskCdAlmoxarifado.Text) Then
                mskCdAlmoxarifado.Description = "Todos"
                Exit Sub
            End If

            glfMensagem = ""

            ' This is a string comparison, so a UG such as "0012" sorts below "9990" and goes
            ' through the UG-specific check. A UG at or above "9990", or an empty UG, only needs
            ' the almoxarifado to exist.
            If ((mskUnidadeGestora.Text <> "") And (mskUnidadeGestora.Text < "9990")) Then

                If Not modCMUG.fugValidaAlmoxarifadoPorUGInformada(mskCdAlmoxarifado.Text, mskUnidadeGestora.Text, glfMensagem) Then

                    supSMsgBox(glfMensagem, vbExclamation)
                    supVoltaCampo(mskCdAlmoxarifado)
                    Exit Sub
                Else
                    mskCdAlmoxarifado.Description = funProcuraDsAlmoxarifado(mskCdAlmoxarifado.Text)
                End If
            Else

                mskCdAlmoxarifado.Description = funProcuraDsAlmoxarifado(mskCdAlmoxarifado.Text)

                If mskCdAlmoxarifado.Description = "" Then

                    supSMsgBox("Almoxarifado não cadastrado.", vbExclamation)
                    supVoltaCampo(mskCdAlmoxarifado)
                    Exit Sub

                End If
            End If

            ' The permission check runs after both existence paths. A code that exists but is not
            ' allowed still sends focus back to the field.
            If Not funPermissaoAlmoxarifado(mskCdAlmoxarifado.Text) Then
                supSMsgBox("M0002 - Acesso não permitido a este almoxarifado!", vbExclamation)
                supVoltaCampo(mskCdAlmoxarifado)
            End If

        Catch excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Opens lookup 12 for products, copies the choice into the field and tabs on so
    ''' mskcdProduto_Leave validates it.
    ''' </summary>
    Public Sub mskcdProduto_ButtonClick()
        Try
            Call funConsultaTabela(12, "", False)

            If glbItemSelect <> "" Then
                mskcdProduto.Text = glbItemSelect
                glbItemSelect = Null6
                SendKeys("{TAB}", False)
            End If


        Catch excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' An empty field, or one whose Val is 0 such as "000", means all products. Otherwise the
    ''' product must exist and funProcuraTpMaterial must return 1 for it, or focus goes back to the
    ''' field.
    ''' </summary>
    Public Sub mskcdProduto_Leave()
        Try
            If Not supValidaCampo(mskcdProduto) Then Exit Sub

            If String.IsNullOrEmpty(mskcdProduto.Text) Or Val(mskcdProduto.Text) = 0 Then
                mskcdProduto.Description = "Todos"
                Exit Sub
            End If

            mskcdProduto.Description = funProcuraDaProduto(mskcdProduto.Text, 1, 0)

            If mskcdProduto.Description = "" Then
                supSMsgBox("Produto não cadastrado.", vbExclamation)
                supVoltaCampo(mskcdProduto)
                Exit Sub

            ElseIf funProcuraTpMaterial(mskcdProduto.Text) <> 1 Then
                supSMsgBox("Produto não é material de consumo.", vbExclamation)
                supVoltaCampo(mskcdProduto)
                Exit Sub
            End If

        Catch excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub


    ''' <summary>
    ''' Opens lookup 6 for classifications and copies the choice into the field; tabbing on runs
    ''' mskcdClasseReduzido_Leave.
    ''' </summary>
    Public Sub mskcdClasseReduzido_ButtonClick()
        Try
            Call funConsultaTabela(6, "", False)

            If glbItemSelect <> "" Then
                mskcdClasseReduzido.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If

        Catch excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the reduced class code in Classificacao and shows its description; an empty field
    ''' means all classes.
    ''' </summary>
    Public Sub mskcdClasseReduzido_Leave()
        Dim rsClassificacao As DAORecordset

        Try

            If Not supValidaCampo(mskcdClasseReduzido) Then Exit Sub
            If String.IsNullOrEmpty(mskcdClasseReduzido.Text) Then
                mskcdClasseReduzido.Description = "Todos"
                Exit Sub
            End If
            If Not supCampoPreenchido(mskcdClasseReduzido) Then Exit Sub

            glbSQL = "SELECT * FROM Classificacao "
            ' Val turns the mask text into a number before it goes into the SQL, so only digits
            ' reach the WHERE clause.
            glbSQL &= " WHERE cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)

            If Not supCreateRecordset(glbSQL, 0, _
                              glbDatabase, _
                              glbDataBaseODBC, _
                              TipoRecordset.supForwardOnly, _
                              glbPlataforma, _
                              rsClassificacao) Then
                supVoltaCampo(mskcdClasseReduzido)
                Exit Sub

            Else
                ' An empty forward-only recordset means the code does not exist.
                If rsClassificacao.EOF Then
                    supSMsgBox("Classificação não cadastrada!", vbExclamation)
                    supVoltaCampo(mskcdClasseReduzido)
                    Exit Sub
                Else
                    mskcdClasseReduzido.Description = rsClassificacao("dsClassificacao").Value
                End If
                rsClassificacao.Close()

            End If

        Catch excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Rejects an initial date later than today or later than a filled final date. An empty field
    ''' is accepted and means the period has no lower bound.
    ''' </summary>
    Public Sub mskPeriodoInicial_Leave()

        Dim dtDate As Date
        On Error GoTo Trata_Erro

        If Not supValidaCampo(mskPeriodoInicial) Then Exit Sub

        If String.IsNullOrEmpty(mskPeriodoInicial.Text) Then Exit Sub
        If Not supValidaData(mskPeriodoInicial, dtDate) Then Exit Sub

        ' DateDiff in days from the typed date to today is negative when the typed date is in the
        ' future; for example, a date two days after today gives -2 and is rejected.
        If DateDiff6("d", mskPeriodoInicial.Text, CDate6(Now), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
            supSMsgBox("Data inicial não pode ser maior que a data atual.", vbExclamation)
            supVoltaCampo(mskPeriodoInicial)
        End If

        ' Only compares against the final date when it is filled. Each date handler checks the
        ' pair, so the order in which the user fills them does not matter.
        If mskPeriodoFinal.Text <> "" Then

            If DateDiff6("d", mskPeriodoInicial.Text, mskPeriodoFinal.Text, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                supSMsgBox("Data inicial não pode ser maior que data final!", vbExclamation)
                supVoltaCampo(mskPeriodoInicial)
            End If

        End If

        Exit Sub

Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume

    End Sub

    ''' <summary>
    ''' Same checks as mskPeriodoInicial_Leave, run from the final-date field. An empty field leaves
    ''' the period without an upper bound.
    ''' </summary>
    Public Sub mskPeriodoFinal_Leave()
        Dim dtDate As Date
        Try
            If Not supValidaCampo(mskPeriodoFinal) Then Exit Sub

            If String.IsNullOrEmpty(mskPeriodoFinal.Text) Then Exit Sub
            If Not supValidaData(mskPeriodoFinal, dtDate) Then Exit Sub

            ' A final date one day after today gives -1 and is rejected.
            If DateDiff6("d", mskPeriodoFinal.Text, CDate6(Now), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                supSMsgBox("Data final não pode ser maior que a data atual.", vbExclamation)
                supVoltaCampo(mskPeriodoFinal)
            End If

            If mskPeriodoInicial.Text <> "" Then
                If DateDiff6("d", mskPeriodoInicial.Text, mskPeriodoFinal.Text, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                    supSMsgBox("Data inicial não pode ser maior que data final!", vbExclamation)
                    supVoltaCampo(mskPeriodoFinal)
                End If
            End If

        Catch excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the filters, builds the UNION query, loads the rows into glfMovimento and sizes the
    ''' grid. Print becomes available only when rows were loaded.
    ''' </summary>
    Public Sub sbbButtonBar_Consulta()
        On Error GoTo Trata_Erro
        Dim rsMovimento As DAORecordset

        ' With a launch number filled, every other filter is cleared first, so the number decides
        ' the result alone.
        If mskNrLancamento.Text <> "" Then
            glfLimpaLancamento = False
            Call supLimpaForm(Form)
            glfLimpaLancamento = True
        End If

        ' Builds the operation list before any SQL, since subMontaConsulta writes it into every
        ' SELECT.
        glfOperacoes = ""
        glfOperacoes = funValidaOperacoesSelecionadas()

        If glfOperacoes = "" Then
            supSMsgBox("Deve ser selecionado pelo menos um tipo de operação.", vbExclamation)
            supVoltaCampo(chkEntradas)
            Exit Sub
        End If

        ' At least one of originals or reversals must be chosen, or there would be no SELECT to
        ' run.
        If chkOriginais.Value = 0 And chkEstornados.Value = 0 Then
            supSMsgBox("Deve ser selecionado pelo menos uma opção de movimento para consulta, sendo Originais, Estornados ou ambos.", vbExclamation)
            supVoltaCampo(chkOriginais)
            Exit Sub
        End If

        glbSQL = ""

        ' glbSQL was reset just above; each subMontaConsulta call appends one SELECT to it, and
        ' UNION is appended between them.
        If chkOriginais.Value = 1 Then

            Call subMontaConsulta(mskNrLancamento.Text,
                                  mskUnidadeGestora.Text,
                                  mskCdAlmoxarifado.Text,
                                  mskcdClasseReduzido.Text,
                                  mskcdProduto.Text,
                                  mskPeriodoInicial.Text,
                                  mskPeriodoFinal.Text,
                                  "ORIGINAL")

            ' UNION only goes in when a reversal SELECT will follow, so an originals-only query is
            ' a single SELECT.
            If chkEstornados.Value = 1 Then glbSQL &= "UNION"

        End If

        ' Reversals add two SELECTs over MOVIMENTOESTORNO: the reversal itself, dated by dtEstorno
        ' with inEstorno -1, and the reversed original, dated by dtMovimento with inEstorno -2.
        If chkEstornados.Value = 1 Then

            Call subMontaConsulta(mskNrLancamento.Text,
                                 mskUnidadeGestora.Text,
                                  mskCdAlmoxarifado.Text,
                                  mskcdClasseReduzido.Text,
                                  mskcdProduto.Text,
                                  mskPeriodoInicial.Text,
                                  mskPeriodoFinal.Text,
                                  "ESTORNO")

            ' These UNIONs have no ALL, so identical rows from the SELECTs collapse into one.
            glbSQL &= "UNION"

            Call subMontaConsulta(mskNrLancamento.Text,
                                  mskUnidadeGestora.Text,
                                  mskCdAlmoxarifado.Text,
                                  mskcdClasseReduzido.Text,
                                  mskcdProduto.Text,
                                  mskPeriodoInicial.Text,
                                  mskPeriodoFinal.Text,
                                  "ORIGINAL_ESTORNO")

        End If

        ' A single ORDER BY covers the whole UNION. Within the same date and launch number,
        ' inEstorno sorts -2, then -1, then 0, so a reversed original comes before its reversal
        ' and before an original row.
        glbSQL &= " ORDER BY dtMovimento, MOVIMENTO.nrLancamento, inEstorno"

        If Not supCreateRecordset(glbSQL, 0, _
                              glbDatabase, _
                              glbDataBaseODBC, _
                              TipoRecordset.supForwardOnly, _
                              glbPlataforma, _
                              rsMovimento) Then Exit Sub

        ' An empty result also clears the form, so the grid does not show rows from an earlier
        ' query.
        If rsMovimento.EOF Then
            supSMsgBox("Não foram encontrados registros que atendam aos parâmetros informados", vbInformation)

            Call supLimpaForm(Form)

            Exit Sub
        ElseIf rsMovimento.RecordCount > ConstMaxRegistrosGrid Then
            supSMsgBox("A consulta retornou mais de " & ConstMaxRegistrosGrid & " registros, excedendo o valor suportado pelo componente. Utilize os filtros para refinar a busca.", vbExclamation)
            Exit Sub
        Else

            ' Print is enabled only on this path; sbbButtonBar_Imprime reads from glfMovimento,
            ' which the lines below refill.
            sbbButtonBar.Buttons("Imprime").Enabled = True
            glfMovimento.DeleteAll()

            While Not rsMovimento.EOF

                glfMovimento.Insert()

                glfMovimento.FieldByName(NR_LANCAMENTO).AsInteger = rsMovimento("nrLancamento").Value
                glfMovimento.FieldByName(CD_UNIDADEGESTORA).AsInteger = rsMovimento("cdUnidadeGestora").Value
                glfMovimento.FieldByName(CD_ALMOXARIFADO).AsInteger = rsMovimento("cdAlmoxarifado").Value
                glfMovimento.FieldByName(DT_MOVIMENTO).AsDate = rsMovimento("dtMovimento").Value
                glfMovimento.FieldByName(CD_MATERIAL).AsInteger = rsMovimento("cdMaterial").Value
                glfMovimento.FieldByName(CD_FORNECEDOR).AsInteger = rsMovimento("cdFornecedor").Value
                ' A movement without a supplier has no FORNECEDOR row in the LEFT JOIN, so NULL
                ' becomes an empty name.
                glfMovimento.FieldByName(DS_FORNECEDOR).AsString = If(IsNull(rsMovimento("nmFornecedor")), "", rsMovimento("nmFornecedor").Value)
                ' A single space in nrRecibo counts as no receipt, and the document number is
                ' used. With a receipt, requisitions still show nrDocumento and other operations
                ' show the receipt number.
                If rsMovimento("nrRecibo").Value <> " " Then
                    If Trim(funProcuradsOperacao(rsMovimento("cdOperacao").Value, rsMovimento("qtdItens").Value, 0)) = "Requisição" Then
                        glfMovimento.FieldByName(NR_DOCUMENTO).AsString = rsMovimento("nrDocumento").Value
                    Else
                        glfMovimento.FieldByName(NR_DOCUMENTO).AsString = rsMovimento("nrRecibo").Value
                    End If
                Else
                    glfMovimento.FieldByName(NR_DOCUMENTO).AsString = rsMovimento("nrDocumento").Value
                End If
                ' Uses the marker set by subMontaConsulta. Originals (0) and reversed originals
                ' (-2) show the plain operation name; reversals (-1) show "Estorno de" followed by
                ' the operation name.
                Select Case (rsMovimento("inEstorno").Value)
                    Case 0, -2
                        glfMovimento.FieldByName(DS_OPERACAO).AsString = funProcuradsOperacao(rsMovimento("cdOperacao").Value, rsMovimento("qtdItens").Value, 0)
                    Case -1
                        glfMovimento.FieldByName(DS_OPERACAO).AsString = "Estorno de " & funRetornaDsOperacao(rsMovimento("cdOperacao").Value, False)
                End Select
                glfMovimento.FieldByName(QTD_ITENS).AsCurrency = rsMovimento("qtdItens").Value
                glfMovimento.FieldByName(VL_UNITARIO).AsCurrency = rsMovimento("vlUnitario").Value
                glfMovimento.FieldByName(VL_MOVIMENTO).AsCurrency = rsMovimento("vlMovimento").Value
                glfMovimento.FieldByName(DS_HISTORICO).AsString = If(IsNull(rsMovimento("dsMotivo")), "", rsMovimento("dsMotivo").Value)

                rsMovimento.MoveNext()

            End While

            rsMovimento.Close()

            ' The grid holds no data itself; setting Rows makes it request each cell through
            ' trgMovimentos_Fetch.
            trgMovimentos.Rows = glfMovimento.Count
            trgMovimentos.Refresh(0)

            ' After a lookup by number, focus goes back to that field so the next number can be
            ' typed at once.
            If mskNrLancamento.Text <> "" Then
                Call supVoltaCampo(mskNrLancamento)
            End If


        End If


        Exit Sub


Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume

    End Sub

    ''' <summary>
    ''' Appends one SELECT to glbSQL, shaped by parTpConsulta: "ORIGINAL" reads MOVIMENTO, "ESTORNO"
    ''' and "ORIGINAL_ESTORNO" read MOVIMENTOESTORNO. Every variant returns the same columns in the
    ''' same order, which the UNION needs. Empty filter arguments add no condition.
    ''' </summary>
    Private Sub subMontaConsulta(ByVal parNrLancamento As String, ByVal parUG As String, ByVal parcdAlmoxarifado As String, ByVal parCdClasseReduzido As String, _
                                 ByVal parcdMaterial As String, ByVal parDtInicial As String, ByVal parDtFinal As String, ByVal parTpConsulta As String)
        ' Pads the UG code to four digits; for example 12 becomes "0012".
        glbSQL &= " SELECT (RIGHT('0000' + CAST(Almoxarifado.cdUnidadeGestora as VARCHAR(4)),4)) AS cdUnidadeGestora,"
        glbSQL &= " MOVIMENTO.cdAlmoxarifado,"
        glbSQL &= " MOVIMENTO.nrLancamento, "
        glbSQL &= " MOVIMENTO.cdFornecedor, "
        glbSQL &= " FORNECEDOR.nmFornecedor, "
        glbSQL &= " PRODUTO.cdMaterial,"
        glbSQL &= " MOVIMENTO.cdOperacao,"
        ' Reversal rows report their reversal date and justification under the shared column names
        ' dtMovimento and dsMotivo, so the reading loop handles all three kinds alike.
        Select Case parTpConsulta
            Case "ORIGINAL", "ORIGINAL_ESTORNO"
                glbSQL &= " MOVIMENTO.dtMovimento AS dtMovimento, "
            Case "ESTORNO"
                glbSQL &= " MOVIMENTO.dtEstorno AS dtMovimento, "
        End Select
        Select Case parTpConsulta
            Case "ORIGINAL", "ORIGINAL_ESTORNO"
                glbSQL &= " MOTIVO.dsMotivo,"
            Case "ESTORNO"
                glbSQL &= " MOVIMENTO.dsJustificativaEstorno as dsMotivo,"
        End Select
        ' A constant marker column so the combined result can tell the three kinds of rows apart.
        Select Case parTpConsulta
            Case "ORIGINAL"
                glbSQL &= " 0 as inEstorno , "
            Case "ESTORNO"
                glbSQL &= " -1 as inEstorno , "
            Case "ORIGINAL_ESTORNO"
                glbSQL &= " -2 as inEstorno , "
        End Select
        ' For operation 7, the Nota code in funValidaOperacoesSelecionadas, the document becomes
        ' note number "/" series, for example "123/A". Other operations use nrDocumento.
        glbSQL &= " (CASE MOVIMENTO.cdOperacao"
        glbSQL &= "     WHEN 7 THEN MOVIMENTO.nrNota + '/' + MOVIMENTO.nrSerie"
        glbSQL &= "     ELSE MOVIMENTO.nrDocumento "
        glbSQL &= "     END) as nrDocumento, "
        glbSQL &= "   MOVIMENTO.NRRECIBO ,"
        ' Codes 0, 3, 6, 7 and 8 match the entry checkboxes in funValidaOperacoesSelecionadas, so
        ' entries take their quantity from qtdeEntrada and all other operations from qtdeSaida.
        glbSQL &= " (CASE MOVIMENTO.cdOperacao"
        glbSQL &= "     WHEN 0 THEN MOVIMENTO.qtdeEntrada"
        glbSQL &= "     WHEN 3 THEN MOVIMENTO.qtdeEntrada"
        glbSQL &= "     WHEN 6 THEN MOVIMENTO.qtdeEntrada"
        glbSQL &= "     WHEN 7 THEN MOVIMENTO.qtdeEntrada"
        glbSQL &= "     WHEN 8 THEN MOVIMENTO.qtdeEntrada"
        glbSQL &= "     ELSE MOVIMENTO.qtdeSaida"
        glbSQL &= " END) AS qtdItens, "
        ' Codes 0, 4, 7, 8 and 15 report the item cost; every other operation reports the average
        ' cost.
        glbSQL &= " (CASE MOVIMENTO.cdOperacao"
        glbSQL &= "     WHEN 0 THEN MOVIMENTO.vlCustoItem "
        glbSQL &= "     WHEN 4 THEN MOVIMENTO.vlCustoItem "
        glbSQL &= "     WHEN 7 THEN MOVIMENTO.vlCustoItem "
        glbSQL &= "     WHEN 8 THEN MOVIMENTO.vlCustoItem "
        glbSQL &= "     WHEN 15 THEN MOVIMENTO.vlCustoItem "
        glbSQL &= "     ELSE MOVIMENTO.vlCustoMedio "
        glbSQL &= " END) AS vlUnitario, "
        ' Value = cost × quantity, with the same cost and quantity choice per code as above. For
        ' example, operation 3 with average cost 2.50 and 4 units entered gives 10.00.
        glbSQL &= " (CASE MOVIMENTO.cdOperacao"
        glbSQL &= "     WHEN 0 THEN MOVIMENTO.vlCustoItem * MOVIMENTO.qtdeEntrada"
        glbSQL &= "     WHEN 3 THEN MOVIMENTO.vlCustoMedio * MOVIMENTO.qtdeEntrada"
        glbSQL &= "     WHEN 4 THEN MOVIMENTO.vlCustoItem * MOVIMENTO.qtdeSaida"
        glbSQL &= "     WHEN 6 THEN MOVIMENTO.vlCustoMedio * MOVIMENTO.qtdeEntrada"
        glbSQL &= "     WHEN 7 THEN MOVIMENTO.vlCustoItem * MOVIMENTO.qtdeEntrada"
        glbSQL &= "     WHEN 8 THEN MOVIMENTO.vlCustoItem * MOVIMENTO.qtdeEntrada"
        glbSQL &= "     WHEN 15 THEN MOVIMENTO.vlCustoItem * MOVIMENTO.qtdeSaida"
        glbSQL &= "     ELSE MOVIMENTO.vlCustoMedio * MOVIMENTO.qtdeSaida"
        glbSQL &= " END) AS vlMovimento"
        ' The alias MOVIMENTO lets the joins and filters below work for both tables unchanged.
        Select Case parTpConsulta
            Case "ORIGINAL"
                glbSQL &= " FROM MOVIMENTO "
            Case "ESTORNO", "ORIGINAL_ESTORNO"
                glbSQL &= " FROM MOVIMENTOESTORNO AS MOVIMENTO"
        End Select
        glbSQL &= "  INNER JOIN ALMOXARIFADO"
        glbSQL &= "  ON MOVIMENTO.cdAlmoxarifado = ALMOXARIFADO.cdAlmoxarifado"
        glbSQL &= " INNER JOIN PRODUTO"
        glbSQL &= "  ON MOVIMENTO.cdMaterial = PRODUTO.cdMaterial"
        glbSQL &= "  LEFT JOIN MOTIVO"
        glbSQL &= "  ON MOVIMENTO.cdMotivo = MOTIVO.cdMotivo "
        glbSQL &= "  LEFT JOIN FORNECEDOR "
        glbSQL &= "  ON (Movimento.cdFornecedor = FORNECEDOR.cdFornecedor) "
        ' glfOperacoes is never empty here, because sbbButtonBar_Consulta stops before building
        ' SQL when no operation is checked.
        glbSQL &= " WHERE MOVIMENTO.cdOperacao in (" & glfOperacoes & ")"
        ' Limits rows to almoxarifados that PermissaoAlmoxarifado grants to the current user,
        ' whether or not an almoxarifado was typed.
        glbSQL &= " AND MOVIMENTO.cdAlmoxarifado IN"
        glbSQL &= " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado"
        glbSQL &= " WHERE cdUsuario = " & glbCdUsuario & ")"

        If parNrLancamento <> "" Then
            glbSQL &= " AND MOVIMENTO.nrLancamento = " & Val(parNrLancamento)
        End If

        If parUG <> "" Then
            glbSQL &= " AND Almoxarifado.cdUnidadeGestora = " & Val(parUG)
        End If

        If parcdAlmoxarifado <> "" Then
            glbSQL &= " AND MOVIMENTO.cdAlmoxarifado = " & Val(parcdAlmoxarifado)
        End If

        If parCdClasseReduzido <> "" Then
            glbSQL &= " AND PRODUTO.cdClasseReduzido = " & Val(parCdClasseReduzido)
        End If

        If parcdMaterial <> "" Then
            glbSQL &= " AND MOVIMENTO.cdMaterial = " & Val(parcdMaterial)
        End If

        ' The date column follows the kind of row: reversals filter on dtEstorno, the other two on
        ' dtMovimento, the same column they return as dtMovimento.
        If (parDtInicial <> "") Or (parDtFinal <> "") Then
            Select Case parTpConsulta
                Case "ORIGINAL", "ORIGINAL_ESTORNO"
                    glbSQL &= " AND MOVIMENTO.dtMovimento "
                Case "ESTORNO"
                    glbSQL &= " AND MOVIMENTO.dtEstorno "
            End Select
            ' Both dates give an inclusive BETWEEN; only one date gives an open-ended >= or <=.
            If ((parDtInicial <> "") And (parDtFinal <> "")) Then
                glbSQL &= " Between " & supRetornaDataSQL(parDtInicial) & " And " & supRetornaDataSQL(parDtFinal)
            ElseIf ((parDtInicial <> "") And (parDtFinal = "")) Then
                glbSQL &= " >= " & supRetornaDataSQL(parDtInicial)
            ElseIf ((parDtInicial = "") And (parDtFinal <> "")) Then
                glbSQL &= " <= " & supRetornaDataSQL(parDtFinal)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns the codes of the checked sub-options as a comma list without a trailing comma. For
    ''' example, with only Requisição and Nota checked it builds "1,7," and returns "1,7"; with none
    ''' checked it returns "".
    ''' </summary>
    Public Function funValidaOperacoesSelecionadas() As String

        Dim tpOperacoes As String = ""

        ' The group boxes chkEntradas and chkSaidas add no codes; only the sub-options do.
        If chkBaixaInserviveis.Value = 1 Then _
        tpOperacoes &= "15,"

        If chkAplicacaoImediata.Value = 1 Then _
        tpOperacoes &= "2,"

        If chkDevNota.Value = 1 Then _
        tpOperacoes &= "4,"

        If chkRequisicao.Value = 1 Then _
        tpOperacoes &= "1,"

        If chkTransferenciaSaida.Value = 1 Then _
        tpOperacoes &= "5,"

        If chkAcertoSaida.Value = 1 Then _
        tpOperacoes &= "9,"

        If chkImplantacaoSaldo.Value = 1 Then _
        tpOperacoes &= "0,"

        If chkNota.Value = 1 Then _
        tpOperacoes &= "7,"

        If chkDevRequisicao.Value = 1 Then _
        tpOperacoes &= "3,"

        If chkTransferenciaEntrada.Value = 1 Then _
        tpOperacoes &= "6,"

        If chkAcertoEntrada.Value = 1 Then _
        tpOperacoes &= "8,"

        ' Drops the final comma. This only runs when at least one code was added, so an empty
        ' string is never cut.
        If tpOperacoes <> "" Then _
        tpOperacoes = Left(tpOperacoes, Len6(tpOperacoes) - 1)

        Return tpOperacoes

    End Function

    ''' <summary>
    ''' Prints one line per row of glfMovimento as loaded by the last query, not by what the filter
    ''' fields show now.
    ''' </summary>
    Public Sub sbbButtonBar_Imprime()
        On Error GoTo Trata_Erro

        Dim linha As String = String6(132, " ")
        ' If the report cannot start, the jump goes to Finaliza, which resets the mouse pointer
        ' and leaves.
        If Not supInicializaRelatorio(64, "<@" & glbGenericas.NomeCliente & "@>", Nothing) Then GoTo Finaliza

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        supImprimeLinha("  UG  Almox.  Data        Material                        Movimento                       Histórico                            Valor", "<N>")

        ' Starts from the first row, because the grid's Fetch and the tooltips move the
        ' container's current index.
        glfMovimento.MoveFirst()
        While Not glfMovimento.EOF

            supMontaLinha(linha, glfMovimento.FieldByName(CD_UNIDADEGESTORA).AsInteger, 4, "D", 1)
            supMontaLinha(linha, glfMovimento.FieldByName(CD_ALMOXARIFADO).AsInteger, 6, "D", 7)
            supMontaLinha(linha, glfMovimento.FieldByName(DT_MOVIMENTO).AsDate, 10, "E", 15)
            ' Code and material name are joined and cut to 30 characters with Left, matching the
            ' width argument 30, so a long name is cut off.
            supMontaLinha(linha, Left(glfMovimento.FieldByName(CD_MATERIAL).AsInteger & " - " & funProcuradsMaterial(glfMovimento.FieldByName(CD_MATERIAL).AsInteger), 30), 30, "E", 27)
            supMontaLinha(linha, Left(glfMovimento.FieldByName(DS_OPERACAO).AsString, 30), 30, "E", 59)
            supMontaLinha(linha, Left(glfMovimento.FieldByName(DS_HISTORICO).AsString, 28), 28, "E", 91)
            ' The value is formatted with thousands separators and two decimals before being
            ' placed on the line.
            supMontaLinha(linha, Format6(glfMovimento.FieldByName(VL_MOVIMENTO).AsCurrency, "##,###,###,##0.00", 0, 0), 13, "D", 120)
            supImprimeLinha(linha, "")

            glfMovimento.MoveNext()

        End While

        supFinalizaRelatorio(Nothing)

' Reached both after a normal finish and when the report does not start, so the pointer is always
' reset on those two paths.
Finaliza:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        On Error Resume Next

        Exit Sub
Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume

    End Sub

    ''' <summary>
    ''' Restores the filters to their defaults: every checkbox checked, text fields empty, grid
    ''' empty, Print disabled.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        On Error GoTo Trata_Erro

        mskUnidadeGestora.Enabled = True
        mskUnidadeGestora.Clear()
        mskCdAlmoxarifado.Clear()
        mskcdClasseReduzido.Clear()
        mskcdProduto.Clear()
        mskPeriodoInicial.Clear()
        mskPeriodoFinal.Clear()

        ' The launch number is kept when glfLimpaLancamento is False, which lets a lookup by
        ' number clear everything else.
        If glfLimpaLancamento Then _
           mskNrLancamento.Clear()

        glfOperacoes = ""

        ' With every box checked, a query right after clearing covers all operations, originals
        ' and reversals.
        chkEstornados.Value = 1
        chkOriginais.Value = 1
        chkEntradas.Value = 1
        chkSaidas.Value = 1
        chkBaixaInserviveis.Value = 1
        chkAplicacaoImediata.Value = 1
        chkDevNota.Value = 1
        chkRequisicao.Value = 1
        chkTransferenciaSaida.Value = 1
        chkAcertoSaida.Value = 1
        chkImplantacaoSaldo.Value = 1
        chkNota.Value = 1
        chkDevRequisicao.Value = 1
        chkTransferenciaEntrada.Value = 1
        chkAcertoEntrada.Value = 1

        ' Print stays off until sbbButtonBar_Consulta loads rows again.
        sbbButtonBar.Buttons("Imprime").Enabled = False

        trgMovimentos.Rows = 0
        trgMovimentos.Refresh(0)

        Call supVoltaCampo(mskUnidadeGestora)

        Exit Sub
Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume

    End Sub

    ''' <summary>
    ''' The grid requests each cell here. Row selects the container row and col picks the field, in
    ''' the order of columns 1 to 11.
    ''' </summary>
    Public Sub trgMovimentos_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgMovimentos.Fetch
        Try
            ' Moves the container's current index; other routines that walk the container must
            ' reposition it themselves.
            glfMovimento.Index = Row

            Select Case col

                Case 1
                    Value = glfMovimento.FieldByName(NR_LANCAMENTO).AsInteger
                Case 2
                    Value = glfMovimento.FieldByName(CD_UNIDADEGESTORA).AsInteger
                Case 3
                    Value = glfMovimento.FieldByName(CD_ALMOXARIFADO).AsInteger
                Case 4
                    Value = glfMovimento.FieldByName(DT_MOVIMENTO).AsDate
                Case 5
                    Value = glfMovimento.FieldByName(CD_MATERIAL).AsInteger
                Case 6
                    Value = glfMovimento.FieldByName(CD_FORNECEDOR).AsInteger
                Case 7
                    Value = glfMovimento.FieldByName(NR_DOCUMENTO).AsString
                Case 8
                    Value = glfMovimento.FieldByName(DS_OPERACAO).AsString
                Case 9
                    ' The quantity uses the shared material quantity mask; unit value shows four
                    ' decimals and movement value two.
                    Value = Format6(glfMovimento.FieldByName(QTD_ITENS).AsCurrency, glbMascaraQtdeMaterial.Mascara(1), 0, 0)
                Case 10
                    Value = Format6(glfMovimento.FieldByName(VL_UNITARIO).AsCurrency, "##,###,###,####0.0000", 0, 0)
                Case 11
                    Value = Format6(glfMovimento.FieldByName(VL_MOVIMENTO).AsCurrency, "##,###,###,##0.00", 0, 0)
            End Select


        Catch excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbExclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the details of the chosen row in a message box, using the HTML form of the tooltip
    ''' text. Row numbers outside 1 to Count are ignored.
    ''' </summary>
    Public Sub trgMovimentos_RowInfo(ByVal Row As Integer) Handles trgMovimentos.RowInfo
        Try
            If Row > 0 AndAlso Row <= glfMovimento.Count Then

                glfMovimento.Index = Row
                Call supSMsgBox(trgMovimentos_MontaToolTip(True), 0)

            End If

        Catch excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the plain-text tooltip for the hovered row, or an empty string when the container is
    ''' at EOF.
    ''' </summary>
    Public Sub trgMovimentos_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String)
        Dim result As String = ""

        If Not glfMovimento.EOF Then
            glfMovimento.Index = Row
            result = trgMovimentos_MontaToolTip(False)
        End If

        Value = result
    End Sub

    ''' <summary>
    ''' Builds the row's detail text from the current container row. The same text serves the
    ''' message box with HTML bold and &lt;/br&gt;, and the tooltip with plain line breaks.
    ''' </summary>
    Private Function trgMovimentos_MontaToolTip(ByVal formatacaoHtml As Boolean) As String
        Dim result As String

        Dim strongIn As String = ""
        Dim strongOut As String = ""
        Dim lineBreak As String = ControlChars.NewLine

        If formatacaoHtml Then
            strongIn = "<strong>"
            strongOut = "</strong>"
            lineBreak = "</br>"
        End If

        result = strongIn & "Unidade Gestora:" & strongOut & " " & glfMovimento.FieldByName(CD_UNIDADEGESTORA).AsInteger & " - " & modCMUG.FunRetornaDsUnidadeGestora(glfMovimento.FieldByName(CD_UNIDADEGESTORA).AsInteger) & lineBreak
        result &= strongIn & "Almoxarifado:" & strongOut & " " & glfMovimento.FieldByName(CD_ALMOXARIFADO).AsInteger & " - " & funProcuraDsAlmoxarifado(glfMovimento.FieldByName(CD_ALMOXARIFADO).AsInteger) & lineBreak
        result &= strongIn & "Data de Movimento:" & strongOut & " " & glfMovimento.FieldByName(DT_MOVIMENTO).AsDate & lineBreak
        result &= strongIn & "Material:" & strongOut & " " & glfMovimento.FieldByName(CD_MATERIAL).AsInteger & " - " & funProcuradsMaterial(glfMovimento.FieldByName(CD_MATERIAL).AsInteger) & lineBreak
        ' The supplier line appears only when the supplier code is not 0.
        If glfMovimento.FieldByName(CD_FORNECEDOR).AsInteger <> 0 Then
            result &= strongIn & "Fornecedor:" & strongOut & " " & glfMovimento.FieldByName(CD_FORNECEDOR).AsInteger & " - " & glfMovimento.FieldByName(DS_FORNECEDOR).AsString & lineBreak
        End If
        ' A single space counts as no document, matching the nrRecibo check in
        ' sbbButtonBar_Consulta.
        If glfMovimento.FieldByName(NR_DOCUMENTO).AsString <> " " Then
            result &= strongIn & "Número do Documento:" & strongOut & " " & glfMovimento.FieldByName(NR_DOCUMENTO).AsString & lineBreak
        End If

        result &= strongIn & "Movimento:" & strongOut & " " & glfMovimento.FieldByName(DS_OPERACAO).AsString & lineBreak
        If glfMovimento.FieldByName(DS_HISTORICO).AsString <> "" Then
            result &= strongIn & "Histórico:" & strongOut & " " & glfMovimento.FieldByName(DS_HISTORICO).AsString & lineBreak
        End If
        result &= strongIn & "Quantidade:" & strongOut & " " & Format6(glfMovimento.FieldByName(QTD_ITENS).AsCurrency, "###,##0.00", 0, 0) & lineBreak
        result &= strongIn & "Valor Unitário:" & strongOut & " " & Format6(glfMovimento.FieldByName(VL_UNITARIO).AsCurrency, "##,###,###,####0.0000", 0, 0) & lineBreak
        result &= strongIn & "Valor da Operação:" & strongOut & " " & Format6(glfMovimento.FieldByName(VL_MOVIMENTO).AsCurrency, "##,###,###,##0.00", 0, 0)

        Return result
    End Function

End Class
