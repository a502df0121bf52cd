' Runs a read-only purchase-note inquiry. Each filter field (unidade gestora, almoxarifado,
' fornecedor, empenho, nota, série, NF-e and NFS-e keys, the date range and three aplicação check
' boxes) is checked in its own Leave handler, and an accepted field is often locked.
' sbbButtonBar_Consulta turns the accepted filters into one SQL query that fills trgNotaCompra.
' Picking a tab past the second loads the selected note through CarregaItensNota, and clicking an
' item then fills its detail and empenho grids. glfNotaAtual records which note is loaded, so tab
' changes reload only when the selection moves. Lookup buttons run funConsultaTabela, copy the
' result from glbItemSelect and send TAB so the field's Leave check runs.
Imports [AS].Comum
Imports [AS].Comum.modXLIB
Imports [AS].Comum.modPROCURA
Imports CM.Comum
Imports CM.Comum.modCMLIB
Imports CM.Comum.modCMUG
Imports CM.Comum.modNFeNFSE
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SUControls
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6VariantMethods
Imports VisualBasic6_Support
Imports System.Text

Public Class clrConsultaNotaCompra
Inherits SULibrary.SUControlador

    'Constantes usadas no procedimento clickBotaoConsulta
    Const CONSULTA_NOTA As Short = 0
    ''' <summary>
    ''' ClickBotaoConsulta receives one of these: CONSULTA_NOTA searches notes by the other filters
    ''' only, while CONSULTA_SERIE also limits the lookup to the note number already typed.
    ''' </summary>
    Const CONSULTA_SERIE As Short = 1

    ''' <summary>
    ''' Check boxes 0, 1 and 2 map to aplicação values 'C', 'B' and 'O' in every query built here;
    ''' boxes 0 and 1 also enable the NF-e key field and box 2 enables the NFS-e field.
    ''' </summary>
    Public WithEvents chkTipoProduto0 As ISUCheckBox
    Public WithEvents chkTipoProduto1 As ISUCheckBox
    Public WithEvents chkTipoProduto2 As ISUCheckBox
    ''' <summary>
    ''' Holds the items of the note selected in trgNotaCompra, loaded by CarregaItensNota; columns
    ''' 2, 3 and 7 are computed in trgItemNota_FetchUnBound.
    ''' </summary>
    Public WithEvents trgItemNota As ISUGrid
    ''' <summary>
    ''' Main result grid filled by sbbButtonBar_Consulta; its current record drives every dependent
    ''' query (totals, items, empenhos, details and attachments).
    ''' </summary>
    Public WithEvents trgNotaCompra As ISUGrid

    Public WithEvents mskcdAlmoxarifado As ISUMask
    Public WithEvents mskcdFornecedor As ISUMask
    Public WithEvents txtnrEmpenho As ISUMask
    Public WithEvents txtnrNota As ISUMask
    Public WithEvents mskdtInicio As ISUMask
    Public WithEvents mskdtFim As ISUMask
    Public WithEvents txtnrSerie As ISUMask
    ''' <summary>
    ''' Shows the NotaFiscal row of the selected note, loaded by CarregaItensNota.
    ''' </summary>
    Public WithEvents trgTotaisNota As ISUGrid
    ''' <summary>
    ''' Holds the expiry and lot movements of the selected item, loaded by trgItemNota_Click.
    ''' </summary>
    Public WithEvents trgDetalhesMaterial As ISUGrid
    ''' <summary>
    ''' Takes a 44-character NF-e key that mskNrNFe_Leave checks by modulo 11 and looks up in the
    ''' NFE table.
    ''' </summary>
    Public WithEvents mskNrNFe As ISUMask
    ''' <summary>
    ''' Takes an NFS-e number, which is looked up together with the fornecedor code, so a fornecedor
    ''' must be filled first.
    ''' </summary>
    Public WithEvents mskNrNFSe As ISUMask
    Public WithEvents mskUnidadeGestora As ISUMask

    Public WithEvents sbbButtonBar As ISUButtonBar

    Public WithEvents optdtEmissao As ISUOptionButton
    Public WithEvents optdtMovimento As ISUOptionButton

    ''' <summary>
    ''' Third ordering choice: when neither date option is set, the result is ordered by
    ''' NotaFiscal.InAplicacao first.
    ''' </summary>
    Public WithEvents optinAplicacao As ISUOptionButton

    Public WithEvents tabNotaCompra As ISUSSTab
    ''' <summary>
    ''' Holds the empenhos linked to the selected item on the selected note, loaded by
    ''' trgItemNota_Click.
    ''' </summary>
    Public WithEvents trgEmpenhosMaterial As ISUGrid
    Public WithEvents lblNota As ISULabel
    Public WithEvents lblSerie As ISULabel
    Public WithEvents lbldsMaterial As ISULabel
    Public WithEvents lblnrNotaEmpenho As ISULabel
    Public WithEvents lblnrSerieEmpenho As ISULabel

    ''' <summary>
    ''' supValidaData fills these normalized dates, and the date filter SQL uses them rather than
    ''' the mask text.
    ''' </summary>
    Dim glfdtInicio As String = String.Empty
    Dim glfdtFim As String = String.Empty
    ''' <summary>
    ''' Scratch buffer for partial clauses such as the OR list of aplicação values; each builder
    ''' resets it to empty before use.
    ''' </summary>
    Dim glfSQL As String = String.Empty
    ''' <summary>
    ''' Receives the refusal text from fugValidaAlmoxarifadoPorUGInformada in
    ''' mskcdAlmoxarifado_Leave.
    ''' </summary>
    Dim glfMensagem As String = String.Empty
    ''' <summary>
    ''' Holds the CPF/CNPJ of the accepted fornecedor, which is passed to fugRetornaPkidNFSe; it is
    ''' emptied before each fornecedor check, so an empty or zero code leaves it empty.
    ''' </summary>
    Dim glfNrCPFCNPJ As String = String.Empty
    ''' <summary>
    ''' ID of the note whose totals and items are loaded; -1 means none, which makes the next tab
    ''' change reload after a new query or a reset.
    ''' </summary>
    Dim glfNotaAtual As Integer
    ''' <summary>
    ''' Lets Form_Paint clear the form on the first paint only.
    ''' </summary>
    Dim locPrimeiraVez As Boolean = True

    Public Sub New(parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' Checking either of the first two boxes enables the NF-e field; unchecking either one clears
    ''' and disables it, even while the other is still checked.
    ''' </summary>
    Public Sub chkTipoProduto0Click()
        If chkTipoProduto0.Value = 1 Then
            mskNrNFe.Enabled = True
        Else
            mskNrNFe.Clear()
            mskNrNFe.Enabled = False
        End If
    End Sub

    Public Sub chkTipoProduto1Click()
        If chkTipoProduto1.Value = 1 Then
            mskNrNFe.Enabled = True
        Else
            mskNrNFe.Clear()
            mskNrNFe.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Changes the NFS-e field only when its state differs, so checking an already enabled field
    ''' keeps the typed number.
    ''' </summary>
    Public Sub chkTipoProduto2Click()
        If chkTipoProduto2.Value = 1 Then
            If Not mskNrNFSe.Enabled Then mskNrNFSe.Enabled = True
        Else
            If mskNrNFSe.Enabled Then
                mskNrNFSe.Clear()
                mskNrNFSe.Enabled = False
            End If
        End If
    End Sub

    Public Sub mskNrNFe_ButtonClick()

        Try

            ' Builds the NF-e lookup limited to keys not yet attached to a note; the chosen key is
            ' copied back and TAB moves focus so mskNrNFe_Leave checks it.
            glbSQL = fugRetornaSQLConsultaNFE(1, enumSituacaoArquivoNF.NOTAS_NAO_ANEXADAS)
            funConsultaTabela(85)

            If glbItemSelect <> "" Then
                mskNrNFe.Text = glbItemSelect
                ' Cleared after use so the next handler that tests glbItemSelect does not pick up
                ' this value.
                glbItemSelect = Null6
                SendKeys("{TAB}")
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub mskNrNFe_Leave()

        Dim rdoRecordset As DAORecordset

        Try

            ' If supValidaCampo fails, the handler stops here with no message of its own; an empty
            ' key is accepted and leaves the NF-e filter off.
            If supValidaCampo(mskNrNFe) = False Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(mskNrNFe.Text) Then
                Exit Sub
            End If

            ' The key needs exactly 44 characters and a valid modulo 11 check digit before the
            ' database is asked; for example, a 43-character entry gets the length message
            ' reporting 43 and focus returns to the field.
            If Len6(mskNrNFe.Text) = 44 Then
                If Not supCalculaDigitoModulo11(mskNrNFe.Text) Then
                    supSMsgBox("Dígito verificador inválido.", vbExclamation)
                    supVoltaCampo(mskNrNFe)
                    Exit Sub
                End If
            Else
                supSMsgBox("O campo NF-e possui 44 caracteres e foram informados apenas " & Len6(mskNrNFe.Text) & ".", vbExclamation)
                supVoltaCampo(mskNrNFe)
                Exit Sub
            End If

            'Faz a busca no banco para verificar se o número da NFE bipada é válida
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

            Try

                glbSQL = "SELECT NR_NFE FROM NFE "
                ' Single quotes are doubled so the typed key stays inside the SQL string literal.
                glbSQL &= " WHERE NFE.NR_NFE = '" & Replace(mskNrNFe.Text, "'", "''") & "'"

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TIPO_SNAPSHOT, glbPlataforma, rdoRecordset) Then
                    Exit Sub
                End If

                ' No matching row means the key is unknown: the recordset is closed, the message
                ' is shown and focus goes back.
                If rdoRecordset.EOF Then
                    rdoRecordset.Close()
                    supSMsgBox("Número da NF-e não encontrada.", vbExclamation)
                    supVoltaCampo(mskNrNFe)
                    Exit Sub
                End If

                rdoRecordset.Close()

            Finally
                ' Restores the normal cursor on every exit from the inner block, including each
                ' Exit Sub path.
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            End Try

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub mskNrNFSe_ButtonClick()

        Try

            ' The NFS-e lookup is keyed by the fornecedor code, so one is required; Val of an
            ' empty code is 0, which triggers this message.
            If Val(mskcdFornecedor.Text) = 0 Then
                supSMsgBox("Informe o fornecedor.", vbExclamation)
                supVoltaCampo(mskNrNFSe)
                Exit Sub
            End If

            glbSQL = fugRetornaSQLConsultaNFSE(1, Val(mskcdFornecedor.Text), enumSituacaoArquivoNF.NOTAS_NAO_ANEXADAS)
            funConsultaTabela(84)

            If glbItemSelect <> "" Then
                mskNrNFSe.Text = glbItemSelect
                glbItemSelect = Null6
                SendKeys("{TAB}")
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub mskNrNFSe_Leave()

        Dim rdoRecordset As DAORecordset

        Try

            If supValidaCampo(mskNrNFSe) = False Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(mskNrNFSe.Text) Then
                Exit Sub
            End If

            If Val(mskcdFornecedor.Text) = 0 Then
                supSMsgBox("Informe o fornecedor.", vbExclamation)
                supVoltaCampo(mskNrNFSe)
                Exit Sub
            End If

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

            Try

                glbSQL = "Select NR_NFSE from NFSE "
                glbSQL &= " Where "
                glbSQL &= "CD_FORNECEDOR_PRESTADOR = " & Val(mskcdFornecedor.Text) & " AND "
                ' The number goes inside double quotes (Chr(34)) after supDuplicaAspas, while the
                ' NF-e check uses single quotes.
                glbSQL &= "NR_NFSE = " & Chr(34) & supDuplicaAspas(mskNrNFSe.Text) & Chr(34)

                ' If the recordset cannot be opened, focus is returned to the NFS-e field before
                ' leaving.
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TIPO_SNAPSHOT, glbPlataforma, rdoRecordset) Then
                    supVoltaCampo(mskNrNFSe)
                    Exit Sub
                End If

                If rdoRecordset.EOF Then
                    supSMsgBox("NFS-e não encontrada", vbExclamation)
                    rdoRecordset.Close()
                    Exit Sub
                End If

                rdoRecordset.Close()

            Finally
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            End Try

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub
    Public Sub mskUnidadeGestora_ButtonClick()

        Try

            ' Runs the unidade gestora lookup with an empty condition; an IsNull test, not an
            ' empty-string test, decides whether a value was chosen.
            funConsultaTabela(78, "")

            If Not IsNull(glbItemSelect) Then
                mskUnidadeGestora.Text = CStr(glbItemSelect)
                glbItemSelect = Null6
                SendKeys("{TAB}")
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub mskUnidadeGestora_Leave()

        Try

            If supValidaCampo(mskUnidadeGestora) = False Then
                Exit Sub
            End If

            ' The unidade gestora is mandatory: a blank value shows a message and returns focus,
            ' so the field cannot be left empty.
            If Trim(mskUnidadeGestora.Text) = "" Then
                supSMsgBox("Este campo tem conteúdo obrigatório.", vbExclamation)
                supVoltaCampo(mskUnidadeGestora)
                Exit Sub
            End If

            ' The current user must have permission on the typed unidade gestora; when refused,
            ' this handler only returns focus.
            If Not fugValidaPermissaoUG(glbCdUsuario, Trim(mskUnidadeGestora.Text)) Then
                supVoltaCampo(mskUnidadeGestora)
                Exit Sub
            End If

            mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(mskUnidadeGestora.Text)

            ' Locked once accepted, because mskcdAlmoxarifado is checked against this value; only
            ' subInicializaCampos enables it again.
            mskUnidadeGestora.Enabled = False

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub sbbButtonBar_Consulta()

        'Declaração de Variaveis
        Dim stlSql As New System.Text.StringBuilder

        Try

            ' The query runs only when both dates are valid, which fills glfdtInicio and glfdtFim,
            ' and funComparaData returns False for the pair; otherwise the Else branch leaves
            ' without querying.
            If supValidaData(mskdtInicio, glfdtInicio) AndAlso
               supValidaData(mskdtFim, glfdtFim) AndAlso
               funComparaData(mskdtInicio, mskdtFim) = False Then

                Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

                Try

                    trgDetalhesMaterial.Enabled = True
                    trgTotaisNota.Enabled = True
                    trgNotaCompra.Enabled = True
                    trgItemNota.Enabled = True

                    stlSql.Clear()
                    stlSql.AppendLine("SELECT Distinct NotaFiscal.ID")
                    ' For aplicação 'C' the unidade gestora comes from the almoxarifado and is
                    ' zero-padded to four characters, for example 12 becomes '0012'; other
                    ' aplicações get 0.
                    stlSql.AppendLine("     , (CASE WHEN NotaFiscal.InAplicacao = 'C' THEN")
                    stlSql.AppendLine("          RIGHT('0000' + CAST(Almoxarifado.CdUnidadeGestora as VARCHAR(4)),4)")
                    stlSql.AppendLine("        ELSE")
                    stlSql.AppendLine("          0")
                    stlSql.AppendLine("        END) AS CdUnidadeGestora")
                    stlSql.AppendLine("     , NotaFiscal.InAplicacao")
                    stlSql.AppendLine("     , NotaFiscal.NrNota")
                    stlSql.AppendLine("     , NotaFiscal.NrSerie")
                    stlSql.AppendLine("     , NotaFiscal.CdAlmoxarifado")
                    stlSql.AppendLine("     , NotaFiscal.CdFornecedor")
                    stlSql.AppendLine("     , NotaFiscal.DtEmissao")
                    stlSql.AppendLine("     , NotaFiscal.DtMovimento")
                    stlSql.AppendLine("     , Fornecedor.NmFantasia")
                    stlSql.AppendLine("     , Movimento.InAplicacaoImediata")
                    ' TEMANEXO is 'Sim' when any ARQUIVO_NOTAFISCAL row points to the note and a
                    ' single space otherwise; TOP 1 keeps the subquery to one value when several
                    ' files exist.
                    stlSql.AppendLine("     , COALESCE((SELECT TOP 1 CASE WHEN AN.FK_NOTAFISCAL > 0 THEN")
                    stlSql.AppendLine("                                'Sim'")
                    stlSql.AppendLine("                              ELSE")
                    stlSql.AppendLine("                                ' '")
                    stlSql.AppendLine("                              END ")
                    stlSql.AppendLine("                   FROM ARQUIVO_NOTAFISCAL AN")
                    stlSql.AppendLine("                  WHERE AN.FK_NOTAFISCAL = NOTAFISCAL.ID), ' ') AS TEMANEXO")
                    ' NrNFeNFSe shows the NF-e key if present, else the NFS-e number, else an
                    ' empty string; the LEFT JOINs below keep notes that have neither.
                    stlSql.AppendLine("     , (CASE WHEN NFE.NR_NFE <> '' THEN")
                    stlSql.AppendLine("          NFE.NR_NFE")
                    stlSql.AppendLine("        ELSE")
                    stlSql.AppendLine("          (CASE WHEN NFSE.NR_NFSE <> '' THEN")
                    stlSql.AppendLine("             NFSE.NR_NFSE")
                    stlSql.AppendLine("           ELSE")
                    stlSql.AppendLine("            ''")
                    stlSql.AppendLine("           END)")
                    stlSql.AppendLine("        END) As NrNFeNFSe")
                    stlSql.AppendLine("  FROM NotaFiscal")
                    stlSql.AppendLine(" INNER JOIN ItemNota")
                    stlSql.AppendLine("    ON NotaFiscal.CdAlmoxarifado = ItemNota.CdAlmoxarifado")
                    stlSql.AppendLine("   AND NotaFiscal.CdFornecedor = ItemNota.CdFornecedor")
                    stlSql.AppendLine("   AND NotaFiscal.NrNota = ItemNota.NrNota")
                    stlSql.AppendLine("   AND NotaFiscal.NrSerie = ItemNota.NrSerie")
                    stlSql.AppendLine(" INNER JOIN Movimento")
                    stlSql.AppendLine("    ON NotaFiscal.NrNota = Movimento.NrDocumento")
                    stlSql.AppendLine("   AND NotaFiscal.NrSerie = Movimento.NrSerie")
                    stlSql.AppendLine("   AND NotaFiscal.CdFornecedor = Movimento.CdFornecedor")
                    stlSql.AppendLine(" INNER JOIN Fornecedor")
                    stlSql.AppendLine("    ON NotaFiscal.CdFornecedor = Fornecedor.CdFornecedor")
                    ' ItemNotaEmpenho is joined only when an empenho is typed, under the same test
                    ' as the nrEmpenho filter added further down, so the table is in scope
                    ' whenever that filter refers to it.
                    If txtnrEmpenho.Text <> "" Then
                        stlSql.AppendLine(" INNER JOIN ItemNotaEmpenho")
                        stlSql.AppendLine("    ON ItemNota.NrNota = ItemNotaEmpenho.NrNota")
                        stlSql.AppendLine("   AND ItemNota.NrSerie = ItemNotaEmpenho.NrSerie")
                        stlSql.AppendLine("   AND ItemNota.CdFornecedor = ItemNotaEmpenho.CdFornecedor")
                        stlSql.AppendLine("   AND ItemNota.CdAlmoxarifado = ItemNotaEmpenho.CdAlmoxarifado")
                    End If
                    stlSql.AppendLine("  LEFT JOIN Almoxarifado")
                    stlSql.AppendLine("    ON NotaFiscal.CdAlmoxarifado = Almoxarifado.CdAlmoxarifado")
                    stlSql.AppendLine("  LEFT JOIN NFE")
                    stlSql.AppendLine("    ON NotaFiscal.FK_NFE = NFE.PKID")
                    stlSql.AppendLine("  LEFT JOIN NFSE")
                    stlSql.AppendLine("    ON NotaFiscal.FK_NFSE = NFSE.PKID")
                    ' Only movements with operation codes 7, 12 or 13 count, and only
                    ' almoxarifados the current user is allowed, plus code 0, which passes for
                    ' every user.
                    stlSql.AppendLine(" WHERE Movimento.CdOperacao IN (7, 12, 13)")
                    stlSql.AppendLine("   AND (NotaFiscal.CdAlmoxarifado IN (SELECT CdAlmoxarifado")
                    stlSql.AppendLine("                                        FROM PermissaoAlmoxarifado")
                    stlSql.AppendLine("                                       WHERE cdUsuario = {0})", glbCdUsuario)
                    stlSql.AppendLine("        OR NotaFiscal.cdAlmoxarifado = 0)")
                    ' This is a string comparison, not a numeric one: a typed code such as '0120'
                    ' sorts below '9990' and adds the unidade gestora filter, while '9990' or
                    ' higher adds none.
                    If mskUnidadeGestora.Text <> "" And mskUnidadeGestora.Text < "9990" Then
                        stlSql.AppendLine("   AND Almoxarifado.cdUnidadeGestora = {0}", Val(mskUnidadeGestora.Text))
                    End If
                    If mskcdAlmoxarifado.Text <> "" Then
                        stlSql.AppendLine("   AND NotaFiscal.CdAlmoxarifado = {0}", Val(mskcdAlmoxarifado.Text))
                    End If
                    If mskcdFornecedor.Text <> "" Then
                        stlSql.AppendLine("   AND NotaFiscal.CdFornecedor = {0}", Val(mskcdFornecedor.Text))
                    End If
                    If txtnrEmpenho.Text <> "" Then
                        stlSql.AppendLine("   AND ItemNotaEmpenho.nrEmpenho = {0}", fugAjustaCampoSQL(txtnrEmpenho.Text, LETRAS))
                    End If
                    If txtnrNota.Text <> "" Then
                        stlSql.AppendLine("   AND NotaFiscal.NrNota = {0}", fugAjustaCampoSQL(txtnrNota.Text, LETRAS))
                    End If
                    If txtnrSerie.Text <> "" Then
                        ' fugAjustaCampoSQL with LETRAS turns the typed text into a SQL text
                        ' value; the {0} placeholder receives it.
                        stlSql.AppendLine("   AND NotaFiscal.NrSerie = {0}", fugAjustaCampoSQL(If(Not String.IsNullOrEmpty(txtnrSerie.Text), txtnrSerie.Text, " "), LETRAS))
                    End If

                    ' Date limits apply only when no nota, série or empenho is given, so a
                    ' specific document is found whatever period the date fields show.
                    If String.IsNullOrEmpty(txtnrNota.Text) And String.IsNullOrEmpty(txtnrSerie.Text) And String.IsNullOrEmpty(txtnrEmpenho.Text) Then
                        If mskdtInicio.Text <> "" Then
                            stlSql.AppendLine("   AND NotaFiscal.dtMovimento >= {0}", fugAjustaCampoSQL(glfdtInicio, DATA))
                        End If
                        If mskdtFim.Text <> "" Then
                            stlSql.AppendLine("   AND NotaFiscal.dtMovimento <= {0}", fugAjustaCampoSQL(glfdtFim, DATA))
                        End If
                    End If

                    ' When no box is checked, box 0 is forced on so the OR list below is never
                    ' empty; otherwise the query would end with an empty 'AND ()'.
                    If chkTipoProduto0.Value = 0 And chkTipoProduto1.Value = 0 And chkTipoProduto2.Value = 0 Then
                        chkTipoProduto0.Value = 1
                        chkTipoProduto1.Value = 0
                        chkTipoProduto2.Value = 0
                    End If

                    ' Example: with boxes 0 and 2 checked this adds AND (NotaFiscal.inAplicacao =
                    ' 'C' OR NotaFiscal.inAplicacao = 'O').
                    stlSql.AppendLine("   AND (")
                    glfSQL = ""
                    If chkTipoProduto0.Value = 1 Then
                        If glfSQL <> "" Then glfSQL = glfSQL & " OR "
                        glfSQL = glfSQL & "NotaFiscal.inAplicacao = 'C'"
                    End If
                    If chkTipoProduto1.Value = 1 Then
                        If glfSQL <> "" Then glfSQL = glfSQL & " OR "
                        glfSQL = glfSQL & "NotaFiscal.inAplicacao = 'B'"
                    End If
                    If chkTipoProduto2.Value = 1 Then
                        If glfSQL <> "" Then glfSQL = glfSQL & " OR "
                        glfSQL = glfSQL & "NotaFiscal.inAplicacao = 'O'"
                    End If

                    stlSql.AppendLine(glfSQL & ")")

                    ' Keeps notes whose almoxarifado row was found or whose almoxarifado is 0;
                    ' together with the LEFT JOIN, this drops notes whose non-zero code has no
                    ' Almoxarifado row.
                    stlSql.AppendLine("   AND ((NotaFiscal.CdAlmoxarifado = Almoxarifado.CdAlmoxarifado)")
                    stlSql.AppendLine("        OR (NotaFiscal.CdAlmoxarifado = 0))")

                    ' Val of each key decides the filter: with both above zero, a note matching
                    ' either document passes (OR); with only one, that one filters. The fug
                    ' functions turn the keys into PKIDs, and the NFS-e one also uses the
                    ' fornecedor CPF/CNPJ from mskcdFornecedor_Leave.
                    If Val(mskNrNFe.Text) > 0 And Val(mskNrNFSe.Text) > 0 Then
                        stlSql.AppendLine("   AND (NOTAFISCAL.FK_NFE = {0}", fugRetornaPkidNFe(mskNrNFe.Text))
                        stlSql.AppendLine("        OR NOTAFISCAL.FK_NFSE = {0})", fugRetornaPkidNFSe(mskNrNFSe.Text, glfNrCPFCNPJ))
                    ElseIf Val(mskNrNFe.Text) > 0 Then
                        stlSql.AppendLine("   AND NOTAFISCAL.FK_NFE = {0}", fugRetornaPkidNFe(mskNrNFe.Text))
                    ElseIf Val(mskNrNFSe.Text) > 0 Then
                        stlSql.AppendLine("   AND NOTAFISCAL.FK_NFSE = {0}", fugRetornaPkidNFSe(mskNrNFSe.Text, glfNrCPFCNPJ))
                    End If

                    ' Lists every non-aggregated selected expression, repeating the NrNFeNFSe CASE
                    ' text, so any change to the SELECT list must be made here too.
                    stlSql.AppendLine(" GROUP BY NotaFiscal.ID")
                    stlSql.AppendLine("        , Almoxarifado.cdUnidadeGestora")
                    stlSql.AppendLine("        , NotaFiscal.inAplicacao")
                    stlSql.AppendLine("        , NotaFiscal.nrNota")
                    stlSql.AppendLine("        , NotaFiscal.nrSerie")
                    stlSql.AppendLine("        , NotaFiscal.cdAlmoxarifado")
                    stlSql.AppendLine("        , NotaFiscal.cdFornecedor")
                    stlSql.AppendLine("        , NotaFiscal.dtEmissao")
                    stlSql.AppendLine("        , NotaFiscal.dtMovimento")
                    stlSql.AppendLine("        , Fornecedor.nmFantasia")
                    stlSql.AppendLine("        , Movimento.inAplicacaoImediata")
                    stlSql.AppendLine("        , (CASE WHEN NFE.NR_NFE <> '' THEN")
                    stlSql.AppendLine("             NFE.NR_NFE")
                    stlSql.AppendLine("           ELSE")
                    stlSql.AppendLine("             (CASE WHEN NFSE.NR_NFSE <> '' THEN")
                    stlSql.AppendLine("                NFSE.NR_NFSE")
                    stlSql.AppendLine("              ELSE ''")
                    stlSql.AppendLine("              END)")
                    stlSql.AppendLine("           END)")
                    ' The chosen date option leads the ordering; with optinAplicacao, the default
                    ' after subInicializaCampos, the list starts at InAplicacao.
                    stlSql.AppendLine(" ORDER BY ")
                    If optdtEmissao.Value Then
                        stlSql.AppendLine(" NotaFiscal.dtEmissao,")
                    ElseIf optdtMovimento.Value Then
                        stlSql.AppendLine(" NotaFiscal.dtMovimento,")
                    End If
                    stlSql.AppendLine("       NotaFiscal.InAplicacao")
                    stlSql.AppendLine("     , NotaFiscal.CdFornecedor")
                    stlSql.AppendLine("     , NotaFiscal.NrNota")
                    stlSql.AppendLine("     , NotaFiscal.NrSerie")

                    ' When funDataGridRefresh reports no rows, the form is cleared and the filters
                    ' stay editable; the cursor is reset here as well as in the Finally.
                    If Not funDataGridRefresh(stlSql.ToString(), glbDataBaseODBC, trgNotaCompra) Then

                        supSMsgBox("Não existem notas de compra para a seleção !", vbExclamation)
                        supLimpaForm(Me.Form)
                        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                        Exit Sub

                    End If

                    ' After a successful query every filter is locked until Limpa, so the criteria
                    ' on screen stay the ones behind the grid.
                    sbbButtonBar.Buttons("Consulta").Enabled = False

                    mskdtInicio.Enabled = False
                    mskdtFim.Enabled = False
                    mskUnidadeGestora.Enabled = False
                    mskcdAlmoxarifado.Enabled = False
                    mskcdFornecedor.Enabled = False
                    txtnrEmpenho.Enabled = False
                    txtnrNota.Enabled = False
                    txtnrSerie.Enabled = False

                    chkTipoProduto0.Enabled = False
                    chkTipoProduto1.Enabled = False
                    chkTipoProduto2.Enabled = False

                    trgDetalhesMaterial.Enabled = True
                    trgTotaisNota.Enabled = True
                    trgNotaCompra.Enabled = True
                    trgItemNota.Enabled = True

                    If mskNrNFe.Enabled Then mskNrNFe.Enabled = False
                    If mskNrNFSe.Enabled Then mskNrNFSe.Enabled = False

                    optinAplicacao.Enabled = False
                    optdtEmissao.Enabled = False
                    optdtMovimento.Enabled = False

                    ' Setting -1 makes the next change to a tab past the second load the note
                    ' selected in the new result.
                    glfNotaAtual = -1

                Finally
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                End Try
            Else
                Exit Sub
            End If

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub mskcdAlmoxarifado_ButtonClick()

        Try

            ' The almoxarifado lookup needs the unidade gestora and passes it to funConsultaTabela
            ' through glbCondicaoSQL.
            If String.IsNullOrEmpty(mskUnidadeGestora.Text) Then
                supSMsgBox("Este campo tem conteúdo obrigatório", vbExclamation)
                supVoltaCampo(mskUnidadeGestora)
                Exit Sub
            End If

            glbCondicaoSQL = Trim$(mskUnidadeGestora.Text)

            funConsultaTabela(16)

            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = glbItemSelect
                glbItemSelect = Null6
                SendKeys("{TAB}")
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub tabNotaCompra_Click()

        Try

            ' para não perder o foco dos controles da grid, caso seja selecinado
            ' uma das abas existentes, o foco dos mesmos será retornado

            Select Case tabNotaCompra.Tab
                Case 0

                    If chkTipoProduto0.Enabled Then supVoltaCampo(chkTipoProduto0)

                Case 1

                    If trgNotaCompra.Enabled Then supVoltaCampo(trgNotaCompra)

                Case 2

                    ' Keeps the totals grid on the same column position as the note grid.
                    trgTotaisNota.ColumnIndex = trgNotaCompra.ColumnIndex
                    If trgTotaisNota.Enabled Then supVoltaCampo(trgTotaisNota)

                Case 3

                    If trgItemNota.Enabled Then supVoltaCampo(trgItemNota)

                Case 4

                    If trgDetalhesMaterial.Enabled Then supVoltaCampo(trgDetalhesMaterial)

                Case 5
            End Select

            ' Tabs past the second depend on the selected note, and they load it only when its ID
            ' differs from glfNotaAtual; for example, coming back to tab 3 on the same note reuses
            ' the grids already filled.
            If tabNotaCompra.Tab > 1 Then
                If trgNotaCompra.Recordset("ID").Value <> glfNotaAtual Then
                    glfNotaAtual = trgNotaCompra.Recordset("ID").Value
                    CarregaItensNota()
                End If
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub txtnrEmpenho_ButtonClick()

        Try

            ' Lists the empenhos of notes in permitted almoxarifados, narrowed by almoxarifado,
            ' fornecedor and the checked aplicações; GROUP BY returns each empenho number once.
            glbSQL = "SELECT ItemNotaEmpenho.nrEmpenho FROM ItemNotaEmpenho, NotaFiscal "
            glbSQL &= " WHERE NotaFiscal.cdAlmoxarifado = ItemNotaEmpenho.cdAlmoxarifado"
            glbSQL &= " AND NotaFiscal.cdFornecedor = ItemNotaEmpenho.cdFornecedor"
            glbSQL &= " AND NotaFiscal.nrNota = ItemNotaEmpenho.nrNota"
            glbSQL &= " AND NotaFiscal.nrSerie = ItemNotaEmpenho.nrSerie"
            glbSQL &= " AND (ItemNotaEmpenho.cdAlmoxarifado IN "
            glbSQL &= " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
            glbSQL &= " WHERE cdUsuario = " & glbCdUsuario & ")"
            glbSQL &= " OR ItemNotaEmpenho.cdAlmoxarifado = 0)"

            If mskcdAlmoxarifado.Text <> "" Then
                glbSQL &= " AND ItemNotaEmpenho.cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
            End If

            If mskcdFornecedor.Text <> "" Then
                glbSQL &= " AND ItemNotaEmpenho.cdFornecedor = " & Val(mskcdFornecedor.Text)
            End If

            glbSQL &= " AND("

            glfSQL = ""

            If chkTipoProduto0.Value = 1 Then
                If glfSQL <> "" Then glfSQL = glfSQL & " OR "
                glfSQL = glfSQL & "NotaFiscal.inAplicacao = 'C'"
            End If

            If chkTipoProduto1.Value = 1 Then
                If glfSQL <> "" Then glfSQL = glfSQL & " OR "
                glfSQL = glfSQL & "NotaFiscal.inAplicacao = 'B'"
            End If

            If chkTipoProduto2.Value = 1 Then
                If glfSQL <> "" Then glfSQL = glfSQL & " OR "
                glfSQL = glfSQL & "NotaFiscal.inAplicacao = 'O'"
            End If

            ' With no box checked, the lookup falls back to aplicação 'C', the same default the
            ' main query forces.
            If glfSQL = "" Then glfSQL = "NotaFiscal.inAplicacao = 'C'"
            glbSQL = glbSQL & glfSQL & ")"
            glbSQL &= " GROUP BY ItemNotaEmpenho.nrEmpenho"


            funConsultaTabela(57)

            If glbItemSelect <> "" Then
                txtnrEmpenho.Text = glbItemSelect
                glbItemSelect = Null6
                SendKeys("{TAB}")
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub mskcdFornecedor_ButtonClick()

        Try

            ' The fornecedor lookup takes no condition; the chosen code is copied back and TAB
            ' sends focus on so mskcdFornecedor_Leave checks it.
            funConsultaTabela(1)

            If glbItemSelect <> "" Then
                mskcdFornecedor.Text = glbItemSelect
                glbItemSelect = Null6
                SendKeys("{TAB}")
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub sbbButtonBar_Limpa()

        Try

            ' Resets every field and grid, then puts focus on the first aplicação box.
            subInicializaCampos()
            supVoltaCampo(chkTipoProduto0)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub Form_Load()

        Try

            supCentralizaForm(Me.Form)
            supTornaLabelTransparente(Me.Form)
            supAtribuiPermissaoBotoes(Me.Form)

            ' The quantity columns get the material quantity mask before the fields are first set
            ' up.
            trgItemNota.Column(4).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Padrao)
            trgDetalhesMaterial.Column(4).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Padrao)
            trgEmpenhosMaterial.Column(2).Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Padrao)

            subInicializaCampos()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub Form_Paint()

        Try

            ' Clears the form only on the first paint, because later paints must not wipe data the
            ' user has typed or queried.
            If locPrimeiraVez Then
                locPrimeiraVez = False
                supLimpaForm(Me.Form)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub mskcdAlmoxarifado_Leave()

        Try

            ' An almoxarifado needs a unidade gestora first: with an empty UG the typed code is
            ' cleared and focus moves to the UG field, unless that field itself fails
            ' supValidaCampo.
            If Trim(mskUnidadeGestora.Text) = "" Then
                If Not supValidaCampo(mskUnidadeGestora) Then
                    Exit Sub
                End If
                supSMsgBox("Este campo tem conteúdo obrigatório.", vbExclamation)
                mskcdAlmoxarifado.Clear()
                supVoltaCampo(mskUnidadeGestora)
                Exit Sub
            End If

            If supValidaCampo(mskcdAlmoxarifado) = False Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(mskcdAlmoxarifado.Text) Then Exit Sub

            ' verifica se o código do Almoxarifado informado possui na sua unidade gestora
            ' a unidade informada antes dele. 
            glfMensagem = ""
            ' When the almoxarifado does not belong to the typed unidade gestora, the refusal text
            ' left in glfMensagem is shown and focus returns.
            If Not fugValidaAlmoxarifadoPorUGInformada(mskcdAlmoxarifado.Text, mskUnidadeGestora.Text, glfMensagem) Then
                supSMsgBox(glfMensagem, vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            Else

                mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)

                If Not funPermissaoAlmoxarifado(mskcdAlmoxarifado.Text) Then
                    supSMsgBox("M0002 - Acesso não permitido a este almoxarifado!", vbExclamation)
                    supVoltaCampo(mskcdAlmoxarifado)
                    Exit Sub
                End If

                ' An accepted almoxarifado sets the period from DataMovimento, locks the field and
                ' limits the search to aplicação 'C' by checking only box 0 and locking all three
                ' boxes.
                subInicializaDatas()
                mskcdAlmoxarifado.Enabled = False

                chkTipoProduto0.Value = 1
                chkTipoProduto1.Value = 0
                chkTipoProduto2.Value = 0

                chkTipoProduto0.Enabled = False
                chkTipoProduto1.Enabled = False
                chkTipoProduto2.Enabled = False

            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub mskcdFornecedor_Leave()

        Dim rdoRecordset As DAORecordset

        Try

            If supValidaCampo(mskcdFornecedor) = False Then
                Exit Sub
            End If

            ' Emptied before the lookup so a failed or empty fornecedor never leaves an earlier
            ' CPF/CNPJ for the NFS-e filter.
            glfNrCPFCNPJ = ""

            If String.IsNullOrEmpty(mskcdFornecedor.Text) Or Val(mskcdFornecedor.Text) = 0 Then
                Exit Sub
            End If

            glbSQL = "Select NmFantasia,NrCGCCPF FROM Fornecedor Where CdFornecedor = " & Val(mskcdFornecedor.Text)

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TIPO_SNAPSHOT, glbPlataforma, rdoRecordset) Then
                Exit Sub
            End If

            If rdoRecordset.EOF Then
                rdoRecordset.Close()
                supSMsgBox("Fornecedor não cadastrado.", vbExclamation)
                supVoltaCampo(mskcdFornecedor)
                Exit Sub
            End If

            ' Shows the fornecedor's trade name and keeps its CPF/CNPJ, then locks the field once
            ' the row is found.
            mskcdFornecedor.Description = rdoRecordset("nmFantasia").Value
            glfNrCPFCNPJ = rdoRecordset("NRCGCCPF").Value

            rdoRecordset.Close()

            mskcdFornecedor.Enabled = False

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub mskdtFim_Leave()

        Try

            ' The end date is checked against the start only after both its field check and its
            ' date parse succeed.
            If supValidaCampo(mskdtFim) AndAlso
               supValidaData(mskdtFim, glfdtFim) Then

                funComparaData(mskdtInicio, mskdtFim)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub MskDtInicio_Leave()

        Try

            ' The start date is only checked and parsed here; the comparison with the end date
            ' happens in mskdtFim_Leave and again in sbbButtonBar_Consulta.
            If supValidaCampo(mskdtInicio) AndAlso
               supValidaData(mskdtInicio, glfdtInicio) Then
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Restores the starting state. The date fields are filled only when empty, so a Limpa keeps
    ''' the period already on screen; the end is the start plus one month minus one day, for example
    ''' the last day of a 31-day month is the 31st.
    ''' </summary>
    Private Sub subInicializaCampos()

        Try

            ' Default search is aplicação 'C' only, with NF-e enabled and NFS-e cleared and
            ' disabled.
            chkTipoProduto0.Value = 1
            mskNrNFe.Clear()
            mskNrNFe.Enabled = True
            chkTipoProduto1.Value = 0
            chkTipoProduto2.Value = 0

            mskNrNFSe.Clear()
            mskNrNFSe.Enabled = False

            lblNota.Caption = ""
            lblSerie.Caption = ""
            lbldsMaterial.Caption = ""
            lblnrNotaEmpenho.Caption = ""
            lblnrSerieEmpenho.Caption = ""

            mskcdAlmoxarifado.Clear()
            mskcdFornecedor.Clear()
            txtnrEmpenho.Clear()
            txtnrNota.Clear()
            txtnrSerie.Clear()

            chkTipoProduto0.Enabled = True
            chkTipoProduto1.Enabled = True
            chkTipoProduto2.Enabled = True

            sbbButtonBar.Buttons("Consulta").Enabled = True

            mskUnidadeGestora.Enabled = True
            mskUnidadeGestora.Clear()
            mskcdAlmoxarifado.Enabled = True
            mskcdFornecedor.Enabled = True
            txtnrEmpenho.Enabled = True
            txtnrNota.Enabled = True
            txtnrSerie.Enabled = True

            mskdtInicio.Enabled = True
            mskdtFim.Enabled = True

            optinAplicacao.Enabled = True
            ' optinAplicacao is on and both date options are off, so the default ordering starts
            ' with InAplicacao.
            optinAplicacao.Value = True

            optdtEmissao.Enabled = True
            optdtEmissao.Value = False

            optdtMovimento.Enabled = True
            optdtMovimento.Value = False

            ' se não houver o valor inicial é preenchido com o primeiro dia do mês atual
            If String.IsNullOrEmpty(mskdtInicio.Text) Then mskdtInicio.Text = "01/" & Format6(Now, "mm/yyyy")

            ' se não houver o valor Final é preenchido com o último dia do mês da data do início
            If String.IsNullOrEmpty(mskdtFim.Text) Then mskdtFim.Text = DateAdd6("d", -1, DateAdd6("m", 1, mskdtInicio.FormattedText))

            ' Each grid is moved to row 0, cleared and refreshed, then disabled until the next
            ' successful query.
            trgNotaCompra.RowIndex = 0
            trgNotaCompra.Clear()
            trgNotaCompra.Refresh(0)

            trgTotaisNota.RowIndex = 0
            trgTotaisNota.Clear()
            trgTotaisNota.Refresh(0)

            trgItemNota.RowIndex = 0
            trgItemNota.Clear()
            trgItemNota.Refresh(0)

            trgDetalhesMaterial.RowIndex = 0
            trgDetalhesMaterial.Clear()
            trgDetalhesMaterial.Refresh(0)

            trgNotaCompra.Enabled = False
            trgTotaisNota.Enabled = False
            trgItemNota.Enabled = False
            trgDetalhesMaterial.Enabled = False

            glfNotaAtual = -1

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the period to the month of the almoxarifado's DataMovimento row, or to the current
    ''' month when it has none; the mask text is day 01, a two-digit month and the year, written
    ''' without separators.
    ''' </summary>
    Private Sub subInicializaDatas()
        Dim rdoRecordset As DAORecordset

        Try

            ' coloca as datas nos seus respectivos campos através 
            ' da informação do almoxarifado.
            glbSQL = "SELECT * FROM DataMovimento WHERE cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)

            ' If the recordset cannot be opened, the date fields keep their current values.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TIPO_SNAPSHOT, glbPlataforma, rdoRecordset) Then
                Exit Sub
            End If

            ' se não houver dados na tabela do almoxarifado, é dada
            ' um valor inicial para os campos de data.
            If rdoRecordset.EOF Then
                ' o dia entra com um (01) no mês e ano atuais, padrão por não haver 
                ' dado na tabela
                mskdtInicio.Text = "01" & Format6(Month(Now()), "00") & Year(Now())
                mskdtFim.Text = DateAdd6("d", -1, DateAdd6("m", 1, mskdtInicio.FormattedText))
            Else
                ' se houver dado leva o valor da data Movimento(tabela DataMovimento)
                ' para as devidas datas, a inicial e a final
                mskdtInicio.Text = "01" & Format6(Month(rdoRecordset("dtMovimento").Value), "00") & Year(rdoRecordset("dtMovimento").Value)
                mskdtFim.Text = DateAdd6("d", -1, DateAdd6("m", 1, mskdtInicio.FormattedText))
            End If

            rdoRecordset.Close()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Fills the item labels and detail grids; the nota and série labels come from trgNotaCompra
    ''' even when the item grid has no current row.
    ''' </summary>
    Public Sub trgItemNota_Click()

        Try

            lbldsMaterial.Caption = ""

            lblnrNotaEmpenho.Caption = trgNotaCompra.Recordset("nrnota").Value
            lblnrSerieEmpenho.Caption = trgNotaCompra.Recordset("nrSerie").Value

            If trgItemNota.Recordset Is Nothing Then Exit Sub

            If trgItemNota.Recordset.EOF Then Exit Sub

            ' preenche o label relativo ao material selecionado
            lbldsMaterial.Caption = Trim(funProcuraDaProduto(trgItemNota.Recordset("cdMaterial").Value, 1)) & "   -   Unidade Medida: "
            lbldsMaterial.Caption = lbldsMaterial.Caption & Trim(funProcuraUnidadeMedida(trgItemNota.Recordset("cdMaterial").Value))

            ' Details are the item's expiry movements joined to MATERIALVENCIMENTO on
            ' almoxarifado, material, lote and validade, tied to this item's nrLancamento and
            ' limited to non-zero quantities.
            glbSQL = "SELECT M.*, V.DATA_FABRICACAO "
            glbSQL &= "  FROM MovimentoVencimento as M INNER JOIN MATERIALVENCIMENTO AS V"
            glbSQL &= "    ON M.cdAlmoxarifado = V.cdAlmoxarifado"
            glbSQL &= "   AND M.cdMaterial = V.cdMaterial"
            glbSQL &= "   AND M.nrLote = V.nrLote"
            glbSQL &= "   AND M.dtValidade = V.dtValidade"
            glbSQL = glbSQL & " WHERE M.cdMaterial = " & trgItemNota.Recordset("cdMaterial").Value
            glbSQL = glbSQL & "   AND M.nrLancamento = " & trgItemNota.Recordset("nrLancamento").Value
            glbSQL &= "   AND M.qtdeMovimentada <> 0"
            If Not funDataGridRefresh(glbSQL, glbDataBaseODBC, trgDetalhesMaterial) Then
            End If

            ' Empenho quantities for this material on the selected note, limited to almoxarifados
            ' the user is allowed.
            glbSQL = "SELECT ItemNotaEmpenho.qtdeEmpenho, ItemNotaEmpenho.nrEmpenho FROM ItemNotaEmpenho"
            glbSQL &= " WHERE "
            glbSQL = glbSQL & " ItemNotaEmpenho.cdAlmoxarifado = " & trgNotaCompra.Recordset("cdAlmoxarifado").Value
            glbSQL = glbSQL & " And ItemNotaEmpenho.cdFornecedor = " & trgNotaCompra.Recordset("cdFornecedor").Value
            glbSQL = glbSQL & " And ItemNotaEmpenho.nrNota = '" & trgNotaCompra.Recordset("nrnota").Value & "'"
            glbSQL = glbSQL & " AND ItemNotaEmpenho.nrSerie = " & Chr(34) & supDuplicaAspas(trgNotaCompra.Recordset("nrSerie").Value) & Chr(34)
            glbSQL = glbSQL & " AND ItemNotaEmpenho.cdMaterial = " & trgItemNota.Recordset("cdMaterial").Value
            glbSQL &= " AND (ItemNotaEmpenho.cdAlmoxarifado IN "
            glbSQL &= " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
            glbSQL &= " WHERE cdUsuario = " & glbCdUsuario & ")"
            glbSQL &= " OR ItemNotaEmpenho.cdAlmoxarifado = 0)"
            If Not funDataGridRefresh(glbSQL, glbDataBaseODBC, trgEmpenhosMaterial) Then
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub trgItemNota_DblClick()

        Try

            If trgNotaCompra.Recordset("inAplicacao").Value <> "C" Then
                If trgNotaCompra.Recordset("inAplicacao").Value <> "B" Then
                    If trgNotaCompra.Recordset("inAplicacao").Value = "O" Then
                    End If
                End If
            End If

            If trgItemNota.Recordset.EOF Then Exit Sub

            ' Opens the material modal for the selected item in the note's almoxarifado; Val turns
            ' a non-numeric almoxarifado value into 0 before CInt.
            subMaterialModal(CInt(trgItemNota.Recordset("cdMaterial").Value), CInt(Val(trgNotaCompra.Recordset("cdAlmoxarifado").Value)))

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try


    End Sub

    Public Sub trgItemNota_FetchUnBound(ByRef Row As Integer, ByRef col As Short, ByRef Bookmark As Object, ByRef Value As String) Handles trgItemNota.FetchUnBound

        Dim Count As Short

        Try

            ' Count passes 1, 2 or 3 to funProcuraDaProduto for aplicação 'C', 'B' or 'O', and
            ' keeps the Short default of 0 for any other value.
            If trgNotaCompra.Recordset("inAplicacao").Value = "C" Then
                Count = 1
            ElseIf trgNotaCompra.Recordset("inAplicacao").Value = "B" Then
                Count = 2
            ElseIf trgNotaCompra.Recordset("inAplicacao").Value = "O" Then
                Count = 3
            End If

            Select Case col
                Case 2 'Material
                    Value = funProcuraDaProduto(Val(trgItemNota.ColumnText(1)), Count)
                Case 3 'Unidade
                    Value = funProcuraSgUnidadeMedidaMaterial(Val(trgItemNota.ColumnText(1)))
                ' Column 7 is column 5 times column 6, for example 4 × 2.5 gives 10; a blank or
                ' non-numeric cell makes CDbl throw, which ends in the error message.
                Case 7 'Valor total
                    Value = CDbl(trgItemNota.ColumnText(5)) * CDbl(trgItemNota.ColumnText(6))
            End Select

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the selected note into the totals grid and its items into trgItemNota, then calls
    ''' trgItemNota_Click so the detail grids follow the current item.
    ''' </summary>
    Private Sub CarregaItensNota()

        Try

            lblNota.Caption = ""
            lblSerie.Caption = ""

            ' With no result or no current row, only the labels are cleared.
            If trgNotaCompra.Recordset Is Nothing Then Exit Sub
            If trgNotaCompra.Recordset.EOF Then Exit Sub

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

            lblNota.Caption = Trim(trgNotaCompra.Recordset("nrnota").Value)
            lblSerie.Caption = Trim(trgNotaCompra.Recordset("nrSerie").Value) & "   -   Fornecedor: "
            lblSerie.Caption &= trgNotaCompra.Recordset("nmFantasia").Value

            glbSQL = "SELECT * FROM NotaFiscal WHERE nrNota = " & Chr(34) & trgNotaCompra.Recordset("nrnota").Value & Chr(34)
            glbSQL = glbSQL & " AND nrSerie = " & Chr(34) & supDuplicaAspas(trgNotaCompra.Recordset("nrSerie").Value) & Chr(34)
            glbSQL = glbSQL & " AND cdAlmoxarifado = " & trgNotaCompra.Recordset("cdAlmoxarifado").Value
            glbSQL = glbSQL & " AND cdFornecedor = " & trgNotaCompra.Recordset("cdFornecedor").Value

            glbSQL &= " AND (NotaFiscal.cdAlmoxarifado IN "
            glbSQL &= " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
            glbSQL &= " WHERE cdUsuario = " & glbCdUsuario & ")"
            glbSQL &= " OR NotaFiscal.cdAlmoxarifado = 0)"

            If Not funDataGridRefresh(glbSQL, glbDataBaseODBC, trgTotaisNota) Then
            End If

            ' Each item's value is quantity times unit price; ItemNotaEmpenho joins in only when
            ' an empenho is filtered, so the list then shows just that empenho's items.
            glbSQL = " SELECT DISTINCT ITEMNOTA.cdMaterial, ITEMNOTA.qtdeMaterial as QtdeComprada,"
            glbSQL = glbSQL & "        ITEMNOTA.vlPrecoUnitario, (ITEMNOTA.qtdeMaterial * ITEMNOTA.vlPrecoUnitario) as sldValor,"
            glbSQL = glbSQL & "        ITEMNOTA.inIncideIPI , ITEMNOTA.perIPI,"
            glbSQL = glbSQL & "        MOVIMENTO.NrLancamento "
            glbSQL = glbSQL & " FROM ItemNota, Movimento, Produto, UnidadeMedida "
            If txtnrEmpenho.Text <> "" Then
                glbSQL = glbSQL & ", ItemNotaEmpenho"
            End If
            glbSQL = glbSQL & " WHERE ItemNota.cdAlmoxarifado = Movimento.cdAlmoxarifado "
            If txtnrEmpenho.Text <> "" Then
                glbSQL = glbSQL & " AND ItemNota.nrNota = ItemNotaEmpenho.nrNota "
                glbSQL = glbSQL & " AND ItemNota.nrSerie = ItemNotaEmpenho.nrSerie"
                glbSQL = glbSQL & " AND ItemNota.cdFornecedor = ItemNotaEmpenho.cdFornecedor "
                glbSQL = glbSQL & " AND ItemNota.cdAlmoxarifado = ItemNotaEmpenho.cdAlmoxarifado"
                glbSQL = glbSQL & " AND Movimento.cdMaterial = ItemNotaEmpenho.cdMaterial "
                glbSQL = glbSQL & " AND ItemNotaEmpenho.nrEmpenho = " & Chr(34) & supDuplicaAspas(txtnrEmpenho.Text) & Chr(34)
            End If
            glbSQL = glbSQL & " AND ItemNota.cdFornecedor = Movimento.cdFornecedor "
            ' A movement matches an item when either its nrDocumento or its nrNota equals the note
            ' number.
            glbSQL = glbSQL & " AND (Movimento.nrDocumento = ItemNota.nrNota "
            glbSQL = glbSQL & " OR Movimento.nrNota = ItemNota.nrNota) "
            glbSQL = glbSQL & " AND ItemNota.cdMaterial = Produto.cdMaterial"
            glbSQL = glbSQL & " AND Produto.cdUnidadeMedida = UnidadeMedida.cdUnidadeMedida"
            glbSQL = glbSQL & " AND Movimento.nrSerie = ItemNota.nrSerie "
            glbSQL = glbSQL & " AND Movimento.cdMaterial = ItemNota.cdMaterial "
            glbSQL = glbSQL & " AND ItemNota.cdAlmoxarifado = " & trgNotaCompra.Recordset("cdAlmoxarifado").Value
            glbSQL = glbSQL & " AND ItemNota.cdFornecedor = " & trgNotaCompra.Recordset("cdFornecedor").Value
            glbSQL = glbSQL & " AND ItemNota.nrNota = '" & trgNotaCompra.Recordset("nrnota").Value & "'"
            glbSQL = glbSQL & " AND ItemNota.nrSerie = " & Chr(34) & supDuplicaAspas(trgNotaCompra.Recordset("nrSerie").Value) & Chr(34)
            glbSQL = glbSQL & " AND (ItemNota.cdAlmoxarifado IN "
            glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
            glbSQL = glbSQL & " WHERE cdUsuario = " & glbCdUsuario & ")"
            glbSQL = glbSQL & " OR ItemNota.cdAlmoxarifado = 0)"
            glbSQL = glbSQL & " AND Movimento.cdOperacao IN (7, 12, 13) "
            If txtnrEmpenho.Text <> "" Then
                glbSQL = glbSQL & " AND ItemNotaEmpenho.nrEmpenho = " & Chr(34) & supDuplicaAspas(txtnrEmpenho.Text) & Chr(34)
            End If

            If Not funDataGridRefresh(glbSQL, glbDataBaseODBC, trgItemNota) Then
            End If

            ' Refreshes the labels and detail grids for the item now current after the reload.
            trgItemNota_Click()

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub trgNotaCompra_DblClick()

        Try


            If trgNotaCompra.Recordset.EOF Then Exit Sub

            ' Opens the fornecedor modal for the selected note, if there is a current row.
            subFornecedorModal(trgNotaCompra.Recordset("cdFornecedor").Value)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try


    End Sub

    ''' <summary>
    ''' Computes the display-only columns of the note grid from the current row's values.
    ''' </summary>
    Public Sub trgNotaCompra_FetchUnBound(ByRef Row As Integer, ByRef col As Short, ByRef Bookmark As Object, ByRef Value As String) Handles trgNotaCompra.FetchUnBound
        Try

            Select Case col
                Case 3 'Unidade Gestora

                    ' An almoxarifado code of 0 (column 2) shows the administração direta unidade
                    ' gestora, formatted to four digits; otherwise the unidade gestora code from
                    ' the query is shown.
                    If CDbl(trgNotaCompra.ColumnText(2)) = 0 Then
                        Value = Format6(funRetornaUGAdministracaoDireta(), "0000")
                    Else
                        Value = Format6(trgNotaCompra.Recordset("cdUnidadeGestora").Value, "0000")
                    End If

                Case 4 'Almoxarifado

                    If CDbl(trgNotaCompra.ColumnText(2)) = 0 Then
                        ' Notes with almoxarifado 0 are labelled by aplicação: 'B' and 'O' get
                        ' fixed texts, and any other value leaves Value unchanged.
                        If trgNotaCompra.ColumnText(1) = "B" Then
                            Value = "Bens Patrimoniais"
                        ElseIf trgNotaCompra.ColumnText(1) = "O" Then
                            Value = "Obras e Serviços"
                        End If
                    Else
                        Value = funProcuraDsAlmoxarifado(Val(trgNotaCompra.ColumnText(2)))
                    End If

                Case 6 'Fornecedor
                    Value = funProcuranmFantasia(Val(trgNotaCompra.ColumnText(5)))
                Case 7 'SituacaoMovimento
                    ' inAplicacaoImediata True shows Aplicação; any other value shows Estoque.
                    If trgNotaCompra.Recordset("inAplicacaoImediata").Value = True Then
                        Value = "Aplicação"
                    Else
                        Value = "Estoque"
                    End If
            End Select

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub txtnrEmpenho_Leave()

        Try

            If supValidaCampo(txtnrEmpenho) = False Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(txtnrEmpenho.Text) Then Exit Sub

            ' Checks the empenho against the almoxarifado and fornecedor, where Val turns empty
            ' codes into 0; on success empenho, almoxarifado and fornecedor are locked together.
            If Not funProcuranrEmpenho(Val(mskcdAlmoxarifado.Text), Val(mskcdFornecedor.Text), txtnrEmpenho.Text) Then

                supSMsgBox("Empenho Inexistente!", vbExclamation)
                supVoltaCampo(txtnrEmpenho)

            Else

                txtnrEmpenho.Enabled = False
                mskcdAlmoxarifado.Enabled = False
                mskcdFornecedor.Enabled = False

            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub txtnrNota_ButtonClick()

        ClickBotaoConsulta(CONSULTA_NOTA)

    End Sub

    Public Sub txtnrNota_KeyPress(ByRef KeyAscii As Short)
        Try

            ' Only digits (ASCII 48–57) and Backspace pass; setting KeyAscii to 0 drops any other
            ' key.
            If (KeyAscii < 48 Or KeyAscii > 57) And KeyAscii <> vbKeyBack Then
                KeyAscii = 0
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try


    End Sub

    Public Sub txtnrNota_Leave()

        Try

            If supValidaCampo(txtnrNota) = False Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(txtnrNota.Text) Then Exit Sub

            ' The note is checked only when almoxarifado and fornecedor are both filled; otherwise
            ' any number is accepted here.
            If String.IsNullOrEmpty(mskcdFornecedor.Text) Then Exit Sub
            If String.IsNullOrEmpty(mskcdAlmoxarifado.Text) Then Exit Sub

            If Not funProcuranrNota(mskcdAlmoxarifado.Text, mskcdFornecedor.Text, txtnrNota.Text) Then
                supSMsgBox("Nota não cadastrada!", vbExclamation)
                supVoltaCampo(txtnrNota)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub txtnrSerie_ButtonClick()
        ClickBotaoConsulta(CONSULTA_SERIE)
    End Sub

    Public Sub txtnrSerie_Leave()

        Try

            If supValidaCampo(txtnrSerie) = False Then
                Exit Sub
            End If

            ' The série is checked only when nota, fornecedor and almoxarifado are all filled.
            If String.IsNullOrEmpty(txtnrNota.Text) Then Exit Sub
            If String.IsNullOrEmpty(mskcdFornecedor.Text) Then Exit Sub
            If String.IsNullOrEmpty(mskcdAlmoxarifado.Text) Then Exit Sub

            ' A blank série is stored as one space, which the lookup compares against, and the
            ' same space then goes into the main query's série filter.
            If String.IsNullOrEmpty(txtnrSerie.Text) Then txtnrSerie.Text = " "

            If Not funProcuranrNotaSerie(mskcdAlmoxarifado.Text, mskcdFornecedor.Text, txtnrNota.Text, txtnrSerie.Text) Then

                supSMsgBox("Nota não cadastrada!", vbExclamation)
                supVoltaCampo(txtnrSerie)

            Else

                ' An existing nota/série locks the identifying filters and the dates, which the
                ' main query ignores once a nota is given.
                mskcdAlmoxarifado.Enabled = False
                mskcdFornecedor.Enabled = False
                txtnrEmpenho.Enabled = False
                txtnrNota.Enabled = False
                txtnrSerie.Enabled = False
                mskdtInicio.Enabled = False
                mskdtFim.Enabled = False

            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ' Rotina para definir atributos de comportamento da consulta do
    ' número da nota e número de série.
    Private Sub ClickBotaoConsulta(ByVal parIndex As Short)

        Try

            ' Builds the note lookup from the filters already typed; the empenho table is added to
            ' FROM and joined only when an empenho is given.
            glbSQL = "SELECT NotaFiscal.cdAlmoxarifado, NotaFiscal.cdFornecedor, "
            glbSQL = glbSQL & " NotaFiscal.nrNota, NotaFiscal.nrSerie,NotaFiscal.dtEmissao"
            glbSQL = glbSQL & " FROM NotaFiscal"
            If txtnrEmpenho.Text <> "" Then
                glbSQL = glbSQL & ", ItemNotaEmpenho"
            End If

            glbSQL = glbSQL & " WHERE (NotaFiscal.cdAlmoxarifado IN "
            glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
            glbSQL = glbSQL & " WHERE cdUsuario = " & glbCdUsuario & ")"
            glbSQL = glbSQL & " OR NotaFiscal.cdAlmoxarifado = 0)"

            If txtnrEmpenho.Text <> "" Then
                glbSQL = glbSQL & " AND NotaFiscal.cdALmoxarifado = ItemNotaEmpenho.cdAlmoxarifado "
                glbSQL = glbSQL & " AND NotaFiscal.cdFornecedor = ItemNotaEmpenho.cdFornecedor "
                glbSQL = glbSQL & " AND NotaFiscal.nrNota = ItemNotaEmpenho.nrNota "
                glbSQL = glbSQL & " AND NotaFiscal.nrSerie = ItemNotaEmpenho.nrSerie "
            End If

            glbSQL = glbSQL & " AND (NotaFiscal.cdAlmoxarifado IN "
            glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
            glbSQL = glbSQL & " WHERE cdUsuario = " & glbCdUsuario & ")"
            glbSQL = glbSQL & " OR NotaFiscal.cdAlmoxarifado = 0)"

            glfSQL = ""
            If mskcdAlmoxarifado.Text <> "" Then
                glfSQL = glfSQL & " AND NotaFiscal.cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
            End If

            If mskcdFornecedor.Text <> "" Then
                glfSQL = glfSQL & " AND NotaFiscal.cdFornecedor = " & Val(mskcdFornecedor.Text)
            End If

            If txtnrEmpenho.Text <> "" Then
                glfSQL = glfSQL & " AND ItemNotaEmpenho.nrEmpenho = " & Chr(34) & supDuplicaAspas(txtnrEmpenho.Text) & Chr(34)
            End If

            ' The série button also limits the list to the nota already typed; the nota button
            ' does not.
            If parIndex = CONSULTA_SERIE And txtnrNota.Text <> "" Then
                glfSQL = glfSQL & " AND NotaFiscal.nrNota = " & Chr(34) & supDuplicaAspas(txtnrNota.Text) & Chr(34)
            End If

            glfSQL = glfSQL & " "

            glbSQL = glbSQL & glfSQL

            glbSQL = glbSQL & " AND("
            glfSQL = ""
            If chkTipoProduto0.Value = 1 Then
                If glfSQL <> "" Then glfSQL = glfSQL & " OR "
                glfSQL = glfSQL & "NotaFiscal.inAplicacao = 'C'"
            End If

            If chkTipoProduto1.Value = 1 Then
                If glfSQL <> "" Then glfSQL = glfSQL & " OR "
                glfSQL = glfSQL & "NotaFiscal.inAplicacao = 'B'"
            End If

            If chkTipoProduto2.Value = 1 Then
                If glfSQL <> "" Then glfSQL = glfSQL & " OR "
                glfSQL = glfSQL & "NotaFiscal.inAplicacao = 'O'"
            End If

            ' With no box checked, the lookup falls back to aplicação 'C'.
            If glfSQL = "" Then glfSQL = "NotaFiscal.inAplicacao = 'C'"
            glbSQL = glbSQL & glfSQL & ")"

            glbSQL = glbSQL & " GROUP BY NotaFiscal.cdAlmoxarifado, NotaFiscal.cdFornecedor, "
            glbSQL = glbSQL & " NotaFiscal.nrNota, NotaFiscal.nrSerie,NotaFiscal.dtEmissao"

            ' caso o clique venha do botão relacionado ao campo Serie é necessário
            ' selecionar a consulta de nota através de um modal,
            ' os valores encontrados serão inseridos em suas respectivas máscaras
            funConsultaTabela(32)
            ' Focus returns to txtnrNota before the fields are filled, so the TABs below start
            ' from the nota field.
            supVoltaCampo(txtnrNota)

            If glbItemSelect <> "" Then
                ' supRetiraRetorno is called four times in the SELECT column order (almoxarifado,
                ' fornecedor, nota, série); reordering these calls or those columns would put
                ' values in the wrong fields.
                mskcdAlmoxarifado.Text = supRetiraRetorno()
                mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(Val(mskcdAlmoxarifado.Text))
                mskcdFornecedor.Text = supRetiraRetorno()
                mskcdFornecedor.Description = funProcuranmFantasia(mskcdFornecedor.Text)
                txtnrNota.Text = supRetiraRetorno()
                txtnrSerie.Text = supRetiraRetorno()
                glbItemSelect = Null6
                SendKeys("{TAB}")
                SendKeys("{TAB}")
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub VisualizarAnexosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim arquivoController As New Global.CM.Comum.clsAnexoController

        ' Passes the key fields and fornecedor name of the selected note to the attachment
        ' controller, which shows its files.
        arquivoController.subChamaAnexosNF(trgNotaCompra.Recordset("cdAlmoxarifado").Value,
                                           trgNotaCompra.Recordset("cdFornecedor").Value,
                                           trgNotaCompra.Recordset("NmFantasia").Value,
                                           trgNotaCompra.Recordset("nrnota").Value,
                                           trgNotaCompra.Recordset("nrSerie").Value)
    End Sub

End Class
