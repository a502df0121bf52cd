' Validates the period and product-type filters, builds a Jet-style SQL query in glbSQL and uses
' it to check that consumption movements exist, then prints a consumption report and clears the
' form. The query filters movements by operation codes 1, 2, 3, 10 and 11. It can also filter by
' material or classification, location, dates, management unit, warehouse, warehouse permissions,
' product types and the user's organs. When rows exist, the print handler sets locqtMeses and
' locCabecalho, opens report layout 29 and hands off to the material or classification builder.
' Form_Load and Form_Paint prepare the form, and the Limpa handler resets it after printing.
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SULibrary.modSUPRINT
Imports [AS].Comum.modXLIB
Imports VBLibrary

Partial Public Class clrRelatorioConsumo : Inherits SUControlador
#Region "Variaveis Locais"
#End Region

#Region "Variaveis de Formulario"

#End Region

#Region "Eventos do ButtonBar"

   ''' <summary>
   ''' Returns early, without printing or clearing, when a date is invalid, the type check fails or
   ''' recordset creation fails.
   ''' </summary>
   Public Sub sbbButtonBar_Imprime()
      Dim locnmTabela As String
      Dim bacMaterial As DAORecordset
      Dim locTipoProd As Short

      locnmTabela = ""

      Try
         With Me
            If Not supValidaData(.mskdtInicial, locdtInicial) Then Exit Sub

            If Not supValidaData(.mskdtFinal, locdtFinal) Then Exit Sub

            ' locTipoProd ends as the number of checked product types (0 to 3).
            If .chkTipoProduto0.Value Then locTipoProd = locTipoProd + 1
            If .chkTipoProduto1.Value Then locTipoProd = locTipoProd + 1
            If .chkTipoProduto2.Value Then locTipoProd = locTipoProd + 1

            ' Classification-based reports (options 1 and 2) need exactly one product type,
            ' because the join below picks a single classification table.
            If (locTipoProd > 1 And .optTipoRelatorio1.Value = True) Or _
            (locTipoProd > 1 And .optTipoRelatorio2.Value = True) Then
               supSMsgBox("Para a impressão por Classificação " & _
                       "ou Produto por Classificação é necessário optar " & _
                       "somente por um Tipo de Produto !", vbExclamation)
               Exit Sub
            End If

            ' With nothing checked, type 0 is forced so the tpMaterial filter built later is not
            ' empty; e.g. no boxes checked gives " tpMaterial = 1 ".
            If .chkTipoProduto0.Value = 0 And _
            .chkTipoProduto1.Value = 0 And _
            .chkTipoProduto2.Value = 0 Then
               .chkTipoProduto0.Value = 1
               .chkTipoProduto1.Value = 0
               .chkTipoProduto2.Value = 0
            End If

            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

            ' A material code takes precedence over a class code; with neither filled, all
            ' products are included.
            If .mskcdMaterial.Text <> "" Then
               locnmTabela = "MATERIAL"
            ElseIf .mskcdClasseReduzido.Text <> "" Then
               locnmTabela = "CLASSIFICACAO"
            Else
               locnmTabela = "TODOS"
            End If

            glbSQL = "SELECT Localizacao.cdLocalizacao FROM ((Localizacao INNER JOIN Movimento ON "
            glbSQL = glbSQL & "Localizacao.cdLocalReduzido = Movimento.cdOrgaoReduzido) "
            glbSQL = glbSQL & "INNER JOIN Produto ON Movimento.cdMaterial = "
            glbSQL = glbSQL & "Produto.cdMaterial) "
            If locnmTabela = "MATERIAL" Then
               glbSQL = glbSQL & " WHERE Movimento.cdOperacao IN (1,  2, 3, 10, 11) "
               glbSQL = glbSQL & " AND Produto.cdMaterial = " & funCodigoNumerico(.mskcdMaterial.Text)
            ElseIf locnmTabela = "TODOS" Then
               glbSQL = glbSQL & " WHERE Movimento.cdOperacao IN (1,  2, 3, 10, 11) "
            ' Only reached for CLASSIFICACAO; the first checked type picks the classification
            ' table to join (Classificacao, Classificacao_Bens or Classificacao_Obras).
            ElseIf .chkTipoProduto0.Value = 1 Then
               glbSQL = glbSQL & " INNER JOIN Classificacao ON "
               glbSQL = glbSQL & " Produto.cdClasseReduzido = Classificacao.cdClasseReduzido "
               glbSQL = glbSQL & " WHERE Movimento.cdOperacao IN (1,  2, 3, 10, 11) "
               ' A full classification code matches as a prefix, using the Jet '*' wildcard with
               ' quotes doubled; otherwise the reduced class code is matched exactly.
               If locCdClassificacao <> "" Then
                  glbSQL = glbSQL & " AND Classificacao.cdClassificacao LIKE '" & Replace(supTiraMascara(locCdClassificacao, glbErro), "'", "''") & "*'"
               Else
                  glbSQL = glbSQL & " AND Classificacao.cdClasseReduzido = " & funCodigoNumerico(.mskcdClasseReduzido.Text)
               End If
            ElseIf .chkTipoProduto1.Value = 1 Then
               glbSQL = glbSQL & " INNER JOIN Classificacao_Bens ON "
               glbSQL = glbSQL & " Produto.cdClasseReduzido = Classificacao_Bens.cdClasseReduzido "
               glbSQL = glbSQL & " WHERE Movimento.cdOperacao IN (1,  2, 3, 10, 11) "
               If locCdClassificacao <> "" Then
                  glbSQL = glbSQL & " AND Classificacao_Bens.cdClassificacao LIKE '" & Replace(supTiraMascara(locCdClassificacao, glbErro), "'", "''") & "*'"
               Else
                  glbSQL = glbSQL & " AND Classificacao_Bens.cdClasseReduzido = " & funCodigoNumerico(.mskcdClasseReduzido.Text)
               End If
            ElseIf .chkTipoProduto2.Value = 1 Then
               glbSQL = glbSQL & " INNER JOIN Classificacao_Obras ON "
               glbSQL = glbSQL & " Produto.cdClasseReduzido = Classificacao_Obras.cdClasseReduzido "
               glbSQL = glbSQL & " WHERE Movimento.cdOperacao IN (1,  2, 3, 10, 11) "
               If locCdClassificacao <> "" Then
                  glbSQL = glbSQL & " AND Classificacao_Obras.cdClassificacao LIKE '" & Replace(supTiraMascara(locCdClassificacao, glbErro), "'", "''") & "*'"
               Else
                  glbSQL = glbSQL & " AND Classificacao_Obras.cdClasseReduzido = " & funCodigoNumerico(.mskcdClasseReduzido.Text)
               End If
            End If
            ' When organs are controlled per year, each movement only joins the location row of
            ' the movement's year.
            If [AS].Comum.modXLIB.glbInControlaOrgaoAno Then
               glbSQL = glbSQL & " AND Localizacao.dtAno = Year(Movimento.dtMovimento)"
            End If

            ' A full location code matches by prefix with doubled double quotes; otherwise the
            ' reduced location code must match.
            If .mskcdLocalReduzido.Text <> "" Then
               If loccdLocalizacao <> "" Then
                  glbSQL = glbSQL & " AND Localizacao.cdLocalizacao LIKE """
                  glbSQL = glbSQL & Replace(supTiraMascara(loccdLocalizacao, glbErro), """", """""") & "*"" "
               Else
                  glbSQL = glbSQL & " AND Localizacao.cdLocalReduzido = " & funCodigoNumerico(.mskcdLocalReduzido.Text)
               End If
            End If
            If .mskdtInicial.Text <> "" Then
               ' Jet date literals need # delimiters and month/day/year order regardless of the
               ' machine's locale.
               glbSQL = glbSQL & " AND Movimento.dtMovimento >= #" & VB6Methods.Format6(locdtInicial, "mm/dd/yyyy", 0, 0) & "#"
            End If
            If .mskdtFinal.Text <> "" Then
               glbSQL = glbSQL & " AND Movimento.dtMovimento <= #" & VB6Methods.Format6(locdtFinal, "mm/dd/yyyy", 0, 0) & "#"
            End If

            If .mskUnidadeGestora.Text <> "" Then
               glbSQL = glbSQL & " "
            End If

            If .mskUnidadeGestora.Text <> "" Then
               ' A unit code below 9990 limits movements to that unit's warehouses; larger codes
               ' add no unit filter.
               If Val(.mskUnidadeGestora.Text) < "9990" Then
                  glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado in ( "
                  glbSQL = glbSQL & "                 select Almoxarifado.CdAlmoxarifado from almoxarifado Almoxarifado "
                  glbSQL = glbSQL & "                 where Almoxarifado.cdUnidadeGestora = " & funCodigoNumerico(.mskUnidadeGestora.Text) & " ) "
               End If
            End If

            If .mskcdAlmoxarifado.Text <> "" Then
               glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado = " & funCodigoNumerico(.mskcdAlmoxarifado.Text)
            End If

            ' Movements are kept only for warehouses the current user has permission for, or with
            ' warehouse 0.
            glbSQL = glbSQL & " AND (Movimento.cdAlmoxarifado IN "
            glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
            glbSQL = glbSQL & " WHERE cdUsuario = " & glbCdUsuario & ")"
            glbSQL = glbSQL & " OR Movimento.cdAlmoxarifado = 0)"

            ' Builds an OR list of product types; e.g. types 0 and 2 checked gives " tpMaterial =
            ' 1  OR  tpMaterial = 3 ".
            locSQL = ""

            If .chkTipoProduto0.Value = 1 Then
               If locSQL <> "" Then
                  locSQL = locSQL & " OR "
               End If
               locSQL = locSQL & " tpMaterial = 1 "
            End If


            If .chkTipoProduto1.Value = 1 Then
               If locSQL <> "" Then
                  locSQL = locSQL & " OR "
               End If
               locSQL = locSQL & " tpMaterial = 2 "
            End If

            If .chkTipoProduto2.Value = 1 Then
               If locSQL <> "" Then
                  locSQL = locSQL & " OR "
               End If
               locSQL = locSQL & " tpMaterial = 3 "
            End If

            glbSQL = glbSQL & " AND (" & locSQL & ")"

            ' Restricts locations to the user's organs unless the user may see the full report.
            If glbInControlaUsuarioOrgao And (funUsuarioXOrgaoInRelatorioTotal(True) <> True) Then
               glbSQL = glbSQL & " AND Localizacao.cdLocalReduzido IN " & funUsuarioXOrgaoSQLF2("")
            End If

            ' Grouping yields one row per location; here the rows are only tested for existence.
            glbSQL = glbSQL & " GROUP BY Localizacao.cdLocalizacao"

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, bacMaterial) Then
               Exit Sub
            End If

            ' The recordset is closed on both branches before any report is built.
            If bacMaterial.EOF = True Then
               supSMsgBox("Não existe Consumo para a seleção!", vbExclamation)
               bacMaterial.Close()
            Else
               bacMaterial.Close()

               ' Option 0 uses a divisor of 1; option 1 counts calendar months inclusively, e.g.
               ' 15/01 to 10/03 gives DateDiff 2 + 1 = 3. If neither option is selected,
               ' locqtMeses keeps its previous value.
               If .optTipoValores0.Value = True Then
                  locqtMeses = 1
               ElseIf .optTipoValores1.Value = True Then
                  locqtMeses = VB6VariantMethods.DateDiff6("m", locdtInicial, locdtFinal, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) + 1
               End If

               ' The header text uses <@ and @> markers around the client name and the period.
               locCabecalho = "<@" & UCase(glbGenericas.NomeCliente) & "@>"
               locCabecalho = locCabecalho & " <@ Período: " & locdtInicial & " até " & locdtFinal & "@>"


               ' The pointer is at its default while the report is initialized; if initialization
               ' fails, the sub exits without clearing the form.
               VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
               If Not supInicializaRelatorio(29, locCabecalho, Nothing) Then Exit Sub
               VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

               ' Options 1 and 2 call the same classification builder with the same table
               ' argument.
               If .optTipoRelatorio0.Value = True Then
                  MontaRelatorioMaterial(locnmTabela)
               ElseIf .optTipoRelatorio1.Value = True Then
                  MontaRelatorioClassificacao(locnmTabela)
               ElseIf .optTipoRelatorio2.Value = True Then
                  MontaRelatorioClassificacao(locnmTabela)
               End If

               supFinalizaRelatorio(Nothing)
            End If
         End With

         ' Reached after a print or after the no-consumption message; either way the fields are
         ' reset.
         sbbButtonBar_Limpa()

         VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

      Catch
         ' Any error in the handler, including a failed numeric conversion, is shown as a
         ' translated critical message.
         supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
      End Try
   End Sub

   ''' <summary>
   ''' Resets fields to their initial values and returns focus to the start-date field.
   ''' </summary>
   Public Sub sbbButtonBar_Limpa()
      Try
         Call subInicializaCampos()

         supVoltaCampo(Me.mskdtInicial)

      Catch
         supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
      End Try
   End Sub

   ''' <summary>
   ''' Trims the text and renders it as a Long in invariant digits, so only a number reaches the
   ''' SQL; e.g. " 0042 " becomes "42". Non-numeric text throws, and the caller's Catch reports it.
   ''' </summary>
   Private Function funCodigoNumerico(ByVal pTexto As String) As String
      Return CLng(Trim(pTexto)).ToString(System.Globalization.CultureInfo.InvariantCulture)
   End Function

   ''' <summary>
   ''' Prepares the form's look, centers it, applies button permissions and initializes its fields.
   ''' </summary>
   Public Sub Form_Load()
      Try
         supTornaLabelTransparente(Me.Form)
         supCentralizaForm(Me.Form)
         supAtribuiPermissaoBotoes(Me.Form)
         Call subInicializaCampos()

      Catch
         supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
      End Try
   End Sub
#End Region

#Region "Eventos de Tela"
   Public Sub Form_Paint()
      Try
         ' The flag makes the form clear only on its first paint; later repaints leave the fields
         ' as they are.
         If glfPrimeiraVez Then
            glfPrimeiraVez = False
            supLimpaForm(Me.Form)
         End If

      Catch
         supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
      End Try
   End Sub

#End Region
#Region "Propriedades - Campos do Formulário"
#End Region
End Class
