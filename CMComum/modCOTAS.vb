' Part of CMComum, the product's shared code: CM.Comum.modCOTAS — the consumption quotas of the
' requesting organs (CotasConsumo, kept by GARTATOR per organ, year and month): by quantity of a
' material ("M" rows) or by value of a class of materials ("C" rows). Requisitions check a quota
' before saving, and move the consumed counters when they save or reverse.
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary

Namespace Global.CM.Comum

    Public Module modCOTAS

        ''' <summary>
        ''' Controle das cotas de consumo do órgão para o material da requisição (parCota):
        ''' tpOperacao "V" verifica se a quantidade (e o valor, pela cota da classe) cabe no que resta
        ''' da cota do mês; "G" soma ao consumido; "E" devolve ao consumido (estorno, entrega
        ''' incompleta). Sem cota cadastrada para o material/classe não há controle. parControle recebe
        ''' as cotas examinadas (para as telas mostrarem o saldo). False, com a mensagem, quando a cota
        ''' não comporta o pedido ou a gravação falha.
        ''' </summary>
        Public Function funControleCotas(ByRef parCota As typParametrosCota, ByRef parControle() As typControleCotas) As Boolean
            ' The requested quantity and material code are read once here; all quota rows found
            ' below are compared or updated against these same two figures.
            Dim vlQuantidade As Decimal = parCota.pqtdePedida
            Dim vlcdMaterial As Integer = parCota.pcdMaterial
            Dim vlcdClasse As Integer = modCMLIB.funProcuracdClasseReduzida(vlcdMaterial)
            ' The value checked against class quotas is the quantity times the average cost,
            ' rounded to cents: 4 units at an average cost of 2.50 give 10.00. This runs before
            ' the Try, so a failure in CustoMedio reaches the caller instead of the message box
            ' below.
            Dim vlValor As Decimal = Math.Round(vlQuantidade * CustoMedio(parCota.pcdAlmoxarifado, vlcdMaterial), 2)
            ' A null operation counts as "V". Trimming and uppercasing make " g" act as "G".
            Dim vlOperacao As String = UCase(Trim(If(parCota.tpOperacao, "V")))
            Dim vlCotas As New List(Of typControleCotas)

            Try
                Dim vlRecordset As DAORecordset = Nothing
                ' Fetches the organ's quotas for the month that apply to this request: rows for
                ' the material that have no class, and rows for the material's class that have no
                ' material. A year of 0 matches every year, and the descending order puts the most
                ' recent year first. A failed query returns False without a message.
                If Not supCreateRecordsetParametros("SELECT cdLocalReduzido, nrAno, nrMes, cdMaterial, cdClasseReduzido, cdClassificacao, qtCota, qtConsumido, vlCota, vlConsumido" &
                                                    " FROM CotasConsumo WHERE cdLocalReduzido = @p0 AND nrMes = @p1 AND (@p2 = 0 OR nrAno = @p2)" &
                                                    " AND ((cdMaterial = @p3 AND COALESCE(cdClasseReduzido, 0) = 0) OR (COALESCE(cdMaterial, 0) = 0 AND cdClasseReduzido = @p4))" &
                                                    " ORDER BY nrAno DESC",
                                                    vlRecordset, parCota.pcdLocalReduzido, parCota.pMes, parCota.pAno, vlcdMaterial, vlcdClasse) Then Return False
                ' -1 means no year has been taken yet. The first row read fixes the year, and rows
                ' of older years are then skipped at the If below.
                Dim vlAnoUsado As Integer = -1
                Do While Not vlRecordset.EOF
                    Dim vlAno As Integer = CInt(vlRecordset("nrAno").Value)
                    ' Sem controle por ano vale a cota do ano mais recente.
                    If vlAnoUsado = -1 Then vlAnoUsado = vlAno
                    If vlAno = vlAnoUsado Then
                        Dim vlItem As New typControleCotas
                        ' A null or zero cdMaterial marks a class row. In that case the row's
                        ' quota and consumed counters are values rather than quantities.
                        Dim vlPorMaterial As Boolean = Val(CStr(If(TypeOf vlRecordset("cdMaterial").Value Is DBNull, 0, vlRecordset("cdMaterial").Value))) <> 0
                        ' "M" here marks a quota counted in quantity of one material, and "C" a
                        ' quota counted in value of a class. Every later step branches on this
                        ' letter.
                        vlItem.tpControle = If(vlPorMaterial, "M", "C")
                        vlItem.tpMovimento = vlOperacao
                        vlItem.cdLocalReduzido = parCota.pcdLocalReduzido
                        vlItem.cdLocal = CStr(parCota.pcdLocalReduzido)
                        ' The organ's description is looked up by the quota's year only when
                        ' organs are controlled per year; otherwise 0 is passed.
                        vlItem.dsLocal = modCMLIB.funProcuraDsLocal(parCota.pcdLocalReduzido, If([AS].Comum.modXLIB.glbInControlaOrgaoAno, vlAno, 0))
                        vlItem.nrMes = parCota.pMes
                        If vlPorMaterial Then
                            ' For a material row, cdClasse carries the material code. vlClasse and
                            ' vlConsumido then hold quantities (qtCota, qtConsumido), not money.
                            vlItem.cdClasse = CStr(vlcdMaterial)
                            vlItem.dsMaterial = [AS].Comum.modXLIB.funProcuraDaProduto(vlcdMaterial, 1, 0)
                            vlItem.vlClasse = Decimal0(vlRecordset("qtCota").Value)
                            vlItem.vlConsumido = Decimal0(vlRecordset("qtConsumido").Value)
                        Else
                            vlItem.cdClasseReduzido = vlcdClasse
                            vlItem.cdClasse = If(TypeOf vlRecordset("cdClassificacao").Value Is DBNull, "", Trim(CStr(vlRecordset("cdClassificacao").Value)))
                            vlItem.dsClasse = modCMLIB.funProcuraClassificacao_CM(vlcdClasse)
                            vlItem.vlClasse = Decimal0(vlRecordset("vlCota").Value)
                            vlItem.vlConsumido = Decimal0(vlRecordset("vlConsumido").Value)
                        End If
                        vlCotas.Add(vlItem)
                    End If
                    vlRecordset.MoveNext()
                Loop
                vlRecordset.Close()

                ' With no quota row there is nothing to limit, so every operation succeeds and the
                ' database is left untouched.
                If vlCotas.Count = 0 Then
                    GuardaControle(parControle, vlCotas)
                    Return True
                End If

                Select Case vlOperacao
                    Case "V"
                        For Each vlItem As typControleCotas In vlCotas
                            ' Each quota compares its own unit: quantity for "M", value for "C".
                            ' With a quota of 10, 7 consumed and a request of 4, the remaining
                            ' balance is 3, so the check fails. The first quota exceeded stops the
                            ' loop, but parControle still receives every quota found.
                            Dim vlPedido As Decimal = If(vlItem.tpControle = "M", vlQuantidade, vlValor)
                            Dim vlSaldo As Decimal = vlItem.vlClasse - vlItem.vlConsumido
                            If vlPedido > vlSaldo Then
                                GuardaControle(parControle, vlCotas)
                                If vlItem.tpControle = "M" Then
                                    supSMsgBox("Cota de consumo do material " & vlcdMaterial & " - " & vlItem.dsMaterial & " para o órgão " & vlItem.cdLocal & " - " & vlItem.dsLocal &
                                               " excedida no mês " & Format(vlItem.nrMes, "00") & "." & vbCrLf &
                                               "Cota: " & Format(vlItem.vlClasse, "#,##0.####") & "   Consumido: " & Format(vlItem.vlConsumido, "#,##0.####") &
                                               "   Saldo: " & Format(vlSaldo, "#,##0.####") & "   Pedido: " & Format(vlPedido, "#,##0.####"), MsgBoxStyle.Exclamation)
                                Else
                                    supSMsgBox("Cota de consumo da classe " & vlItem.dsClasse & " para o órgão " & vlItem.cdLocal & " - " & vlItem.dsLocal &
                                               " excedida no mês " & Format(vlItem.nrMes, "00") & "." & vbCrLf &
                                               "Cota: " & Format(vlItem.vlClasse, "#,##0.00") & "   Consumido: " & Format(vlItem.vlConsumido, "#,##0.00") &
                                               "   Saldo: " & Format(vlSaldo, "#,##0.00") & "   Pedido: " & Format(vlPedido, "#,##0.00"), MsgBoxStyle.Exclamation)
                                End If
                                Return False
                            End If
                        Next
                    ' "S" adds to the consumed counter just like "G", and only "E" subtracts. Any
                    ' other letter falls through, touching nothing, and returns True.
                    Case "G", "E", "S"
                        Dim vlSinal As Decimal = If(vlOperacao = "E", -1D, 1D)
                        For vlIndice As Integer = 0 To vlCotas.Count - 1
                            Dim vlItem As typControleCotas = vlCotas(vlIndice)
                            If vlItem.tpControle = "M" Then
                                ' The update targets vlAnoUsado, the year of the row actually
                                ' read, so it still hits the right row when the request's year is
                                ' 0.
                                supExecutaParametros("UPDATE CotasConsumo SET qtConsumido = COALESCE(qtConsumido, 0) + @p0 WHERE cdLocalReduzido = @p1 AND nrMes = @p2 AND nrAno = @p3 AND cdMaterial = @p4" &
                                                     " AND COALESCE(cdClasseReduzido, 0) = 0",
                                                     vlSinal * vlQuantidade, parCota.pcdLocalReduzido, parCota.pMes, vlAnoUsado, vlcdMaterial)
                                ' The in-memory copy is moved by the same amount, so that
                                ' parControle shows the consumed counter after the update.
                                vlItem.vlConsumido += vlSinal * vlQuantidade
                            Else
                                supExecutaParametros("UPDATE CotasConsumo SET vlConsumido = COALESCE(vlConsumido, 0) + @p0 WHERE cdLocalReduzido = @p1 AND nrMes = @p2 AND nrAno = @p3 AND cdClasseReduzido = @p4" &
                                                     " AND COALESCE(cdMaterial, 0) = 0",
                                                     vlSinal * vlValor, parCota.pcdLocalReduzido, parCota.pMes, vlAnoUsado, vlcdClasse)
                                vlItem.vlConsumido += vlSinal * vlValor
                            End If
                            ' The list holds copies of the structures, so the changed item must be
                            ' written back into the list.
                            vlCotas(vlIndice) = vlItem
                        Next
                End Select
                GuardaControle(parControle, vlCotas)
                Return True

            Catch ex As Exception
                ' Any exception inside the Try is reported in a message box and turned into False.
                supSMsgBox("Erro no controle das cotas de consumo:" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                Return False
            End Try
        End Function

        ''' <summary>As cotas examinadas, a partir do índice 1 (como as telas percorrem).</summary>
        Private Sub GuardaControle(ByRef parControle() As typControleCotas, ByVal parCotas As List(Of typControleCotas))
            ' The new quotas are appended after the current last index, and index 0 of a freshly
            ' created array stays empty. For example, Nothing plus 2 quotas gives an array of size
            ' 3 filled at 1 and 2. An existing array with upper bound 2 plus 3 quotas is filled at
            ' 3 to 5.
            Dim vlInicio As Integer = If(parControle Is Nothing, 0, UBound(parControle))
            If parControle Is Nothing Then ReDim parControle(0)
            ReDim Preserve parControle(vlInicio + parCotas.Count)
            For vlIndice As Integer = 0 To parCotas.Count - 1
                parControle(vlInicio + vlIndice + 1) = parCotas(vlIndice)
            Next
        End Sub

        Private Function CustoMedio(ByVal parcdAlmoxarifado As Integer, ByVal parcdMaterial As Integer) As Decimal
            ' With an almoxarifado, its own average cost from the saldo is used.
            If parcdAlmoxarifado <> 0 Then Return modCMLIB.funProcuravlCustoMedioSaldo(parcdAlmoxarifado, parcdMaterial)
            ' Sem almoxarifado: o custo médio do material no conjunto dos almoxarifados.
            Dim vlRecordset As DAORecordset = Nothing
            ' A failed query gives a cost of 0, which makes the value of the request 0.
            If Not supCreateRecordsetParametros("SELECT SUM(sldValor), SUM(sldQuantidade) FROM Saldo WHERE cdMaterial = @p0", vlRecordset, parcdMaterial) Then Return 0
            Dim vlCusto As Decimal = 0
            ' The total value is divided by the total quantity over all rows of the material. For
            ' example, 100 over 10 units plus 50 over 15 units gives 150 / 25 = 6. A zero total
            ' quantity or no row at all leaves the cost at 0.
            If Not vlRecordset.EOF AndAlso Decimal0(vlRecordset(1).Value) <> 0 Then vlCusto = Decimal0(vlRecordset(0).Value) / Decimal0(vlRecordset(1).Value)
            vlRecordset.Close()
            Return vlCusto
        End Function

        Private Function Decimal0(ByVal parValor As Object) As Decimal
            ' Null database fields count as 0. Other values go through Convert.ToDecimal, which
            ' throws on text that is not numeric.
            If parValor Is Nothing OrElse TypeOf parValor Is DBNull Then Return 0
            Return Convert.ToDecimal(parValor)
        End Function

    End Module

End Namespace
