' Builds a per-month demand report from stock movements, using the filters on the form, and passes
' the resulting recordset to one of two report builders. The field Leave handlers validate what
' the user typed and look up its description. They also store class-level values
' (locCdClassificacao, loccdLocalizacao, locdtInicial, locdtFinal) that MontaRelatorioMaterial
' reads later when it builds the SQL, so what the query filters on depends on those handlers
' having run. The option-button handlers limit which grouping can be chosen. subInicializaCampos
' puts every control back to its default state and undoes the locks the Leave handlers apply.
Imports VBcommand
Imports VBRichClient
Imports VBLibrary.VB6VariantMethods
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6Types
Imports SUControls.ISUControlarray
Imports SULibrary
Imports SULibrary.modSUSQL
Imports SULibrary.modSULIB
Imports SUControls
Imports BDConnection
Imports BDConnection.MapaDB
Imports System
Imports [AS].Comum.modGLB
Imports [AS].Comum.modPROCURA
Imports [AS].Comum.modXLIB
Imports SU.modSUTipos
Imports CM.Comum.modGLB
Imports CM.Comum.modXLIB
Imports CM.Comum.modCM_Tipos

Partial Public Class clrRelatorioDemandaReprimida
    Inherits SULibrary.SUControlador




#Region " Variaveis Locais "

#End Region

#Region " ATRIBUTOS DE FORMULÁRIO "


#Region " Controles "
#Disable Warning BC42016 ' Conversão de "ISUControl" para "ISUMask".
#Enable Warning BC42016 ' Conversão de "ISUControl" para "ISUMask".
#Disable Warning BC42016 ' Conversão de "ISUControl" para "ISUMask".
#Enable Warning BC42016 ' Conversão de "ISUControl" para "ISUMask".
#Disable Warning BC42016 ' Conversão de "ISUControl" para "ISUMask".
#Enable Warning BC42016 ' Conversão de "ISUControl" para "ISUMask".
#Disable Warning BC42016 ' Conversão de "ISUControl" para "ISUMask".
#Enable Warning BC42016 ' Conversão de "ISUControl" para "ISUMask".
#Disable Warning BC42016 ' Conversão de "ISUControl" para "ISUMask".
#Enable Warning BC42016 ' Conversão de "ISUControl" para "ISUMask".

#End Region

#End Region

