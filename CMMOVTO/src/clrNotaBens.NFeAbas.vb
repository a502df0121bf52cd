' Handles the NF-e key, note, order and management-unit lookups, the tab strip, attachments and
' printing for the asset purchase-note screen. Leaving the NF-e field reads the NFE table and
' refuses any invoice that is not an initial NF-e, that has blocking critiques or that was
' discarded. For an accepted invoice it copies supplier, number, series and issue date into their
' fields and stores the invoice key in glfPkNFe. Lookup buttons fill glbSQL or other global
' settings, open the shared consultation window and read the choice back from glbItemSelect.
' Switching to the commitment tab checks authorization data and may rebuild the material grid from
' locPedido.
Imports SULibrary
Imports [AS].Comum
Imports CM.Comum

Partial Public Class clrNotaBens
   Inherits SULibrary.SUControlador


    ''' <summary>
    ''' Shows the help button on column 5 only when more than one order in locPedido has the
    ''' material code of the current row. A code that does not parse is compared as 0.
    ''' </summary>
    Private Sub trgMaterial_RowChange() Handles trgMaterial.RowChange
        Try
            'HABILITA OU DESABILITA O BOTÃO DE PARA TODAS AS LINHAS DE MATERIAL QUE EXISTE O MESMO ITEM
            Me.trgMaterial.Column(5).HelpButton = Me.locPedido.FindAll( _
                Function(x As clsPedido) x.cdMaterial = TryParseInteger(Me.locMaterial(Me.trgMaterial.RowIndex).cdMaterial, 0)).Count > 1

            'para atualizar o botão de parâmetro
            Me.trgMaterial.RefreshColumn = 5
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

   ''' <summary>
   ''' Builds a tooltip only when integrated with LC. Row is 1-based here, hence Row - 1 into
   ''' locPedido.
   ''' </summary>
   Public Sub trgPedido_FetchToolTip(Row As Integer, col As Short, ColumnText As String, ByRef Value As String)

      If glbinIntegradoLC Then

         ' Filtra o pedido da linha atual para pegar o nrAutorização
         Dim ped As clsPedido = locPedido(Row - 1)

            ' With no authorization number, Value is left as it came in, so the grid keeps its own
            ' text.
            If ped.nrAutorizacao <> 0 Then
            ' Produces two lines: the authorization number, then the pending authorized quantity
            ' with digit grouping and two decimals, e.g. 1234.5 shown as 1,234.50 under the
            ' current locale's separators.
            Value = String.Format("Autorização: {0}{1}Quantidade Autorizada Pendente para o Bem Patrimonial: {2}", _
                                  ped.nrAutorizacao, _
                                  Environment.NewLine, _
                                  VBLibrary.VB6Methods.Format6(ped.qtdeAutorizada, "###,###,##0.00", 0, 0))
         End If
      End If

   End Sub

   Public Sub mskNrNFe_ButtonClick()

      Try

         ' Lists only NF-e whose situation is Integrado or CriticadoVinculado, passed as a
         ' comma-separated list of the enum values.
         glbSQL = fugRetornaSQLConsultaNFE(enumChaveConsultaNFE.nfeCompraChaveNFE, _
                                           CStr(enumSituacaoArquivoNF.Integrado) & "," & _
                                           CStr(enumSituacaoArquivoNF.CriticadoVinculado))

         Call funConsultaTabela(85, "", False)

         ' An empty glbItemSelect means the lookup was closed without a choice, and the field is
         ' left unchanged.
         If glbItemSelect <> "" Then
            CType(Me.mskNrNFe, SUControls.ISUControl).Text = glbItemSelect
            ' glbItemSelect is shared by every lookup on the screen, so it is cleared to stop a
            ' later lookup from reading this choice.
            glbItemSelect = VBLibrary.VB6VariantMethods.Null6
            ' The TAB moves focus out of the field, so the chosen key goes through the same Leave
            ' validation as a typed key.
            Call modRotinas.SendKeys("{TAB}", False)
         End If

      Catch ex As Exception
         supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
      End Try

     End Sub

   ''' <summary>
   ''' Validates the typed key in a fixed order: field validation, existence, NF-e type, then
   ''' situation. Every early Exit Sub still runs the Finally block, which restores the cursor.
   ''' </summary>
   Public Sub mskNrNFe_Leave()

      Dim pMensagem As String = ""
      Dim pAdvertencia As String = ""


     Try
         pMensagem = ""
         pAdvertencia = ""

         VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

         If supValidaCampo(Me.mskNrNFe) = False Then Exit Sub

         ' Reset before any check, so glfPkNFe stays 0 unless mskNrNFe_Leave_RepassaDadosNota runs
         ' for an accepted invoice.
         glfPkNFe = 0

         If String.IsNullOrEmpty(Me.mskNrNFe.Text) Then Exit Sub

         glbSQL = "SELECT NFE.PKID, "
         glbSQL = glbSQL & vbCr & "NFE.CD_FORNECEDOR, "
         glbSQL = glbSQL & vbCr & "NFE.NR_NOTA_FISCAL, "
         glbSQL = glbSQL & vbCr & "NFE.NR_SERIE_NOTA_FISCAL, "
         glbSQL = glbSQL & vbCr & "NFE.FK_NFE_NFSE_SITUACAO, "
         glbSQL = glbSQL & vbCr & "NFE.FK_NFE_TIPO, "
         glbSQL = glbSQL & vbCr & "NFE.CD_USUARIO_DESCARTE, "
         glbSQL = glbSQL & vbCr & "NFE.DT_DESCARTE, "
         glbSQL = glbSQL & vbCr & "NFE.CD_MOTIVO_DESCARTE, "
         glbSQL = glbSQL & vbCr & "NFE.DT_EMISSAO "
         glbSQL = glbSQL & vbCr & " FROM "
         glbSQL = glbSQL & vbCr & " NFE"
         glbSQL = glbSQL & vbCr & " WHERE "
         ' Single quotes in the key are doubled so the key can sit inside the SQL literal.
         glbSQL = glbSQL & vbCr & "NFE.NR_NFE = '" & Replace(Me.mskNrNFe.Text, "'", "''") & "'"


         Dim RegistroNFe As VBLibrary.DAORecordset
         Dim RegistroUsuarioDescarte As VBLibrary.DAORecordset

         If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Somente_Leitura, glbPlataforma, RegistroNFe) Then Exit Sub

         If RegistroNFe.EOF Then
            RegistroNFe.Close()
            supSMsgBox("Número da NF-e não encontrada.", vbExclamation)
            supVoltaCampo(Me.mskNrNFe)
            Exit Sub
         End If

         ' This suffix is appended to each type message below, because only an initial NF-e can be
         ' linked to a purchase note.
         pAdvertencia = ", não será possível sua vinculação com uma Nota de Compra." & vbCrLf & "Somente é permitida a vinculação de NF-e inicial."

         ' A type not listed here leaves pMensagem empty, and the checks go on to the situation.
         Select Case RegistroNFe("FK_NFE_TIPO").Value
            Case enumTipoNFe.Complementar
               pMensagem = "A NF-e selecionada é uma NF-e Complementar"
            Case enumTipoNFe.Ajuste
               pMensagem = "A NF-e selecionada é uma NF-e de Ajuste"
            Case enumTipoNFe.Cancelamento
               pMensagem = "A NF-e selecionada é uma NF-e de Cancelamento"
            Case enumTipoNFe.CartaCorrecao
               pMensagem = "A NF-e selecionada é uma Carta de Correção"
         End Select

         If pMensagem <> "" Then
            RegistroNFe.Close() 'Fecha snpNFe
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            supSMsgBox(pMensagem & pAdvertencia, vbExclamation)
            supVoltaCampo(mskNrNFe)
            Exit Sub
         End If

         pMensagem = ""

         ' An integrated invoice, with or without weight, is copied at once. A criticized and
         ' linked one is copied only when no critique other than afdmComErro remains. A discarded
         ' one shows who discarded it and why. Any other situation copies nothing but still
         ' reaches the end, which disables the field.
         Select Case RegistroNFe("FK_NFE_NFSE_SITUACAO").Value
            Case enumSituacaoArquivoNF.Integrado, enumSituacaoArquivoNF.IntegradoSemPeso

               Me.mskNrNFe_Leave_RepassaDadosNota(RegistroNFe, glfPkNFe)
            Case enumSituacaoArquivoNF.CriticadoVinculado

               glbSQL = "SELECT NFE_Critica.FK_NFE_NFSE_CRITICA_PROCESSAMENTO, "
               glbSQL = glbSQL & vbCr & "NFE_NFSE_CRITICA_PROCESSAMENTO.DS_CRITICA "
               glbSQL = glbSQL & vbCr & " FROM "
               glbSQL = glbSQL & vbCr & " NFE INNER JOIN NFE_Critica "
               glbSQL = glbSQL & vbCr & "       ON NFE.PKID = NFE_CRITICA.FK_NFE "
               glbSQL = glbSQL & vbCr & "     INNER JOIN NFE_NFSE_CRITICA_PROCESSAMENTO "
               glbSQL = glbSQL & vbCr & "       ON NFE_NFSE_CRITICA_PROCESSAMENTO.PKID = NFE_Critica.FK_NFE_NFSE_CRITICA_PROCESSAMENTO "
               glbSQL = glbSQL & vbCr & " WHERE "
               glbSQL = glbSQL & vbCr & "   NFE.NR_NFE = '" & Replace(Me.mskNrNFe.Text, "'", "''") & "' AND "
               ' Critiques of kind afdmComErro are left out of the query, so they never block
               ' linking.
               glbSQL = glbSQL & vbCr & "   NFE_CRITICA.FK_NFE_NFSE_CRITICA_PROCESSAMENTO <> " & enumCriticaProcessamentoNFe.afdmComErro


               ' The critique rows go into the shared snpxRef field, which is closed on both
               ' branches below.
               If Not supCreateRecordset(glbSQL, 0, _
                                     glbDatabase, glbDataBaseODBC, TipoRecordset.Somente_Leitura, glbPlataforma, _
                                     Me.snpxRef) Then
                  RegistroNFe.Close()
                  Exit Sub
               End If

               If snpxRef.EOF Then
                  Call Me.mskNrNFe_Leave_RepassaDadosNota(RegistroNFe, glfPkNFe)
               Else
                  pMensagem = "A NF-e selecionada possui a(s) seguinte(s) crítica(s):" & vbCrLf
                  pMensagem = pMensagem & vbCrLf

                  ' Each critique description becomes its own line ending in a period, under a
                  ' header and above the closing warning.
                  Do While Not Me.snpxRef.EOF
                     pMensagem = pMensagem & Me.snpxRef("DS_CRITICA").Value & "." & vbCrLf
                     Me.snpxRef.MoveNext()
                  Loop
                  pMensagem = pMensagem & vbCrLf
                  pMensagem = pMensagem & "Não será possível sua vinculação."
                  supSMsgBox(pMensagem, vbExclamation)
                  Me.snpxRef.Close()
                  supVoltaCampo(mskNrNFe)
                  Exit Sub
               End If

               Me.snpxRef.Close()

            Case enumSituacaoArquivoNF.Descartada

               glbSQL = "Select MOTIVO.dsMotivo, Usuario.CdUsuario, Usuario.NmUsuario "
               glbSQL = glbSQL & " From NFE "
               glbSQL = glbSQL & " Inner Join Motivo ON Motivo.CdMotivo = NFE.CD_MOTIVO_DESCARTE"
               glbSQL = glbSQL & " Inner Join Usuario ON Usuario.CdUsuario = NFE.CD_USUARIO_DESCARTE"
               ' Double quotes in the key are doubled so it can sit inside the quoted literal.
               glbSQL = glbSQL & " Where NFE.NR_NFE =""" & Replace(Me.mskNrNFe.Text, """", """""") & """"

               If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Somente_Leitura, glbPlataforma, RegistroUsuarioDescarte) Then
                  RegistroNFe.Close()
                  supVoltaCampo(Me.mskNrNFe)
                  Exit Sub
               End If

               ' Because of the inner joins, this message appears only when both the motive and
               ' the user rows exist. Otherwise the discarded invoice falls through to the end of
               ' the method.
               If RegistroUsuarioDescarte.EOF = False Then

                  pMensagem = "A NF-e selecionada foi descartada na Data " & RegistroNFe("DT_DESCARTE").Value & "." & Chr(13)
                  pMensagem = pMensagem & "Motivo :  " & RegistroUsuarioDescarte("dsMotivo").Value & Chr(13)
                  pMensagem = pMensagem & "Usuário:  " & RegistroUsuarioDescarte("cdUsuario").Value & " - " & RegistroUsuarioDescarte("nmUsuario").Value

                  supSMsgBox(pMensagem, vbExclamation)

                  RegistroUsuarioDescarte.Close()
                  RegistroNFe.Close()
                  supVoltaCampo(Me.mskNrNFe)
                  Exit Sub

               End If

               RegistroUsuarioDescarte.Close()

         End Select

         ' From this point the key can no longer be edited, which keeps glfPkNFe tied to the
         ' invoice shown.
         RegistroNFe.Close()

         'Disable chave 
         Me.mskNrNFe.Enabled = False

      Catch ex As Exception
         supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
      Finally
         VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
      End Try

   End Sub

   ''' <summary>
   ''' Each value is written and then its field's Leave handler is called, so every field is
   ''' validated as if the user had typed it and left. The PKID is written last into the caller's
   ''' variable through ByRef.
   ''' </summary>
   Private Sub mskNrNFe_Leave_RepassaDadosNota(ByVal snpNFe As VBLibrary.DAORecordset, ByRef pglfPkNfe As Integer)

     mskcdFornecedor.Text = snpNFe("CD_FORNECEDOR").Value
     Call mskcdFornecedor_Leave()

     msknrNota.Text = snpNFe("NR_NOTA_FISCAL").Value
     Call msknrNota_Leave()

     txtnrSerie.Text = snpNFe("NR_SERIE_NOTA_FISCAL").Value
     Call txtnrSerie_Leave()

     Me.mskdtEmissao.Text = snpNFe("DT_EMISSAO").Value
     Call mskdtEmissao_Leave()

     pglfPkNfe = snpNFe("PKID").Value

   End Sub

   ''' <summary>
   ''' A supplier code is required first, because the query below filters on it. The lookup window
   ''' is driven only by the global settings set here: title, fields, headers, widths and return
   ''' fields.
   ''' </summary>
   Public Sub msknrNota_ButtonClick()

      Try
         ' Validar se foi digitado o Cod. Fornecedor
         If Trim((mskcdFornecedor).Text) = "" Then
            supSMsgBox("Este campo tem conteúdo obrigatório.", vbExclamation)
            supVoltaCampo(mskcdFornecedor)
            Exit Sub
         End If

         ' Informações sobre as janela de consulta
         glbTituloConsulta = "Nota de Compra - Bens Patrimoniais"

         glbNomeTabela = ""
         glbCampo = "nrNota nrSerie dtEmissao vlTotalNota "
         glbNomeColunas = "[Nota] [Serie] [Data de Emissão] [Valor Total] "
         glbTamanhoColunas = "16 10 15 15 "
         glbRetorno = "nrNota nrSerie"

       ' Itens a serem consultados
       glbSQL = " select nrNota, nrSerie, dtEmissao, vlTotalNota from NOTAFISCAL"
       ' The supplier code is joined into the query unquoted, as a number.
       glbSQL = glbSQL & " where cdFornecedor = " & mskcdFornecedor.Text
       ' cdAlmoxarifado 0 and inAplicacao 'B' limit the lookup to asset notes, the same filters
       ' used for orders.
       glbSQL = glbSQL & " and cdAlmoxarifado = 0 "
       glbSQL = glbSQL & " and inAplicacao = 'B' "

       ' Chama janela de consulta
       Call sugConsultaTabelaAS(Me.Form, Nothing, 8000.0F, Nothing, "", "", "nrNota", False, "", False)

      ' Focus returns to the note field before the choice is read. supRetiraRetorno is then called
      ' once per field in glbRetorno order: first nrNota, then nrSerie.
      Call supVoltaCampo(msknrNota)

        ' Se algo foi selecionado
        If glbItemSelect <> "" Then
         ' Pega nota
         msknrNota.Text = supRetiraRetorno()
         modRotinas.SendKeys("{TAB}", False)

         ' Pega serie
         txtnrSerie.Text = supRetiraRetorno()
         modRotinas.SendKeys("{TAB}", False)

        End If

    Catch ex As Exception
    supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Try

   End Sub

   ''' <summary>
   ''' Setting KeyAscii to 0 discards the key, so only digits (codes 48 to 57) and backspace get
   ''' through. For example, "A" (65) is dropped.
   ''' </summary>
   Public Sub msknrNota_KeyPress(ByRef KeyAscii As Short)

      Try

         ' Permitir apenas números
         If (((KeyAscii < 48) Or (KeyAscii > 57)) And KeyAscii <> vbKeyBack) Then
            KeyAscii = 0
         End If

      Catch ex As Exception
         supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
      End Try

   End Sub

    Public Sub mskcdUnidadeGestora_ButtonClick()

        Try

            ' Only management units in force in the year of the movement date are offered.
            funConsultaUGVigentes(Year(mskdtMovimento.Text))

            supVoltaCampo(mskcdUnidadeGestora)

            If glbItemSelect <> "" Then
                mskcdUnidadeGestora.Text = glbItemSelect
                glbItemSelect = VBLibrary.VB6VariantMethods.Null6
                modRotinas.SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' The glfLimpa flag skips all tab logic while the screen is being cleared.
    ''' </summary>
    Public Sub tabAbas_Click()

        Try

            If glfLimpa = True Then Exit Sub

            Select Case Me.tabAbas.Tab
                Case 0
                    'Dados da nota
                    If tabAbas.Enabled = True Then
                        supVoltaCampo(chkCarregaItens)
                    End If

                ' Under LC integration, any order row that has a nrPedido but an authorization of
                ' 0 blocks the tab and sends focus to the authorization field.
                Case 1
                    'ABA GREDE DO EMPENHO

                    VBLibrary.VB6Methods.DoEvents6()

                    ' Se integrado a lc, a coluna nrAutorizacao é obrigatória
                    If glbSistema.IntegracaoLC.Integrado AndAlso Me.locPedido.Exists(Function(x) Not String.IsNullOrWhiteSpace(x.nrPedido) And x.nrAutorizacao = 0) Then

                        clsMsg.Exclamacao("Autorização de Compra não informado.")
                        supVoltaCampo(mskNrAutorizacao)

                        Exit Sub

                    End If

                    'VERIFICAÇÃO DA DATA LIMITE DE EMPENHO
                    If glbSistema.IntegracaoLC.Integrado = True AndAlso (Val(mskAnoAutorizacao.Text) > 0 And Val(mskNrAutorizacao.Text) > 0) Then

                        ' DateDiff6 with "d" gives the movement date minus the returned date in
                        ' days. A movement five days earlier gives -5, and the method exits before
                        ' loading items. An empty date skips this check.
                        Dim dataValidade = modLCCM.funRetornaDataInstrumentoContratual(mskAnoAutorizacao.Text, CInt(Me.mskNrAutorizacao.Text), _
                                                                               enumItemAutorizacaoLc.Empenho, Me.glfCodigoUnidadeGestora, CInt(Me.mskcdFornecedor.Text))

                        If VBLibrary.VB6Methods.Len6(Trim(dataValidade)) > 0 AndAlso VBLibrary.VB6VariantMethods.DateDiff6("d", dataValidade, Me.mskdtMovimento.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                            Exit Sub
                        End If
                    End If

                    ' Items are reloaded only when chkCarregaItens is checked and orders exist.
                    ' The user may refuse to replace the material already typed, and then nothing
                    ' changes.
                    If Me.chkCarregaItens.Value <> 0 AndAlso Me.locPedido.Count > 0 Then
                        If clsNotaCompraService.ConfirmaSubstituirItensGuiaMaterial(Me.txtnrEmpenho, Me.locMaterial, Me.glfQuestionaMaterial) = False Then
                            Exit Sub
                        End If

                        locMaterial = clsNotaCompraService.CarregaItens(locPedido, locEmpenhoMaterial)

                        ' The grid's row count and current row both come from the upper bound of
                        ' the new locMaterial, followed by a redraw and a recount of the product
                        ' total.
                        Me.trgMaterial.Rows = VBLibrary.VB6ArrayMethods.UBound6(Me.locMaterial, 1)
                        Me.trgMaterial.RowIndex = VBLibrary.VB6ArrayMethods.UBound6(Me.locMaterial, 1)
                        Me.trgMaterial.Refresh(0)
                        Me.subRecalculaTotalProduto()
                    End If

                    supVoltaCampo(txtnrEmpenho)

                Case 2
                    'Total do produto
                    supVoltaCampo(Me.txtvlTotalProduto)

            End Select

        Catch ex As Exception
            ' Errors on the tab switch go through ExibeException instead of the translated message
            ' box used elsewhere.
            modTrataErrosCompat.ExibeException(Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order lookup limited to asset orders with the same cdAlmoxarifado 0 and inAplicacao 'B'
    ''' filters. The chosen value is then tabbed out so its own handler runs.
    ''' </summary>
    Sub txtnrPedido_ButtonClick()

        Try

            ' Itens a serem consultados
            glbSQL = "SELECT cdAlmoxarifado, nrPedido, dtPedido, nrPesquisa, dtAnoPesquisa FROM Pedido"
            glbSQL = glbSQL & " WHERE cdAlmoxarifado = 0 "
            glbSQL = glbSQL & " AND inAplicacao = 'B'"

            ' Chama janela de consulta
            Call funConsultaTabela(27, "", False)

            ' Se algo foi selecionado
            If (glbItemSelect <> "") Then
                ' Recupera o item selecionado e faz o Tab
                Me.txtnrPedido.Text = glbItemSelect
                modRotinas.SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Only the "Anexos" event is handled. It opens the attachments for the note identified by
    ''' supplier, number and series, passing the form's save and delete permissions.
    ''' </summary>
    Public Sub sbbButtonBar_OutrosEventos(parEvento As String)

        ' Ao clicar no botão Anexos
        If (parEvento = "Anexos") Then
            Call New clsAnexoController().subChamaAnexosNF(enumModalidadeOrigemAnexo.ManutencaoNotaEntrada,
                                                  CInt(Me.mskcdFornecedor.Text), Me.mskcdFornecedor.Description, Me.msknrNota.Text, Me.txtnrSerie.Text,
                                                  supPermiteGravacao(Me.Form, False, False), supPermiteExclusao(Me.Form, False, False))
        End If

    End Sub

    ''' <summary>
    ''' NNFE becomes True when an NF-e key is filled in, and the key is passed to the report. The
    ''' movement date is sent as both start and end of the period. Logo and workflow options are
    ''' fixed off through the constants.
    ''' </summary>
    Public Sub sbbButtonBar_Imprime()

        Dim NNFE As Boolean = False
        Const cWORKFLOWUSUARIO As Boolean = False
        Const cWORFKUSUARIO As Boolean = False
        Const cLOGOTIPO As Boolean = False

        Try

            If mskNrNFe.Text <> "" Then
                NNFE = True
            End If

            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

            Call subImprimeNotaCompra(enumRelatorioNotaCompra.Mapa, enumInsumoImpressaoNotaCompra.Bens, NNFE, Me.mskNrNFe.Text, "", "", "", "", "", Me.mskcdFornecedor.Text, Me.msknrNota.Text, Me.txtnrSerie.Text, _
                                      Me.mskdtMovimento.Text, Me.mskdtMovimento.Text, cLOGOTIPO, cWORKFLOWUSUARIO, cWORFKUSUARIO, True)

            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

      Catch ex As Exception
         supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
      End Try

   End Sub

#Region "Propriedades de Tela"

    ''' <summary>
    ''' Screen controls are exposed through SUControls interfaces and used through these properties
    ''' by the handlers above.
    ''' </summary>
    Public Property mskdtEmissao As SUControls.ISUMask
    Public Property txtvlTotalProduto As SUControls.ISUMask
    Public Property tabAbas As SUControls.ISUSSTab
    Public Property mskNrNFe As SUControls.ISUMask

#End Region

End Class
