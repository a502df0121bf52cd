' Builds, saves, reloads and deletes the process rows attached to a note, and removes entries from
' material arrays. funCarregaProcesso turns a list of orders into process rows, querying
' AUTORIZACAOCOMPRA when glbinIntegradoLC is set. funProcesso then uses the pid argument to choose
' an action on the NotaProcesso table: 1 replaces the rows, 2 reads them back and 3 deletes them.
' Both functions fill the class-level locProcesso list and size the trgProcesso grid from it. Both
' also report any exception in a message box and then return False.
Imports System.Collections.Generic
Imports System.Text
Imports SULibrary
Imports [AS].Comum

Partial Public Class clrNota
   Inherits SULibrary.SUControlador


#Region " Declarações Controles "

   ''' <summary>
   ''' The controls are declared WithEvents so that Handles clauses elsewhere in the partial class
   ''' can bind to their events.
   ''' </summary>
   Public WithEvents mskNrNFe As SUControls.ISUMask

   Public WithEvents mskNrOrdem As SUControls.ISUMask

   Public WithEvents txtvlDesconto As SUControls.ISUMask

   Public WithEvents txtvlIPI As SUControls.ISUMask

   Public WithEvents txtvlFrete As SUControls.ISUMask

   Public WithEvents txtvlDespesa As SUControls.ISUMask

   Public WithEvents txtvlTotalNota As SUControls.ISUMask

   Public WithEvents txtvlBaseDesconto As SUControls.ISUMask

   Public WithEvents txtvlBaseIPI As SUControls.ISUMask

   Public WithEvents txtVlArredondamentoNota As SUControls.ISUMask

   Public WithEvents mskVlTotalLiquidado As SUControls.ISUMask

   Public WithEvents lblTipoAcesso As SUControls.ISULabel

   Public WithEvents cmdCadFornecedor As SUControls.ISUCommandButton

   Public WithEvents trgPedido As SUControls.ISUGrid

   Public WithEvents txtnrRequisicao As SUControls.ISUMask

   Public WithEvents txtnrRecibo As SUControls.ISUMask

   Public WithEvents mskcdLocalReduzido As SUControls.ISUMask

   Public WithEvents mskcdProjeto As SUControls.ISUMask
   Public WithEvents txtnrPedidoAplicacao As SUControls.ISUMask

   Public WithEvents mskcdMaterial As SUControls.ISUMask
   Public WithEvents txtnrSerie As SUControls.ISUMask

   Public WithEvents picAutorizacao As SUControls.ISUPictureBox
   Public WithEvents picPagina1 As SUControls.ISUPictureBox
   Public WithEvents picPagina2 As SUControls.ISUPictureBox
   Public WithEvents picPagina3 As SUControls.ISUPictureBox
   Public WithEvents picPagina4 As SUControls.ISUPictureBox
   Public WithEvents picPagina5 As SUControls.ISUPictureBox

#End Region

