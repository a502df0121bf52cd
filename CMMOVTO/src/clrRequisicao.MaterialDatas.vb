' Handles the events of a material requisition screen: the material code, project, issue and
' movement date fields, and the material grid. Leaving the material code runs LeaveMaterial. It
' resolves manufacturer codes, loads the shared glfMaterial and checks blocking, classification,
' ProdutoOrgao restriction, repeated entry and balance. It then appends physical-location balances
' to locMaterialLocalFisico. The grid shows locMaterial from index 1 through Fetch, and
' double-click or Enter copies a row back into the edit fields. Validators show a message and
' return focus on failure; every exception is translated and shown, never rethrown.
Imports [AS].Comum
Imports CM.Comum
Imports SULibrary
Imports VBLibrary

Partial Public Class clrRequisicao
   Inherits SULibrary.SUControlador


   ''' <summary>
   ''' Returns True only when no check aborts: every Exit Try jumps past the final assignment and
   ''' leaves the False set at the start. parPressionadoTab gates both the clearing of the item
   ''' fields and the repeated-entry check.
   ''' </summary>
   Private Function LeaveMaterial(ByVal parPressionadoTab As Boolean) As Boolean
      Try
         LeaveMaterial = False

         ' An empty code while items already exist finishes item entry: on Tab the item fields are
         ' cleared and focus goes to txtObservacao on tab 1.
         If Len(Trim(mskcdMaterial.Text)) = 0 And UBound(locMaterial) > 0 Then
            ' Skipped when focus moved into the button bar, so pressing a toolbar button leaves
            ' the item fields as they are.
            If Me.Form.ActiveControl6 Is sbbButtonBar = False Then
               ' With the "Grava" button disabled nothing is cleared and the function returns
               ' False.
               If sbbButtonBar.Buttons("Grava").Enabled = False Then Exit Try
               If parPressionadoTab = True Then
                  lbldaMaterial.Caption = ""
                  txtqtdePedida.Text = 0
                  lblDsUnidade.Caption = ""
                  supVoltaCampoComSSTab(ocxTab, txtObservacao, 1)
               End If
            End If
         Else
            If supCampoPreenchidoTab(mskcdMaterial, ocxTab, 0) = True Then
               ' Codes longer than six characters or not numeric are taken as manufacturer codes
               ' and replaced by the stock code found. For example, "ABC123" is looked up, while
               ' "001234" goes straight to clsMaterial.
               If Len(mskcdMaterial.Text) > 6 Or Not IsNumeric(mskcdMaterial.Text) Then
                  ' Procura o código do Material Almoxarifado que foi digitado através do código interno do Fabricante
                  glbRetorno = funProcuraCdMaterialFabrica(mskcdMaterial.Text, 0)
                  If glbRetorno <> "" Then
                     mskcdMaterial.Text = glbRetorno
                  Else
                     supSMsgBox("Material não cadastrado.", vbExclamation)
                     supVoltaCampoComSSTab(ocxTab, mskcdMaterial, 0)
                     Exit Try
                  End If
               End If

               ' glfMaterial is replaced on every leave; the classification, unit and
               ' location-control values used below are all read from it.
               glfMaterial = New clsMaterial
               glfMaterial.Inicializa(CInt(mskcdMaterial.Text), enuTpMaterial.Tudo)
               If glfMaterial.EOF Then
                  supSMsgBox("Material não cadastrado.", vbExclamation)
                  supVoltaCampoComSSTab(ocxTab, mskcdMaterial, 0)
                  Exit Try
               Else
                  Dim locMensagem As String = ""
                  lbldaMaterial.Caption = glfMaterial.daMaterial

                  ' Verifica se o material esta bloqueado, caso esteja, posiciona no campo.
                  If glfMaterial.MaterialBloqueado(locMensagem) Then
                     supSMsgBox(locMensagem, vbExclamation)
                     supVoltaCampoComSSTab(ocxTab, mskcdMaterial, 0)
                     Exit Try
                  End If
               End If

               ' When mixing is not allowed, every item in locMaterial from index 1 must share the
               ' new material's cdClasseReduzido. For example, items of class 10 followed by a new
               ' material of class 12 are rejected.
               If locPermiteClassificacao = False Then
                  locClasse = glfMaterial.cdClasseReduzido
                  If UBound(locMaterial) > 0 Then
                     For locIndice = 1 To (UBound(locMaterial)) Step 1
                        If locMaterial(locIndice).cdClassificacao <> locClasse Then
                           supSMsgBox("Conforme parametrização do sistema, não é permitida a digitação de " & _
                                      "materiais com classificações diferentes em uma mesma Requisição de Material.", vbExclamation)
                           supVoltaCampoComSSTab(ocxTab, mskcdMaterial, 0)
                           Exit Try
                        End If
                     Next locIndice
                  End If
               End If
               lblDsUnidade.Caption = glfMaterial.dsUnidadeMedida

               ' Runs before the ProdutoOrgao queries, which convert mskcdLocalReduzido.Text with
               ' CInt.
               If Not ValidaCdLocalReduzido() Then
                  Exit Try
               End If

               ' Foi necessário incluir esta verificação porque ao digitar um material no campo Localfisico
               ' o FrmSDM ficava recebendo este material e renderizando o Combo com o mesmo localFisico
               If clsSQL.ConsultaTemRegistros("select TOP 1 1 from ProdutoOrgao where cdMaterial = " & CStr(CInt(Me.mskcdMaterial.Text)), Nothing) = True AndAlso _
                  clsSQL.ConsultaTemRegistros("select TOP 1 1 from ProdutoOrgao where cdMaterial = " & CStr(CInt(Me.mskcdMaterial.Text)) & _
                                              " and cdLocalReduzido = " & CStr(CInt(Me.mskcdLocalReduzido.Text)), Nothing) = False Then
                  ' Reached when the material has ProdutoOrgao rows but none for this
                  ' cdLocalReduzido; materials with no rows there pass for any local code.
                  clsMsg.Exclamacao("Material é exclusivo e não pode ser requisitado por este órgão.")
                  supVoltaCampo(mskcdMaterial)
                  Exit Try
               End If

               ' COLOQUEI ESTA LINHA AQUI PARA QUE QUANDO TROCAR O MATERIAL A QUANTIDADE DELE NÃO
               ' PERMANEÇA COM O VALOR DO MATERIAL ANTERIOR DIGITADO.
               If parPressionadoTab Then
                  ' Runs only when leaving by Tab; a False result resets the quantity to 0 and
                  ' returns to the code field.
                  If funVerificaDigitacaoMaterial(locMaterial, CInt(mskcdMaterial.Text), txtqtdePedida, 0, "") = False Then
                     txtqtdePedida.Text = 0
                     supVoltaCampoComSSTab(ocxTab, mskcdMaterial, 0)
                     Exit Try
                  End If
               End If

               ' Copied into the form state so later steps can read the material's
               ' location-control flag without reloading it.
               locControleLocalFisico = glfMaterial.inControleLocalFisico

               ' A nonzero glbDtAnterior selects the balance as of the movement date; otherwise
               ' the current balance is used. Both are shown with the quantity mask.
               If glbDtAnterior <> 0 Then
                  txtsldQuantidade.Text = VB6Methods.Format6(funProcuraQtdeSaldoData(CShort(mskcdAlmoxarifado.Text),
                     CInt(mskcdMaterial.Text), CStr(VB6Methods.CDate6(mskdtMovimento.FormattedText)), 0), glbMascaraQtdeMaterial.Mascara, 0, 0)
               Else
                  txtsldQuantidade.Text = VB6Methods.Format6(funProcuraQtdeSaldo(CShort(mskcdAlmoxarifado.Text), CInt(mskcdMaterial.Text)),
                     glbMascaraQtdeMaterial.Mascara, 0, 0)
               End If

               ' The balance is read back from the masked text with CDec, so this check sees the
               ' value exactly as it is displayed.
               If glfInExigeMaterialComSaldo = True And CDec(Me.txtsldQuantidade.Text) = 0 Then
                  supSMsgBox("Material sem saldo em " & mskdtMovimento.FormattedText & ".", vbExclamation)
                  supVoltaCampo(mskcdMaterial)
                  supVoltaCampoComSSTab(ocxTab, mskcdMaterial, 0)
                  Exit Try
               End If

               ' Starts True, so location rows are loaded only when there is no pending
               ' requisition or immediate delivery is checked.
               Dim locInComLocalFisico As Boolean = True
               If glbinRequisicaoPendente = 0 Or chkEntregaImediata.Value = VBRUN.CheckBoxConstants.vbChecked Then
                  locInComLocalFisico = False
                  ' Looks for rows already loaded for this material, so leaving the same code
                  ' twice appends its locations only once.
                  If UBound(locMaterialLocalFisico) > 0 Then
                     For locIndice = 1 To UBound(locMaterialLocalFisico) Step 1
                        If CDbl(Me.mskcdMaterial.Text) = locMaterialLocalFisico(locIndice).cdMaterial Then
                           locInComLocalFisico = True
                        End If
                     Next locIndice
                  End If

                  If locInComLocalFisico = False Then
                     ' SE ESTIVER EM UMA REQUISIÇÃO PENDENTE E IGUAL A 0, EU ABORTO A GRAVAÇÃO DO LOCALFÍSICO
                     If glbDtAnterior <> 0 Then
                        ' Per-location balance up to the movement date is entries minus exits. For
                        ' example, 50 in and 20 out gives 30. The date is written to the SQL as
                        ' mm/dd/yyyy.
                        glbSQL = "SELECT CDMATERIAL, CDLOCALFISICOREDUZIDO, (SUM(QTDEENTRADA) - SUM(QTDESAIDA)) AS SLDQUANTIDADE"
                        glbSQL = glbSQL & " FROM MOVIMENTOLOCALFISICO"
                        glbSQL = glbSQL & " WHERE CDALMOXARIFADO = " & CStr(CShort(mskcdAlmoxarifado.Text))
                        glbSQL = glbSQL & " AND CDMATERIAL = " & CStr(CInt(mskcdMaterial.Text))
                        glbSQL = glbSQL & " AND DTMOVIMENTO <= '" & VB6Methods.Format6(mskdtMovimento.Text, "mm/dd/yyyy", 0, 0) & "'"
                        glbSQL = glbSQL & " GROUP BY CDMATERIAL, CDLOCALFISICOREDUZIDO"
                     Else
                        ' Without a previous date, current balances are read directly from
                        ' SaldoLocalFisico.
                        glbSQL = "SELECT * FROM SaldoLocalFisico"
                        glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & CStr(CShort(mskcdAlmoxarifado.Text))
                        glbSQL = glbSQL & " AND cdMaterial = " & CStr(CInt(mskcdMaterial.Text))
                     End If

                     ' If the query fails, focus returns to the code field and the function
                     ' returns False.
                     If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, snpSaldoLocalFisico) Then
                        supVoltaCampoComSSTab(ocxTab, mskcdMaterial, 0)
                        Exit Try
                     End If

                     ' One clsLocalFisico is reused to fetch the description of each location
                     ' code.
                     Dim clsLocalFisico As New clsLocalFisico
                     While Not snpSaldoLocalFisico.EOF
                        ' Each row grows the array by one and fills the new last element;
                        ' requested and previous quantities start as a masked zero.
                        ReDim Preserve locMaterialLocalFisico(UBound(locMaterialLocalFisico) + 1)
                        locMaterialLocalFisico(UBound(locMaterialLocalFisico)).cdAlmoxarifado = CShort(mskcdAlmoxarifado.Text)
                        locMaterialLocalFisico(UBound(locMaterialLocalFisico)).cdMaterial = CInt(mskcdMaterial.Text)
                        locMaterialLocalFisico(UBound(locMaterialLocalFisico)).cdLocalFisicoReduzido = snpSaldoLocalFisico("cdLocalFisicoReduzido").Value
                        clsLocalFisico.Inicializa(snpSaldoLocalFisico("cdLocalFisicoReduzido").Value)
                        locMaterialLocalFisico(UBound(locMaterialLocalFisico)).dsLocalFisico = clsLocalFisico.dsLocalFisico

                        locMaterialLocalFisico(UBound(locMaterialLocalFisico)).sldQuantidade = snpSaldoLocalFisico("sldQuantidade").Value
                        locMaterialLocalFisico(UBound(locMaterialLocalFisico)).qtdeMaterial = VB6Methods.Format6(0, glbMascaraQtdeMaterial.Mascara, 0, 0)
                        locMaterialLocalFisico(UBound(locMaterialLocalFisico)).qtdeMaterialAnterior = VB6Methods.Format6(0, glbMascaraQtdeMaterial.Mascara, 0, 0)
                        snpSaldoLocalFisico.MoveNext()
                     End While
                     ' Closed before leaving so the shared snpSaldoLocalFisico recordset can be
                     ' reopened on the next leave.
                     snpSaldoLocalFisico.Close()
                     clsLocalFisico = Nothing
                  End If
               End If

               ' Reached only after every check passed; glfExecutouLeaveMaterial tells other code
               ' that this leave completed.
               trgMaterial.Enabled = True

               glfExecutouLeaveMaterial = True
            End If
         End If
         LeaveMaterial = True
      Catch ex As Exception
         supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
      End Try
   End Function

   ''' <summary>
   ''' Clears the flag first so it reflects only this leave. It skips validation when focus moves
   ''' into trgMaterial, where a row pick will replace the code anyway. The result of LeaveMaterial
   ''' is ignored.
   ''' </summary>
   Public Sub mskCdMaterial_Leave()
      glfExecutouLeaveMaterial = False

      Try
         If supValidaCampo(mskcdMaterial) = False Then Exit Try
         If Me.Form.ActiveControl6 Is trgMaterial Then Exit Try

         LeaveMaterial(funPressionadoTab)
      Catch ex As Exception
         supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
      End Try
   End Sub

   ''' <summary>
   ''' Val normalises the text first: "12abc" becomes 12 and " 007" becomes 7. An unfilled field
   ''' returns False without a message from this method. The description is stored on the control
   ''' itself.
   ''' </summary>
   Private Function ValidaCdProjeto() As Boolean
      Try
         ValidaCdProjeto = False

         mskcdProjeto.Text = Val(mskcdProjeto.Text)

         If supNumericoPreenchido(mskcdProjeto, True) = True Then
            mskcdProjeto.Description = funProcuraDsProjeto(CInt(Me.mskcdProjeto.Text))         ' Procura a descrição
            If String.IsNullOrEmpty(mskcdProjeto.Description) Then                            ' Se não achar então mensagem e reposiciona
               supSMsgBox("Projeto não cadastrado.", vbExclamation)
               supVoltaCampo(mskcdProjeto)
               Exit Try
            End If

            ValidaCdProjeto = True
         End If

      Catch ex As Exception
         supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
      End Try
   End Function

   ''' <summary>
   ''' Once a project is accepted the field is disabled. On desktop this is queued with BeginInvoke,
   ''' so it runs after the current leave event finishes; elsewhere it runs at once.
   ''' </summary>
   Public Sub mskcdProjeto_Leave()
      Try
         If supValidaCampo(mskcdProjeto) = False Then Exit Try
         If ValidaCdProjeto() = False Then Exit Try

         ' A interação com o controle gera bug em clientes que usaram o win3270 e depois migraram pro GWT
         ' por isso, foi desabilitado a interação
         If supAmbienteDesktop() Then
            CObj(Me.Form).BeginInvoke(Sub()
                                         ' Desabilita o projeto para que a seleção desse campo
                                         ' não seja perdida caso altere a linha do grid.
                                         mskcdProjeto.Enabled = False
                                      End Sub)
         Else
            mskcdProjeto.Enabled = False
         End If

      Catch ex As Exception
         supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
      End Try
   End Sub

   ''' <summary>
   ''' An existing value is kept, so a date typed earlier is not overwritten on re-entry.
   ''' </summary>
   Public Sub mskdtEmissao_Enter()
      ' INSERE A MESMA DATA QUE A DO MOVIMENTO
      Try
         If String.IsNullOrEmpty(mskdtEmissao.Text) Then
            mskdtEmissao.Text = mskdtMovimento.Text
         End If
      Catch ex As Exception
         supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
      End Try
   End Sub

   ''' <summary>
   ''' DateDiff counts days from issue to movement, so a negative result means the issue date is
   ''' later. An issue two days after the movement gives -2 and is rejected; the same day gives 0
   ''' and passes.
   ''' </summary>
   Private Function ValidaDtEmissao() As Boolean
      Try
         ValidaDtEmissao = False
         If supValidaData(mskdtEmissao, System.DBNull.Value) = False Then Exit Try

         ' VERIFICA SE A DATA DE MOVIMENTO NÃO É MENOR QUE A DATA DE EMISSÃO.
         If VB6VariantMethods.DateDiff6("d", mskdtEmissao.FormattedText, mskdtMovimento.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
            supSMsgBox("Data de Emissão não pode ser maior que a data de Movimento.", vbExclamation)
            supVoltaCampo(mskdtEmissao)
            Exit Try
         End If
         ValidaDtEmissao = True
      Catch ex As Exception
         supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
      End Try
   End Function

   ''' <summary>
   ''' Compares only once the movement date is valid and the warehouse is filled; otherwise it exits
   ''' silently. The Boolean from ValidaDtEmissao is not used.
   ''' </summary>
   Public Sub mskdtEmissao_Leave()
      Try
         If supValidaCampo(mskdtEmissao) = False Then Exit Try
         If supValidaData(mskdtMovimento, System.DBNull.Value) = False Then Exit Try
         If supCampoPreenchido(mskcdAlmoxarifado) = False Then Exit Try

         ValidaDtEmissao()

      Catch ex As Exception
         supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
      End Try
   End Sub

   ''' <summary>
   ''' Three checks run in order and stop at the first failure. Only the last one returns focus from
   ''' this method. The warehouse text is converted with CShort for it.
   ''' </summary>
   Private Function ValidaDtMovimento() As Boolean
      Try
         ValidaDtMovimento = False

         If Not supValidaData(mskdtMovimento, System.DBNull.Value) Then Exit Try
         If funDataMaior(mskdtMovimento) Then Exit Try

         If funVerificaDtMovimento(CShort(Me.mskcdAlmoxarifado.Text), CDate(Me.mskdtMovimento.FormattedText)) = False Then
            supVoltaCampo(mskdtMovimento)
            Exit Try
         End If

         ValidaDtMovimento = True

      Catch ex As Exception
         supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
      End Try
   End Function

   Public Sub mskdtMovimento_Leave()
      Try
         If supValidaCampo(mskdtMovimento) = False Then Exit Try
         If Not ValidaDtMovimento() Then Exit Try

         ' Runs only after validation succeeds; glfIntegradoCP depends on the year of the movement
         ' date alone.
         glfIntegradoCP = glfEngrenagemCM.funNBCaspAtivo(Year(VB6Methods.CDate6(Me.mskdtMovimento.FormattedText)))

         ' A interação com o controle gera bug em clientes que usaram o win3270 e depois migraram pro GWT
         ' por isso, foi desabilitado a interação
         mskdtMovimento.Enabled = False

      Catch ex As Exception
         supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
      End Try
   End Sub

   ''' <summary>
   ''' Needs the "Grava" button enabled and a real row (index 0 holds no item). The row is copied
   ''' into the edit fields and focus moves to the code, so leaving it validates the material again.
   ''' </summary>
   Public Sub trgMaterial_DblClick()
      Try
         If sbbButtonBar.Buttons("Grava").Enabled = False Then Exit Try

         If Me.trgMaterial.RowIndex = 0 Then Exit Try

         ' Preenche os campos com as informações do material selecionado
         mskcdMaterial.Text = locMaterial(Me.trgMaterial.RowIndex).cdMaterial
         lbldaMaterial.Caption = locMaterial(Me.trgMaterial.RowIndex).nmMaterial
         lblDsUnidade.Caption = locMaterial(Me.trgMaterial.RowIndex).NmUnidade
         txtqtdePedida.Text = locMaterial(Me.trgMaterial.RowIndex).qtdePedida

         supVoltaCampoComSSTab(ocxTab, mskcdMaterial, 0)

      Catch ex As Exception
         supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
      End Try
   End Sub

   ''' <summary>
   ''' Grid callback that maps columns 1 to 4 to locMaterial fields by Row; any other column leaves
   ''' Value unchanged. The code is formatted with "0", so no separators appear.
   ''' </summary>
   Public Sub trgMaterial_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgMaterial.Fetch
      Try
         Select Case col
            Case 1
               Value = VB6Methods.Format6(locMaterial(Row).cdMaterial, "0", 0, 0)
            Case 2
               Value = locMaterial(Row).nmMaterial
            Case 3
               Value = locMaterial(Row).NmUnidade
            Case 4
               Value = VB6Methods.Format6(locMaterial(Row).qtdePedida, glbMascaraQtdeMaterial.Mascara, 0, 0)
         End Select
      Catch ex As Exception
         supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
      End Try
   End Sub

   ''' <summary>
   ''' Enter does the same as a double-click, including its "Grava" and row-0 checks.
   ''' </summary>
   Public Sub trgMaterial_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
      Try
         If KeyCode = vbKeyReturn Then trgMaterial_DblClick() 'ENTER
      Catch ex As Exception
         supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
      End Try
   End Sub

   ''' <summary>
   ''' Every keystroke goes through funInibeCaracter, whose result replaces the ByRef KeyAscii.
   ''' </summary>
   Public Sub txtnrRequisicao_KeyPress(ByRef KeyAscii As Short)
      Try
         KeyAscii = funInibeCaracter(KeyAscii)
      Catch ex As Exception
         supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
      End Try
   End Sub
End Class
