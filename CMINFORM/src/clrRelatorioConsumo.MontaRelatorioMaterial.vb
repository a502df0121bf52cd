' Builds and runs an aggregate query of stock movements for a consumption report and validates the
' filter fields that feed it. The Leave handlers check what the user typed, show descriptions and
' set the form-level values locCdClassificacao, loccdLocalizacao and locdtFinal.
' MontaRelatorioMaterial later reads those values together with the checkboxes and options to
' assemble glbSQL piece by piece. Because of this, the handlers have to run before the report is
' built, or stale or empty filters go into the query. The recordset then goes to one of two report
' builders, chosen by the synthetic option.
Option Strict Off
Option Explicit On

Imports [AS].Comum
Imports CM.Comum
Imports VB = Microsoft.VisualBasic
Imports SUControls
Imports SULibrary.modSULIB
Imports SULibrary
Imports SULibrary.modSUSQL
Imports VBLibrary

Partial Public Class clrRelatorioConsumo
    Inherits SUControlador


    Private Sub MontaRelatorioMaterial(ByVal parTipoRelatorio As String)
        Dim dbcRelatorio As DAORecordset
        Dim locTipoRelatorioRel As String = ""
        Try

            If optSintetico.Value Then
                glbSQL = "SELECT Movimento.cdAlmoxarifado, Localizacao.cdLocalReduzido, Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, "
            Else
                glbSQL = "SELECT Movimento.cdAlmoxarifado, Localizacao.cdLocalReduzido, Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, "
            End If

            glbSQL = glbSQL & " Produto.tpMaterial,Produto.cdMaterial,Produto.daMaterial,Produto.cdUnidadeMedida, "
            ' Each quantity is a monthly average: the sum is divided by locqtMeses. With
            ' locqtMeses = 3 and requisitions summing to 90, qtdeRequisitada comes out as 30.
            glbSQL = glbSQL & " (SUM(Movimento.qtdeRequisitada)/" & locqtMeses & ")  AS qtdeRequisitada, "
            glbSQL = glbSQL & " (SUM(Movimento.qtdeEntrada)/" & locqtMeses & ")  AS qtdeDevolvida, "
            glbSQL = glbSQL & " (SUM(Movimento.qtdeSaida)/" & locqtMeses & ")  AS qtdeEntregue, "
            ' Valor is the net cost per month: entries add and exits subtract, each weighted by
            ' the item cost. For example, 10 units in and 4 out at cost 5 over 3 months gives (50
            ' - 20) / 3 = 10.
            glbSQL = glbSQL & " (SUM((Movimento.qtdeEntrada * Movimento.vlCustoItem) - "
            glbSQL = glbSQL & " (Movimento.qtdeSaida * Movimento.vlCustoItem))/" & locqtMeses & ")  AS Valor "

            glbSQL = glbSQL & " , Localizacao.dtAno"

            ' Movements link to locations through the reduced organ code, and to products through
            ' the material code. Because these are inner joins, movements without a matching
            ' location or product are dropped.
            glbSQL = glbSQL & " FROM ((Localizacao INNER JOIN Movimento ON "
            glbSQL = glbSQL & " Localizacao.cdLocalReduzido = Movimento.cdOrgaoReduzido) "
            glbSQL = glbSQL & " INNER JOIN Produto ON Movimento.cdMaterial = "
            glbSQL = glbSQL & " Produto.cdMaterial) "

            ' Every branch starts the WHERE clause with the same operation codes. All later
            ' filters are appended with AND, so they rely on this WHERE already being present.
            If parTipoRelatorio = "MATERIAL" Then
                glbSQL = glbSQL & " WHERE Movimento.cdOperacao IN (1,  2, 3, 10, 11) "
                glbSQL = glbSQL & " AND Produto.cdMaterial = " & Val(mskcdMaterial.Text)
            ElseIf parTipoRelatorio = "TODOS" Then
                glbSQL = glbSQL & "WHERE Movimento.cdOperacao IN (1,  2, 3, 10, 11) "
            Else
                ' In classification mode, only the first checked product type decides which
                ' classification table is joined. The tables are checked in this order: material,
                ' permanent goods, works.
                If chkTipoProduto0.Value = 1 Then
                    glbSQL = glbSQL & " INNER JOIN Classificacao ON "
                    glbSQL = glbSQL & " Produto.cdClasseReduzido = Classificacao.cdClasseReduzido "
                    glbSQL = glbSQL & " WHERE Movimento.cdOperacao IN (1, 2, 3, 10, 11) "

                    If locCdClassificacao <> "" Then
                        ' When mskcdClasseReduzido_Leave stored a classification code, a prefix
                        ' match with the '*' wildcard takes in every class beneath it. Otherwise
                        ' the reduced class code must match exactly.
                        glbSQL = glbSQL & " AND Classificacao.cdClassificacao LIKE '" & supTiraMascara(locCdClassificacao, glbErro) & "*'"
                    Else
                        glbSQL = glbSQL & " AND Classificacao.cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)
                    End If
                ElseIf chkTipoProduto1.Value = 1 Then
                    glbSQL = glbSQL & " INNER JOIN Classificacao_Bens ON "
                    glbSQL = glbSQL & " Produto.cdClasseReduzido = Classificacao_Bens.cdClasseReduzido "
                    glbSQL = glbSQL & " WHERE Movimento.cdOperacao IN (1, 2, 3, 10, 11) "

                    If locCdClassificacao <> "" Then
                        glbSQL = glbSQL & " AND Classificacao_Bens.cdClassificacao LIKE '" & supTiraMascara(locCdClassificacao, glbErro) & "*'"
                    Else
                        glbSQL = glbSQL & " AND Classificacao_Bens.cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)
                    End If
                ElseIf chkTipoProduto2.Value = 1 Then
                    glbSQL = glbSQL & " INNER JOIN Classificacao_Obras ON "
                    glbSQL = glbSQL & " Produto.cdClasseReduzido = Classificacao_Obras.cdClasseReduzido "
                    glbSQL = glbSQL & " WHERE Movimento.cdOperacao IN (1, 2, 3, 10, 11) "

                    If locCdClassificacao <> "" Then
                        glbSQL = glbSQL & " AND Classificacao_Obras.cdClassificacao LIKE '" & supTiraMascara(locCdClassificacao, glbErro) & "*'"
                    Else
                        glbSQL = glbSQL & " AND Classificacao_Obras.cdClasseReduzido = " & Val(mskcdClasseReduzido.Text)
                    End If

                End If
            End If

            If glbInControlaOrgaoAno Then
                ' This ties each location row to the year of the movement. Without it, a location
                ' stored for several years would repeat every movement once per year.
                glbSQL = glbSQL & " AND Localizacao.dtAno = Year(Movimento.dtMovimento)"
            End If

            If mskcdLocalReduzido.Text <> "" Then
                ''  MÁSCARA - TODOS OS ORGÃOS OU APENAS UM ÓRGÃO
                If loccdLocalizacao <> "" Then
                    ' loccdLocalizacao is filled by mskcdLocalReduzido_Leave only when the lookup
                    ' result starts with "S". In that case the prefix match covers all locations
                    ' under that code; otherwise only the one reduced code is matched.
                    glbSQL = glbSQL & " AND Localizacao.cdLocalizacao LIKE """ & supTiraMascara(loccdLocalizacao, glbErro) & "*"""
                Else
                    glbSQL = glbSQL & " AND Localizacao.cdLocalReduzido = " & Val(mskcdLocalReduzido.Text)
                End If

            End If

            If mskdtInicial.Text <> "" Then
                ' Dates are written as mm/dd/yyyy between # marks, the date literal form of the
                ' SQL dialect used here. locdtInicial and locdtFinal supply the values, while the
                ' masked text only decides whether to filter at all.
                glbSQL = glbSQL & " AND Movimento.dtMovimento >= #" & VB6Methods.Format6(locdtInicial, "mm/dd/yyyy", 0, 0) & "#"
            End If

            If mskdtFinal.Text <> "" Then
                glbSQL = glbSQL & " AND Movimento.dtMovimento <= #" & VB6Methods.Format6(locdtFinal, "mm/dd/yyyy", 0, 0) & "#"
            End If

            If mskcdAlmoxarifado.Text <> "" Then
                glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
            End If

            ' TIPO DO PRODUTO
            locSQL = ""
            If chkTipoProduto0.Value = 1 Then
                If locSQL <> "" Then
                    locSQL = locSQL & " OR "
                End If
                ' MATERIAL

                locSQL = locSQL & " tpMaterial = 1 "
            End If
            If chkTipoProduto1.Value = 1 Then
                If locSQL <> "" Then
                    locSQL = locSQL & " OR "
                End If
                ' BEM PERMANENTE
                locSQL = locSQL & " tpMaterial = 2 "
            End If
            If chkTipoProduto2.Value = 1 Then
                If locSQL <> "" Then
                    locSQL = locSQL & " OR "
                End If
                ' OBRAS
                locSQL = locSQL & " tpMaterial = 3 "
            End If
            glbSQL = glbSQL & " AND (" & locSQL & ")"
            ' When per-user control of organs is on and funUsuarioXOrgaoInRelatorioTotal(-1) is
            ' False, the rows are limited to the location list returned by funUsuarioXOrgaoSQLF2.
            If glbInControlaUsuarioOrgao And Not funUsuarioXOrgaoInRelatorioTotal(-1) Then
                glbSQL = glbSQL & " AND Localizacao.cdLocalReduzido IN " & funUsuarioXOrgaoSQLF2("")
            End If


            ' Every branch groups by all of the non-aggregated columns that were selected, as an
            ' aggregate query requires. The branches differ only in how those columns are sorted:
            ' by product, or by location or warehouse first.
            If optSintetico.Value Then
                If optAgrupaMaterial.Value Then
                    glbSQL = glbSQL & " GROUP BY Movimento.cdAlmoxarifado, Localizacao.cdLocalReduzido, Produto.tpMaterial, Produto.cdMaterial, Produto.daMaterial, "
                    glbSQL = glbSQL & "Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, Produto.cdUnidadeMedida "
                    glbSQL = glbSQL & " , Localizacao.dtAno "
                    If optMaterialNumerico.Value Then
                        glbSQL = glbSQL & "ORDER BY Produto.tpMaterial, Produto.cdMaterial DESC, Produto.daMaterial DESC"
                    Else
                        glbSQL = glbSQL & "ORDER BY Produto.tpMaterial, Produto.daMaterial DESC, Produto.cdMaterial DESC"
                    End If
                Else
                    glbSQL = glbSQL & " GROUP BY Movimento.cdAlmoxarifado, Localizacao.cdLocalReduzido, Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, "
                    glbSQL = glbSQL & " Produto.tpMaterial, Produto.cdMaterial, Produto.daMaterial, Produto.cdUnidadeMedida "
                    glbSQL = glbSQL & " , Localizacao.dtAno "
                    glbSQL = glbSQL & " ORDER BY Localizacao.cdLocalizacao DESC"
                    If optMaterialNumerico.Value Then
                        glbSQL = glbSQL & ", Produto.tpMaterial, Produto.cdMaterial DESC, Produto.daMaterial DESC"
                    Else
                        glbSQL = glbSQL & ", Produto.tpMaterial, Produto.daMaterial DESC, Produto.cdMaterial DESC"
                    End If
                End If
            Else
                If optAgrupaMaterial.Value Then
                    glbSQL = glbSQL & " GROUP BY Localizacao.cdLocalReduzido, Movimento.cdAlmoxarifado, Produto.tpMaterial, Produto.cdMaterial, Produto.daMaterial,"
                    glbSQL = glbSQL & "Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, Produto.cdUnidadeMedida "
                    glbSQL = glbSQL & " , Localizacao.dtAno "
                    glbSQL = glbSQL & "ORDER BY Movimento.cdAlmoxarifado DESC "
                    If optMaterialNumerico.Value Then
                        glbSQL = glbSQL & ", Produto.tpMaterial, Produto.cdMaterial DESC, Produto.daMaterial DESC"
                    Else
                        glbSQL = glbSQL & ", Produto.tpMaterial, Produto.daMaterial DESC, Produto.cdMaterial DESC"
                    End If
                Else
                    glbSQL = glbSQL & " GROUP BY Localizacao.cdLocalReduzido, Movimento.cdAlmoxarifado, Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, "
                    glbSQL = glbSQL & "Produto.tpMaterial, Produto.cdMaterial, Produto.daMaterial, Produto.cdUnidadeMedida "
                    glbSQL = glbSQL & " , Localizacao.dtAno "
                    glbSQL = glbSQL & "ORDER BY Movimento.cdAlmoxarifado DESC, Localizacao.cdLocalizacao DESC"
                    If optMaterialNumerico.Value Then
                        glbSQL = glbSQL & ", Produto.tpMaterial, Produto.cdMaterial DESC, Produto.daMaterial DESC"
                    Else
                        glbSQL = glbSQL & ", Produto.tpMaterial, Produto.daMaterial DESC, Produto.cdMaterial DESC"
                    End If
                End If
            End If

            ' If the recordset cannot be opened, the method ends here without producing any
            ' report.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, dbcRelatorio) Then Exit Sub

            ' The grouping option is passed on as the label "MATERIAL" or "REQUISITANTE". The
            ' synthetic option then decides which builder lays out the rows.
            If optAgrupaMaterial.Value Then
                locTipoRelatorioRel = "MATERIAL"
            Else
                locTipoRelatorioRel = "REQUISITANTE"
            End If

            If optSintetico.Value Then
                MontaRelatorioConsumoMaterial(dbcRelatorio, locTipoRelatorioRel)
            Else
                MontaRelatorioConsumoMaterialAlmox(dbcRelatorio, locTipoRelatorioRel)
            End If

        Catch excecao As Exception
            ' Any error during the build or the hand-off is shown as a translated critical message
            ' instead of being passed up.
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Accepts a warehouse code only if it exists, fits the informed managing unit where one
    ''' applies, and the user has permission for it. On success it locks the field.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_Leave()
        Try
            If Not supValidaCampo(mskcdAlmoxarifado) Then Exit Sub
            ' An empty or zero code skips validation, so the field stays editable and no warehouse
            ' filter is applied later.
            If String.IsNullOrEmpty(mskcdAlmoxarifado.Text) Or Val(mskcdAlmoxarifado.Text) = 0 Then
                Exit Sub
            End If

            locMensagem = ""
            If Val(mskcdAlmoxarifado.Text) <> 0 Then

                ''  PERMISSÃO COM UNIDADE GESTORA 
                If mskUnidadeGestora.Text <> "" And Val(mskUnidadeGestora.Text) < 9990 Then
                    If Not fugValidaAlmoxarifadoPorUGInformada(mskcdAlmoxarifado.Text, mskUnidadeGestora.Text, locMensagem) Then
                        supSMsgBox(locMensagem, MsgBoxStyle.Exclamation)
                        supVoltaCampo(mskcdAlmoxarifado)
                        Exit Sub
                    End If
                    mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)
                Else
                    mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)
                    If mskcdAlmoxarifado.Description = "" Then
                        supSMsgBox("Almoxarifado não cadastrado !", MsgBoxStyle.Exclamation)
                        supVoltaCampo(mskcdAlmoxarifado)
                        Exit Sub
                    End If
                End If
            End If

            If Not funPermissaoAlmoxarifado(mskcdAlmoxarifado.Text) Then
                supSMsgBox("M0002 - Acesso não permitido a este almoxarifado!", MsgBoxStyle.Exclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Sub
            End If
            ' Disabling the field keeps the validated warehouse from being changed before the
            ' report is built.
            mskcdAlmoxarifado.Enabled = False
        Catch excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the reduced class in the classification table of the first checked product type. It
    ''' then splits the result into the code prefix used by the query and a description.
    ''' </summary>
    Public Sub mskcdClasseReduzido_Leave()
        Dim locretorno As String = ""
        Try
            If Not supValidaCampo(mskcdClasseReduzido) Then Exit Sub
            ' This is cleared before the empty-field exit, so a blanked field leaves no old prefix
            ' for MontaRelatorioMaterial to use.
            locCdClassificacao = ""
            If String.IsNullOrEmpty(mskcdClasseReduzido.Text) Then Exit Sub

            mskcdClasseReduzido.Description = ""


            ' If no product type is checked, no lookup runs, locretorno stays empty and the class
            ' is reported as not registered.
            If mskcdClasseReduzido.Text <> "" Then
                If chkTipoProduto0.Value = 1 Then
                    locretorno = funProcuraClassificacao_CM(mskcdClasseReduzido.Text)
                ElseIf chkTipoProduto1.Value = 1 Then
                    locretorno = funProcuraClassificacaoBens(mskcdClasseReduzido.Text)
                ElseIf chkTipoProduto2.Value = 1 Then
                    locretorno = funProcuraClassificacaoObras(mskcdClasseReduzido.Text)
                End If
                If locretorno = "" Then
                    supSMsgBox("Classificação não cadastrada!", MsgBoxStyle.Exclamation)
                    supVoltaCampo(mskcdClasseReduzido)
                    Exit Sub
                Else
                    ' The result is a flag character, a code and a space, followed by the
                    ' description. For "S1.2.03 Papel", InStr finds the space at 8, Mid(ret, 2, 6)
                    ' gives "1.2.03" and Right(ret, 13 - 8) gives "Papel".
                    If Left(locretorno, 1) = "S" Then
                        locCdClassificacao = Mid(locretorno, 2, InStr(locretorno, " ") - 2)
                        mskcdClasseReduzido.Description = Microsoft.VisualBasic.Right(locretorno, VB6Methods.Len6(locretorno) - InStr(locretorno, " "))
                    Else
                        locCdClassificacao = ""
                        mskcdClasseReduzido.Description = Microsoft.VisualBasic.Right(locretorno, VB6Methods.Len6(locretorno) - InStr(locretorno, " "))
                    End If
                End If
            End If
        Catch excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the requisitioning organ for the year of the start date, shows its description and
    ''' stores the code prefix used by the query. It also checks the user's permission for that
    ''' organ.
    ''' </summary>
    Public Sub mskcdLocalReduzido_Leave()
        Dim locretorno As String
        Try
            If Not supValidaCampo(mskcdLocalReduzido) Then Exit Sub
            lbldsLocal.Caption = ""

            locretorno = ""
            If mskcdLocalReduzido.Text <> "" Then
                ' The year passed to the lookup comes from the start date, so the same reduced
                ' code can resolve to a different organ if the start date changes.
                locretorno = funProcuraLocalizacao_CM(mskcdLocalReduzido.Text, VB.Year(mskdtInicial.FormattedText), "TODOS")
                If locretorno = "" Then
                    supSMsgBox("Órgão requisitante não cadastrada!", MsgBoxStyle.Exclamation)
                    supVoltaCampo(mskcdLocalReduzido)
                    Exit Sub
                Else
                    ' The result uses the same layout as in the classification lookup. A leading
                    ' "S" gives a code prefix for a LIKE match; any other leading character clears
                    ' it, so the query matches the reduced code exactly.
                    If Left(locretorno, 1) = "S" Then
                        loccdLocalizacao = Mid(locretorno, 2, InStr(locretorno, " ") - 2)
                        lbldsLocal.Caption = Right(locretorno, VB6Methods.Len6(locretorno) - InStr(locretorno, " "))
                    Else
                        loccdLocalizacao = ""
                        lbldsLocal.Caption = Right(locretorno, VB6Methods.Len6(locretorno) - InStr(locretorno, " "))
                    End If


                    ' The organ is rejected only when the user has no permission for it in that
                    ' year and funUsuarioXOrgaoInRelatorioTotal(-1) also returns False.
                    If (Not funUsuarioXOrgaoVerificaPermissao(mskcdLocalReduzido.Text, VB.Year(mskdtInicial.FormattedText)) And Not funUsuarioXOrgaoInRelatorioTotal(-1)) Then
                        supSMsgBox("Usuário " & funRetornoDescricao(glbCdUsuario, "Usuario", "cdUsuario", "nmUsuario") & " sem permissão para uso deste Órgão Requisitante!", MsgBoxStyle.Exclamation)
                        supVoltaCampo(mskcdLocalReduzido)
                        Exit Sub
                    End If
                End If
            End If


            ' The field is locked only after a non-empty organ has passed every check, since each
            ' failure path exits before this line.
            If mskcdLocalReduzido.Text <> "" Then mskcdLocalReduzido.Enabled = False

        Catch excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the product against the class and the checked product types, then locks both the
    ''' product and class fields.
    ''' </summary>
    Public Sub mskcdMaterial_Leave()
        Dim lgndxTpMaterial As Short
        Try
            If Not supValidaCampo(mskcdMaterial) Then Exit Sub

            ' With no product type checked, the first type is checked by default, so both the type
            ' test and the later query have at least one type.
            If chkTipoProduto0.Value = 0 And chkTipoProduto1.Value = 0 And chkTipoProduto2.Value = 0 Then
                chkTipoProduto0.Value = 1
                chkTipoProduto1.Value = 0
                chkTipoProduto2.Value = 0
            End If
            If String.IsNullOrEmpty(mskcdMaterial.Text) Then Exit Sub
            ' The lookup is limited to the reduced class typed in, and Val turns an empty class
            ' into 0.
            mskcdMaterial.Description = funProcuraDaProduto(mskcdMaterial.Text, 0, CInt(Val(mskcdClasseReduzido.Text)))


            If mskcdMaterial.Description = "" Then
                supSMsgBox("Produto não cadastrado ou não pertence a esta classificação!", MsgBoxStyle.Exclamation)
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            Else
                lgndxTpMaterial = funProcuraTpMaterial(mskcdMaterial.Text)
                ' Since And binds tighter than Or, each checkbox is paired with its own type code
                ' (1, 2 or 3). The product passes if its type matches any checked box.
                If (chkTipoProduto0.Value = 1 And lgndxTpMaterial = 1 Or chkTipoProduto1.Value = 1 And lgndxTpMaterial = 2 Or chkTipoProduto2.Value = 1 And lgndxTpMaterial = 3) Then
                Else
                    supSMsgBox("Produto não é material de nenhum dos tipos selecionados.", MsgBoxStyle.Exclamation)
                    supVoltaCampo(mskcdMaterial)
                    Exit Sub
                End If
            End If

            mskcdMaterial.Enabled = False
            mskcdClasseReduzido.Enabled = False
        Catch excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Stores the validated end date in locdtFinal, which the query uses, and rejects an end date
    ''' earlier than the start date.
    ''' </summary>
    Public Sub mskdtFinal_Leave()
        Try
            If Not supValidaCampo(mskdtFinal) Then Exit Sub
            If Not supValidaData(mskdtFinal, locdtFinal) Then Exit Sub

            ' DateDiff counts days from the start date to the end date, so a negative count means
            ' the end date comes before the start date.
            If VB6VariantMethods.DateDiff6("d", mskdtInicial.Text, mskdtFinal.Text, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                supSMsgBox("Data inicial não pode ser maior que data final!", MsgBoxStyle.Exclamation)
                supVoltaCampo(mskdtFinal)
                Exit Sub
            End If

        Catch excecao As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

End Class