#Region " Funções Genéricas "

    Private Sub MontaRelatorioMaterial(ByVal parTipoRelatorio As String)
        Dim locrstAgrupamento As VBLibrary.DaoRecordset
        Dim locTpAgrupamento As String

        locTpAgrupamento = ""
        Try
            ' Analytic mode selects cdAlmoxarifado as an extra leading column. Every GROUP BY
            ' below must name every non-aggregate column selected here, so a change to this list
            ' needs the matching change in all four GROUP BY branches.
            If optSintetico.Value = True Then
                glbSQL = "SELECT Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, "
            Else
                glbSQL = "SELECT Movimento.cdAlmoxarifado, Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, "
            End If
            ' Each sum is divided by locqtMeses to give a monthly average. Example: 120 units
            ' requested with locqtMeses 12 gives qtdeRequisitada 10. Valor is the unmet quantity
            ' (requested minus supplied) priced at average cost. Example: requested 50, supplied
            ' 30, cost 2, locqtMeses 4 gives (100 - 60) / 4 = 10. The entry and exit columns come
            ' out under the aliases qtdeDevolvida and qtdeEntregue, not under their own names.
            glbSQL = glbSQL &
                                "Produto.tpMaterial," &
                                "Produto.cdMaterial, " &
                                "Produto.daMaterial, " &
                                "Produto.cdUnidadeMedida, " &
                                "(SUM(Movimento.qtdeRequisitada)/" & locqtMeses & ")  AS qtdeRequisitada, " &
                                "(SUM(Movimento.qtdeEntrada)/" & locqtMeses & ")  AS qtdeDevolvida, " &
                                "(SUM(Movimento.qtdeSaida)/" & locqtMeses & ")  AS qtdeEntregue, " &
                                "(SUM((Movimento.qtdeRequisitada * Produto.vlCustoMedio) - " &
                                "(Movimento.qtdeFornecida * Produto.vlCustoMedio))/" & locqtMeses & ")  AS Valor "

            ' The year is selected here and grouped in every branch, so a date range that crosses
            ' a year boundary yields separate rows per year for the same material and location.
            glbSQL = glbSQL &
                                 " , Year(Movimento.dtMovimento) as dtAno "

            ' Nested parentheses around the joins follow the Jet/Access rule for chaining several
            ' INNER JOINs. The # date literals and the * LIKE wildcard further down are Jet syntax
            ' as well.
            glbSQL = glbSQL &
                                "FROM ((Localizacao INNER JOIN Movimento ON " &
                                "Localizacao.cdLocalReduzido = Movimento.cdOrgaoReduzido) " &
                                "INNER JOIN Produto ON Movimento.cdMaterial = " &
                                "Produto.cdMaterial) "

            ' The classification branch has to add a JOIN, and a JOIN must come before WHERE. That
            ' is why each branch writes its own WHERE with the same operation-code list instead of
            ' sharing one.
            If parTipoRelatorio = "MATERIAL" Then
                glbSQL = glbSQL &
                                    "WHERE Movimento.cdOperacao IN (1,  2, 3, 10, 11) "
                glbSQL = glbSQL &
                                     "AND Produto.cdMaterial = " & mskcdMaterial.Text
            ElseIf parTipoRelatorio = "TODOS" Then
                glbSQL = glbSQL &
                                    "WHERE Movimento.cdOperacao IN (1,  2, 3, 10, 11) "
            Else
                ' Only the first checked box picks the classification table (consumption, then
                ' Bens, then Obras), even if several boxes are checked.
                If chkTipoProduto0.Value = 1 Then
                    glbSQL = glbSQL &
                                        "INNER JOIN Classificacao ON " &
                                        "Produto.cdClasseReduzido = Classificacao.cdClasseReduzido "
                    glbSQL = glbSQL &
                                        "WHERE Movimento.cdOperacao IN (1, 2, 3, 10, 11) "
                    ' locCdClassificacao is set by mskcdClasseReduzido_Leave only when the lookup
                    ' returned a code prefix. In that case every classification whose unmasked
                    ' code starts with it matches. Otherwise the match is exact on the reduced
                    ' code.
                    If locCdClassificacao <> "" Then
                        glbSQL = glbSQL &
                                            " AND Classificacao.cdClassificacao LIKE '" &
                                            supTiraMascara(locCdClassificacao, glbErro) & "*'"
                    Else
                        glbSQL = glbSQL &
                                            " AND Classificacao.cdClasseReduzido = " & mskcdClasseReduzido.Text
                    End If
                ElseIf chkTipoProduto1.Value = 1 Then
                    glbSQL = glbSQL &
                                        "INNER JOIN Classificacao_Bens ON " &
                                        "Produto.cdClasseReduzido = Classificacao_Bens.cdClasseReduzido "
                    glbSQL = glbSQL &
                                        "WHERE Movimento.cdOperacao IN (1, 2, 3, 10, 11) "
                    If locCdClassificacao <> "" Then
                        glbSQL = glbSQL &
                                            " AND Classificacao_Bens.cdClassificacao LIKE '" &
                                            supTiraMascara(locCdClassificacao, glbErro) & "*'"
                    Else
                        glbSQL = glbSQL &
                                            " AND Classificacao_Bens.cdClasseReduzido = " & mskcdClasseReduzido.Text
                    End If

                ElseIf chkTipoProduto2.Value = 1 Then
                    glbSQL = glbSQL &
                                        "INNER JOIN Classificacao_Obras ON " &
                                        "Produto.cdClasseReduzido = Classificacao_Obras.cdClasseReduzido "
                    glbSQL = glbSQL &
                                        "WHERE Movimento.cdOperacao IN (1, 2, 3, 10, 11) "
                    If locCdClassificacao <> "" Then
                        glbSQL = glbSQL &
                                            " AND Classificacao_Obras.cdClassificacao LIKE '" &
                                            supTiraMascara(locCdClassificacao, glbErro) & "*'"
                    Else
                        glbSQL = glbSQL &
                                            " AND Classificacao_Obras.cdClasseReduzido = " & mskcdClasseReduzido.Text
                    End If
                End If
            End If
            ' Same rule for the requesting location. It uses a prefix match when
            ' mskcdLocalReduzido_Leave stored loccdLocalizacao and an exact reduced-code match
            ' otherwise. Here the literal is delimited with double quotes rather than single
            ' quotes.
            If mskcdLocalReduzido.Text <> "" Then
                If loccdLocalizacao <> "" Then
                    glbSQL = glbSQL &
                                        " AND Localizacao.cdLocalizacao LIKE """ &
                                        supTiraMascara(loccdLocalizacao, glbErro) & "*"""
                Else
                    glbSQL = glbSQL &
                                        " AND Localizacao.cdLocalReduzido = " & mskcdLocalReduzido.Text
                End If
            End If
            ' Both bounds are inclusive. The values come from locdtInicial and locdtFinal, filled
            ' by the date Leave handlers, not from the mask text tested here. They are formatted
            ' month first because Jet reads # literals that way, so day 5 of March becomes 03/05.
            If mskdtInicial.Text <> "" Then
                glbSQL = glbSQL & " AND Movimento.dtMovimento >= #" & Format6(locdtInicial, "mm/dd/yyyy") & "#"
            End If
            If mskdtFinal.Text <> "" Then
                glbSQL = glbSQL & " AND Movimento.dtMovimento <= #" & Format6(locdtFinal, "mm/dd/yyyy") & "#"
            End If
            ' ORs together one tpMaterial test per checked box: box 0 gives 1, box 1 gives 2, box
            ' 2 gives 3. Example: boxes 0 and 2 give " tpMaterial = 1  OR  tpMaterial = 3 ". The
            ' parentheses added below keep the OR from escaping the surrounding ANDs.
            locSQL = ""
            If chkTipoProduto0.Value = 1 Then
                If locSQL <> "" Then
                    locSQL &= " OR "
                End If
                locSQL &= " tpMaterial = 1 "
            End If
            If chkTipoProduto1.Value = 1 Then
                If locSQL <> "" Then
                    locSQL &= " OR "
                End If
                locSQL &= " tpMaterial = 2 "
            End If
            If chkTipoProduto2.Value = 1 Then
                If locSQL <> "" Then
                    locSQL &= " OR "
                End If
                locSQL &= " tpMaterial = 3 "
            End If
            glbSQL = glbSQL & " AND (" & locSQL & ")"
            ' Keeps only movements in warehouses listed for the current user in
            ' PermissaoAlmoxarifado, plus rows whose warehouse is 0. The outer parentheses confine
            ' this OR to the permission test.
            glbSQL = glbSQL & " AND (Movimento.cdAlmoxarifado IN "
            glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
            glbSQL = glbSQL & " WHERE cdUsuario = " & CStr(glbCdUsuario) & ")"
            glbSQL = glbSQL & " OR Movimento.cdAlmoxarifado = 0)"

            'Determina ordem de visualização (agrupamento e ordenação)
            If optSintetico.Value = True Then
                If optAgrupaMaterial.Value = True Then
                    'Selecionado Agrupar por Material
                    glbSQL = glbSQL & " GROUP BY Produto.tpMaterial, Produto.cdMaterial, Produto.daMaterial, "
                    glbSQL = glbSQL &
                                        "Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, Produto.cdUnidadeMedida "

                    glbSQL = glbSQL &
                                " , Year(Movimento.dtMovimento) "

                    If optMaterialNumerico.Value = True Then
                        glbSQL = glbSQL & "ORDER BY Produto.tpMaterial, Produto.cdMaterial DESC, Produto.daMaterial DESC"
                    Else
                        glbSQL = glbSQL & "ORDER BY Produto.tpMaterial, Produto.daMaterial DESC, Produto.cdMaterial DESC"
                    End If
                Else
                    ' Selecionado Agrupar por Requisitante
                    glbSQL = glbSQL &
                                        " GROUP BY Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, "

                    glbSQL = glbSQL &
                                       " Produto.tpMaterial, Produto.cdMaterial, Produto.daMaterial, Produto.cdUnidadeMedida "

                    glbSQL = glbSQL &
                                 " , Year(Movimento.dtMovimento) "

                    glbSQL = glbSQL &
                                        " ORDER BY Localizacao.cdLocalizacao DESC"
                    If optMaterialNumerico.Value = True Then
                        glbSQL = glbSQL & ", Produto.tpMaterial, Produto.cdMaterial DESC, Produto.daMaterial DESC"
                    Else
                        glbSQL = glbSQL & ", Produto.tpMaterial, Produto.daMaterial DESC, Produto.cdMaterial DESC"
                    End If
                End If
            Else
                ' Analytic branches group by cdAlmoxarifado as well, because it is in their select
                ' list.
                If optAgrupaMaterial.Value = True Then
                    'Selecionado Agrupar por Material
                    glbSQL = glbSQL & " GROUP BY Movimento.cdAlmoxarifado, Produto.tpMaterial, Produto.cdMaterial, Produto.daMaterial, "
                    glbSQL = glbSQL &
                                        "Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, Produto.cdUnidadeMedida "
                    glbSQL = glbSQL &
                                 " , Year(Movimento.dtMovimento) "
                    glbSQL = glbSQL &
                                        "ORDER BY Movimento.cdAlmoxarifado DESC "
                    If optMaterialNumerico.Value = True Then
                        glbSQL = glbSQL & ", Produto.tpMaterial, Produto.cdMaterial DESC, Produto.daMaterial DESC"
                    Else
                        glbSQL = glbSQL & ", Produto.tpMaterial, Produto.daMaterial DESC, Produto.cdMaterial DESC"
                    End If
                Else
                    ' Selecionado Agrupar por Requisitante
                    glbSQL = glbSQL &
                                        " GROUP BY Movimento.cdAlmoxarifado, Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, "
                    glbSQL = glbSQL &
                                       "Produto.tpMaterial, Produto.cdMaterial, Produto.daMaterial, Produto.cdUnidadeMedida "
                    glbSQL = glbSQL &
                                 " , Year(Movimento.dtMovimento) "
                    glbSQL = glbSQL &
                                        "ORDER BY Movimento.cdAlmoxarifado DESC, Localizacao.cdLocalizacao DESC"
                    If optMaterialNumerico.Value = True Then
                        glbSQL = glbSQL & ", Produto.tpMaterial, Produto.cdMaterial DESC, Produto.daMaterial DESC"
                    Else
                        glbSQL = glbSQL & ", Produto.tpMaterial, Produto.daMaterial DESC, Produto.cdMaterial DESC"
                    End If
                End If
            End If
            ' On success locrstAgrupamento holds the opened result that is passed on below. On
            ' failure the routine just returns, with nothing passed on and no message raised here.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, locrstAgrupamento) Then
                Exit Sub
            End If
            ' The grouping label mirrors optAgrupaMaterial. Synthetic mode goes to
            ' MontaRelatorioConsumoMaterial; analytic mode goes to the Almox variant, whose rows
            ' carry the extra warehouse column.
            If optAgrupaMaterial.Value = True Then
                locTpAgrupamento = "MATERIAL"
            Else
                locTpAgrupamento = "REQUISITANTE"
            End If
            If optSintetico.Value = True Then
                Call MontaRelatorioConsumoMaterial(locrstAgrupamento, locTpAgrupamento)
            Else
                Call MontaRelatorioConsumoMaterialAlmox(locrstAgrupamento, locTpAgrupamento)
            End If
        Catch ex As Exception
            ' Any failure while building or opening the query ends here as a critical message
            ' built from Err, not from ex.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

