' Drives a form that maintains the hierarchical Classificacao_Obras table, whose codes follow the
' glbMascClasseObras mask and whose parent code comes from supDesceNivelMascara. Leaving the code
' field checks the code against the mask and checks its parent. It then leaves snpClassificacao
' open on the typed code. That loaded state, including whether the Exclui button got enabled,
' decides what Grava and Exclui do. Grava inserts or updates inside a transaction and marks the
' parent 'S'. Exclui deletes the row and sets a parent left with no children back to 'A'.
' PesquisaObras and PesquisaSubNiveis guard against changes under rows that already have Produto
' materials or children.
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6VariantMethods
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports [AS].Comum.modXLIB

Public Class clrClassificacaoObras
   Inherits SULibrary.SUControlador

   ''' <summary>
   ''' Holds the row for the code typed in TxtCdClassificacao, opened by TxtCdClassificacao_Leave;
   ''' sbbButtonBar_Exclui reads it, so Exclui depends on a prior successful Leave.
   ''' </summary>
   Private snpClassificacao As DAORecordset
   ''' <summary>
   ''' Set in Form_Load and cleared on the first Form_Paint, so supLimpaForm runs once, when the
   ''' form is first painted.
   ''' </summary>
   Private locPrimeiraVez As Boolean

   Public WithEvents TxtCdClassificacao As SUControls.ISUMask
   Public WithEvents TxtDsClassificacao As SUControls.ISUMask
   Public WithEvents sbbButtonBar As SUControls.ISUButtonBar
   Public WithEvents lblReduzido As SUControls.ISULabel
   Public WithEvents lblCodigoReduzido As SUControls.ISULabel

#Region "Bar Events"
   ''' <summary>
   ''' Deletes the loaded classification. It is refused while a synthetic ('S') row still has
   ''' children, or while an analytic row's reduced code is used by Produto materials. Inside one
   ''' transaction it deletes the row, returns the parent to 'A' if it has no children left, and
   ''' logs the change.
   ''' </summary>
   Public Sub sbbButtonBar_Exclui()

      Dim strMascSuperior As String
      Dim intNivelSuperior As Short
      Dim snpSuperior As DAORecordset

      On Error GoTo ErroInicio

      strMascSuperior = ""
      If Not supPermiteExclusao(Form, False, True) Then Exit Sub

      If Not supConfirmaExclusao() Then
         supVoltaCampo(TxtDsClassificacao)
         Exit Sub
      End If

      ' The call also fills intNivelSuperior through its ByRef argument; the value is not used
      ' afterwards in this method.
      strMascSuperior = supTiraMascara(TxtCdClassificacao.Text, intNivelSuperior)

      ' inNatureza picks the guard: 'S' rows are checked for child codes, and any other value is
      ' checked for materials via cdClasseReduzido.
      If snpClassificacao("inNatureza").Value = "S" Then
         If PesquisaSubNiveis(snpClassificacao("cdClassificacao").Value) Then
            supSMsgBox("Não podem ser excluídas as classificações que possuem" & _
                       " subníveis cadastrados.", vbExclamation)
            supVoltaCampo(TxtDsClassificacao)
            Exit Sub
         End If
      Else
         If PesquisaObras(snpClassificacao("cdClasseReduzido").Value) Then
            supSMsgBox("Não podem ser excluídas as classificações que possuem" & _
                       " obras cadastradas.", vbExclamation)
            supVoltaCampo(TxtDsClassificacao)
            Exit Sub
         End If
      End If

      VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
      If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Exclui") Then Exit Sub

      ' From here failures go to the Erro handler, which can retry with Resume, instead of just
      ' showing a message.
      On Error GoTo Erro

      supBeginTrans()

      glbSQL = "DELETE FROM Classificacao_Obras  "
      glbSQL = glbSQL & " WHERE cdClassificacao = " & """" & _
               supDuplicaAspas(supTiraMascara(TxtCdClassificacao.Text, intNivelSuperior)) & """"
      If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Somente_Inclusao, _
                                glbPlataforma) Then
         supRollback()
         GoTo DeuPau
      End If

      ' The parent is found only after the DELETE, inside the same transaction, so the child count
      ' below no longer includes the deleted row.
      strMascSuperior = supDesceNivelMascara(
                        supTiraMascara(TxtCdClassificacao.Text, intNivelSuperior), _
                        glbMascClasseObras)

      glbSQL = "SELECT cdClassificacao FROM Classificacao_Obras "
      glbSQL = glbSQL & " WHERE cdClassificacao = " & "'" & Replace(Trim(strMascSuperior), "'", "''") & "'"
      If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Leitura, glbPlataforma, _
                                snpSuperior) Then
         supRollback()
         Exit Sub
      End If

      If snpSuperior.RecordCount > 0 Then
         ' PesquisaSubNiveis counts the parent itself, so False here means the deleted row was its
         ' last child. The parent then becomes analytic ('A') again and can take materials.
         If Not PesquisaSubNiveis(snpSuperior("cdClassificacao").Value) Then
            glbSQL = "UPDATE Classificacao_Obras SET "
            glbSQL = glbSQL & "inNatureza = " & """" & supDuplicaAspas("A") & """"
            glbSQL = glbSQL & " WHERE cdClassificacao = " & """" & supDuplicaAspas(strMascSuperior) & """"
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Somente_Inclusao, _
                                      glbPlataforma) Then
               supRollback()
               snpSuperior.Close()
               GoTo DeuPau
            End If
         End If
      End If
      snpSuperior.Close()

      ' A failed log write rolls back the delete and the parent update too, so a deletion is never
      ' committed without its log entry.
      If Not supLogAtualizacao(mdiPrincipal.mnuClasseObra, _
                               "EXC CLASSIFICACAO_OBRAS:" & TxtCdClassificacao.Text & " - " & _
                               TxtDsClassificacao.Text) Then
         supRollback()
      Else
         supCommitTrans()
      End If