#Region " Dados Glosa "

   ''' <summary>
   ''' The two glf values are stored as plain properties; the procedures below never read them.
   ''' </summary>
   Public Property glfnrAutorizacao As Integer
   Public Property glfAnoAutorizacao As Short

#End Region
   ''' <summary>
   ''' Rebuilds locProcesso from scratch, adding one row per order that qualifies. It returns True
   ''' only after the grid has been resized, and returns False on an early exit or an exception.
   ''' </summary>
   Private Function funCarregaProcesso(ByVal parPedido As List(Of clsPedido)) As Boolean

      Dim sql As New StringBuilder()
      Dim RsProcesso As VBLibrary.DAORecordset
      Dim locProcessos As New clsProcesso

      Dim result As Boolean = False
      Try

         ' Clearing first keeps rows from a previous load out of the grid.
         locProcesso.Clear()

         For Each locPedido As clsPedido In parPedido

            ' In integrated mode the process data comes from the authorization record; otherwise
            ' every order produces a row with empty process fields.
            If glbinIntegradoLC Then

               ' Orders with no authorized quantity are skipped entirely, with no query and no
               ' row.
               If locPedido.qtdeAutorizada > 0 Then
                  sql.Clear()
                  sql.AppendLine("SELECT cdTipoProcesso")
                  sql.AppendLine("     , cdTipoModalidade")
                  sql.AppendLine("     , nrModalidade")
                  sql.AppendLine("     , dtAnoProcesso")
                  sql.AppendLine("     , nrProcesso")
                  sql.AppendLine("     , QTITEM")
                  sql.AppendLine("  FROM AUTORIZACAOCOMPRA")
                  sql.AppendLine(" WHERE DTANOINSTRUMENTOCONTRATUAL = {0}", locPedido.dtAnoAutorizacao)
                  ' The authorization number is formatted as text by fugAjustaCampoSQL; the year
                  ' and material code are inserted unquoted.
                  sql.AppendLine("   AND NRINSTRUMENTOCONTRATUAL = {0}", fugAjustaCampoSQL(locPedido.nrAutorizacao, SULibrary.enuContainerDataType.dtDC_TEXTO, False))
                  sql.AppendLine("   AND CDMATERIAL = {0}", locPedido.cdMaterial)
                  ' If the query fails, the function returns False before any recordset is opened,
                  ' so there is nothing to close.
                  If Not supCreateRecordset(sql.ToString(), 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.dtRC_SNAPSHOT, glbPlataforma, RsProcesso) Then Return result

                  ' A missing authorization stops the whole load, not just this order, and rows
                  ' already added stay in locProcesso.
                  If RsProcesso.EOF Then
                     supSMsgBox("Autorização de Compras não Localizada.", SULibrary.enuMsgStyle.dtMB_EXCLAMATION)
                     RsProcesso.Close()
                     Return result
                  End If

                  ' The Finally block closes the recordset whether or not a row is added.
                  Try
                  'pedido recebido
                  If locPedido.qtdeRecebida > 0 Then
                     locProcessos = New clsProcesso
                     locProcessos.nrPedido = locPedido.nrPedido
                     ' The number and year are joined with a slash, so number 15 with year value 5
                     ' gives "15/5".
                     locProcessos.nrAutorizacao = locPedido.nrAutorizacao & "/" & CInt(locPedido.dtAnoAutorizacao)

                     ' A description is looked up only for a positive process type; a type of 0
                     ' gives an empty string.
                     locProcessos.dsModalidade = If(CInt(RsProcesso("cdTipoProcesso").Value) > 0, clsTipoProcessoService.RetornaDescricaoTipoProcesso(CShort(RsProcesso("cdTipoProcesso").Value), CShort(RsProcesso("cdTipoModalidade").Value)), "")

                     locProcessos.nrModalidade = CInt(RsProcesso("nrModalidade").Value)
                     locProcessos.dtAnoProcesso = CShort(RsProcesso("dtAnoProcesso").Value)
                     locProcessos.nrProcesso = CInt(RsProcesso("nrProcesso").Value)
                     locProcessos.nmMaterial = locPedido.nmMaterial
                     ' The quantity comes from QTITEM on the first matching authorization record,
                     ' not from the order; any further matching records are not read.
                     locProcessos.qtdeMaterial = CDec(RsProcesso("QTITEM").Value)
                     locProcessos.cdTipoProcesso = CShort(RsProcesso("cdTipoProcesso").Value)
                     locProcessos.cdTipoModalidade = CShort(RsProcesso("cdTipoModalidade").Value)

                     locProcesso.Add(locProcessos)
                  End If

                  Finally
                  RsProcesso.Close()
                  End Try
               End If

            Else
               ' In non-integrated mode each order yields a row with zeroed process fields and its
               ' ordered quantity, whatever the quantity received or authorized.
               locProcessos = New clsProcesso
               locProcessos.nrPedido = locPedido.nrPedido
               locProcessos.nrAutorizacao = ""
               locProcessos.dsModalidade = ""
               locProcessos.dtAnoProcesso = 0
               locProcessos.nrProcesso = 0
               locProcessos.nrModalidade = 0
               locProcessos.cdTipoProcesso = 0
               locProcessos.cdTipoModalidade = 0
               locProcessos.nmMaterial = locPedido.nmMaterial
               locProcessos.qtdeMaterial = locPedido.qtdePedida
               locProcesso.Add(locProcessos)
            End If
         Next

         ' The grid row count is taken from the list, so the grid shows exactly what was loaded.
         trgProcesso.Rows = locProcesso.Count
         trgProcesso.Refresh(0)

         Return True

      Catch
         ' After the message, the function ends without a Return and so yields False.
         supSMsgBox(supRetornaErroTraduzido(Err(), True), enuMsgStyle.dtMB_CRITICAL)
      End Try

   End Function

   ''' <summary>
   ''' pid selects the action: 1 deletes and re-inserts the rows for this note key, 2 loads them
   ''' into locProcesso and the grid, and 3 deletes them. Any other value does nothing and returns
   ''' True. Every statement is built in the shared glbSQL variable.
   ''' </summary>
   Private Function funProcesso(ByVal pid As Int16, ByVal plocProcesso As List(Of clsProcesso), ByVal pcdAlmoxarifado As Integer, ByVal pcdFornecedor As Integer, ByVal pnrNota As String, ByVal pnrSerie As String) As Boolean


      Dim RsProcesso As VBLibrary.DAORecordset

      Try

         Select Case pid
            Case 1
               If plocProcesso.Count > 0 Then
                  'monta tabela inserção
                  glbSQL = "DELETE FROM NotaProcesso"
                  ' Deleting every row for the note key first makes saving a full replacement, so
                  ' running the save twice does not duplicate rows.
                  glbSQL = glbSQL & " Where cdAlmoxarifado = " & pcdAlmoxarifado
                  glbSQL = glbSQL & " AND cdFornecedor = " & pcdFornecedor
                  glbSQL = glbSQL & " AND nrNota = '" & Replace(pnrNota, "'", "''") & "'"
                  glbSQL = glbSQL & " AND nrSerie = '" & Replace(pnrSerie, "'", "''") & "'"

                  'TRATA ERRO
                  If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.dtRC_EXEC, glbPlataforma) Then
                     ' Exit Function leaves the default False, so callers can tell the statement
                     ' failed.
                     Exit Function
                  End If

                  ' Each row is inserted with its own statement, and the loop stops at the first
                  ' failure, so rows inserted before it remain.
                  For Each locProcesso As clsProcesso In plocProcesso

                     'monta tabela inserção
                     glbSQL = "INSERT INTO NotaProcesso"
                     glbSQL = glbSQL & " (cdAlmoxarifado, cdFornecedor, nrNota, nrSerie, nrPedido, nrAutorizacao, cdMaterial, "
                     glbSQL = glbSQL & " qtdeMaterial, dtAnoProcesso, nrProcesso, nrModalidade, cdTipoProcesso, cdTipoModalidade)"
                     glbSQL = glbSQL & " VALUES ("
                     glbSQL = glbSQL & pcdAlmoxarifado
                     glbSQL = glbSQL & ", " & pcdFornecedor
                     glbSQL = glbSQL & ", '" & Replace(pnrNota, "'", "''") & "'"
                     glbSQL = glbSQL & ", '" & Replace(pnrSerie, "'", "''") & "'"
                     glbSQL = glbSQL & ", '" & Replace(locProcesso.nrPedido, "'", "''") & "'"
                     glbSQL = glbSQL & ", '" & Replace(locProcesso.nrAutorizacao, "'", "''") & "'"
                     glbSQL = glbSQL & ", " & locProcesso.cdMaterial
                     ' The quantity is converted to a number format the SQL text can parse,
                     ' independent of the local decimal separator.
                     glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(locProcesso.qtdeMaterial)
                     glbSQL = glbSQL & ", " & locProcesso.dtAnoProcesso
                     glbSQL = glbSQL & ", " & locProcesso.nrProcesso
                     glbSQL = glbSQL & ", " & locProcesso.nrModalidade
                     glbSQL = glbSQL & ", " & locProcesso.cdTipoProcesso
                     glbSQL = glbSQL & ", " & locProcesso.cdTipoModalidade
                     glbSQL = glbSQL & ")"

                     'TRATA ERRO
                     If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.dtRC_EXEC, glbPlataforma) Then
                        ' Rows inserted earlier in this loop are not removed when a later insert
                        ' fails.
                        Exit Function
                     End If
                  Next
               End If

            ' The load adds to locProcesso without clearing it first.
            Case 2
               ' Monta SQL para Carrega Grid
               glbSQL = "SELECT * FROM NotaProcesso"
               glbSQL = glbSQL & " Where cdAlmoxarifado = " & pcdAlmoxarifado
               glbSQL = glbSQL & " AND cdFornecedor = " & pcdFornecedor
               glbSQL = glbSQL & " AND nrNota = '" & Replace(pnrNota, "'", "''") & "'"
               ' The series comes from the txtnrSerie control, not from pnrSerie; an empty box is
               ' searched as a single space.
               glbSQL = glbSQL & " AND nrSerie = """ & supDuplicaAspas(If(String.IsNullOrEmpty(Me.txtnrSerie.Text), " ", Me.txtnrSerie.Text)) & """"

               'TRATA ERRO
               If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.dtRC_SNAPSHOT, glbPlataforma, RsProcesso) Then
                  Exit Function
               End If

               ' VERIFICA SE FOI SELECIONADO ALGUM REGISTRO
               While Not RsProcesso.EOF

                  Dim locNotaProcesso As New clsProcesso

                  locNotaProcesso.nrPedido = RsProcesso("nrPedido").Value
                  locNotaProcesso.nrAutorizacao = RsProcesso("nrAutorizacao").Value
                  locNotaProcesso.dsModalidade = If(CInt(RsProcesso("cdTipoProcesso").Value) > 0, clsTipoProcessoService.RetornaDescricaoTipoProcesso(CShort(RsProcesso("cdTipoProcesso").Value), CShort(RsProcesso("cdTipoModalidade").Value)), "")
                  locNotaProcesso.dtAnoProcesso = RsProcesso("dtAnoProcesso").Value
                  locNotaProcesso.nrProcesso = RsProcesso("nrProcesso").Value
                  locNotaProcesso.nrModalidade = RsProcesso("nrModalidade").Value
                  ' The material is shown as a seven-digit zero-padded code, a dash and the name
                  ' from funProcuraDaProduto, so code 123 becomes "0000123-" followed by the name.
                  locNotaProcesso.nmMaterial = VBLibrary.VB6Methods.Format6(RsProcesso("cdMaterial").Value, "0000000", 0, 0) & "-" & funProcuraDaProduto(RsProcesso("cdMaterial").Value, 0, 0)
                  locNotaProcesso.qtdeMaterial = RsProcesso("qtdeMaterial").Value
                  locNotaProcesso.cdTipoProcesso = RsProcesso("cdTipoProcesso").Value
                  locNotaProcesso.cdTipoModalidade = RsProcesso("cdTipoModalidade").Value

                  locProcesso.Add(locNotaProcesso)
                  RsProcesso.MoveNext()
               End While

               ' The recordset is closed only after the loop ends normally, since there is no
               ' Finally block here.
               RsProcesso.Close()

               'move os dados do complemento para o grid
               trgProcesso.Rows = locProcesso.Count
               trgProcesso.Refresh(0)

            ' Deletion runs only when the passed list is not empty, so an empty list leaves the
            ' table unchanged and still returns True.
            Case 3
               If plocProcesso.Count > 0 Then
                  'monta tabela inserção
                  glbSQL = "DELETE FROM NotaProcesso"
                  glbSQL = glbSQL & " Where cdAlmoxarifado = " & pcdAlmoxarifado
                  glbSQL = glbSQL & " AND cdFornecedor = " & pcdFornecedor
                  glbSQL = glbSQL & " AND nrNota = '" & Replace(pnrNota, "'", "''") & "'"
                  glbSQL = glbSQL & " AND nrSerie = '" & Replace(pnrSerie, "'", "''") & "'"
                  'TRATA ERRO
                  If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.dtRC_EXEC, glbPlataforma) Then
                     Exit Function
                  End If
               End If
         End Select

         Return True

      Catch
         supSMsgBox(supRetornaErroTraduzido(Err(), True), enuMsgStyle.dtMB_CRITICAL)
      End Try

   End Function

   ''' <summary>
   ''' Removes the element at parIndice by shifting every later element down one slot and shrinking
   ''' the array by one. Because parTab is ByRef, the caller's array is resized.
   ''' </summary>
   Private Sub subEliminaRegistro(ByRef parTab() As glbTabMaterial, ByVal parIndice As Integer)

      Dim rotInd As Integer

      Try

         ' For bounds 0 to 3 and parIndice 1, element 2 moves to 1 and element 3 moves to 2.
         For rotInd = parIndice To VBLibrary.VB6ArrayMethods.UBound6(parTab, 1) - 1
            parTab(rotInd) = parTab(rotInd + 1)
         Next rotInd

         ' ReDim Preserve then drops the last slot, which is now a duplicate, leaving bounds 0 to
         ' 2.
         ReDim Preserve parTab(VBLibrary.VB6ArrayMethods.UBound6(parTab, 1) - 1)

      Catch
         supSMsgBox(supRetornaErroTraduzido(Err(), True), enuMsgStyle.dtMB_CRITICAL)
      End Try

   End Sub
End Class