#End Region

#Region " Funções Sobre Eventos "

#Region " Campos "

    ''' <summary>
    ''' Resolves the typed reduced classification code through the lookup that matches the checked
    ''' product type. If neither of the first two boxes is checked, the Obras lookup is used. A
    ''' result starting with "S" carries a code prefix between its first character and its first
    ''' space; everything after that space is the description.
    ''' </summary>
    Public Sub mskcdClasseReduzido_Leave()
        Dim locdsClassificacao As String

        locdsClassificacao = ""
        Try
            If Not supValidaCampo(mskcdClasseReduzido) Then
                Exit Sub
            End If
            ' Cleared before the empty-field exit. Blanking the field therefore still drops any
            ' earlier prefix, and the query falls back to the exact cdClasseReduzido match.
            locCdClassificacao = ""
            ' An empty field leaves the previous description as it was.
            If String.IsNullOrEmpty(mskcdClasseReduzido.Text) Then
                Exit Sub
            End If
            lbldsClassificacao.Caption = ""
            If mskcdClasseReduzido.Text <> "" Then
                If chkTipoProduto0.Value = 1 Then
                    locdsClassificacao = funProcuraClassificacao_CM(CInt(mskcdClasseReduzido.Text))
                ElseIf chkTipoProduto1.Value = 1 Then
                    locdsClassificacao = funProcuraClassificacaoBens(CInt(mskcdClasseReduzido.Text))
                Else
                    locdsClassificacao = funProcuraClassificacaoObras(CInt(mskcdClasseReduzido.Text))
                End If
                If locdsClassificacao = "" Then
                    supSMsgBox("Classificação não cadastrada!", vbExclamation)
                    supVoltaCampo(mskcdClasseReduzido)
                    Exit Sub
                Else
                    If Left(locdsClassificacao, 1) = "S" Then
                        ' Worked example: "S12 X" has its first space at position 4. Mid from
                        ' position 2 with length 4 - 2 gives "12", and Right with length 5 - 4
                        ' gives "X".
                        locCdClassificacao = Mid(locdsClassificacao, 2, InStr(locdsClassificacao, " ") - 2)
                        lbldsClassificacao.Caption = Right(locdsClassificacao, Len6(locdsClassificacao) - InStr(locdsClassificacao, " "))
                    Else
                        locCdClassificacao = ""
                        lbldsClassificacao.Caption = Right(locdsClassificacao, Len6(locdsClassificacao) - InStr(locdsClassificacao, " "))
                    End If
                End If
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Resolves the requesting location the same way as the classification, storing the prefix in
    ''' loccdLocalizacao. The lookup is done for the year of the start date, so mskdtInicial must
    ''' hold a date CDate can convert or the call throws into the handler below.
    ''' </summary>
    Public Sub mskcdLocalReduzido_Leave()
        Dim locdsLocal As String

        locdsLocal = ""
        Try

            If Not supValidaCampo(mskcdLocalReduzido) Then Exit Sub

            lbldsLocal.Caption = ""
            If mskcdLocalReduzido.Text <> "" Then
                locdsLocal = funProcuraLocalizacao_CM(CInt(mskcdLocalReduzido.Text), CShort(Year(CDate(mskdtInicial.FormattedText))), "TODOS")
                If locdsLocal = "" Then
                    supSMsgBox("Órgão requisitante não cadastrado!", vbExclamation)
                    supVoltaCampo(mskcdLocalReduzido)
                    Exit Sub
                Else
                    If Left(locdsLocal, 1) = "S" Then
                        loccdLocalizacao = Mid(locdsLocal, 2, InStr(locdsLocal, " ") - 2)
                        lbldsLocal.Caption = Right(locdsLocal, Len6(locdsLocal) - InStr(locdsLocal, " "))
                    Else
                        loccdLocalizacao = ""
                        lbldsLocal.Caption = Right(locdsLocal, Len6(locdsLocal) - InStr(locdsLocal, " "))
                    End If
                End If
            End If
            ' tratamento de botão
            If mskcdLocalReduzido.Text <> "" Then mskcdLocalReduzido.Enabled = False

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the product name within the typed classification. An empty classification becomes 0
    ''' through Val. Both an unknown product and a product whose type is not 1 are rejected, and
    ''' focus goes back to the field.
    ''' </summary>
    Public Sub mskCdMaterial_Leave()
        Try
            If Not supValidaCampo(mskcdMaterial) Then
                Exit Sub
            End If
            If String.IsNullOrEmpty(mskcdMaterial.Text) Then
                Exit Sub
            End If
            lbldaMaterial.Caption = funProcuraDaProduto(CInt(mskcdMaterial.Text), CShort(0), CInt(Val(mskcdClasseReduzido.Text)))
            If lbldaMaterial.Caption = "" Then
                supSMsgBox("Produto não cadastrado ou não pertence a esta classificação!", vbExclamation)
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            ElseIf funProcuraTpMaterial(mskcdMaterial.Text) <> 1 Then
                supSMsgBox("Produto não é material de consumo.", vbExclamation)
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If
            ' tratamento de botão
            mskcdMaterial.Enabled = False
            mskcdClasseReduzido.Enabled = False
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' supValidaData receives locdtFinal, the end bound that MontaRelatorioMaterial reads. Its
    ''' result is kept only in the local.
    ''' </summary>
    Public Sub mskdtFinal_Leave()
        Try
            If supValidaCampo(mskdtFinal) Then
                Dim blnretorno As Boolean

                blnretorno = supValidaData(mskdtFinal, locdtFinal)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Same as the end date, for locdtInicial, which is the query's start bound.
    ''' </summary>
    Public Sub mskdtInicial_Leave()
        Try
            If supValidaCampo(mskdtInicial) Then
                Dim blnretorno As Boolean

                blnretorno = supValidaData(mskdtInicial, locdtInicial)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub


#End Region

#Region " Grupos "

    ''' <summary>
    ''' All three report-type buttons share optTipoRelatorioClick, so the grouping rule is applied
    ''' in one place.
    ''' </summary>
    Public Sub optTipoRelatorio0_Click()
        Call optTipoRelatorioClick()
    End Sub

    Public Sub optTipoRelatorio1_Click()
        Call optTipoRelatorioClick()
    End Sub

    Public Sub optTipoRelatorio2_Click()
        Call optTipoRelatorioClick()
    End Sub

    ''' <summary>
    ''' Report type 2 allows only material grouping, so the requester option is cleared and
    ''' disabled. The other types enable it again but leave the current grouping selection as it is.
    ''' </summary>
    Private Sub optTipoRelatorioClick()
        Try
            If optTipoRelatorio2.Value = True Then
                optAgrupaMaterial.Value = True
                optAgrupaRequisitante.Value = False
                optAgrupaRequisitante.Enabled = False
            Else
                optAgrupaRequisitante.Enabled = True
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

#End Region

#End Region

#Region " Funções Locais "

    ''' <summary>
    ''' Defaults: consumption type only, numeric ordering, grouping by requester, synthetic mode,
    ''' first report type and first value type. Every control is re-enabled, undoing the locks set
    ''' by the Leave handlers.
    ''' </summary>
    Private Sub subInicializaCampos()
        Try
            mskcdLocalReduzido.Clear()
            loccdLocalizacao = ""
            lbldsLocal.Caption = ""
            mskcdClasseReduzido.Clear()
            locCdClassificacao = ""
            lbldsClassificacao.Caption = ""
            mskcdMaterial.Clear()
            lbldaMaterial.Caption = ""
            chkTipoProduto0.Value = 1
            chkTipoProduto1.Value = 0
            chkTipoProduto2.Value = 0
            optMaterialNumerico.Value = True
            optMaterialAlfabetico.Value = False
            optAgrupaRequisitante.Value = True
            optAgrupaMaterial.Value = False
            optSintetico.Value = True
            optAnalitico.Value = False
            optTipoRelatorio0.Value = True
            optTipoRelatorio1.Value = False
            optTipoRelatorio2.Value = False
            optTipoValores0.Value = True
            optTipoValores1.Value = False
            sbbButtonBar.Buttons("Imprime").Enabled = True
            mskcdLocalReduzido.Enabled = True
            mskcdClasseReduzido.Enabled = True
            mskcdMaterial.Enabled = True
            mskdtInicial.Enabled = True
            mskdtFinal.Enabled = True
            optMaterialNumerico.Enabled = True
            optMaterialAlfabetico.Enabled = True
            optAgrupaMaterial.Enabled = True
            optAgrupaRequisitante.Enabled = True
            optTipoRelatorio0.Enabled = True
            optTipoRelatorio1.Enabled = True
            optTipoRelatorio2.Enabled = True
            optAnalitico.Enabled = True
            optSintetico.Enabled = True
            ' Dates are filled only when empty, so values already typed are kept. Start becomes
            ' day 01 of the current month. End is that date plus one month minus one day; for
            ' example, a start on day 01 of February gives the last day of February, whether it
            ' has 28 or 29 days.
            If String.IsNullOrEmpty(mskdtInicial.Text) Then
                mskdtInicial.Text = "01/" & Format6(Now, "mm/yyyy")
            End If
            If String.IsNullOrEmpty(mskdtFinal.Text) Then
                mskdtFinal.Text = CStr(DateAdd6("d", -1, DateAdd6("m", 1, mskdtInicial.FormattedText)))
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

#End Region


End Class