DeuPau:
      supLimpaForm(Form)
      Exit Sub

Erro:
      ' supVerificaErro's result selects the recovery: 1 retries the failing statement, 2 clears
      ' the form, and anything else leaves the transaction state to that routine.
      Select Case supVerificaErro(Err)
         Case 1
            Resume

         Case 2
            supLimpaForm(Form)
            Exit Sub

         Case Else
            Exit Sub

      End Select

ErroInicio:
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

   End Sub


   ''' <summary>
   ''' Saves the form. When Leave did not enable Exclui (the code was not found), it inserts a new
   ''' analytic row with the next reduced code. Otherwise it updates only the description. Either
   ''' way, a parent above level 1 is marked synthetic ('S') first, in the same transaction.
   ''' </summary>
   Public Sub sbbButtonBar_Grava()

      Dim strMascSuperior As String
      Dim intNivelSuperior As Short
      Dim strClaSuperior As String
      Dim snpSuperior As DAORecordset

      On Error GoTo ErroInicio

      strMascSuperior = ""
      If Not supPermiteGravacao(Form, False, True) Then Exit Sub

      If Not supCampoPreenchido(TxtDsClassificacao) Then Exit Sub

      ' strClaSuperior is the unmasked code, and intNivelSuperior receives its level; level 1
      ' codes need no parent.
      strClaSuperior = supTiraMascara(TxtCdClassificacao.Text, intNivelSuperior)
      strMascSuperior = supDesceNivelMascara(strClaSuperior, glbMascClasseObras)

      glbSQL = "SELECT cdClassificacao FROM Classificacao_Obras "
      glbSQL = glbSQL & " WHERE cdClassificacao = " & "'" & Replace(Trim(strMascSuperior), "'", "''") & "'"
      If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Leitura, _
                                glbPlataforma, snpSuperior) Then
         Exit Sub
      End If

      ' Rechecks at save time that the parent found during Leave still exists, because it may have
      ' been deleted between Leave and Grava.
      If snpSuperior.RecordCount = 0 Then
         If intNivelSuperior > 1 Then
            supSMsgBox("Nível superior excluído.", vbExclamation)
            supVoltaCampo(TxtDsClassificacao)
            snpSuperior.Close()
            Exit Sub
         End If
      End If

      VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
      If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then
         snpSuperior.Close()
         Exit Sub
      End If

      On Error GoTo Erro

      supBeginTrans()

      ' A parent that gains a child becomes synthetic ('S'); Exclui turns it back to 'A' when its
      ' last child goes.
      If intNivelSuperior > 1 Then
         glbSQL = "UPDATE Classificacao_Obras SET "
         glbSQL = glbSQL & "inNatureza = " & """" & supDuplicaAspas("S") & """"
         glbSQL = glbSQL & " WHERE cdClassificacao = " & """" & supDuplicaAspas(Trim(strMascSuperior)) & """"
         If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Somente_Inclusao, _
                                   glbPlataforma) Then
            supRollback()
            GoTo DeuPau
         End If
      End If

      ' The Exclui button state, set by TxtCdClassificacao_Leave only when the code already
      ' exists, doubles as the insert-or-update switch. The log prefix below (ALT or INC) uses the
      ' same test.
      If Not sbbButtonBar.Buttons("Exclui").Enabled Then

         glbSQL = "INSERT INTO Classificacao_Obras ("
         glbSQL = glbSQL & "cdClassificacao, "
         glbSQL = glbSQL & "CdClasseReduzido, "
         glbSQL = glbSQL & "inNatureza, "
         glbSQL = glbSQL & "nrNivel, "
         glbSQL = glbSQL & "DsClassificacao) "
         glbSQL = glbSQL & "VALUES ("
         glbSQL = glbSQL & """" & _
                  supDuplicaAspas(supTiraMascara(TxtCdClassificacao.Text, intNivelSuperior)) & """"
         ' This is computed while the statement is built, inside the open transaction. If the
         ' table is empty, the code is 1; if the query fails, nothing is inserted. Otherwise it is MAX plus 1, so a
         ' highest code of 41 gives 42.
         Dim intProximo As Integer = FunProcuraProximoCodigo()
         If intProximo = 0 Then
            supRollback()
            GoTo DeuPau
         End If
         glbSQL = glbSQL & ", " & intProximo
         glbSQL = glbSQL & ", " & """" & supDuplicaAspas("A") & """"
         ' nrNivel stores the level count that supTiraMascara returned for the typed code.
         glbSQL = glbSQL & ", " & intNivelSuperior
         glbSQL = glbSQL & ", " & """" & supDuplicaAspas(TxtDsClassificacao.Text) & """"
         glbSQL = glbSQL & ")"
      Else
         glbSQL = "UPDATE Classificacao_Obras SET "

         glbSQL = glbSQL & "DsClassificacao = " & """" & _
                  supDuplicaAspas(TxtDsClassificacao.Text) & """"

         glbSQL = glbSQL & " WHERE "
         glbSQL = glbSQL & "cdClassificacao = " & """" & _
                  supDuplicaAspas(supTiraMascara(TxtCdClassificacao.Text, intNivelSuperior)) & """"
      End If

      If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Somente_Inclusao, _
                                glbPlataforma) Then
         supRollback()

      Else
         If Not supLogAtualizacao(mdiPrincipal.mnuClasseObra, _
                                  CStr(IIf(sbbButtonBar.Buttons("Exclui").Enabled, "ALT", "INC")) & _
                                  " CLASSIFICACAO_OBRAS:" & _
                                  TxtCdClassificacao.Text & " - " & TxtDsClassificacao.Text) Then
            supRollback()
         Else
            supCommitTrans()
         End If
      End If

DeuPau:
      ' Closes the parent recordset on every path that reaches this label, including after commit
      ' or rollback.
      snpSuperior.Close()
      supLimpaForm(Form)
      Exit Sub

Erro:

      Select Case supVerificaErro(Err)
         Case 1
            Resume

         Case 2
            supLimpaForm(Form)
            Exit Sub

         Case Else
            Exit Sub

      End Select

ErroInicio:
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

   End Sub

   ''' <summary>
   ''' Opens the lookup and, when an item is picked, writes it back formatted with the mask. The TAB
   ''' moves focus out of the field so TxtCdClassificacao_Leave validates and loads it just as if it
   ''' had been typed.
   ''' </summary>
   Public Sub TxtCdClassificacao_ButtonClick()
      Try
         Call funConsultaTabela(38, "", False)
         If glbItemSelect <> "" Then
            TxtCdClassificacao.text = supEditaMascara(CStr(glbItemSelect), glbMascClasseObras)
            SendKeys("{TAB}", False)
         End If
      Catch ex As System.Exception
         supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
      End Try
   End Sub
   ''' <summary>
   ''' Returns the form to its first state: only the code field is usable, and Grava and Exclui stay
   ''' disabled until Leave loads a code.
   ''' </summary>
   Public Sub sbbButtonBar_Limpa()

      Try
         TxtCdClassificacao.Clear()
         TxtDsClassificacao.Clear()
         lblReduzido.Visible = False
         lblCodigoReduzido.Caption = ""
         lblCodigoReduzido.Visible = False
         sbbButtonBar.Buttons("Grava").Enabled = False
         sbbButtonBar.Buttons("Exclui").Enabled = False
         TxtCdClassificacao.Enabled = True
         supVoltaCampo(TxtCdClassificacao)
      Catch ex As System.Exception
         supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
      End Try

   End Sub

   Public Sub Form_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
      Try
      Catch ex As System.Exception
         supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
      End Try
   End Sub

   ''' <summary>
   ''' The form cannot work without the classification mask, so it closes at once when the mask is
   ''' blank. The mask is attached to the control only when supAmbienteDesktop is false.
   ''' </summary>
   Public Sub Form_Load()
      Try
         locPrimeiraVez = True

         supAtribuiPermissaoBotoes(Me.Form)

         If Trim(glbMascClasseObras) = "" Then

            supSMsgBox("Máscara de classificação obras não cadastrada.", vbExclamation)
            supFechaForm(Me.Form)
            Exit Sub

         Else
            supCentralizaForm(Me.Form)

            If Not supAmbienteDesktop() Then
               TxtCdClassificacao.Mask = glbMascClasseObras
            End If
         End If

      Catch ex As System.Exception
         supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
      End Try
   End Sub

   Public Sub Form_Paint()
      Try
         If locPrimeiraVez Then
            locPrimeiraVez = False
            supLimpaForm(Me.Form)
         End If
      Catch ex As System.Exception
         supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
      End Try
   End Sub

   ''' <summary>
   ''' Closes the recordset that Leave left open on the current code.
   ''' </summary>
   Public Sub Form_Unload(ByRef Cancel As Short)
      Try
         If snpClassificacao IsNot Nothing Then
            snpClassificacao.Close()
         End If

      Catch ex As System.Exception
         supTrataErro(Err, Nothing)
      End Try
   End Sub
#End Region

#Region "Funcoes e Procedimentos Privados"

   ''' <summary>
   ''' Returns the next reduced code as MAX(cdClasseReduzido) plus 1, or 1 when the table has no
   ''' rows. It returns 0 after showing an error, which Grava treats as a signal to roll back.
   ''' </summary>
   Private Function FunProcuraProximoCodigo() As Integer

      Dim snpUltimo As DAORecordset

      FunProcuraProximoCodigo = 1
      On Error GoTo Erro

      If Not supCreateRecordset("SELECT MAX(cdClasseReduzido) AS PROXIMO " & _
                                "FROM Classificacao_Obras", 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Leitura, _
                                glbPlataforma, snpUltimo) Then
         GoTo Erro
      End If

      If Not IsNull(snpUltimo("Proximo")) Then
         FunProcuraProximoCodigo = snpUltimo("Proximo").Value + 1
      Else
         FunProcuraProximoCodigo = 1
      End If

      snpUltimo.Close()
      Exit Function

Erro:
      FunProcuraProximoCodigo = 0
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
   End Function

   ''' <summary>
   ''' Returns True when Produto has rows with this reduced code and tpMaterial = 3; Exclui and
   ''' Leave use it to block changes under classes that already carry materials.
   ''' </summary>
   Private Function PesquisaObras(ByVal codReduzido As Integer) As Short

      'Só verifica se existem obras:
      Dim snpUltimo As DAORecordset

      ' On any error, a message is shown and the function returns True, as if obras existed.
      PesquisaObras = True

      On Error GoTo Erro
      If Not supCreateRecordset("SELECT cdClasseReduzido FROM Produto " & _
                                " WHERE cdClasseReduzido = " & codReduzido & " AND tpMaterial = 3", _
                                0, glbDatabase, glbDataBaseODBC, TipoRecordset.Leitura, glbPlataforma, _
                                snpUltimo) Then
         GoTo Erro
      End If

      If snpUltimo.EOF Then
         PesquisaObras = False
      Else
         PesquisaObras = True
      End If
      snpUltimo.Close()
      Exit Function

Erro:
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

   End Function

   ''' <summary>
   ''' Returns True when some other code starts with parClasse. The pattern matches parClasse itself
   ''' plus every code beginning with it, so a count of 1 means the row alone and 2 or more means
   ''' children exist. An error also returns True, which blocks the caller.
   ''' </summary>
   Private Function PesquisaSubNiveis(ByVal parClasse As String) As Short

      Dim snpContaFilhos As DAORecordset

      PesquisaSubNiveis = False
      On Error GoTo Erro

      If Not supCreateRecordset("SELECT Count(cdClassificacao) AS nrFilhos FROM Classificacao_Obras " & _
                                " WHERE cdClassificacao LIKE " & "'" & Replace(Trim(parClasse), "'", "''") & "*'", 0, _
                                glbDatabase, glbDataBaseODBC, TipoRecordset.Leitura, glbPlataforma, _
                                snpContaFilhos) Then
         GoTo Erro
      End If

      PesquisaSubNiveis = False

      If snpContaFilhos("nrFilhos").Value > 1 Then
         PesquisaSubNiveis = True
      Else
         PesquisaSubNiveis = False
      End If

      snpContaFilhos.Close()
      Exit Function

