' Runs part of a form controller: it shows or hides the requisition, receipt, location and project
' fields from a checkbox, fills code fields from lookup dialogs, and checks the operation code and
' the location code when focus leaves them. The lookups share global state. The caller sets query
' settings such as glbSQL or glbParametro, runs the lookup, then reads the picked key from
' glbItemSelect, so the settings must be in place before the call. The validators return True only
' for an accepted code. On rejection they show a message and call supVoltaCampo on the field. Each
' handler catches its own exceptions and reports them as a translated critical message box.
Imports SULibrary
Imports SUControls
Imports VBLibrary
Imports CM.Comum
Imports [AS].Comum

Partial Public Class clrDoacao
   Inherits SUControlador

   ''' <summary>
   ''' Control interfaces supplied by the hosting form; WithEvents lets their events reach the
   ''' handlers declared in this class.
   ''' </summary>
   Public WithEvents chkAplicacaoImediata As ISUCheckBox
   Public WithEvents txtVlNota As ISUMask
   Public WithEvents trgMaterial As ISUGrid
   Public WithEvents txtnrSerie As ISUMask
   Public WithEvents msknrNota As ISUMask
   Public WithEvents picResto As ISUPictureBox
   Public WithEvents txtvlCustoUnitario As ISUMask
   Public WithEvents txtsgUnidade As ISUMask
   Public WithEvents mskcdMaterial As ISUMask
   Public WithEvents txtvlCustoMedio As ISUMask
   Public WithEvents txtqtdeMaterial As ISUMask
   Public WithEvents txtrecebefoco As ISUMask
   Public WithEvents mskdtEmissao As ISUMask
   Public WithEvents mskdtMovimento As ISUMask
   Public WithEvents sbbButtonBar As ISUButtonBar
   Public WithEvents mskcdAlmoxarifado As ISUMask
   Public WithEvents mskcdFornecedor As ISUMask
   Public WithEvents mskcdCFOP As ISUMask
   Public WithEvents mskcdProjeto As ISUMask
   Public WithEvents mskcdLocalReduzido As ISUMask
   Public WithEvents txtnrRequisicao As ISUMask
   Public WithEvents txtnrRecibo As ISUMask
   Public WithEvents mskNrOrdem As ISUMask
   Public WithEvents lbldsProjeto As ISULabel
   Public WithEvents lbldsLocal As ISULabel
   Public WithEvents cmdCadFornecedor As ISUCommandButton

   Public Property excluirLinha As Boolean

   Dim snpxRef As DAORecordset
   Dim snpMaterial As DAORecordset
   Dim snpMovimento As DAORecordset
   Dim snpSaldoLocalFisico As DAORecordset
   Dim snpMaterialVencimento As DAORecordset
   Dim snpMovimentoVencimento As DAORecordset
   Dim snpMovimentoLocalFisico As DAORecordset

   Dim locPrimeiraVez As Short
   Dim locnrLancamento As Double
   Dim locAplicacao As Short
   Dim locCustoMedio
   Dim locsldQuantidade As Decimal
   Dim locSldValor As Decimal
   Dim locIndice As Short
   Dim locContador As Short
   Dim locNrRequisicao As String = ""
   Dim locEventoAplic As Integer
   Dim locMaterial() As typMaterialRequisicao
   Dim locMaterialDeletado() As typMaterialRequisicao
   Dim locMaterialVencimento() As glbTabMaterial
   Dim locMaterialLocalFisico() As typMaterialLocalFisico
   Dim locEvento As Integer
   Dim locIncluiMaterialFornecedor As Short
   Dim locBloqueado As Short
   Dim locLoteLocal() As glbTabMaterial
   Dim locLoteLocalAuxiliar() As glbTabMaterial
   Dim locAplicacaoImediata() As typAplicacaoImediata
   Dim glfEngrenagemCM As New clsEngrenagemCM
   Dim glfIntegradoCP As Boolean
   Dim locvlCustoMedioContabilizado
   Dim locMensagem As String = ""
   Dim locCdUg As Integer
   Dim locHistorico As String = ""
   Dim glfFornecedor As clsFornecedor

   Public Sub New(ByVal parForm As ISUForm)
      MyBase.New(parForm)
   End Sub

   ''' <summary>
   ''' When checked, enables and shows the requisition, location and project fields, then moves
   ''' focus to the requisition number. The receipt number appears only while
   ''' glbinRequisicaoPendente is nonzero. When unchecked, hides and disables all of them without
   ''' clearing what they hold.
   ''' </summary>
   Public Sub chkAplicacaoImediata_Click()
      Try
         If chkAplicacaoImediata.Value <> 0 Then

            If glbinRequisicaoPendente <> 0 Then
               Me.txtnrRecibo.Visible = True
               Me.txtnrRecibo.Enabled = True
            Else
               Me.txtnrRecibo.Visible = False
               Me.txtnrRecibo.Enabled = False
            End If
            Me.txtnrRequisicao.Enabled = True
            Me.txtnrRequisicao.Visible = True
            Me.mskcdLocalReduzido.Enabled = True
            Me.mskcdLocalReduzido.Visible = True
            Me.lbldsLocal.Visible = True
            Me.mskcdProjeto.Enabled = True
            Me.mskcdProjeto.Visible = True
            Me.lbldsProjeto.Visible = True
            Call supVoltaCampo(txtnrRequisicao)
         Else
            Me.chkAplicacaoImediata.Value = 0
            Me.txtnrRequisicao.Enabled = False
            Me.txtnrRequisicao.Visible = False

            Me.txtnrRecibo.Enabled = False
            Me.txtnrRecibo.Visible = False
            Me.mskcdLocalReduzido.Enabled = False
            Me.mskcdLocalReduzido.Visible = False
            Me.lbldsLocal.Visible = False
            Me.mskcdProjeto.Enabled = False
            Me.mskcdProjeto.Visible = False
            Me.lbldsProjeto.Visible = False
         End If
      Catch ex As Exception
         supSMsgBox(supRetornaErroTraduzido(Err, True), SUSControlBD.SUMessageBoxStyle.GCritical)
      End Try
   End Sub

   Public Sub mskcdAlmoxarifado_ButtonClick()
      Try
         ' If a row was picked, its key is copied into the field and a Tab keystroke moves focus
         ' to the next control.
         Call funConsultaTabela(62, "", False)
         If glbItemSelect <> "" Then
            Me.mskcdAlmoxarifado.Text = glbItemSelect
            Call SendKeys("{TAB}", False)
         End If

      Catch ex As Exception
         supSMsgBox(supRetornaErroTraduzido(Err, True), SUSControlBD.SUMessageBoxStyle.GCritical)
      End Try

   End Sub

   Public Sub mskcdCFOP_ButtonClick()
      Try
         ' These globals configure supConsultaTabela. glbCampo and glbNomeColunas are
         ' space-separated lists matched by position, and glbRetorno names the column whose value
         ' comes back in glbItemSelect.
         glbTituloConsulta = "Código de Operação Fiscal"
         glbNomeTabela = "OperacaoFiscal"
         glbCampo = "cdCFOP dsCFOP"
         glbNomeColunas = "[Código] [Descrição]"
         glbTamanhoColunas = ""
         glbRetorno = "cdCFOP"
         glbSQL = "Select cdCFOP, dsCFOP from OperacaoFiscal order by cdCFOP"
         glbConnect = glbDataBaseODBC.Connect
         supConsultaTabela("", Nothing)
         If glbItemSelect <> "" Then
            Me.mskcdCFOP.Text = (glbItemSelect)
            ' Resets the shared selection after use so a later lookup that returns nothing is not
            ' mistaken for this one.
            glbItemSelect = VB6VariantMethods.Null6
            Call SendKeys("{TAB}", False)
         End If

      Catch ex As Exception
         supSMsgBox(supRetornaErroTraduzido(Err, True), SUSControlBD.SUMessageBoxStyle.GCritical)
      End Try

   End Sub


   ''' <summary>
   ''' Returns True only when OperacaoFiscal has a row for the typed code. An empty field, a missing
   ''' row, a failed recordset open or an exception all return False. Only the missing row and the
   ''' exception show a message. Val turns the text into a number, so "0102" queries cdCFOP = 102,
   ''' and text with no leading digits queries 0.
   ''' </summary>
   Private Function ValidaCdCFOP() As Boolean

      Dim SnapOperacao As DAORecordset
      Dim resValidacao As Boolean

      resValidacao = False

      Try
         If supCampoPreenchido(Me.mskcdCFOP) = False Then
            Exit Function
         End If

         glbSQL = "SELECT * FROM OperacaoFiscal WHERE cdCFOP = " & Val(Me.mskcdCFOP.Text)

         'ABRIR SNAP
         If supCreateRecordset(glbSQL, DAOStandart, glbDatabase, glbDataBaseODBC, DAOForwardOnly, glbPlataforma, SnapOperacao) = SUCCEED Then
            ' Only EOF is checked, so a forward-only snapshot is enough. The recordset is closed
            ' on both the found and not-found paths.
            With SnapOperacao
               If .EOF Then
                  supSMsgBox("Operação não cadastrada.", SUSControlBD.SUMessageBoxStyle.GExclamation)
                  supVoltaCampo(Me.mskcdCFOP)
               Else
                  resValidacao = True
               End If
               .Close()
            End With
         End If
      Catch ex As Exception
         supSMsgBox(supRetornaErroTraduzido(Err, True), SUSControlBD.SUMessageBoxStyle.GCritical)
      End Try

      Return resValidacao

   End Function

   Public Sub mskcdCFOP_Leave()
      Try

         If supValidaCampo(Me.mskcdCFOP) = False Then
            Exit Sub
         End If

         ' The result is ignored here; on failure ValidaCdCFOP has already shown the message and
         ' called supVoltaCampo on the field.
         ValidaCdCFOP()
      Catch ex As Exception
         supSMsgBox(supRetornaErroTraduzido(Err, True), SUSControlBD.SUMessageBoxStyle.GCritical)
      End Try
   End Sub

   Public Sub mskcdFornecedor_ButtonClick()
      Try
         ' A new clsFornecedor is created on every click and kept in the field. Its F2 lookup
         ' receives the form and leaves the choice in glbItemSelect.
         glfFornecedor = New clsFornecedor
         glfFornecedor.ConsultaF2(CObj(Me.Form))
         If glbItemSelect <> "" Then
            Me.mskcdFornecedor.Text = (glbItemSelect)
            glbItemSelect = VB6VariantMethods.Null6
            Call SendKeys("{TAB}", False)
         End If
      Catch ex As Exception
         supSMsgBox(supRetornaErroTraduzido(Err, True), SUSControlBD.SUMessageBoxStyle.GCritical)
      End Try
   End Sub

   Public Sub mskcdLocalReduzido_ButtonClick()
      Try
         ' Passes the year of the movement date to lookup 53 through glbParametro. If the date
         ' field holds no valid date, CDate throws and the catch below reports it.
         glbParametro = CStr(Year(CDate(Me.mskdtMovimento.FormattedText)))
         Call funConsultaTabela(53, "", False)
         If glbItemSelect <> "" Then
            Me.mskcdLocalReduzido.Text = glbItemSelect
            Call SendKeys("{TAB}", False)
         End If

      Catch ex As Exception
         supSMsgBox(supRetornaErroTraduzido(Err, True), SUSControlBD.SUMessageBoxStyle.GCritical)
      End Try

   End Sub

   ''' <summary>
   ''' Looks up the location for the movement year and accepts it only when found and not flagged
   ''' with a leading "S". An empty field returns False silently. A field holding only whitespace
   ''' skips the lookup and returns True. Non-numeric text makes CInt throw, which is reported and
   ''' returns False.
   ''' </summary>
   Private Function ValidaCdLocalReduzido() As Boolean

      Dim resLocal As String = ""
      Dim resValidacao As Boolean = False

      Try

         If supCampoPreenchido(Me.mskcdLocalReduzido) = False Then
            Exit Function
         End If

         ' Clears the description first, so a rejected code leaves the label blank rather than
         ' showing the previous location.
         Me.lbldsLocal.Caption = String.Empty
         If String.IsNullOrWhiteSpace(Me.mskcdLocalReduzido.Text) = False Then
            resLocal = funProcuraLocalizacao_CM(CInt(Me.mskcdLocalReduzido.Text), Year(CDate(Me.mskdtMovimento.FormattedText)), "TODOS")

            If String.IsNullOrWhiteSpace(resLocal) Then
               supSMsgBox("Órgão requisitante não cadastrado!", SUSControlBD.SUMessageBoxStyle.GExclamation)
               supVoltaCampo(Me.mskcdLocalReduzido)
               Exit Function
            ElseIf Left(resLocal, 1) = "S" Then
               supSMsgBox("Não é possível utilizar órgão requisitante sintético!", SUSControlBD.SUMessageBoxStyle.GExclamation)
               supVoltaCampo(Me.mskcdLocalReduzido)
               Exit Function
            Else
               ' Shows the text after the first space. For "X Desc" the length is 6 and the space
               ' is at position 2, so Right takes 4 characters, giving "Desc". With no space,
               ' InStr returns 0 and the whole string is shown.
               Me.lbldsLocal.Caption = Right(resLocal, Len6(resLocal) - InStr(resLocal, " "))
            End If
         End If
         resValidacao = True
      Catch ex As Exception
         supSMsgBox(supRetornaErroTraduzido(Err, True), SUSControlBD.SUMessageBoxStyle.GCritical)
      End Try

      Return resValidacao

   End Function

   Public Sub mskcdLocalReduzido_Leave()
      Try
         ' supValidaCampo gates the database lookup. When it returns False, the location check is
         ' skipped.
         If supValidaCampo(Me.mskcdLocalReduzido) = False Then
            Exit Sub
         End If

         If ValidaCdLocalReduzido() = False Then
            Exit Sub
         End If

      Catch ex As Exception
         supSMsgBox(supRetornaErroTraduzido(Err, True), SUSControlBD.SUMessageBoxStyle.GCritical)
      End Try
   End Sub

End Class
