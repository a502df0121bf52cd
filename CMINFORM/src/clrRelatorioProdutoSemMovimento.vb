' Drives a report form that lists products with no stock movement in a chosen period. The field
' Leave and click handlers check the Unidade Gestora, the warehouse (almoxarifado), the
' classification and the dates one at a time. Each accepted field is locked, and the parsed dates
' and the classification prefix are kept in private fields. sbbButtonBar_Imprime then turns those
' fields and the control states into one SQL string, prints a line per product through the shared
' report routines, and resets the form through sbbButtonBar_Limpa and subInicializaCampos. Lookups
' and queries pass their data through shared globals such as glbSQL, glbItemSelect and
' glbCondicaoSQL rather than through return values.
Option Strict Off
Option Explicit On

Imports SULibrary.modSULIB
Imports SUControls.ControlePropriedades
Imports SUControls


Imports VBLibrary
Imports VisualBasic6_Support
Imports SULibrary
Imports CM
Imports CM.Comum
Imports [AS]
Imports [AS].Comum


''' <summary>
''' Controller for the form passed to New. Its public handlers follow the control_event naming of
''' the fields below, and they read, fill, enable and lock those controls directly.
''' </summary>
Public Class clrRelatorioProdutoSemMovimento
    Inherits SULibrary.SUControlador


    ''' <summary>
    ''' Date bounds for the report's WHERE clauses. They are passed to supValidaData on each Leave
    ''' and again before printing, and the SQL formats them as mm/dd/yyyy instead of using the mask
    ''' text.
    ''' </summary>
    Private locdtInicio As String = ""
    Private locdtFim As String = ""
    ''' <summary>
    ''' Classification prefix taken from a lookup result that starts with "S". When it is non-empty,
    ''' the report adds the Classificacao table and a LIKE prefix filter. When it is empty, the
    ''' report falls back to an exact cdClasseReduzido match.
    ''' </summary>
    Private locCdClassificacao As String = ""
    ''' <summary>
    ''' Receives the explanatory text from fugValidaAlmoxarifadoPorUGInformada when a warehouse
    ''' fails the UG check, so it can be shown to the user.
    ''' </summary>
    Private locMensagem As String = ""
    ''' <summary>
    ''' Lets Form_Paint clear the form only on the first paint, so later repaints leave the user's
    ''' input alone.
    ''' </summary>
    Private locPrimeiraVez As Boolean = True

    ''' <summary>
    ''' Controls the handlers read and lock. Each of the three chkTipoProduto boxes holds 1 when
    ''' checked, and in the SQL they select tpMaterial 1, 2 and 3 in that order.
    ''' </summary>
    Public WithEvents mskcdAlmoxarifado As SUControls.ISUMask
    Public WithEvents chkTipoProduto0 As SUControls.ISUCheckBox
    Public WithEvents chkTipoProduto1 As SUControls.ISUCheckBox
    Public WithEvents chkTipoProduto2 As SUControls.ISUCheckBox
    Public WithEvents mskdtInicio As SUControls.ISUMask
    Public WithEvents mskdtFim As SUControls.ISUMask
    Public WithEvents mskcdClasseReduzido As SUControls.ISUMask
    Public WithEvents mskUnidadeGestora As SUControls.ISUMask
    Public WithEvents lbldsClassificacao As SUControls.ISULabel
    Public WithEvents optInformacoesAlmoxarifado As SUControls.ISUOptionButton
    Public WithEvents optInformacoesGerais As SUControls.ISUOptionButton
    Public WithEvents sbbButtonBar As SUControls.ISUButtonBar
    Public WithEvents chkIncluirSaldoZero As SUControls.ISUCheckBox
    Public WithEvents chkBloqueado As SUControls.ISUCheckBox

    ''' <summary>
    ''' Shared by the three type-checkbox click handlers. Adding the three Values counts the checked
    ''' boxes. With two or more checked (e.g. 1 + 1 + 0 = 2) the classification field is disabled,
    ''' because the classification lookup and validation each pick a single table by the first
    ''' checked type. With zero or one checked it is enabled again.
    ''' </summary>
    Public Sub chkTipoProdutoClick()
        ' ---------------------------------------------------------------------------
        ' DESCRICAO : Procedimento de click do checkbox de tipo produto
        '
        ' DATA/HORA : 28/08/2006
        ' ---------------------------------------------------------------------------
        Try
            ' Verifica se algum checkbox de Tipo de Produto nao foi marcado
            If (chkTipoProduto0.Value + chkTipoProduto1.Value + chkTipoProduto2.Value) > 1 Then
                mskcdClasseReduzido.Enabled = False
            Else
                mskcdClasseReduzido.Enabled = True
            End If
        Catch ex As Exception
            ' Errors are reported through a translated message box rather than propagated to the
            ' caller.
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
        End Try

    End Sub


    ''' <summary>
    ''' Opens the warehouse lookup limited to the UG typed so far. glbCondicaoSQL carries that UG
    ''' into funConsultaTabela, and the choice comes back in glbItemSelect.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_ButtonClick()
        ' ---------------------------------------------------------------------------
        ' DESCRICAO : Abre o help do Código do Almoxarifado
        '
        ' DATA/HORA : 12/05/2004
        ' ---------------------------------------------------------------------------
        Try
            ' Abre o help de Almox.
            glbCondicaoSQL = Trim(mskUnidadeGestora.Text)
            funConsultaTabela(16, "", False)
            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = glbItemSelect
                ' Resetting the shared selection keeps this pick from being read by the next
                ' lookup.
                glbItemSelect = Null6
                ' Tabbing out moves focus off the field, which fires mskcdAlmoxarifado_Leave to
                ' validate the chosen code.
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the classification lookup for the first checked product type, testing the boxes in the
    ''' order 0, 1, 2. mskcdClasseReduzido_Leave validates in the same order, so the chosen code is
    ''' checked against the table it came from.
    ''' </summary>
    Public Sub mskcdClasseReduzido_ButtonClick()
        ' ---------------------------------------------------------------------------
        ' DESCRICAO : Abre o help da Classificação de Produto
        '
        ' DATA/HORA : 04/06/2004
        ' ---------------------------------------------------------------------------
        Try
            If chkTipoProduto0.Value = 0 And chkTipoProduto1.Value = 0 And chkTipoProduto2.Value = 0 Then
                supSMsgBox("Selecione um Tipo de Produto!", vbOKOnly + vbExclamation)
            Else
                If chkTipoProduto0.Value = 1 Then
                    funConsultaTabela(6, "", False)
                ElseIf chkTipoProduto1.Value = 1 Then
                    funConsultaTabela(39, "", False)
                ElseIf chkTipoProduto2.Value = 1 Then
                    funConsultaTabela(40, "", False)
                End If
                ' An empty glbItemSelect means nothing was picked, and the field is left as it
                ' was.
                If glbItemSelect <> "" Then
                    mskcdClasseReduzido.Text = glbItemSelect
                    SendKeys("{TAB}", False)
                End If
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
        End Try
    End Sub


    ''' <summary>
    ''' Validates the classification code against the table of the first checked type, then splits
    ''' the lookup result into a code prefix and a description. Once a code is accepted, the
    ''' classification field and all type checkboxes are locked, so the report's type filter cannot
    ''' drift away from the validated classification. Only subInicializaCampos unlocks them.
    ''' </summary>
    Public Sub mskcdClasseReduzido_Leave()
        ' ---------------------------------------------------------------------------
        ' DESCRICAO : Verifica se a Classificação existe
        '
        ' DATA/HORA : 04/06/2004
        ' ---------------------------------------------------------------------------
        Dim lccdClassificacao As String = ""
        Try

            If Not supValidaCampo(mskcdClasseReduzido) Then
                Exit Sub
            End If
            ' An empty field means no classification filter, so nothing is looked up or locked.
            If String.IsNullOrEmpty(mskcdClasseReduzido.Text) Then
                Exit Sub
            End If
            lbldsClassificacao.Caption = ""
            If mskcdClasseReduzido.Text <> "" Then
                If chkTipoProduto0.Value = 1 Then
                    lccdClassificacao = funProcuraClassificacao_CM(CInt(mskcdClasseReduzido.Text))
                ElseIf chkTipoProduto1.Value = 1 Then
                    lccdClassificacao = funProcuraClassificacaoBens(CInt(mskcdClasseReduzido.Text))
                ElseIf chkTipoProduto2.Value = 1 Then
                    lccdClassificacao = funProcuraClassificacaoObras(CInt(mskcdClasseReduzido.Text))
                End If
                ' Se não achou a classificação, emite uma mensagem
                If lccdClassificacao = "" Then
                    ' An empty lookup result means the code does not exist for that type. Focus
                    ' returns to the field and nothing is locked.
                    supSMsgBox("Classificação não cadastrada!", vbOKOnly + vbExclamation)
                    supVoltaCampo(mskcdClasseReduzido)
                    Exit Sub
                End If
                ' Results starting with "S" carry the full classification code between the first
                ' character and the first space. For "S1.02 Tintas" the first space is at position
                ' 6, so Mid(…, 2, 4) gives "1.02" and Right(…, 12 - 6) gives "Tintas". Other
                ' results keep only the description, which leaves the report to filter on the
                ' reduced code alone.
                If Left(lccdClassificacao, 1) = "S" Then
                    locCdClassificacao = Mid(lccdClassificacao, 2, InStr(lccdClassificacao, " ") - 2)
                    ' Pega somente a descrição da Classificação
                    lbldsClassificacao.Caption = Right(lccdClassificacao, Len(lccdClassificacao) - InStr(lccdClassificacao, " "))
                Else
                    locCdClassificacao = ""
                    ' Pega somente a descrição da Classificação
                    lbldsClassificacao.Caption = Right(lccdClassificacao, Len(lccdClassificacao) - InStr(lccdClassificacao, " "))
                End If
            End If
            ' DESABILITA OS CAMPOS
            mskcdClasseReduzido.Enabled = False
            chkTipoProduto0.Enabled = False
            chkTipoProduto1.Enabled = False
            chkTipoProduto2.Enabled = False
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the user's permission for the typed UG, shows its description and then locks the
    ''' field. The UG therefore stays fixed for the warehouse check and the report filter until the
    ''' form is reset. An invalid mask or empty text leaves the field open.
    ''' </summary>
    Public Sub mskUnidadeGestora_Leave()
        ' ---------------------------------------------------------------------------
        ' DESCRICAO : Evento onde será tratado a UGE 
        '
        ' DATA/HORA : 21/09/2005
        ' ---------------------------------------------------------------------------

        Try
            'Teste para ver se o campo foi digitado corretamente
            If supValidaCampo(mskUnidadeGestora) Then
                '------- VERIFICANDO PERMISSAO PARA UGE ---------------------------
                If mskUnidadeGestora.Text <> "" Then
                    ' A refused UG keeps the field editable and returns focus to it.
                    If Not fugValidaPermissaoUG(glbCdUsuario, Trim(mskUnidadeGestora.Text), True) Then
                        supVoltaCampo(mskUnidadeGestora)
                        Exit Sub
                    End If
                    '-------------------------------------------------------------------
                    mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(mskUnidadeGestora.Text)
                    mskUnidadeGestora.Enabled = False
                End If
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' The per-warehouse option is only allowed once a warehouse code is typed; without one there
    ''' would be no warehouse to filter Saldo by. So the choice is flipped back to Informações
    ''' Gerais and focus moves to the warehouse field.
    ''' </summary>
    Public Sub optInformacoesAlmoxarifado_Click()
        ' ---------------------------------------------------------------------------
        ' DESCRICAO : Não deixa escolher a opção Informações do Almoxarifado
        '             enquanto não tiver informado algum Almoxarifado
        '
        ' DATA/HORA : 11/03/2005
        ' ---------------------------------------------------------------------------

        If optInformacoesAlmoxarifado.Value = True And String.IsNullOrEmpty(mskcdAlmoxarifado.Text) Then
            optInformacoesGerais.Value = True
            optInformacoesAlmoxarifado.Value = False
            supSMsgBox("Selecione um Almoxarifado para poder selecionar esta opção.", vbOKOnly + vbExclamation)
            supVoltaCampo(mskcdAlmoxarifado)
        End If
    End Sub

    ''' <summary>
    ''' Builds and prints the report. First it validates both dates, their order (through
    ''' funComparaData) and that at least one product type is checked. It then assembles one SQL
    ''' string in glbSQL, opens it as a dynaset and prints it row by row, repeating a header after
    ''' each page break and ending with a count and value total. On success the form is reset
    ''' through sbbButtonBar_Limpa.
    ''' </summary>
    Public Sub sbbButtonBar_Imprime()
        ' ---------------------------------------------------------------------------
        ' DESCRICAO : Imprime o Relatório de Produtos sem movimentação.
        '
        ' DATA/HORA : 10/05/2004
        ' ---------------------------------------------------------------------------
        Dim rstProduto As DAORecordset
        Dim rstMovimento As DAORecordset
        Dim lcdtIncio As String
        Dim lcdtFim As String
        Dim lcLinha As String = ""
        Dim lcValorTotal As Decimal
        Dim lcQtTotal As Double
        Dim lcString As String = ""
        Dim lcTipoProduto As String = ""
        Dim lcDescUnidadeGestora As String = ""
        Dim lcdescAlmox As String = ""

        ' Any runtime failure from here until the On Error Resume Next further down jumps to
        ' Trata_Erro.
        On Error GoTo Trata_Erro

        lcLinha = ""
        lcString = ""

        ' Valida a data Inicial
        If Not supValidaData(mskdtInicio, locdtInicio) Then
            Exit Sub
        End If
        ' Valida a data Final
        If Not supValidaData(mskdtFim, locdtFim) Then
            Exit Sub
        End If
        ' Verifica Consistência Mês/Ano
        If funComparaData(mskdtInicio, mskdtFim) Then
            Exit Sub
        End If
        ' Verifica se o Tipo de Produto foi selecionado
        If chkTipoProduto0.Value = 0 And chkTipoProduto1.Value = 0 And chkTipoProduto2.Value = 0 Then
            ' The tpMaterial OR list built further down relies on this check for at least one
            ' term.
            supSMsgBox("Tipo de Produto não informado !", vbOKOnly + vbExclamation)
            supVoltaCampo(chkTipoProduto0)
            Exit Sub
        End If
        ' Muda para o cursor de ampulheta
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
        'Se clicou em informarções gerais
        If optInformacoesGerais.Value Then
            ' General mode gives one row per product, with quantity and value summed over all
            ' Saldo rows of that product in any warehouse. The CASE returns 0 instead of NULL for
            ' products with no Saldo rows, so SaldosldQuantidade and SaldosldValor come out
            ' numeric for the printing loop.
            glbSQL = "SELECT Produto.*, "
            glbSQL = glbSQL & "(case when not (select sum(saldo.sldquantidade) from saldo where "
            glbSQL = glbSQL & "saldo.cdmaterial=produto.cdmaterial) is null then (select sum(saldo.sldquantidade) from saldo where "
            glbSQL = glbSQL & "saldo.cdmaterial=produto.cdmaterial) else 0 end) as SaldosldQuantidade, "
            glbSQL = glbSQL & "(case when not (select sum(saldo.sldValor) from saldo where "
            glbSQL = glbSQL & "saldo.cdmaterial=produto.cdmaterial) is null then (select sum(saldo.sldValor) from saldo where "
            glbSQL = glbSQL & "saldo.cdmaterial=produto.cdmaterial) else 0 end) as SaldosldValor "
            glbSQL = glbSQL & "FROM Produto "
        Else
            ' Monta o SQL para o Recordset Saldo
            glbSQL = "SELECT Saldo.*, Saldo.sldQuantidade as SaldosldQuantidade, Saldo.sldValor as SaldosldValor, "
            glbSQL = glbSQL & "Produto.tpMaterial FROM Produto, Saldo"
        End If
        ' Se o cdClassificacao foi digitado...
        If locCdClassificacao <> "" Then
            ' The Classificacao table is added only when a prefix exists. Its join and LIKE filter
            ' are appended later under the same test.
            glbSQL = glbSQL & " , Classificacao "
        End If
        ' Monta a 1a. parte do SQL vindo do Produto
        glbSQL = glbSQL & " WHERE Produto.cdMaterial NOT IN"
        ' Seleciona todos os materiais que foram informados
        ' em algum movimento no período selecionado
        glbSQL = glbSQL & " (SELECT Movimento.cdMaterial FROM Movimento"
        ' Monta a 3a. parte do SQL vindo do Movimento
        glbSQL = glbSQL & " WHERE Movimento.dtMovimento >= #" & Format6(locdtInicio, "mm/dd/yyyy", 0, 0) & "#"
        ' The NOT IN sub-select lists every material with at least one movement between the two
        ' dates, both inclusive, written as #mm/dd/yyyy# literals. Products in that list are
        ' excluded, leaving those without movement. The warehouse and UG conditions that follow
        ' narrow only this sub-select, so a product moved only in another warehouse still counts
        ' as unmoved.
        glbSQL = glbSQL & " AND Movimento.dtMovimento <= #" & Format6(locdtFim, "mm/dd/yyyy", 0, 0) & "#"
        'Monta o Where de acordo com o Almoxarifado informado
        If mskcdAlmoxarifado.Text <> "" Then
            ' Val reads the leading digits of the mask text, so the value is spliced in as a plain
            ' number.
            glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
        End If

        'Monta o Where de acordo com a Unidade Gestora informada
        If mskUnidadeGestora.Text <> "" And mskUnidadeGestora.Text < "9990" Then
            glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado in ( "
            glbSQL = glbSQL & "                 select Almoxarifado.CdAlmoxarifado from almoxarifado Almoxarifado "
            glbSQL = glbSQL & "                 where Almoxarifado.cdUnidadeGestora = " & Val(mskUnidadeGestora.Text) & " ) "
        End If


        ' Monta a 4a. parte do SQL vindo do Movimento
        glbSQL = glbSQL & " GROUP BY Movimento.cdMaterial"
        ' Cria o Where onde deseja que não seja selecionado no SELECT
        ' aqueles que devem ser selecionados no Sub-Select
        glbSQL = glbSQL & ")"
        ' Se a opção "Informações do Almoxarifado" foi selecionada
        ' monta o join
        If optInformacoesAlmoxarifado.Value = True Then
            ' Antes do join, monta a outra condição da instrução SELECT
            ' onde a condição (clausula) WHERE é obrigatória
            ' Monta a junção entre as tabelas Material e Saldo
            glbSQL = glbSQL & " AND Produto.cdMaterial = Saldo.cdMaterial"
            ' Verifica se o Almoxarifado foi fornecido
            If Val(mskcdAlmoxarifado.Text) <> 0 Then
                ' Filtra também pelo Almoxarifado
                glbSQL = glbSQL & " AND Saldo.cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
            End If
        End If
        ' Se o cdClassificacao foi digitado...
        If locCdClassificacao <> "" Then
            ' Joins Classificacao through the reduced code and keeps products whose full
            ' classification code starts with the prefix, using '*' as the LIKE wildcard. For
            ' example, prefix "1.02" matches "1.02" and "1.02.05". Doubling single quotes keeps an
            ' apostrophe in the prefix from closing the literal.
            glbSQL = glbSQL & " AND Classificacao.cdClasseReduzido = Produto.cdClasseReduzido"
            glbSQL = glbSQL & " AND Classificacao.cdClassificacao LIKE '" & Replace(locCdClassificacao, "'", "''") & "*'"
        ElseIf mskcdClasseReduzido.Text <> "" Then
            ' Without a prefix, a typed reduced code is matched exactly.
            glbSQL = glbSQL & " AND Produto.cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)
        End If

        'se o saldo 0 quantidde nao estiver marcado
        If chkIncluirSaldoZero.Value = 0 Then
            ' Unless zero-balance products are included, only products whose summed Saldo quantity
            ' is non-zero are kept. NULL counts as 0, so products with no Saldo rows drop out as
            ' well. In warehouse mode the sums cover only the typed warehouse, where an empty
            ' field yields Val = 0.
            glbSQL = glbSQL & " AND (case when not (select sum(saldo.sldquantidade) from saldo where "
            glbSQL = glbSQL & "saldo.cdmaterial=produto.cdmaterial"
            ' The warehouse condition goes into both sub-selects of the CASE, the NULL test and
            ' the returned sum, so both look at the same rows.
            If Not optInformacoesGerais.Value Then
                glbSQL = glbSQL & " and saldo.cdAlmoxarifado=" & Val(mskcdAlmoxarifado.Text)
            End If
            glbSQL = glbSQL & ") is null then (select sum(saldo.sldquantidade) from saldo where "
            glbSQL = glbSQL & "saldo.cdmaterial=produto.cdmaterial"
            If Not optInformacoesGerais.Value Then
                glbSQL = glbSQL & " and saldo.cdAlmoxarifado=" & Val(mskcdAlmoxarifado.Text)
            End If
            glbSQL = glbSQL & ") else 0 end) <> 0 "
        End If
        ' Unless blocked products are requested, a product counts as not blocked when inBloqueio
        ' is 0 or NULL.
        If chkBloqueado.Value = 0 Then
            glbSQL = glbSQL & " AND (Produto.inBloqueio = 0 OR Produto.inBloqueio IS NULL)"
        End If

        ' Collects the checked types as tpMaterial terms joined by OR. Boxes 0 and 2 give "
        ' Produto.tpMaterial = 1 OR  Produto.tpMaterial = 3".
        Dim lctipo As String = ""

        ' Analisa que tipo de produto será impresso
        If chkTipoProduto0.Value = 1 Then
            If lctipo <> "" Then
                lctipo = lctipo + " OR "
            End If
            lctipo = lctipo + " Produto.tpMaterial = 1"
        End If
        If chkTipoProduto1.Value = 1 Then
            If lctipo <> "" Then
                lctipo = lctipo + " OR "
            End If
            lctipo = lctipo + " Produto.tpMaterial = 2"
        End If
        If chkTipoProduto2.Value = 1 Then
            If lctipo <> "" Then
                lctipo = lctipo + " OR "
            End If
            lctipo = lctipo + " Produto.tpMaterial = 3"
        End If

        ' The parentheses keep the OR list from binding with the AND conditions before it.
        glbSQL = glbSQL & " AND (" & lctipo & ")"


        ' Monta a 5a. parte do SQL vindo do Material
        glbSQL = glbSQL & " ORDER BY Produto.cdMaterial"
        ' Inclui os materiais que não foram informados
        ' em nenhum movimento no período selecionado
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, rstProduto) Then
            ' If the recordset cannot be opened, only the cursor is restored before leaving.
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If
        ' An empty result closes the recordset, tells the user and clears the form through
        ' supLimpaForm, without starting the report.
        If rstProduto.RecordCount = 0 Then
            rstProduto.Close()
            supSMsgBox("Não existem Produtos sem movimentação no período selecionado !", vbOKOnly + vbExclamation)
            supLimpaForm(Form)
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If


        ' Retorna para o Cursos de Seleção
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault


        ' If the report cannot start, glbRelatorioCancelado is set and nothing is printed.
        ' Parametros_Cab supplies the header parameter string.
        If Not supInicializaRelatorio(40, Parametros_Cab(), Nothing) Then
            glbRelatorioCancelado = True
            rstProduto.Close()
            Exit Sub
        End If


        ' Muda para o cursor de ampulheta
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        ' Counts printed rows for the footer.
        Dim Count As Double = 0

        ' Varre todos os registros do Recordset
        Do While Not rstProduto.EOF

            ' Verifica se o Relatório foi cancelado
            If glbRelatorioCancelado = True Then
                ' Cancellation is checked before each row. A cancelled report stops mid-list but
                ' still prints the footer and is finalized.
                Exit Do
            End If
            ' Verifica se houve Salto de Página
            If glbSaltouPagina = True Then
                ' Se fez salto de página, imprime o cabeçalho

                lcDescUnidadeGestora = ""
                ' glbSaltouPagina marks a new page. This block then repeats the UG line, the
                ' warehouse and period line, the classification line and the column header. The
                ' loop only reads the flag.
                If mskUnidadeGestora.Text <> "" Then
                    ' The UG is padded to four digits, so "12" prints as "0012".
                    lcDescUnidadeGestora = "Unidade Gestora: " & Format6(mskUnidadeGestora.Text, "0000", 0, 0) & " - " & mskUnidadeGestora.Description
                    supImprimeLinha(lcDescUnidadeGestora, "<N>")
                    lcDescUnidadeGestora = ""
                End If

                'quando tem almox
                lcdescAlmox = ""
                If mskcdAlmoxarifado.Text <> "" Then
                    ' The warehouse code is padded to five digits and followed by 20 spaces, with
                    ' the period text continuing on the same line.
                    lcdescAlmox = Format6(mskcdAlmoxarifado.Text, "00000", 0, 0) & " - " & mskcdAlmoxarifado.Description _
                    & Space(20)
                End If

                ' Imprime o período solicitado pelo usuário na tela
                If mskdtInicio.Text <> "" Then
                    lcdescAlmox = lcdescAlmox + "PERÍODO DE "
                    lcdescAlmox = lcdescAlmox + mskdtInicio.FormattedText & " até " & mskdtFim.FormattedText
                End If
                ' The blank spacer line is printed only when there was a warehouse or period line
                ' before it.
                If lcdescAlmox <> "" Then
                    supImprimeLinha(lcdescAlmox, "<N>")
                    lcString = ""
                    supImprimeLinha(lcString, "")
                End If

                ' Se o cdClassificacao foi digitado...
                If mskcdClasseReduzido.Text <> "" Then
                    ' Detalha o tipo de consumo
                    lcString = "CLASSIFICAÇÃO: " & (funProcuraClasseRed(mskcdClasseReduzido.Text)) & Space(10)
                    ' Imprime no relatório
                    supImprimeLinha(lcString, "<N>")
                    lcString = ""
                    supImprimeLinha(lcString, "")
                End If


                ' The column titles match the widths built for each row: 53 characters for code
                ' and name, then 4 spaces and the date, then right-aligned fields of 17 and 17, a
                ' 2-space gap plus 3 for the unit, then 13 and 16.
                lcString = "PRODUTO                                              ULT. MOVIMENTO   VL. ULT.COMPRA      SALDO ATUAL  UN.  CUSTO MEDIO           VALOR"
                supImprimeLinha(lcString, "<N>")
                lcString = ""
                supImprimeLinha(lcString, "")

            End If

            'Diminuir o limite do produto para 40
            lcLinha = Format6(rstProduto!cdMaterial.Value, "00000", 0, 0) & " - " & Left(funProcuraDaProduto(rstProduto!cdMaterial.Value, rstProduto!tpMaterial.Value, 0), 40) _
            & String6(45 - Len(Left(funProcuraDaProduto(rstProduto!cdMaterial.Value, rstProduto!tpMaterial.Value, 0), 40)), " ")

            ' Before this, the code is padded to five digits and the name is cut to 40 characters
            ' and padded to 45. A missing last-movement date is replaced by 10 spaces so the later
            ' columns stay aligned.
            lcLinha = lcLinha & "    " & If(IsNull(rstProduto!dtUltimoMovimento), "          ", rstProduto!dtUltimoMovimento.Value)

            ' Numbers are right-aligned by padding with 17 minus their formatted length, so an
            ' 8-character value gets 9 leading spaces.
            lcLinha = lcLinha & String6(17 - Len(Format6(rstProduto!vlUltimaCompra.Value, "#,#0.00", 0, 0)), " ")
            lcLinha = lcLinha & Format6(rstProduto!vlUltimaCompra.Value, "#,#0.00", 0, 0)

            ' The quantity uses the shared display mask from glbMascaraQtdeMaterial instead of the
            ' two-decimal format.
            lcLinha = lcLinha & String6(17 - Len(Format6(rstProduto!SaldosldQuantidade.Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)), " ") _
            & Format6(rstProduto!SaldosldQuantidade.Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)

            ' Math.Max stops the unit padding from going negative for units longer than three
            ' characters: "UN" gets one space, "UNID" gets none.
            lcLinha = lcLinha & "  " & funProcuraSgUnidadeMedidaMaterial(rstProduto!cdMaterial.Value) & _
            String6(Math.Max(0, 3 - Len(funProcuraSgUnidadeMedidaMaterial(rstProduto!cdMaterial.Value))), " ")


            lcLinha = lcLinha & String6(13 - Len(Format6(rstProduto!vlCustoMedio.Value, "#,#0.00", 0, 0)), " ") _
            & Format6(rstProduto!vlCustoMedio.Value, "#,#0.00", 0, 0)

            ' The printed value is the row's SaldosldValor, and the same field is added to the
            ' running total.
            lcLinha = lcLinha & String6(16 - Len(Format6(rstProduto!SaldosldValor.Value, "#,#0.00", 0, 0)), " ") _
            & Format6(rstProduto!SaldosldValor.Value, "#,#0.00", 0, 0)

            ' Imprime uma linha
            supImprimeLinha(lcLinha, "")
            ' Totaliza o Valor Total
            lcValorTotal = lcValorTotal + rstProduto!SaldosldValor.Value
            Count += 1
            rstProduto.MoveNext()
        Loop
        lcString = ""
        supImprimeLinha(lcString, "")
        ' The footer is 133 characters wide. Str(Count) is one character longer than the digits
        ' because Str reserves a sign position, and that extra character cancels against the
        ' label. For Count 7, the label "Quantidade Listada: 7" has 21 characters, the padding is
        ' Space(114 - 2 - L), and the total text adds L, giving 133.
        lcLinha = "Quantidade Listada: " & Count
        lcLinha = lcLinha + Space(114 - Len(Str(Count)) - Len("Valor Total: " & Format6(lcValorTotal, "#,#0.00", 0, 0)))
        lcLinha = lcLinha + "Valor Total: " & Format6(lcValorTotal, "#,#0.00", 0, 0)
        supImprimeLinha(lcLinha, "<N>")
        ' Finaliza a impressão do relatório
        supFinalizaRelatorio(Nothing)
        ' Fecha os Recordsets
        On Error Resume Next
        ' Closing under On Error Resume Next keeps a close failure from reaching Trata_Erro after
        ' the report has been finalized.
        rstMovimento.Close()
        rstProduto.Close()

        ' Muda o cursor de seleção
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        ' Resets every field and lock through subInicializaCampos and returns focus to the UG
        ' field.
        sbbButtonBar_Limpa()

        Exit Sub

Trata_Erro:
        ' Restores the default cursor, shows the translated error and closes the product recordset
        ' if it was opened.
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
        If Not rstProduto Is Nothing Then rstProduto.Close()
        Exit Sub
        Resume

    End Sub


    ''' <summary>
    ''' Resets fields and locks through subInicializaCampos, then focuses the UG field, which the
    ''' warehouse validation reads.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        ' ---------------------------------------------------------------------------
        ' DESCRICAO : Inicializa os campos do Form, além dos botões 
        '
        ' DATA/HORA : 25/09/2006 
        ' ---------------------------------------------------------------------------


        Try

            ' Inicializa os campos do form
            subInicializaCampos()

            supVoltaCampo(mskUnidadeGestora)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Computes unmoved products a second way and shows them in a message box. It loads the product
    ''' codes of the checked types, loads the distinct codes moved in the period (optionally in one
    ''' warehouse), and lists each product code missing from the moved list together with a count.
    ''' It ignores the UG, classification, balance and blocked filters, so its result can differ
    ''' from the printed report.
    ''' </summary>
    Public Sub Command3D1_Click()
        '------------------------- MONTANDO SQL DO PRODUTO ------------------------------
        ' Monta o SQL para a View
        Dim rstProduto As DAORecordset
        Dim lcString As String = ""

        ' Valida a data Inicial
        If supValidaData(mskdtInicio, locdtInicio) Then
            ' Valida a data Final
            If supValidaData(mskdtFim, locdtFim) Then
                glbSQL = "SELECT Produto.* FROM Produto WHERE"
                lcString = ""

                ' Analisa que tipo de produto será impresso
                If chkTipoProduto0.Value = 1 Then
                    If lcString <> "" Then
                        lcString = lcString & " OR "
                    End If
                    lcString = lcString & " Produto.tpMaterial = 1"
                End If
                If chkTipoProduto1.Value = 1 Then
                    If lcString <> "" Then
                        lcString = lcString & " OR "
                    End If
                    lcString = lcString & " Produto.tpMaterial = 2"
                End If
                If chkTipoProduto2.Value = 1 Then
                    If lcString <> "" Then
                        lcString = lcString & " OR "
                    End If
                    lcString = lcString & " Produto.tpMaterial = 3"
                End If


                glbSQL = glbSQL & lcString

                ' Vai ordenar por Produto
                glbSQL = glbSQL & " ORDER BY Produto.cdMaterial"

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, rstProduto) Then
                    Exit Sub
                End If

                ' Declaring the array with RecordCount as its upper bound gives RecordCount + 1
                ' slots. The loop fills indices 0 to RecordCount - 1 and leaves the last slot at
                ' 0.
                Dim lacdMaterial(rstProduto.RecordCount) As Integer

                Dim lcIndice As Integer
                Dim lcIndiceAux As Integer
                Dim I As Integer

                For lcIndice = 0 To UBound(lacdMaterial) - 1
                    lacdMaterial(lcIndice) = CInt(rstProduto!cdMaterial.Value)
                    rstProduto.MoveNext()
                Next
                rstProduto.Close()

                glbSQL = "SELECT Movimento.cdMaterial FROM Movimento"

                ' Monta a 3a. parte do SQL vindo do Movimento
                glbSQL = glbSQL & " WHERE Movimento.dtMovimento >= #" & Format6(locdtInicio, "mm/dd/yyyy", 0, 0) & "#"
                glbSQL = glbSQL & " AND Movimento.dtMovimento <= #" & Format6(locdtFim, "mm/dd/yyyy", 0, 0) & "#"

                ' Verifica se o Almoxarifado foi selecionado
                If mskcdAlmoxarifado.Text <> "" Then
                    glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
                End If

                glbSQL = glbSQL & " GROUP BY Movimento.cdMaterial"
                glbSQL = glbSQL & " ORDER BY Movimento.cdMaterial"


                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, rstProduto) Then
                    Exit Sub
                End If

                ' An upper bound of 0 means the product query returned no rows.
                If UBound(lacdMaterial) = 0 Then
                    supSMsgBox("Não existem Produtos sem movimentação no período selecionado !", vbOKOnly + vbExclamation)
                    supLimpaForm(Form)
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                    Exit Sub
                End If

                Dim lacdMaterialMovim(rstProduto.RecordCount) As Integer

                For lcIndice = 0 To UBound(lacdMaterialMovim) - 1
                    lacdMaterialMovim(lcIndice) = CInt(rstProduto!cdMaterial.Value)
                    rstProduto.MoveNext()
                Next
                rstProduto.Close()

                ' glbSQL is reused here as the text buffer for the message.
                glbSQL = ""
                Dim lcContador As Integer = 0

                For lcIndice = 0 To UBound(lacdMaterial) - 1
                    I = 0
                    For lcIndiceAux = 0 To UBound(lacdMaterialMovim) - 1
                        If lacdMaterial(lcIndice) = lacdMaterialMovim(lcIndiceAux) Then
                            I = -1
                            Exit For
                        End If
                    Next

                    If Not CBool(I) Then
                        lcContador = lcContador + 1
                        glbSQL = glbSQL & lacdMaterial(lcIndice) & ", "
                    End If
                Next


                supSMsgBox(glbSQL & " Total: " & lcContador, vbOKOnly + vbExclamation)

            End If
        End If
    End Sub


    ''' <summary>
    ''' Sets the help caption, centres the form, makes labels transparent and applies button
    ''' permissions. The field defaults are set on the first paint, not here.
    ''' </summary>
    Public Sub Form_Load()
        ' ---------------------------------------------------------------------------
        ' DESCRICAO : Procedimento executado quando FORM é carregado
        '
        ' DATA/HORA : 09/05/2001
        '
        ' ATUALIZADO: 08/06/2004
        ' ---------------------------------------------------------------------------
        Try
            ' Modifica o Caption do Help
            funMudaHelp(Form)
            ' Centraliza o Form
            supCentralizaForm(Form)
            ' Torna labels transparente
            supTornaLabelTransparente(Form)
            supAtribuiPermissaoBotoes(Form)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
        End Try
    End Sub

    Public Sub Form_Paint()
        ' ---------------------------------------------------------------------------
        ' DESCRICAO : Procedimento executado quando FORM é pintado
        '
        ' DATA/HORA : 05/01/2005
        ' ---------------------------------------------------------------------------

        Try
            If locPrimeiraVez Then
                ' Atribui False à variável indicando que não é mais a Primeira Vez
                locPrimeiraVez = False
                supLimpaForm(Form)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
        End Try
    End Sub


    ''' <summary>
    ''' Validates the warehouse and adapts the form to it. An empty or zero code disables the
    ''' per-warehouse option and forces general mode. Otherwise the code must belong to the typed UG
    ''' (when the UG text contains "9999", only existence is checked), must exist and must be
    ''' permitted to the user. Any refusal returns focus with the field still editable.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_Leave()
        ' ---------------------------------------------------------------------------
        ' DESCRICAO : Verifica se o Almoxarifado existe
        '
        ' DATA/HORA : 10/05/2004
        ' ---------------------------------------------------------------------------

        Try
            If Not supValidaCampo(mskcdAlmoxarifado) Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(mskcdAlmoxarifado.Text) Or Val(mskcdAlmoxarifado.Text) = 0 Then
                optInformacoesAlmoxarifado.Enabled = False
                optInformacoesGerais.Value = True
                optInformacoesAlmoxarifado.Value = False
            Else

                locMensagem = ""
                If Val(mskcdAlmoxarifado.Text) Then
                    If mskUnidadeGestora.Text <> "" Then
                        '---------------------------------
                        ' Verifica se o almoxarifado está dentro da UGE
                        '---------------------------------
                        If InStr(mskUnidadeGestora.Text, "9999") = 0 Then
                            ' When the UG check passes, the description is filled without a
                            ' separate empty test.
                            If Not fugValidaAlmoxarifadoPorUGInformada(mskcdAlmoxarifado.Text, mskUnidadeGestora.Text, locMensagem) Then
                                supSMsgBox(locMensagem, vbOKOnly + vbExclamation)
                                supVoltaCampo(mskcdAlmoxarifado)
                                Exit Sub
                            End If
                            '---------------------------------
                            mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)
                        Else
                            mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)
                            If mskcdAlmoxarifado.Description = "" Then
                                supSMsgBox("Almoxarifado não cadastrado !", vbOKOnly + vbExclamation)
                                supVoltaCampo(mskcdAlmoxarifado)
                                Exit Sub
                            End If

                        End If
                    Else
                        mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)
                        If mskcdAlmoxarifado.Description = "" Then
                            supSMsgBox("Almoxarifado não cadastrado !", vbOKOnly + vbExclamation)
                            supVoltaCampo(mskcdAlmoxarifado)
                            Exit Sub
                        End If
                    End If
                    If Not funPermissaoAlmoxarifado(mskcdAlmoxarifado.Text) Then
                        supSMsgBox("Acesso não permitido a este almoxarifado!", vbOKOnly + vbExclamation)
                        supVoltaCampo(mskcdAlmoxarifado)
                        Exit Sub
                    End If
                End If
                ' With a warehouse known, the per-warehouse option is enabled. The type boxes are
                ' fixed to the first type only, so the report then covers tpMaterial = 1.
                optInformacoesAlmoxarifado.Enabled = True
                'Quando faz ao movimento do Abastecimento do Almoxarifado
                'tem que ser Produtos p/ Retirar
                chkTipoProduto0.Value = 1
                chkTipoProduto1.Enabled = False
                chkTipoProduto2.Enabled = False
                chkTipoProduto1.Value = False
                chkTipoProduto2.Value = False
            End If
            ' DESABILITA o campo
            mskcdAlmoxarifado.Enabled = False

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)

        End Try

    End Sub

    ''' <summary>
    ''' On first entry, proposes an end date one month after the start date minus one day. When the
    ''' start is empty, the first of the current month is used. For example, a start of 01/03 gives
    ''' 31/03, and 15/01 gives 14/02. The string-to-Date and Date-to-string conversions follow the
    ''' current culture's date order.
    ''' </summary>
    Public Sub mskdtFim_Enter()
        If String.IsNullOrEmpty(mskdtFim.Text) Then
            Dim lcDate As Date = If(String.IsNullOrEmpty(mskdtInicio.Text), _
                                     "01/" & Month(Now) & "/" & Year(Now) _
                                     , mskdtInicio.FormattedText)

            mskdtFim.Text = lcDate.AddMonths(1).AddDays(-1)

        End If
    End Sub
    ''' <summary>
    ''' When both dates parse, an end date earlier than the start is refused and focus goes back to
    ''' the end field. Equal dates are accepted.
    ''' </summary>
    Public Sub mskdtFim_Leave()
        ' ---------------------------------------------------------------------------
        ' DESCRICAO : Validação do campo da Data Final
        '
        ' DATA/HORA : 20/12/2004
        ' ---------------------------------------------------------------------------

        Try
            ' Valida o mês e o ano
            If supValidaCampo(mskdtFim) Then
                If supValidaData(mskdtFim, locdtFim) Then
                    If CDate(mskdtFim.FormattedText) < CDate(mskdtInicio.FormattedText) Then
                        supSMsgBox("O período final deve ser maior que o inicial.", _
                            vbOKOnly + vbCritical)
                        supVoltaCampo(mskdtFim)
                        Exit Sub
                    End If
                End If
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' When the field is empty, defaults the start date to "01/" followed by the current month and
    ''' year. DoEvents6 first lets pending UI events run.
    ''' </summary>
    Public Sub MskDtInicio_Enter()
        '-------------------------------------------------------------------------------------------
        ' OBJETIVO  : Quando o campo get foco ele inicia com a dt. do sistema
        '
        ' DATA/HORA : 06/04/2003
        '-------------------------------------------------------------------------------------------
        Try
            DoEvents6()

            If mskdtInicio.Text <> "" Then
                Exit Sub
            End If
            mskdtInicio.Text = "01/" & Format6(Now, "mm/yyyy", 0, 0)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Only validates the start date. There is no order check here, so a bad order is caught on
    ''' leaving the end field or by funComparaData at print time.
    ''' </summary>
    Public Sub MskDtInicio_Leave()
        ' ---------------------------------------------------------------------------
        ' DESCRICAO : Validação do campo da Data inicial
        '
        ' DATA/HORA : 20/12/2004
        ' ---------------------------------------------------------------------------

        Try
            ' Valida o mês e o ano
            If supValidaCampo(mskdtInicio) Then
                supValidaData(mskdtInicio, locdtInicio)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
        End Try
    End Sub


    ''' <summary>
    ''' Builds the header parameter for supInicializaRelatorio: the client name from glbGenericas
    ''' wrapped in "&lt;@" and "@&gt; ". If that throws, the error is shown and the function returns
    ''' Nothing.
    ''' </summary>
    Private Function Parametros_Cab() As String
        Try
            Parametros_Cab = "<@" & glbGenericas.NomeCliente & "@> "

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
        End Try

    End Function


    ''' <summary>
    ''' Re-enables every field locked by the Leave handlers and clears the UG, warehouse and
    ''' classification, including locCdClassificacao so an old prefix filter cannot carry over. It
    ''' checks only the first product type and selects general mode. The date fields are re-enabled
    ''' but not cleared, so the next report keeps the previous period.
    ''' </summary>
    Public Sub subInicializaCampos()
        ' ---------------------------------------------------------------------------
        ' DESCRICAO : Inicializa os campos da INTERFACE
        '
        ' DATA/HORA : 10/05/2004
        ' ---------------------------------------------------------------------------
        Try
            mskUnidadeGestora.Enabled = True
            mskUnidadeGestora.Clear()

            mskcdAlmoxarifado.Enabled = True
            mskcdAlmoxarifado.Clear()
            lbldsClassificacao.Caption = ""
            chkTipoProduto0.Value = 1
            chkTipoProduto1.Value = False
            chkTipoProduto2.Value = False
            chkIncluirSaldoZero.Value = False
            chkBloqueado.Value = False
            optInformacoesAlmoxarifado.Enabled = True
            optInformacoesGerais.Enabled = True
            optInformacoesGerais.Value = True
            optInformacoesAlmoxarifado.Value = 0
            mskcdAlmoxarifado.Enabled = True
            mskcdClasseReduzido.Enabled = True
            mskcdClasseReduzido.Clear()
            locCdClassificacao = ""
            chkTipoProduto0.Enabled = True
            chkTipoProduto1.Enabled = True
            chkTipoProduto2.Enabled = True
            mskdtInicio.Enabled = True
            mskdtFim.Enabled = True
            sbbButtonBar.Buttons("Imprime").Enabled = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
        End Try

    End Sub


    ''' <summary>
    ''' Each type checkbox delegates to chkTipoProdutoClick, which recounts all three boxes rather
    ''' than only the clicked one.
    ''' </summary>
    Public Sub chkTipoProduto0_Click()
        ' ---------------------------------------------------------------------------
        ' DESCRICAO : Procedimento do click do checkbox de tipo produto
        '
        ' DATA/HORA : 28/08/2006
        ' ---------------------------------------------------------------------------
        chkTipoProdutoClick()
    End Sub

    Public Sub chkTipoProduto1_Click()
        ' ---------------------------------------------------------------------------
        ' DESCRICAO : Procedimento do click do checkbox de tipo produto
        '
        ' DATA/HORA : 28/08/2006
        ' ---------------------------------------------------------------------------
        chkTipoProdutoClick()
    End Sub

    Public Sub chkTipoProduto2_Click()
        ' ---------------------------------------------------------------------------
        ' DESCRICAO : Procedimento do click do checkbox de tipo produto
        '
        ' DATA/HORA : 28/08/2006
        ' ---------------------------------------------------------------------------
        chkTipoProdutoClick()
    End Sub

    ''' <summary>
    ''' Hands the form to the SUControlador base constructor.
    ''' </summary>
    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub

End Class
