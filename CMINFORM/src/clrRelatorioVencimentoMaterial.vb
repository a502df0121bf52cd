' Builds and prints a report of material lots by expiry date, filtered by management unit (UG),
' warehouse, classification, and either a date range or an "already expired" flag. Lookup buttons
' exchange values with funConsultaTabela through the globals glbCondicaoSQL and glbItemSelect. The
' Leave handlers validate each field, store derived values in the loc* fields and lock the UG and
' warehouse fields once accepted. sbbButtonBar_Imprime turns the form state into a SQL string in
' glbSQL, opens a recordset and hands it to subMontaRelatorioVencimento, which writes fixed-width
' lines and closes the recordset. subInicializaCampos resets every field and unlocks them, and
' runs from both Form_Load and sbbButtonBar_Limpa.
Imports SULibrary
Imports VBLibrary
Imports [AS].Comum
Imports [AS].Comum.modXLIB
Imports [AS].Comum.modPROCURA
Imports CM.Comum.modCMLIB
Imports CM.Comum.modCMUG
Imports SUControls
Public Class clrRelatorioVencimentoMaterial
    Inherits SUControlador

    ''' <summary>
    ''' When this box holds 1, the date range is ignored and only lots whose dtValidade falls before
    ''' today are selected.
    ''' </summary>
    Public Property chkinVencido As ISUCheckBox
    Public Property mskdtInicial As ISUMask
    Public Property mskdtFinal As ISUMask
    Public Property chkSaldoZero As ISUCheckBox
    Public Property mskcdAlmoxarifado As ISUMask
    Public Property mskUnidadeGestora As ISUMask
    Public Property mskcdClasseReduzido As ISUMask
    Public Property sbbButtonBar As ISUButtonBar
    Public Property chkBloqueado As ISUCheckBox
    Public Property optAlmoxarifadoNumerico As ISUOptionButton
    Public Property optAlmoxarifadoAlfabetico As ISUOptionButton
    Public Property optMaterialAlfabetico As ISUOptionButton
    Public Property lbldsClassificacao As ISULabel
    Public Property optMaterialData As ISUOptionButton


    ''' <summary>
    ''' Filled by supValidaData from mskdtInicial; Imprime reformats it as mm/dd/yyyy, so it only
    ''' reflects the mask after a successful validation.
    ''' </summary>
    Private locdtInicial As String = ""
    Private locdtFinal As String = ""
    ''' <summary>
    ''' Set in Form_Load to the client name wrapped in "&lt;@" and "@&gt;" and passed to
    ''' supInicializaRelatorio as the report heading.
    ''' </summary>
    Private locCabecalho As String = ""
    ''' <summary>
    ''' Classification code prefix, set only when the lookup result starts with "S"; when not empty
    ''' it overrides mskcdClasseReduzido in the report filter.
    ''' </summary>
    Private locCdClassificacao As String = ""

    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' Checking the box disables both date masks because Imprime skips the range in that mode;
    ''' unchecking re-enables them and passes chkSaldoZero to supVoltaCampo.
    ''' </summary>
    Public Sub chkinVencido_Leave()

        Try

            If Not supValidaCampo(chkinVencido) Then Exit Sub

            If chkinVencido.Value = 1 Then
                mskdtInicial.Enabled = False
                mskdtFinal.Enabled = False
            Else
                mskdtInicial.Enabled = True
                mskdtFinal.Enabled = True
                supVoltaCampo(chkSaldoZero)
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' The warehouse lookup needs the UG first, because the trimmed UG code is what gets passed to
    ''' funConsultaTabela through glbCondicaoSQL.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_ButtonClick()

        Try

            If String.IsNullOrEmpty(mskUnidadeGestora.Text) Then
                supSMsgBox("Este campo tem conteúdo obrigatório.", vbExclamation)
                supVoltaCampo(mskUnidadeGestora)
                Exit Sub
            End If

            glbCondicaoSQL = Trim(mskUnidadeGestora.Text)

            Call funConsultaTabela(eTabelas.Almoxarifado, "", False)

            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = glbItemSelect

                ' Sending Tab moves focus out of the mask, so mskcdAlmoxarifado_Leave runs its
                ' checks on the picked code.
                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    Public Sub mskcdClasseReduzido_ButtonClick()

        Try

            Call funConsultaTabela(eTabelas.Classificacao, "", False)

            If glbItemSelect <> "" Then
                mskcdClasseReduzido.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    Public Sub mskUnidadeGestora_ButtonClick()

        Try

            ' Widens the UG lookup with an extra OR condition that also admits UG codes above
            ' 9990.
            glbCondicaoSQL = "OR UG.cdUnidadeGestora > 9990"

            Call funConsultaTabela(eTabelas.UnidadeGestora, "", False)

            ' This lookup tests glbItemSelect with IsNull and resets it to Null afterwards, so the
            ' chosen value is not left behind for the next lookup.
            If IsNull(glbItemSelect) = False Then
                mskUnidadeGestora.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6

                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' The UG is mandatory and must pass the permission check for glbCdUsuario. Once accepted, its
    ''' description is shown and the field is locked. It is re-enabled only by subInicializaCampos,
    ''' so the warehouse cannot end up paired with a different UG.
    ''' </summary>
    Public Sub mskUnidadeGestora_Leave()

        Try

            If Not supValidaCampo(mskUnidadeGestora) Then Exit Sub

            If Trim(mskUnidadeGestora.Text) = "" Then
                supSMsgBox("Este campo tem conteúdo obrigatório.", vbExclamation)
                supVoltaCampo(mskUnidadeGestora)
                Exit Sub
            End If

            If Not fugValidaPermissaoUG(glbCdUsuario, Trim(mskUnidadeGestora.Text), True) Then
                supVoltaCampo(mskUnidadeGestora)
                Exit Sub
            End If

            mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(mskUnidadeGestora.Text)

            mskUnidadeGestora.Enabled = False

            supVoltaCampo(mskcdAlmoxarifado)

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    Public Sub sbbButtonBar_Imprime()

        Dim Rst As DAORecordset
        Dim tmpData As String = "", tmpErro As String = ""

        Try

            If Trim(mskUnidadeGestora.Text) = "" Then
                supSMsgBox("Este campo tem conteúdo obrigatório.", vbExclamation)
                supVoltaCampo(mskUnidadeGestora)
                Exit Sub
            End If

            ' Verifica se datas estao contidas nos parametros
            If chkinVencido.Value = 0 Then
                If Not supValidaData(mskdtInicial, locdtInicial) Then Exit Sub
                If Not supValidaData(mskdtFinal, locdtFinal) Then Exit Sub

                ' Verifica se data inicial eh maior que a final
                If funComparaData(mskdtInicial, mskdtFinal) Then Exit Sub
            End If

            ' Today is stored as text and reformatted below. The comparison is strictly less than,
            ' so a lot expiring today is not counted as expired.
            tmpData = Today

            'Monta select de acordo com os parametros informados
            glbSQL = "SELECT MaterialVencimento.*,Almoxarifado.cdUnidadeGestora " & _
                    "FROM (((MaterialVencimento INNER JOIN Almoxarifado ON " & _
                    "MaterialVencimento.cdAlmoxarifado = Almoxarifado.cdAlmoxarifado) " & _
                    "INNER JOIN Produto ON Produto.cdMaterial = MaterialVencimento.cdMaterial) " & _
                    "INNER JOIN Classificacao ON Produto.cdClasseReduzido = CLassificacao.cdClasseReduzido) " & _
                    "WHERE MaterialVencimento.cdAlmoxarifado > 0 "

            If mskcdAlmoxarifado.Text <> "" Then
                ' CLng raises on non-numeric text, which falls to the generic error handler.
                glbSQL &= " AND MaterialVencimento.cdAlmoxarifado = " & CLng(mskcdAlmoxarifado.Text)
            Else
                ' With no warehouse chosen, the report covers every warehouse that
                ' fugRetornaAlmoxarifadosPermitidosUG allows for the UG. CShort requires the UG
                ' code to fit in 16 bits, and any error text returned stops the print.
                glbSQL &= " AND MaterialVencimento.cdAlmoxarifado IN " & _
                "(" & fugRetornaAlmoxarifadosPermitidosUG(CShort(mskUnidadeGestora.Text), tmpErro) & ")"

                If tmpErro <> "" Then
                    supSMsgBox(tmpErro, vbExclamation)
                    Exit Sub
                End If
            End If

            If (locCdClassificacao <> "") Then

                ' Prefix match: the unmasked code is placed in a double-quoted literal followed by
                ' the * wildcard, so every classification starting with that code is included.
                glbSQL &= " AND Classificacao.cdClassificacao LIKE """ & supTiraMascara(locCdClassificacao, glbErro) & "*"""

            ElseIf mskcdClasseReduzido.Text <> "" Then
                glbSQL &= " AND Classificacao.cdClasseReduzido = " & CLng(mskcdClasseReduzido.Text)
            End If

            ' Each bound is optional and inclusive. Dates go out as mm/dd/yyyy inside # delimiters
            ' because that literal form is read month-first.
            If chkinVencido.Value = 0 Then
                If mskdtInicial.Text <> "" Then
                    glbSQL &= " AND MaterialVencimento.dtValidade >= #" & VB6Methods.Format6(locdtInicial, "mm/dd/yyyy", 0, 0) & "#"
                End If

                If mskdtFinal.Text <> "" Then
                    glbSQL &= " AND MaterialVencimento.dtValidade <= #" & VB6Methods.Format6(locdtFinal, "mm/dd/yyyy", 0, 0) & "#"
                End If
            Else
                'Ja venceu, tera que passar Today
                glbSQL &= " AND MaterialVencimento.dtValidade < #" & VB6Methods.Format6(tmpData, "mm/dd/yyyy", 0, 0) & "# "
            End If

            ' Leaving the zero-balance box unchecked drops lots whose SLDQUANTIDADE is 0.
            If chkSaldoZero.Value = 0 Then
                glbSQL &= " AND MaterialVencimento.SLDQUANTIDADE <> 0 "
            End If

            ' diferente nulo que dizer INATIVO
            If chkBloqueado.Value = 0 Then
                ' Unless the blocked box is checked, only rows with inBloqueio equal to 0 or NULL
                ' are kept.
                glbSQL &= " AND (inBloqueio = 0 OR inBloqueio IS NULL)"
            End If

            ' ORDER BY is built in pieces, and each piece ends with a comma that the
            ' always-appended date and lot keys complete. For example, numeric warehouse order
            ' plus alphabetical material order gives cdAlmoxarifado, daMaterial, dtValidade,
            ' nrLote. With optMaterialData chosen instead, ordering goes straight from warehouse
            ' to date and lot.
            If optAlmoxarifadoNumerico.Value = True Then
                glbSQL &= " ORDER BY MaterialVencimento.cdAlmoxarifado,  "
            Else
                glbSQL &= " ORDER BY Almoxarifado.dsAlmoxarifado, "
            End If

            If optMaterialAlfabetico.Value = True Then
                glbSQL &= " Produto.daMaterial, "
            End If
            glbSQL &= " MaterialVencimento.dtValidade, MaterialVencimento.nrLote "

            ' Rst is only usable when this returns True; otherwise the routine stops without a
            ' message of its own.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, Rst) Then
                Exit Sub
            End If

            ' An empty result is reported and the form is cleared with supLimpaForm rather than
            ' subInicializaCampos.
            If Rst.EOF = True Then
                supSMsgBox("Não existem dados para imprimir !", vbExclamation)
                Rst.Close()

                supLimpaForm(Me.Form)

                Exit Sub
            End If

            ' Inicializa relatorio
            If supInicializaRelatorio(eRel.RelatorioVencimentoMaterial, locCabecalho, Nothing) = False Then
                Rst.Close()
                Exit Sub
            End If

            ' The report routine closes Rst itself, so no Close follows. After finishing, the form
            ' is reset through sbbButtonBar_Limpa.
            Call subMontaRelatorioVencimento(Rst)

            supFinalizaRelatorio(Nothing)

            Call sbbButtonBar_Limpa()

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Resets all fields and unlocks them, then returns focus handling to the UG field.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()

        Try

            Call subInicializaCampos()

            supVoltaCampo(mskUnidadeGestora)

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    Public Sub Form_Load()

        Try

            supTornaLabelTransparente(Me.Form)

            supCentralizaForm(Me.Form)

            supAtribuiPermissaoBotoes(Me.Form)

            Call subInicializaCampos()

            ' Built after subInicializaCampos, from the client name in glbGenericas.
            locCabecalho = "<@" + glbGenericas.NomeCliente + "@>"

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' An empty warehouse is accepted and means "all permitted warehouses" in Imprime. A filled one
    ''' must have a UG, must exist (checked by a non-empty description), must belong to the UG and
    ''' must be allowed for the user. Only then is it locked.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_Leave()

        Dim strVal As String = ""

        Try

            If Not supValidaCampo(mskcdAlmoxarifado) Then Exit Sub

            If String.IsNullOrEmpty(mskcdAlmoxarifado.Text) Then Exit Sub

            If Trim(mskUnidadeGestora.Text) = "" Then
                supSMsgBox("Este campo tem conteúdo obrigatório.", vbExclamation)
                supVoltaCampo(mskUnidadeGestora)

                Exit Sub
            End If

            Me.mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)

            If mskcdAlmoxarifado.Description = "" Then
                supSMsgBox("Almoxarifado não cadastrado !", vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)

                Exit Sub
            End If

            strVal = ""
            ' CInt on both masks assumes numeric text; strVal receives the rejection message.
            If (Not fugValidaAlmoxarifadoPorUGInformada(CInt(mskcdAlmoxarifado.Text), CInt(mskUnidadeGestora.Text), strVal)) Then
                supSMsgBox(strVal, vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)

                Exit Sub
            End If

            '******************************************************************************************
            'Verifica se o usuario tem acesso para o almoxarifado informado
            If funPermissaoAlmoxarifado(mskcdAlmoxarifado.Text) = False Then
                supSMsgBox("M0002 - Acesso não permitido a este almoxarifado!", vbExclamation)

                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If
            '******************************************************************************************

            'Bloqueia almoxarifado
            Me.mskcdAlmoxarifado.Enabled = False

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub


    ''' <summary>
    ''' Resolves the reduced class code and splits the lookup text at its first space into a code
    ''' part and a description.
    ''' </summary>
    Public Sub mskcdClasseReduzido_Leave()

        Dim tmpClassificacao As String = ""

        Try

            If Not supValidaCampo(mskcdClasseReduzido) Then Exit Sub

            If String.IsNullOrEmpty(mskcdClasseReduzido.Text) Then Exit Sub

            lbldsClassificacao.Caption = ""

            If mskcdClasseReduzido.Text <> "" Then
                tmpClassificacao = funProcuraClassificacao_CM(CInt(mskcdClasseReduzido.Text))

                If tmpClassificacao = "" Then
                    supSMsgBox("Classificação não cadastrada!", vbExclamation)
                    supVoltaCampo(mskcdClasseReduzido)
                    Exit Sub
                End If

                ' Example: for the lookup text "S123 ABC", the first space is at position 5, so
                ' Mid takes 3 characters from position 2 giving "123" as the prefix, and Right
                ' takes 8 - 5 = 3 characters giving "ABC" for the label. Text not starting with
                ' "S" clears the prefix, so Imprime filters on the reduced code instead.
                If Left(tmpClassificacao, 1) = "S" Then
                    locCdClassificacao = Mid(tmpClassificacao, 2, InStr(tmpClassificacao, " ") - 2)
                    lbldsClassificacao.Caption = Right(tmpClassificacao, VB6Methods.Len6(tmpClassificacao) - InStr(tmpClassificacao, " "))
                Else
                    locCdClassificacao = ""
                    lbldsClassificacao.Caption = Right(tmpClassificacao, VB6Methods.Len6(tmpClassificacao) - InStr(tmpClassificacao, " "))
                End If
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Proposes an end date one month after the start date, minus one day. From the first of a
    ''' month this yields that month's last day, and from the 15th it yields the 14th of the next
    ''' month. With no start date it uses the first of the current month.
    ''' </summary>
    Public Sub mskdtFinal_Enter()

        Try

            Dim tmpData As Date

            If String.IsNullOrEmpty(mskdtFinal.Text) Then
                ' The fallback string is built day-first, so converting it to Date depends on a
                ' day-first date culture.
                tmpData = If(String.IsNullOrEmpty(mskdtInicial.Text), "01/" & Month(Now) & "/" & Year(Now), mskdtInicial.FormattedText)
                mskdtFinal.Text = tmpData.AddMonths(1).AddDays(-1)
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    Public Sub mskdtFinal_Leave()

        Try

            If Not supValidaCampo(mskdtFinal) Then Exit Sub

            ' Stores the validated date in locdtFinal for Imprime.
            If Not supValidaData(mskdtFinal, locdtFinal) Then Exit Sub

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    Public Sub mskdtInicial_Enter()

        Try

            If mskdtInicial.Text = "" Then
                ' Defaults the start date to the first day of the current month.
                mskdtInicial.Text = "01/" & VB6Methods.Format6(Now, "mm/yyyy", 0, 0)
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    Public Sub mskdtInicial_Leave()

        Try

            If Not supValidaCampo(mskdtInicial) Then Exit Sub

            ' Stores the validated date in locdtInicial for Imprime.
            If Not supValidaData(mskdtInicial, locdtInicial) Then Exit Sub

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' With a default warehouse configured, the warehouse and its UG are prefilled. Otherwise both
    ''' are cleared. An error from funProcuraUGAlmoxarifado returns before the rest of the reset
    ''' runs.
    ''' </summary>
    Private Sub subInicializaCampos()

        Dim tmpErro As String = ""

        Try

            If glbcdAlmoxarifadoPadrao <> 0 Then
                mskcdAlmoxarifado.Text = glbcdAlmoxarifadoPadrao
                mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)

                mskUnidadeGestora.Text = funProcuraUGAlmoxarifado(glbcdAlmoxarifadoPadrao, tmpErro)

                ' Caso o almoxarifado ou a UG nao estejam relacionados com o usuario sai da rotina
                If tmpErro <> "" Then
                    supSMsgBox(tmpErro, vbExclamation)
                    Exit Sub
                End If

                mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(mskUnidadeGestora.Text)
            Else
                mskUnidadeGestora.Clear()
                mskUnidadeGestora.Description = ""
                mskcdAlmoxarifado.Clear()
                mskcdAlmoxarifado.Description = ""
            End If

            mskcdClasseReduzido.Clear()
            locCdClassificacao = ""
            lbldsClassificacao.Caption = ""

            mskdtInicial.Clear()
            mskdtFinal.Clear()

            ' Both Value and Checked are set; Imprime decides the ordering from Value.
            optAlmoxarifadoNumerico.Value = True
            optAlmoxarifadoNumerico.Checked = True
            optAlmoxarifadoAlfabetico.Value = False
            optAlmoxarifadoAlfabetico.Checked = False

            optMaterialData.Value = True
            optMaterialData.Checked = True
            optMaterialAlfabetico.Value = False
            optMaterialAlfabetico.Checked = False

            chkinVencido.Value = False

            chkBloqueado.Value = False

            chkSaldoZero.Value = False

            sbbButtonBar.Buttons("Imprime").Enabled = True

            ' Re-enables the fields that the Leave handlers lock after accepting a value.
            mskUnidadeGestora.Enabled = True

            mskcdAlmoxarifado.Enabled = True

            mskcdClasseReduzido.Enabled = True

            chkinVencido.Enabled = True
            mskdtInicial.Enabled = True
            mskdtFinal.Enabled = True

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Writes one fixed-width line per recordset row. It hides repeated UG and warehouse text,
    ''' reprints the header on each new page and closes the recordset on both normal and error exit.
    ''' </summary>
    Public Sub subMontaRelatorioVencimento(ByVal snpParametro As DAORecordset)

        '************************************
        'Processa a lista de vencimentos
        '************************************

        Dim Linha As String = "", Cabecalho As String = "",
            tmpAlmoxarifado As New VB6FixedString(37),
            tmpUnidadeGestora As New VB6FixedString(27),
            tmpMaterial As New VB6FixedString(39),
            tmpUMaterial As New VB6FixedString(4),
            tmpLote As New VB6FixedString(20),
            tmpVencimento As New VB6FixedString(10),
            tmpSaldoQuantidade As String = "",
            tmpAlmoxarifadoAnt As New VB6FixedString(37),
            tmpUnidadeGestoraAnt As New VB6FixedString(27)

        Try

            Cabecalho = "  UNIDADE GESTORA             ALMOXARIFADO                            MATERIAL                                  UNID   LOTE                   VENCIMENTO       QUANTIDADE"

            'Percorre todos os dados
            snpParametro.MoveFirst()

            tmpAlmoxarifadoAnt.Value = ""

            While Not snpParametro.EOF

                ' A cancelled report stops the loop, and the recordset is still closed below.
                If glbRelatorioCancelado Then
                    Exit While
                End If

                'Recebe as variaveis
                tmpUnidadeGestora.Value = snpParametro("cdUnidadeGestora").Value & " - " & FunRetornaDsUnidadeGestora(snpParametro("cdUnidadeGestora").Value)
                ' The buffers are filled in header column order: unit, warehouse and material.
                ' Their fixed widths of 27, 37 and 39 set the column widths.
                tmpAlmoxarifado.Value = snpParametro("cdAlmoxarifado").Value & " - " & funProcuraDsAlmoxarifado(snpParametro("cdAlmoxarifado").Value)
                tmpMaterial.Value = snpParametro("cdMaterial").Value & " - " & funProcuraDaProduto(snpParametro("cdMaterial").Value, 1, 0)
                tmpUMaterial.Value = funProcuraSgUnidadeMedidaMaterial(snpParametro("cdMaterial").Value)
                tmpLote.Value = snpParametro("nrLote").Value
                tmpVencimento.Value = VB6Methods.Format6(snpParametro("dtValidade").Value, "dd/mm/yyyy", 0, 0)
                ' The quantity is formatted with quantity mask type 1 and right-aligned later.
                tmpSaldoQuantidade = VB6Methods.Format6(snpParametro("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara(CType(1, enuTipoMascara)), 0, 0)

                Linha = VB6Methods.String6(2, " ")

                ' The UG text is printed only when it changes or a new page has started
                ' (glbSaltouPagina). Otherwise 27 spaces, the buffer width, keep the columns
                ' aligned.
                If tmpUnidadeGestora.Value <> tmpUnidadeGestoraAnt.Value Or glbSaltouPagina Then
                    Linha &= tmpUnidadeGestora.Value
                    tmpUnidadeGestoraAnt.Value = tmpUnidadeGestora.Value  'att
                Else
                    Linha &= VB6Methods.String6(27, " ")
                End If

                Linha &= VB6Methods.String6(1, " ")

                'Para listagens sem ordem
                If tmpAlmoxarifado.Value <> tmpAlmoxarifadoAnt.Value Or glbSaltouPagina Then
                    Linha &= tmpAlmoxarifado.Value
                    tmpAlmoxarifadoAnt.Value = tmpAlmoxarifado.Value 'att
                Else
                    Linha &= VB6Methods.String6(37, " ")
                End If

                Linha &= VB6Methods.String6(3, " ")

                Linha &= tmpMaterial.Value
                Linha &= VB6Methods.String6(3, " ")

                Linha &= tmpUMaterial.Value
                Linha &= VB6Methods.String6(3, " ")

                Linha &= tmpLote.Value
                Linha &= VB6Methods.String6(3, " ")

                Linha &= tmpVencimento.Value
                ' The quantity is right-aligned in a 17-character slot; for example, a 6-character
                ' value is preceded by 11 spaces.
                Linha &= VB6Methods.String6(17 - VB6Methods.Len6(tmpSaldoQuantidade), " ")
                Linha &= tmpSaldoQuantidade

                Cabecalho = "  UNIDADE GESTORA             ALMOXARIFADO                            MATERIAL                                  UNID   LOTE                   VENCIMENTO       QUANTIDADE"
                ' On a new page the header is printed with the "<N>" option before the first data
                ' line.
                If glbSaltouPagina Then
                    supImprimeLinha(Cabecalho, "<N>")
                End If

                supImprimeLinha(Linha, "")

                'Proximo registro
                snpParametro.MoveNext()

            End While

            snpParametro.Close()

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

            ' The recordset is closed on the error path as well, since this routine owns closing
            ' it.
            snpParametro.Close()

        End Try

    End Sub

End Class
