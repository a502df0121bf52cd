' Part of CMComum, the product's shared code: CM.Comum.modCMLIB (continued) — the small windows the
' consultation screens open (the data of a material in a storeroom, of a supplier), the help
' context of a form's controls, the launchers of the audit-court export programs (TCE-ES), and the
' stored procedure of the balance sheet report (balancete, CMR00002).
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary

Namespace Global.CM.Comum

    Partial Public Module modCMLIB

#Region "Janelas de detalhe"

        ''' <summary>
        ''' Mostra os dados do material: cadastro, classificação, unidade e, com o almoxarifado
        ''' (0 = todos), o saldo, o custo médio, o último movimento e os limites de estoque.
        ''' </summary>
        Public Sub subMaterialModal(ByVal parcdMaterial As Object, Optional ByVal parcdAlmoxarifado As Object = 0)
            ' parcdAlmoxarifado defaults to 0, and that 0 reaches the second query, where "@p1 = 0
            ' OR s.cdAlmoxarifado = @p1" lists the balance of every storeroom instead of one.
            Dim vlcdMaterial As Integer = funNumero(parcdMaterial)
            Dim vlcdAlmoxarifado As Integer = funNumero(parcdAlmoxarifado)
            Dim vlDados As New List(Of KeyValuePair(Of String, String))
            Dim vlRecordset As DAORecordset = Nothing
            ' LEFT JOINs keep the product row even when it has no classification or unit of
            ' measure. Those columns then come back empty, and funTexto renders them. When the
            ' recordset cannot be created, the method returns without opening any window.
            If Not supCreateRecordsetParametros("SELECT p.cdMaterial, p.dsMaterial, p.cdClasseReduzido, c.cdClassificacao, c.dsClassificacao, u.dsUnidadeMedida," &
                                                " p.inBloqueio, p.inEstocavel FROM Produto p LEFT JOIN Classificacao c ON c.cdClasseReduzido = p.cdClasseReduzido" &
                                                " LEFT JOIN UnidadeMedida u ON u.cdUnidadeMedida = p.cdUnidadeMedida WHERE p.cdMaterial = @p0",
                                                vlRecordset, vlcdMaterial) Then Exit Sub
            ' No row means no product with this code. The recordset is closed before the message
            ' and the early exit, so nothing is left open and no detail window appears.
            If vlRecordset.EOF Then
                vlRecordset.Close()
                supSMsgBox("Material " & vlcdMaterial & " não cadastrado.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            vlDados.Add(Par("Material", vlcdMaterial & " - " & funTexto(vlRecordset("dsMaterial").Value)))
            vlDados.Add(Par("Classificação", funTexto(vlRecordset("cdClassificacao").Value) & " - " & funTexto(vlRecordset("dsClassificacao").Value) &
                                             " (reduzido " & funTexto(vlRecordset("cdClasseReduzido").Value) & ")"))
            vlDados.Add(Par("Unidade de medida", funTexto(vlRecordset("dsUnidadeMedida").Value)))
            ' Both flags are read as numbers. inBloqueio nonzero gives "Bloqueado". A Nothing in
            ' inEstocavel is replaced by -1, which counts as estocável. For example, inBloqueio 0
            ' and inEstocavel 0 give "Liberado, não estocável".
            vlDados.Add(Par("Situação", If(funNumero(vlRecordset("inBloqueio").Value) <> 0, "Bloqueado", "Liberado") &
                                        If(funNumero(If(vlRecordset("inEstocavel").Value Is Nothing, -1, vlRecordset("inEstocavel").Value)) <> 0, ", estocável", ", não estocável")))
            ' The same vlRecordset variable is reused by the next query, so the product recordset
            ' must be closed here.
            vlRecordset.Close()

            ' This returns one row per storeroom that has a Saldo row for the material, ordered by
            ' storeroom code. ParametroEstoque is left-joined, so stock limits may be absent. If
            ' this query cannot be created, the window still opens with the product lines alone.
            If supCreateRecordsetParametros("SELECT s.cdAlmoxarifado, a.dsAlmoxarifado, s.sldQuantidade, s.sldValor, s.vlCustoMedio, s.dtUltimoMovimento," &
                                            " e.qtdeEstoqueMinimo, e.qtdeEstoqueMaximo FROM Saldo s LEFT JOIN Almoxarifado a ON a.cdAlmoxarifado = s.cdAlmoxarifado" &
                                            " LEFT JOIN ParametroEstoque e ON e.cdAlmoxarifado = s.cdAlmoxarifado AND e.cdMaterial = s.cdMaterial" &
                                            " WHERE s.cdMaterial = @p0 AND (@p1 = 0 OR s.cdAlmoxarifado = @p1) ORDER BY s.cdAlmoxarifado",
                                            vlRecordset, vlcdMaterial, vlcdAlmoxarifado) Then
                Do While Not vlRecordset.EOF
                    ' Each storeroom contributes three lines: a heading line carrying balance,
                    ' value and average cost, then two lines whose keys start with spaces so they
                    ' read as indented under it.
                    Dim vlAlmox As String = "Almoxarifado " & funTexto(vlRecordset("cdAlmoxarifado").Value) & " - " & funTexto(vlRecordset("dsAlmoxarifado").Value)
                    ' Quantity and average cost show four decimals and value shows two. The
                    ' separators follow the current culture, because Format uses it.
                    vlDados.Add(Par(vlAlmox, "Saldo " & Format(funDecimalValor(vlRecordset("sldQuantidade").Value), "#,##0.0000") &
                                             "   Valor " & Format(funDecimalValor(vlRecordset("sldValor").Value), "#,##0.00") &
                                             "   Custo médio " & Format(funDecimalValor(vlRecordset("vlCustoMedio").Value), "#,##0.0000")))
                    vlDados.Add(Par("   Último movimento", modCMConsulta.funTextoData(vlRecordset("dtUltimoMovimento").Value)))
                    ' The "####" decimals drop trailing zeros, so a minimum of 10 shows without
                    ' decimals while 2.5 keeps one decimal.
                    vlDados.Add(Par("   Estoque mínimo / máximo", Format(funDecimalValor(vlRecordset("qtdeEstoqueMinimo").Value), "#,##0.####") & " / " &
                                                                   Format(funDecimalValor(vlRecordset("qtdeEstoqueMaximo").Value), "#,##0.####")))
                    vlRecordset.MoveNext()
                Loop
                vlRecordset.Close()
            End If
            ' This runs even when no Saldo rows were found, so a material with no stock still
            ' shows its registration data.
            MostraDetalhe("Material " & vlcdMaterial, vlDados)
        End Sub

        ''' <summary>Mostra os dados do fornecedor: nome, CPF/CNPJ, endereço, contatos e a última compra.</summary>
        Public Sub subFornecedorModal(ByVal parcdFornecedor As Object)
            Dim vlcdFornecedor As Integer = funNumero(parcdFornecedor)
            Dim vlDados As New List(Of KeyValuePair(Of String, String))
            Dim vlRecordset As DAORecordset = Nothing
            ' SELECT * is paired with Campo, which looks columns up by name. A column the table
            ' lacks yields an empty text instead of an error.
            If Not supCreateRecordsetParametros("SELECT * FROM Fornecedor WHERE cdFornecedor = @p0", vlRecordset, vlcdFornecedor) Then Exit Sub
            If vlRecordset.EOF Then
                vlRecordset.Close()
                supSMsgBox("Fornecedor " & vlcdFornecedor & " não cadastrado.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            vlDados.Add(Par("Fornecedor", vlcdFornecedor & " - " & Campo(vlRecordset, "nmFornecedor")))
            vlDados.Add(Par("Nome fantasia", Campo(vlRecordset, "NmFantasia")))
            vlDados.Add(Par("CPF/CNPJ", Campo(vlRecordset, "NrCGCCPF")))
            vlRecordset.Close()
            ' Only the current, first row of the address query is shown. The query has no ORDER
            ' BY, so which address appears for a supplier with several is not fixed.
            If supCreateRecordsetParametros("SELECT * FROM EnderecoFornecedor WHERE cdFornecedor = @p0", vlRecordset, vlcdFornecedor) Then
                If Not vlRecordset.EOF Then
                    ' The street name comes from funProcuraNmLogradouro by country, state,
                    ' municipality and street code, followed by the number and complement. Trim
                    ' removes the outer spaces left when the trailing parts are empty.
                    Dim vlEndereco As String = Trim(funProcuraNmLogradouro(Campo(vlRecordset, "cdPais"), Campo(vlRecordset, "cdUF"), Campo(vlRecordset, "cdMunicipio"), Campo(vlRecordset, "cdLogradouro")) &
                                                    " " & Campo(vlRecordset, "nrEndereco") & " " & Campo(vlRecordset, "dsComplemento"))
                    vlDados.Add(Par("Endereço", vlEndereco))
                    vlDados.Add(Par("Município/UF", funProcuraNmMunicipio(Campo(vlRecordset, "cdPais"), Campo(vlRecordset, "cdUF"), Campo(vlRecordset, "cdMunicipio")) & " / " &
                                                   funProcurasgUF(Campo(vlRecordset, "cdPais"), Campo(vlRecordset, "cdUF"), False)))
                End If
                vlRecordset.Close()
            End If
            ' Every contact row becomes its own "Contato" line, with name, phone and e-mail joined
            ' by spaces.
            If supCreateRecordsetParametros("SELECT * FROM ContatosFornecedor WHERE cdFornecedor = @p0", vlRecordset, vlcdFornecedor) Then
                Do While Not vlRecordset.EOF
                    vlDados.Add(Par("Contato", Trim(Campo(vlRecordset, "nmContato") & " " & Campo(vlRecordset, "nrTelefone") & " " & Campo(vlRecordset, "dsEmail"))))
                    vlRecordset.MoveNext()
                Loop
                vlRecordset.Close()
            End If
            ' This is the latest dtMovimento among this supplier's movements with cdOperacao 7.
            ' MAX returns null when there are none, and funTextoData formats whatever comes back.
            Dim vlUltima As Object = modCMConsulta.funValor("SELECT MAX(dtMovimento) FROM Movimento WHERE cdFornecedor = @p0 AND cdOperacao = 7", vlcdFornecedor)
            vlDados.Add(Par("Última compra", modCMConsulta.funTextoData(vlUltima)))
            MostraDetalhe("Fornecedor " & vlcdFornecedor, vlDados)
        End Sub

        ''' <summary>
        ''' A Nothing value is replaced with "", so the ListView subitems built in MostraDetalhe
        ''' always receive a string.
        ''' </summary>
        Private Function Par(ByVal parNome As String, ByVal parValor As String) As KeyValuePair(Of String, String)
            Return New KeyValuePair(Of String, String)(parNome, If(parValor, ""))
        End Function

        ''' <summary>
        ''' Any exception from the name lookup, such as a column the table does not have, is
        ''' swallowed and turned into "".
        ''' </summary>
        Private Function Campo(ByVal parRecordset As DAORecordset, ByVal parNome As String) As String
            Try
                Return funTexto(parRecordset(parNome).Value)
            Catch ex As Exception
                Return ""
            End Try
        End Function

        ''' <summary>A janela (modal) com os dados, uma linha por informação; fora do desktop não há janela.</summary>
        Private Sub MostraDetalhe(ByVal parTitulo As String, ByVal parDados As List(Of KeyValuePair(Of String, String)))
            ' Outside the desktop environment the queries above have already run, but nothing is
            ' shown and the caller gets no indication.
            If Not supAmbienteDesktop() Then Exit Sub
            ' Using disposes the form once ShowDialog returns. The 180 + 430 column widths fit
            ' inside the 640-pixel width, with room left for the border and scroll bar.
            Using vlJanela As New Form With {.Text = parTitulo, .Size = New Drawing.Size(640, 360), .StartPosition = FormStartPosition.CenterParent,
                                             .MinimizeBox = False, .MaximizeBox = False, .ShowInTaskbar = False}
                ' With HeaderStyle None the headers are hidden, which is why the columns are added
                ' with empty titles.
                Dim vlLista As New ListView With {.View = View.Details, .Dock = DockStyle.Fill, .FullRowSelect = True, .HeaderStyle = ColumnHeaderStyle.None}
                vlLista.Columns.Add("", 180)
                vlLista.Columns.Add("", 430)
                For Each vlDado As KeyValuePair(Of String, String) In parDados
                    vlLista.Items.Add(New ListViewItem(New String() {vlDado.Key, vlDado.Value}))
                Next
                ' DialogResult OK makes a click close the modal window without any handler.
                Dim vlFechar As New Button With {.Text = "Fechar", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}
                ' The list is added before the button so that WinForms, which docks from the back
                ' of the z-order, gives the button its bottom strip first. The Fill list then
                ' takes only the remaining space instead of covering the button.
                vlJanela.Controls.Add(vlLista)
                vlJanela.Controls.Add(vlFechar)
                ' The button is both AcceptButton and CancelButton, so Enter and Esc both close
                ' the window.
                vlJanela.AcceptButton = vlFechar
                vlJanela.CancelButton = vlFechar
                vlJanela.ShowDialog()
            End Using
        End Sub

#End Region

#Region "Ajuda"

        ''' <summary>
        ''' Dá aos controles do formulário sem contexto de ajuda próprio o contexto do formulário
        ''' (F1 num campo abre a ajuda da tela).
        ''' </summary>
        Public Sub subPoeHelpContexIdObjetos(ByVal parForm As Object)
            If parForm Is Nothing Then Exit Sub
            ' A context of 0 means the form has no help topic, and the walk is skipped.
            Dim vlContexto As Integer = ContextoAjuda(parForm)
            If vlContexto = 0 Then Exit Sub
            ' Only a Control has child controls to walk. Any other object is left unchanged.
            Dim vlControle As Control = TryCast(parForm, Control)
            If vlControle Is Nothing Then Exit Sub
            PoeContexto(vlControle, vlContexto)
        End Sub

        Private Sub PoeContexto(ByVal parControle As Control, ByVal parContexto As Integer)
            For Each vlFilho As Control In parControle.Controls
                ' The property is found by reflection, so any control type that exposes a writable
                ' HelpContextID takes part, whatever its class.
                Dim vlPropriedade As Reflection.PropertyInfo = vlFilho.GetType().GetProperty("HelpContextID")
                ' The property is set only when its current value reads as 0. The value goes
                ' through CStr and Val, so non-numeric text also counts as 0. Controls with their
                ' own context keep it.
                If vlPropriedade IsNot Nothing AndAlso vlPropriedade.CanWrite AndAlso CInt(Val(CStr(If(vlPropriedade.GetValue(vlFilho, Nothing), 0)))) = 0 Then
                    Try
                        ' Convert.ChangeType adapts the Integer to the property's declared type. A
                        ' conversion or setter failure, such as a context too large for a Short,
                        ' is ignored and the walk continues.
                        vlPropriedade.SetValue(vlFilho, Convert.ChangeType(parContexto, vlPropriedade.PropertyType), Nothing)
                    Catch ex As Exception
                    End Try
                End If
                ' The recursion runs for every child whether or not it was changed, so controls
                ' nested inside a container with its own context still receive the form's when
                ' theirs is 0.
                PoeContexto(vlFilho, parContexto)
            Next
        End Sub

        Private Function ContextoAjuda(ByVal parForm As Object) As Integer
            Dim vlPropriedade As Reflection.PropertyInfo = parForm.GetType().GetProperty("HelpContextID")
            ' When the form has the property, its value is used even if it is 0, which makes
            ' subPoeHelpContexIdObjetos stop. glbContextID applies only to objects without the
            ' property.
            If vlPropriedade IsNot Nothing Then Return CInt(Val(CStr(If(vlPropriedade.GetValue(parForm, Nothing), 0))))
            Return [AS].Comum.modXLIB.glbContextID
        End Function

#End Region

#Region "Programas do TCE-ES"

        ''' <summary>Executa o programa de geração dos arquivos do TCE-ES (IAES.EXE, na pasta do sistema).</summary>
        Public Sub subChamaIAES()
            ' With an empty option, Trim in ExecutaIAES makes the arguments start directly at
            ' /USUARIO.
            ExecutaIAES("")
        End Sub

        ''' <summary>Abre a configuração do programa de geração dos arquivos do TCE-ES.</summary>
        Public Sub subChamaConfiguraIAES()
            ExecutaIAES("/CONFIGURA")
        End Sub

        Private Sub ExecutaIAES(ByVal parOpcao As String)
            Dim vlPasta As String = supCaminhoAplicacao()
            ' supLocalizaArquivo's result is checked with File.Exists, so the message shows the
            ' folder that was searched.
            Dim vlPrograma As String = supLocalizaArquivo(IO.Path.Combine(vlPasta, "IAES.EXE"))
            If Not IO.File.Exists(vlPrograma) Then
                supSMsgBox("O programa de geração dos arquivos do TCE-ES (IAES.EXE) não foi encontrado em " & vlPasta & ".", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            Try
                ' For example, option "/CONFIGURA" and user 12 give: /CONFIGURA /USUARIO=12
                ' /INI="<pasta>\GARTATOR.INI". The quotes keep a folder path containing spaces as
                ' a single argument.
                Dim vlArgumentos As String = Trim(parOpcao & " /USUARIO=" & glbCdUsuario & " /INI=""" & IO.Path.Combine(vlPasta, "GARTATOR.INI") & """")
                ' UseShellExecute False starts the executable directly, with the system folder as
                ' working directory. The call does not wait for the program to finish.
                Process.Start(New ProcessStartInfo(vlPrograma, vlArgumentos) With {.WorkingDirectory = vlPasta, .UseShellExecute = False})
            Catch ex As Exception
                supSMsgBox("Não foi possível executar o programa do TCE-ES:" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            End Try
        End Sub

#End Region

#Region "Balancete (CMR00002)"

        ''' <summary>
        ''' Cria o procedimento SP_CMR00002 do balancete: para o almoxarifado e o período, por
        ''' material (filtrado pela classificação ou pelo material), a quantidade e o valor anteriores
        ''' ao período, as entradas, as saídas e o saldo no fim, gravados em CMR00002. False, com a
        ''' mensagem, quando a criação falha.
        ''' </summary>
        Public Function FunCria_SP_CMR00002() As Boolean
            Try
                ' CREATE OR REPLACE lets every call redefine the procedure. Each run first deletes
                ' only its storeroom's rows, so runs for other storerooms stay in CMR00002.
                ' Movements up to the end of locdtFim's day are read, and each is flagged anterior
                ' (before locdtInicio) or periodo. Current balance is anterior plus periodo,
                ' valued by quantity times vlCustoItem. Example: entry 10 before the period, then
                ' entry 5 and exit 3 within it, all at 2.00, gives previous 10/20, entries 5/10,
                ' exits 3/6 and current 12/24. Only materials with movements appear.
                supExecutaParametros("CREATE OR REPLACE PROCEDURE SP_CMR00002(locdtInicio timestamp, locdtFim timestamp, parcdAlmoxarifado integer," &
                                     " parcdClasseReduzido integer DEFAULT 0, parcdClassificacao varchar DEFAULT '', parcdMaterial integer DEFAULT 0," &
                                     " optAlfabetica boolean DEFAULT false, parPorAno integer DEFAULT 0) LANGUAGE sql AS $$" &
                                     " DELETE FROM CMR00002 WHERE cdAlmoxarifado = parcdAlmoxarifado;" &
                                     " INSERT INTO CMR00002 (cdClasseReduzido, cdAlmoxarifado, cdMaterial, inNatureza, nrNivel, cdClassificacao, cdUnidadeMedida," &
                                     " QuantidadeAnterior, ValorAnterior, QuantidadeEntrada, ValorEntrada, QuantidadeSaida, ValorSaida, QuantidadeAtual, ValorAtual)" &
                                     " SELECT p.cdClasseReduzido, parcdAlmoxarifado, p.cdMaterial, COALESCE(c.inNatureza, 'A'), COALESCE(c.nrNivel, 0), COALESCE(c.cdClassificacao, ''), p.cdUnidadeMedida," &
                                     " SUM(CASE WHEN a.anterior THEN a.qtde ELSE 0 END), SUM(CASE WHEN a.anterior THEN a.valor ELSE 0 END)," &
                                     " SUM(CASE WHEN a.periodo THEN a.qtdeEntrada ELSE 0 END), SUM(CASE WHEN a.periodo THEN a.valorEntrada ELSE 0 END)," &
                                     " SUM(CASE WHEN a.periodo THEN a.qtdeSaida ELSE 0 END), SUM(CASE WHEN a.periodo THEN a.valorSaida ELSE 0 END)," &
                                     " SUM(CASE WHEN a.anterior OR a.periodo THEN a.qtde ELSE 0 END), SUM(CASE WHEN a.anterior OR a.periodo THEN a.valor ELSE 0 END)" &
                                     " FROM (SELECT m.cdMaterial," &
                                     " (m.dtMovimento < locdtInicio) AS anterior," &
                                     " (m.dtMovimento >= locdtInicio) AS periodo," &
                                     " COALESCE(m.qtdeEntrada, 0) AS qtdeEntrada, COALESCE(m.qtdeSaida, 0) AS qtdeSaida," &
                                     " COALESCE(m.qtdeEntrada, 0) * COALESCE(m.vlCustoItem, 0) AS valorEntrada," &
                                     " COALESCE(m.qtdeSaida, 0) * COALESCE(m.vlCustoItem, 0) AS valorSaida," &
                                     " COALESCE(m.qtdeEntrada, 0) - COALESCE(m.qtdeSaida, 0) AS qtde," &
                                     " (COALESCE(m.qtdeEntrada, 0) - COALESCE(m.qtdeSaida, 0)) * COALESCE(m.vlCustoItem, 0) AS valor" &
                                     " FROM Movimento m WHERE m.cdAlmoxarifado = parcdAlmoxarifado AND m.dtMovimento < locdtFim + interval '1 day') a" &
                                     " INNER JOIN Produto p ON p.cdMaterial = a.cdMaterial LEFT JOIN Classificacao c ON c.cdClasseReduzido = p.cdClasseReduzido" &
                                     " WHERE (parcdClasseReduzido = 0 OR p.cdClasseReduzido = parcdClasseReduzido)" &
                                     " AND (parcdClassificacao = '' OR c.cdClassificacao LIKE parcdClassificacao) AND (parcdMaterial = 0 OR p.cdMaterial = parcdMaterial)" &
                                     " GROUP BY p.cdClasseReduzido, p.cdMaterial, c.inNatureza, c.nrNivel, c.cdClassificacao, p.cdUnidadeMedida; $$")
                ' True means only that the CREATE statement ran. The report rows are filled only
                ' when SP_CMR00002 itself is called.
                Return True
            Catch ex As Exception
                ' On failure the message carries the database error text, and False lets the
                ' caller stop before calling a procedure that does not exist.
                supSMsgBox("Erro na criação do procedimento do balancete (SP_CMR00002):" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                Return False
            End Try
        End Function

#End Region

    End Module

End Namespace