Erro:
      PesquisaSubNiveis = True
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

   End Function

#End Region

#Region "TxtCdClassificacao Events"

   Public Sub TxtCdClassificacao_Enter()

      Try
      Catch ex As System.Exception
         supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
      End Try

   End Sub

   Public Sub TxtCdClassificacao_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)

      Try
         ' Shift+Insert and Delete are cancelled by zeroing KeyCode, and a substitute character is
         ' sent instead so the edit passes through KeyPress and supDigitaMascara; plain Insert is
         ' left as is.
         If KeyCode = vbKeyInsert And Shift = 1 Then 'SHIFT+INSERT
            KeyCode = 0
            SendKeys(Chr6(255), False)

         ElseIf KeyCode = vbKeyInsert Then
            Exit Sub

         ElseIf KeyCode = vbKeyDelete Then
            KeyCode = 0
            SendKeys(Chr6(255), False)

         End If

      Catch ex As System.Exception
         supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
      End Try

   End Sub

   Public Sub TxtCdClassificacao_KeyPress(ByRef KeyAscii As Short)

      Try
         supDigitaMascara(TxtCdClassificacao, KeyAscii, glbMascClasseObras)
      Catch ex As System.Exception
         supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
      End Try

   End Sub

   ''' <summary>
   ''' Checks the typed code, requires its parent to exist (above level 1) and to have no materials,
   ''' then loads the code's own row. Whatever it finds enables Grava and, for an existing row,
   ''' Exclui, and it locks the code field so Grava and Exclui act on this same code.
   ''' </summary>
   Public Sub TxtCdClassificacao_Leave()

      Dim intNivelSuperior As Short
      Dim i As Short
      Dim strClaSuperior As String

      On Error GoTo Erro
      Dim [Char] As String
      strClaSuperior = ""

      If Not supValidaCampo(TxtCdClassificacao) Then Exit Sub

      If Not supCampoPreenchido(TxtCdClassificacao) Then Exit Sub

      ' The text is padded to the mask with '0' before checking, so a shorter entry is completed
      ' rather than rejected; only text longer than the mask fails here.
      TxtCdClassificacao.Text = supCompletaMascara(TxtCdClassificacao.Text, glbMascClasseObras, "0")

      If Len6(TxtCdClassificacao.Text) > Len6(glbMascClasseObras) Then
         supSMsgBox("Código de Classificação não corresponde à máscara!", vbExclamation)
         supVoltaCampo(TxtCdClassificacao)
         Exit Sub
      End If

      ' Each position is checked against the mask character: '#' needs a digit, 'X' a digit or
      ' uppercase letter, 'A' an uppercase letter, '.' a literal dot, and other mask characters
      ' accept anything. With mask "##.##" and text "1A.00", position 2 fails, the loop leaves
      ' with i = 2, and the code is rejected.
      For i = 1 To Len6(TxtCdClassificacao.Text)

         [Char] = Mid$(glbMascClasseObras, i, 1)

         If [Char] = "#" Then

            If InStr("0123456789", Mid$(TxtCdClassificacao.Text, i, 1)) = 0 Then
               Exit For
            End If

         ElseIf [Char] = "X" Then

            If InStr("0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ", Mid$(TxtCdClassificacao.Text, i, 1)) = 0 Then
               Exit For
            End If

         ElseIf [Char] = "A" Then

            If InStr("ABCDEFGHIJKLMNOPQRSTUVWXYZ", Mid$(TxtCdClassificacao.Text, i, 1)) = 0 Then
               Exit For
            End If

         ElseIf [Char] = "." Then

            If Mid$(TxtCdClassificacao.Text, i, 1) <> "." Then
               Exit For
            End If

         End If

      Next i

      ' After a full pass, i is one past the length, so i still within the length means the loop
      ' stopped on a mismatch.
      If i <= Len6(TxtCdClassificacao.Text) Then
         supSMsgBox("Código de Classificação não corresponde à máscara!", vbExclamation)
         supVoltaCampo(TxtCdClassificacao)
         Exit Sub
      End If

      strClaSuperior = supDesceNivelMascara(supTiraMascara(TxtCdClassificacao.Text, intNivelSuperior), glbMascClasseObras)

      ' Errors are ignored here because earlier paths may already have closed snpClassificacao.
      On Error Resume Next
      If snpClassificacao IsNot Nothing Then snpClassificacao.Close()
      On Error GoTo Erro

      glbSQL = "SELECT * FROM Classificacao_Obras "
      glbSQL = glbSQL & " WHERE Classificacao_Obras.cdClassificacao = " & "'" & _
               Replace(Trim(strClaSuperior), "'", "''") & "'"
      If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Leitura, _
                                glbPlataforma, snpClassificacao) Then
         supVoltaCampo(TxtCdClassificacao)
         Exit Sub
      End If
      If snpClassificacao.RecordCount = 0 Then
         If intNivelSuperior > 1 Then
            supSMsgBox("Nível superior não cadastrado!", vbExclamation)
            supVoltaCampo(TxtCdClassificacao)
            snpClassificacao.Close()
            Exit Sub
         End If
      Else
         ' An analytic parent that already has materials cannot take a child, because Grava would
         ' turn it synthetic while materials still point at it.
         If snpClassificacao("inNatureza").Value = "A" Then
            If PesquisaObras(snpClassificacao("cdClasseReduzido").Value) Then
               supSMsgBox("Já existem materiais cadastrados " & _
                          "para o nível superior!", vbExclamation)
               supVoltaCampo(TxtCdClassificacao)
               snpClassificacao.Close()
               Exit Sub
            End If
         End If
      End If
      snpClassificacao.Close()

      ' This recordset stays open after Leave returns. sbbButtonBar_Exclui reads inNatureza and
      ' cdClasseReduzido from it, and the next Leave or Form_Unload closes it.
      glbSQL = "SELECT * FROM Classificacao_Obras "
      glbSQL = glbSQL & " WHERE Classificacao_Obras.cdClassificacao = " & "'" & _
               Replace(supTiraMascara(TxtCdClassificacao.Text, intNivelSuperior), "'", "''") & "'"

      If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Leitura, _
                                glbPlataforma, snpClassificacao) Then
         supVoltaCampo(TxtCdClassificacao)
         Exit Sub
      End If

      If Not snpClassificacao.EOF Then
         TxtDsClassificacao.Text = snpClassificacao("dsClassificacao").Value
         sbbButtonBar.Buttons("Exclui").Enabled = True
         lblCodigoReduzido.Caption = Str6(snpClassificacao("cdClasseReduzido").Value)
         lblReduzido.Visible = True
         lblCodigoReduzido.Visible = True

      End If

      ' Grava is enabled whether or not the row exists; a missing row makes Grava insert.
      sbbButtonBar.Buttons("Grava").Enabled = True
      TxtCdClassificacao.Enabled = False
      supVoltaCampo(TxtDsClassificacao)
      Exit Sub

Erro:
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

   End Sub

#End Region

#Region "TxtDsClassificacao Events"

   ''' <summary>
   ''' Runs the field validation and the filled-in check when focus leaves the description; the
   ''' result of the filled-in check is not used here, and Grava runs the same check again before
   ''' saving.
   ''' </summary>
   Public Sub TxtDsClassificacao_Leave()

      Try
         If Not supValidaCampo(TxtDsClassificacao) Then Exit Sub
         supCampoPreenchido(TxtDsClassificacao)

      Catch ex As System.Exception
         supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
      End Try

   End Sub

#End Region

#Region "Construtor"

   ''' <summary>
   ''' Passes the form to the SUControlador base, which exposes it as Form for the handlers above.
   ''' </summary>
   Public Sub New(ByVal parForm As SUControls.ISUForm)
      MyBase.New(parForm)
   End Sub

#End Region

End Class
