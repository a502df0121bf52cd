' Looks up an electronic invoice (NF-e) by its number and, when its type and file situation allow
' it, copies its supplier, note number, series and issue date into the purchase note fields
' through RepassaDadosNFE, which runs each field's own Leave handler. When purchase authorization
' integration is active and no note has been loaded, the same lookup then opens a modal
' authorization search seeded with the invoice data. Other handlers look up existing purchase
' notes by note number or by order number, fill or lock the form, move focus when tabs change, and
' flag material rows whose code appears in more than one order entry. The handlers share the
' global query text glbSQL, and lookup selections are read back in order through supRetiraRetorno
' while glbItemSelect is non-empty.
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary
Imports ExecutaSQL = [AS].Comum.modXLIB
Imports [AS].Comum
Imports CM.Comum.modCMLIB
Imports Torravo.Financeiro
Imports CM.Comum
Imports [AS].Comum.modXES
Imports [AS].Comum.modXCM
Imports [AS].ValidadorSefaz

Partial Public Class clrNota
    Inherits SULibrary.SUControlador

    '%mskNrNFe_Leave : carrega dados da NF-e
    Sub mskNrNFe_Leave()

        ' Only the current row of snpNFe is read, and it stays open across every branch until it
        ' is closed before an early exit or at the normal end; snpAuxiliar is used only by the
        ' discarded branch.
        Dim snpNFe As DAORecordset
        Dim snpAuxiliar As DAORecordset
        Dim varTipoNFe As Object
        Dim varSituacaoArquivo As Object
        Dim locMsg As String
        Dim locComplementoMsg As String

        ' After the type check, a non-empty locMsg is the signal that the NF-e must be rejected.
        locMsg = ""
        locComplementoMsg = ""

        ' The hourglass is set before the Try, and the Finally restores the default pointer on
        ' every way out, including each Exit Sub inside the Try.
        VisualBasic6_Support.Screen6.MousePointer = vbHourglass

        Try

            ' Invalid input stops here. An empty field is then treated as "no NF-e" and the
            ' handler leaves without running any query.
            If Not supValidaCampo(mskNrNFe) Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(mskNrNFe.Text) Then
                Exit Sub
            End If

            '-> busca os dados da NF-e
            glbSQL = "SELECT NFE.PKID, "
            glbSQL &= vbCr & "NFE.FK_NFE_TIPO, "
            glbSQL &= vbCr & "NFE.CD_FORNECEDOR, "
            glbSQL &= vbCr & "NFE.NR_NOTA_FISCAL, "
            glbSQL &= vbCr & "NFE.NR_SERIE_NOTA_FISCAL, "
            glbSQL &= vbCr & "NFE.FK_NFE_NFSE_SITUACAO, "
            glbSQL &= vbCr & "NFE.FK_NFE_TIPO, "
            glbSQL &= vbCr & "NFE.CD_USUARIO_DESCARTE, "
            glbSQL &= vbCr & "NFE.DT_DESCARTE, "
            glbSQL &= vbCr & "NFE.CD_MOTIVO_DESCARTE, "
            glbSQL &= vbCr & "NFE.DT_EMISSAO, "
            glbSQL &= vbCr & "NFE.VL_TOTAL_PRODUTOS"
            glbSQL &= vbCr & " FROM "
            glbSQL &= vbCr & " NFE "
            glbSQL &= vbCr & " WHERE "
            ' The number is embedded as a quoted literal with single quotes doubled, so input 12'3
            ' becomes '12''3'.
            glbSQL &= vbCr & "NFE.NR_NFE = '" & Replace(mskNrNFe.Text, "'", "''") & "'"

            ' If the recordset cannot be created, the handler leaves without showing a message of
            ' its own.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.dbOpenDynaset, glbPlataforma, snpNFe) Then
                Exit Sub
            End If

            ' When no NF-e matches, the field is cleared and gets focus back, so the user must
            ' enter another number.
            If snpNFe.EOF Then
                snpNFe.Close()
                supSMsgBox("Número da NF-e não encontrada.", vbExclamation)
                mskNrNFe.Clear()
                supVoltaCampo(mskNrNFe)
                Exit Sub
            End If

            ' This suffix is appended to whichever type message is chosen below, so a rejection
            ' reads like "A NF-e selecionada é uma NF-e de Ajuste, não será possível ...".
            locComplementoMsg = ", não será possível sua vinculação com uma Nota de Compra." & vbNewLine & "Somente é permitida a vinculação de NF-e inicial."

            '-> NF-e não pode ser uma nota complementar
            varTipoNFe = snpNFe("FK_NFE_TIPO").Value

            ' Only these four types set a message. Any other type value leaves locMsg empty, and
            ' the NF-e goes on to the situation checks.
            Select Case varTipoNFe
                Case enumTipoNFe.Complementar
                    locMsg = "A NF-e selecionada é uma NF-e Complementar"
                Case enumTipoNFe.Ajuste
                    locMsg = "A NF-e selecionada é uma NF-e de Ajuste"
                Case enumTipoNFe.Cancelamento
                    locMsg = "A NF-e selecionada é uma NF-e de Cancelamento"
                Case enumTipoNFe.CartaCorrecao
                    locMsg = "A NF-e selecionada é uma Carta de Correção"

            End Select

            If locMsg <> "" Then
                snpNFe.Close()

                ' The pointer is reset before the message box so the dialog is shown with the
                ' normal pointer; the Finally resets it again.
                VisualBasic6_Support.Screen6.MousePointer = vbDefault

                supSMsgBox(locMsg & locComplementoMsg, vbExclamation)

                mskNrNFe.Clear()
                supVoltaCampo(mskNrNFe)
                Exit Sub
            End If

            ' locMsg is cleared so the situation branches below start with an empty message.
            locMsg = ""

            '-> Analisa a situação da NF-e
            varSituacaoArquivo = snpNFe("FK_NFE_NFSE_SITUACAO").Value

            ' Recebido and Sucesso load the note at once. ComCriticas loads it only when no
            ' unrevised criticism remains. Descartado never loads it. Any other situation loads
            ' nothing but still goes on to the authorization step.
            If varSituacaoArquivo = enumSituacaoArquivoNF.Recebido OrElse varSituacaoArquivo = enumSituacaoArquivoNF.Sucesso Then

                '-> Carrega Nota de Compra
                RepassaDadosNFE(snpNFe)

            ElseIf varSituacaoArquivo = enumSituacaoArquivoNF.ComCriticas Then

                ' NF-e com Críticas.
                glbSQL = "SELECT NFE_Critica.FK_NFE_NFSE_CRITICA_PROCESSAMENTO, "
                ' The joins list each criticism row of this NF-e with its description. Rows whose
                ' processing code equals CodigoRevisado are excluded, so only criticisms still
                ' pending are listed.
                glbSQL &= vbCr & "NFE.FK_NFE_TIPO, "
                glbSQL &= vbCr & "NFE_NFSE_CRITICA_PROCESSAMENTO.DS_CRITICA "
                glbSQL &= vbCr & " FROM "
                glbSQL &= vbCr & "NFE INNER JOIN NFE_Critica "
                glbSQL &= vbCr & "      ON NFE.PKID = NFE_CRITICA.FK_NFE "
                glbSQL &= vbCr & "    INNER JOIN NFE_NFSE_CRITICA_PROCESSAMENTO "
                glbSQL &= vbCr & "      ON NFE_NFSE_CRITICA_PROCESSAMENTO.PKID = NFE_Critica.FK_NFE_NFSE_CRITICA_PROCESSAMENTO"
                glbSQL &= vbCr & " WHERE NFE.NR_NFE = '" & Replace(mskNrNFe.Text, "'", "''") & "' AND "
                glbSQL &= vbCr & "       NFE_CRITICA.FK_NFE_NFSE_CRITICA_PROCESSAMENTO <> " & enumCriticaArquivoNF.CodigoRevisado

                ' snpxRef is not declared in this method. If it cannot be opened, the pointer is
                ' reset and the NF-e recordset is closed before leaving.
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.dbOpenDynaset, glbPlataforma, snpxRef) Then
                    VisualBasic6_Support.Screen6.MousePointer = vbDefault
                    snpNFe.Close()
                    Exit Sub
                End If

                If snpxRef.EOF Then

                    '->Carrega Nota de Compra
                    ' Na análise da rejeição por validação foi aprovada e a crítica sanada
                    snpxRef.Close()
                    RepassaDadosNFE(snpNFe)

                Else

                    ' The message is built as a header, a blank line, one line per pending
                    ' criticism ending in a period, another blank line and the closing sentence.
                    ' For example, two criticisms give a message of six lines.
                    locMsg = "A NF-e selecionada possui a(s) seguinte(s) crítica(s):" & vbNewLine
                    locMsg &= vbNewLine

                    While Not snpxRef.EOF
                        locMsg &= snpxRef("DS_CRITICA").Value & "." & vbNewLine
                        snpxRef.MoveNext()
                    End While
                    snpxRef.Close()

                    locMsg &= vbNewLine
                    locMsg &= "Não será possível sua vinculação."
                    supSMsgBox(locMsg, vbExclamation)

                    mskNrNFe.Clear()
                    supVoltaCampo(mskNrNFe)
                    snpNFe.Close()
                    Exit Sub
                End If

            ElseIf varSituacaoArquivo = enumSituacaoArquivoNF.Descartado Then

                ' NF-e Descartada.
                glbSQL = "Select MOTIVO.dsMotivo, Usuario.CdUsuario, Usuario.NmUsuario "
                ' This query quotes the number with double quotes and doubles any embedded double
                ' quote, so input 12"3 becomes "12""3".
                glbSQL &= " From NFE "
                glbSQL &= " Inner Join Motivo ON Motivo.CdMotivo = NFE.CD_MOTIVO_DESCARTE"
                glbSQL &= " Inner Join Usuario ON Usuario.CdUsuario = NFE.CD_USUARIO_DESCARTE"
                glbSQL &= " Where NFE.NR_NFE =""" & Replace(mskNrNFe.Text, """", """""") & """"

                ' If the discard query fails, the NF-e is closed and focus returns to the field
                ' with no message.
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.dbOpenDynaset, glbPlataforma, snpAuxiliar) Then
                    snpNFe.Close()
                    supVoltaCampo(mskNrNFe)
                    Exit Sub
                End If

                ' Because both joins are inner joins, a row exists only when both the discard
                ' motive and the discarding user are found. If either one is missing, the NF-e is
                ' not rejected here and goes on to the authorization step without loading the
                ' note.
                If Not snpAuxiliar.EOF Then

                    ' The discard date comes from the NF-e recordset, while the motive and the
                    ' user come from the auxiliary one. Chr(13) separates the lines.
                    locMsg = "A NF-e selecionada foi descartada na Data " & snpNFe("DT_DESCARTE").Value & "." & Chr(13)

                    locMsg &= "Motivo :  " & snpAuxiliar("dsMotivo").Value & Chr(13)

                    locMsg &= "Usuário:  " & snpAuxiliar("cdUsuario").Value & " - " & snpAuxiliar("nmUsuario").Value

                    mskNrNFe.Clear()

                    supSMsgBox(locMsg, vbExclamation)

                    snpAuxiliar.Close()

                    snpNFe.Close()

                    supVoltaCampo(mskNrNFe)

                    Exit Sub
                End If

                snpAuxiliar.Close()

            End If

            '-> Chamar a funcionalidade para consultar Autorização de compra
            If glbinIntegradoLC <> enumAssociado.NaoAssociado Then

                ' This step is reached by each NF-e that passed the rejection checks. The
                ' authorization year and number globals are zeroed first, so a selection from an
                ' earlier search cannot carry over.
                If Not glfCarregouNota Then

                    ' reset nas globais
                    glfNotaAnoAutorizacao = 0
                    glfNotaNrAutorizacao = 0

                    ' The search is seeded from the NF-e with the supplier, the year of the issue
                    ' date and the total products value. The note number and series come from the
                    ' form fields, which RepassaDadosNFE filled when the note was loaded. A value
                    ' that cannot be converted raises an exception, which the Catch below reports.
                    Dim ConsultaAutorizacao As clrConsultaAutorizacao = supInicializaFormModal(Of FrmConsultaAutorizacao, clrConsultaAutorizacao)()

                    ConsultaAutorizacao.glfUG = glfCDUG
                    ConsultaAutorizacao.glfcdForncedor = snpNFe("CD_FORNECEDOR").Value
                    ConsultaAutorizacao.glfTipo = enumTipoModAutorizacao.EmpenhoProdutoServico
                    ConsultaAutorizacao.glfAno = Year(CDate(snpNFe("DT_EMISSAO").Value))
                    ConsultaAutorizacao.glfValor = CDec(snpNFe("VL_TOTAL_PRODUTOS").Value)
                    ConsultaAutorizacao.glfNrNota = msknrNota.Text
                    ConsultaAutorizacao.glfNrSerie = txtnrSerie.Text

                    ' glfRetorno, as left by this call, decides the path. When it is false, the
                    ' note tab is re-enabled, the first tab is selected and focus goes to the
                    ' supplier code.
                    ConsultaAutorizacao.sugConfiguraContainersESugereAutorizacaoOrdem()

                    If ConsultaAutorizacao.glfRetorno Then
                        ' RetornoConsultaAutorizacao is named as the return handler of the modal
                        ' form. In the desktop environment it is also called directly once the
                        ' modal call returns.
                        supAbreFormModal(ConsultaAutorizacao, "RetornoConsultaAutorizacao", True)

                        If supAmbienteDesktop() Then
                            RetornoConsultaAutorizacao()
                        End If

                    Else
                        SSTabNota.Enabled = True
                        SSTabNota.Tab = 0
                        supVoltaCampo(mskcdFornecedor)
                    End If

                End If

            End If

            ' The NF-e recordset is closed here only on the normal path; an exception skips this
            ' line.
            snpNFe.Close()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Finally
            VisualBasic6_Support.Screen6.MousePointer = vbDefault
        End Try

    End Sub

    ''' <summary>
    ''' The NF-e key goes to glfPkNFe. Each field's Leave handler is called right after that field
    ''' is set, so their processing runs in tab order: supplier, note, series, issue date. Focus
    ''' finally rests on the issue date.
    ''' </summary>
    Private Sub RepassaDadosNFE(ByVal snpNFe As DAORecordset)
        glfPkNFe = snpNFe("PKID").Value
        mskcdFornecedor.Text = snpNFe("CD_FORNECEDOR").Value
        mskcdFornecedor_Leave()
        msknrNota.Text = snpNFe("NR_NOTA_FISCAL").Value
        msknrNota_Leave()
        txtnrSerie.Text = snpNFe("NR_SERIE_NOTA_FISCAL").Value
        txtnrSerie_Leave()
        mskdtEmissao.Text = snpNFe("DT_EMISSAO").Value
        mskdtEmissao_Leave()
        supVoltaCampo(mskdtEmissao)
    End Sub

    Sub msknrNota_ButtonClick()

        ' Lists the consumption-material purchase notes of the chosen warehouse and supplier. Both
        ' codes are required, and a missing one gets focus back before any query runs.
        Try

            'pesquisa pela nota do estoque

            If Trim(mskcdAlmoxarifado.Text) = "" Then
                supSMsgBox("Este campo tem conteúdo obrigatório.", vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If

            If Trim(mskcdFornecedor.Text) = "" Then
                supSMsgBox("Este campo tem conteúdo obrigatório.", vbExclamation)
                supVoltaCampo(mskcdFornecedor)
                Exit Sub
            End If

            ' These globals configure the shared lookup dialog. The space-separated field names,
            ' bracketed headers and widths line up by position, and glbRetorno names the two
            ' values handed back.
            glbTituloConsulta = "Nota de Compra - Material de Consumo"
            glbNomeTabela = ""
            glbCampo = "nrNota nrSerie dtEmissao vlTotalNota "
            glbNomeColunas = "[Nota] [Serie] [Data de Emissão] [Valor Total] "
            glbTamanhoColunas = "16 10 15 15 "

            glbRetorno = "nrNota nrSerie"

            glbSQL = " select nrNota, nrSerie, dtEmissao, vlTotalNota from NOTAFISCAL"
            ' Val turns the masked text into a number, so "0012" becomes 12 and text with no
            ' leading digits becomes 0.
            glbSQL += " where cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
            glbSQL += " and cdFornecedor = " & Val(mskcdFornecedor.Text)
            ' Only notes with application 'C' that are not donations are listed.
            glbSQL += " and inAplicacao = 'C' "
            glbSQL += " and inDoacao = 0 "

            ExecutaSQL.sugConsultaTabelaAS(Me.Form, Nothing, 8000.0F, Nothing, "", "", "nrNota", False, "", False)

            supVoltaCampo(msknrNota)

            ' The returned values come out in glbRetorno order: first the note number, then the
            ' series. The TAB sent after each one moves focus on as if the user had tabbed out of
            ' the field.
            If glbItemSelect <> "" Then
                msknrNota.Text = supRetiraRetorno()
                SendKeys("{TAB}", False)

                txtnrSerie.Text = supRetiraRetorno()
                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    '%mskNrOrdem_ButtonClick: Faz a consulta quando pressionado o botão a
    '                         direita, que lista as notas fiscais do almoxarifado.
    Sub mskNrOrdem_ButtonClick()

        Try

            ' Lists the warehouse's non-donation notes that have a non-zero order number, sorted
            ' by supplier name, together with the year of their movement date.
            glbSQL = "SELECT YEAR(N.dtMovimento) as Ano, N.nrOrdemNota, N.nrNota, N.nrSerie, F.nmFornecedor,"
            glbSQL += " N.dtMovimento"
            glbSQL += " FROM NOTAFISCAL AS N, FORNECEDOR as F"
            glbSQL += " WHERE N.cdFornecedor = F.cdFornecedor"
            glbSQL += " AND N.cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
            glbSQL += " AND N.inDoacao = 0"
            glbSQL += " AND N.nrOrdemNota <> 0"
            glbSQL += " AND F.nmFornecedor @"
            glbSQL += " ORDER BY F.nmFornecedor"

            ' A selection returns the order number and then the movement date. glbItemSelect is
            ' cleared afterwards so a later check does not see a stale selection.
            ExecutaSQL.funConsultaTabela(enumCdCamposConsulta.CdNotaCompraMaterialConsumo, "", False)

            If glbItemSelect <> "" Then
                mskNrOrdem.Text = supRetiraRetorno()
                mskdtMovimento.Text = supRetiraRetorno()
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Sub mskNrOrdem_Leave()

        Dim snpNota As DAORecordset

        Try

            '-> Valida Campo da Ordem
            If Not supValidaCampo(mskNrOrdem) Then
                Exit Sub
            End If

            ' An order of 0 or an empty field disables the order field and moves on to the
            ' movement date, with no lookup.
            If Val(mskNrOrdem.Text) = 0 Then
                mskNrOrdem.Enabled = False
                mskNrOrdem.Clear()
                supVoltaCampo(mskdtMovimento)

            Else

                '-> Verifica se existe a ordem para o almoxarifado
                glbSQL = "SELECT NOTAFISCAL.*, NFE.NR_NFE, NFE.PKID FROM NOTAFISCAL"
                glbSQL &= " LEFT JOIN NFE ON NOTAFISCAL.FK_NFE = NFE.PKID "
                glbSQL &= " WHERE cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
                glbSQL &= " AND NRORDEMNOTA = " & Val(mskNrOrdem.Text)
                glbSQL &= " and year(dtMovimento) = year(" & supRetornaDataSQL(mskdtMovimento.Text) & ")"
                glbSQL &= " AND inDoacao = 0"

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.dbOpenDynaset, glbPlataforma, snpNota) Then
                    Exit Sub
                End If

                If snpNota.EOF Then

                    '-> Número de Ordem inexistente.
                    supSMsgBox("Número de Ordem inexistente.", vbExclamation)
                    snpNota.Close()
                    mskNrOrdem.Clear()
                    supVoltaCampo(mskNrOrdem)

                Else

                    If IsNull(snpNota("NR_NFE")) Then
                        mskNrNFe.Clear()

                    Else
                        mskNrNFe.Text = snpNota("NR_NFE").Value

                    End If

                    ' glfPkNFe becomes 0 when the note has no linked NF-e.
                    glfPkNFe = If(IsNull(snpNota("PKID")), 0, snpNota("PKID").Value)
                    mskcdFornecedor.Text = snpNota("cdFornecedor").Value
                    mskcdFornecedor.Description = funProcuraNmFornecedor(mskcdFornecedor.Text)
                    msknrNota.Text = snpNota("nrnota").Value
                    txtnrSerie.Text = snpNota("nrSerie").Value

                    ' The CFOP is copied from the note only when glbcdUF is 23.
                    If glbcdUF = 23 Then
                        mskcdCFOP.Text = snpNota("cdCFOP").Value
                    End If

                    ' Once an existing note is loaded, its identifying fields are locked. Focus
                    ' goes to the series and a TAB then moves on from it.
                    mskNrNFe.Enabled = False
                    mskcdFornecedor.Enabled = False
                    msknrNota.Enabled = False
                    mskNrOrdem.Enabled = False
                    mskdtMovimento.Enabled = False
                    supVoltaCampo(txtnrSerie)
                    SendKeys("{TAB}", False)

                    snpNota.Close()

                End If

            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Sub SSTabNota_Click()

        Dim locConfirmar As String = ""

        Try

            ' Each tab sets the focus when selected. The Material tab (1) also validates
            ' authorizations and may rebuild the item list.
            Select Case SSTabNota.Tab

                Case 0

                    ' Nota de Compra

                    If SSTabNota.Enabled AndAlso supAmbienteDesktop() Then
                        supVoltaCampo(chkCarregaItens)
                    End If

                Case 1

                    '-> Material

                    VB6Methods.DoEvents6()

                    ' Autorização do SGE
                    If glbinIntegradoLC <> enumAssociado.NaoAssociado Then
                        ' With integration active, any order entry that has a number but
                        ' authorization 0 blocks the Material tab. On desktop, focus is sent back
                        ' to the authorization field on tab 0.
                        If locPedido.Exists(Function(x) Not String.IsNullOrWhiteSpace(x.nrPedido) And x.nrAutorizacao = 0) Then
                            supSMsgBox("Autorização de Compra não informado.", vbExclamation)
                            If supAmbienteDesktop() Then
                                supVoltaCampoComSSTab(SSTabNota, mskNrAutorizacao, 0)
                            End If
                            Exit Sub
                        End If
                    End If

                    ' Verificar se a Autorizacao esta dentro do prazo de vigencia
                    If glbinIntegradoLC <> enumAssociado.NaoAssociado AndAlso (Val(mskAnoAutorizacao.Text) > 0 And Val(mskNrAutorizacao.Text) > 0) Then

                        locDataInstrumentoContratual = funRetornaDataInstrumentoContratual(mskAnoAutorizacao.Text, mskNrAutorizacao.Text, enumTipoDadosInstrumentoContratual.FimVigencia, funProcuraUGAlmoxarifado(mskcdAlmoxarifado.Text, locConfirmar), mskcdFornecedor.Text)

                        If VB6Methods.Len6(Trim(locDataInstrumentoContratual)) > 0 Then
                            ' DateDiff counts the days from the contract end date to the movement
                            ' date. For example, an end date on the 20th and a movement on the
                            ' 15th give -5, and a negative count leaves the handler before the
                            ' material step.
                            If VB6VariantMethods.DateDiff6("d", locDataInstrumentoContratual, mskdtMovimento.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                                Exit Sub
                            End If
                        End If

                    End If

                    ' A true locMsgProduto skips the material step once; the flag is set back to
                    ' false at the end of this case either way.
                    If Not locMsgProduto Then

                        ' [Gera Materiais]

                        ' SE foi marcado para carregar os itens E existem pedidos

                        If chkCarregaItens.Value <> 0 AndAlso locPedido.Count > 0 Then
                            If clsNotaCompraService.ConfirmaSubstituirItensGuiaMaterial(txtnrEmpenho, locMaterial, glfQuestionaMaterial) = False Then
                                Exit Sub
                            End If

                            locMaterial = clsNotaCompraService.CarregaItens(locPedido, locEmpenhoMaterial)
                            trgMaterial.Rows = VB6ArrayMethods.UBound6(locMaterial, 1)
                            trgMaterial.RowIndex = VB6ArrayMethods.UBound6(locMaterial, 1)
                            trgMaterial.Refresh(0)
                            '- Seta Total do produto
                            subRecalculaTotalProduto()
                            ' Processo
                            AtualizaProcessos()
                        End If

                        If supAmbienteDesktop() Then
                            ' volta
                            supVoltaCampo(txtnrEmpenho)
                        End If

                    End If

                    locMsgProduto = False

                Case 2

                    ' Processo
                    supVoltaCampo(trgProcesso)

                    ' The first process row is selected only when at least one process exists.
                    If locProcesso.Count > 0 Then
                        trgProcesso.RowIndex = 1
                    End If

                Case 3

                    '-> Valor
                    If supAmbienteDesktop() Then
                        supVoltaCampo(txtvlTotalProduto)
                    End If

                Case 4

                    '-> NF-e
                    ' Ação Imediata
                    If SSTabNota.TabVisible(enumInformacaoNota.NFE) AndAlso supAmbienteDesktop() Then
                        supVoltaCampo(chkAplicacaoImediata)
                    End If

            End Select

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Sub trgMaterial_RowChange() Handles trgMaterial.RowChange
        Try

            '--> Setando o Símbolo se o produto foi requisitado
            trgMaterial.Column(5).HelpButton = locPedido.FindAll(Function(x) x.cdMaterial = modXLIB.TryParseInteger(locMaterial(trgMaterial.RowIndex).cdMaterial, 0)).Count > 1
            trgMaterial.RefreshColumn = 5
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

End Class
