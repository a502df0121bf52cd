' Manages the empenho rows of a receipt note, keyed by almoxarifado, supplier, note number and
' series. subEmpCarregaMatriz fills a matrix list from ItemNotaEmpenho joined with Produto.
' subEmpCarregaGrid copies one material's rows into a separate grid list bound to an ISUGrid,
' whose Rows is kept equal to the list's Count and whose RowIndex is one-based. Cell edits are
' checked by the two subEmpVerifica routines, and subEmpGravaMaterial or subEmpTrataAlteracao
' writes the result back into the matrix. The table is rewritten by deleting the note's rows and
' inserting the matrix, and errors are shown as messages rather than thrown.
Imports CM.Comum
Imports [AS].Comum
Imports SULibrary.modSULIB
Imports SULibrary
Imports SULibrary.modSUSQL
Imports SUControls
Imports VBLibrary.VB6Methods
Imports System.Text
Imports Torravo.Comum.modLIBEST

Module modLIBEMP
    ''' <summary>
    ''' Shown in place of a number by funEmpRetornaDescricaoEmpenho when a material has two or more
    ''' rows; it has no slash, so it can never pass funEmpValidaNrEmpenho as a real number.
    ''' </summary>
    Public Const CONST_TEXTO_VARIOS_EMPENHOS As String = "Possui"
    ''' <summary>
    ''' Função para remover os registros da tabela ItemNotaEmpenho da nota
    ''' </summary>
    Public Function funEmpDelTabelaItemNotaEmpenho(ByVal parcdAlmoxarifado As String,
                                                ByVal parcdFornecedor As String,
                                                ByVal parNrNota As String,
                                                ByVal parNrSerie As String
                                                ) As Boolean
        Dim lclsSQL As New System.Text.StringBuilder

        ' Preset so that the Catch path, which never assigns the result, still returns False.
        funEmpDelTabelaItemNotaEmpenho = False

        Try

            lclsSQL.Clear()
            lclsSQL.AppendLine("DELETE FROM ItemNotaEmpenho")
            ' Almoxarifado and supplier codes are placed into the text as given, without
            ' fugAjustaCampoSQL, so they must already be valid SQL literals; note and series are
            ' quoted as character values.
            lclsSQL.AppendLine(" WHERE cdAlmoxarifado = {0}", parcdAlmoxarifado)
            lclsSQL.AppendLine("   AND cdFornecedor = {0}", parcdFornecedor)
            lclsSQL.AppendLine("   AND nrNota = {0}", fugAjustaCampoSQL(parNrNota, enuContainerDataType.Caractere, False))
            lclsSQL.AppendLine("   AND nrSerie = {0}", fugAjustaCampoSQL(parNrSerie, enuContainerDataType.Caractere, False))

            ' On failure supRollback is called before the message and False is returned.
            If Not supCreateRecordset(lclsSQL.ToString, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.trEXC, glbPlataforma) Then
                supRollback()
                supSMsgBox("Erro ao deletar registros de Empenho por material.", vbCritical)
                funEmpDelTabelaItemNotaEmpenho = False
                Exit Function
            End If

            funEmpDelTabelaItemNotaEmpenho = True

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Function
    ''' <summary>
    ''' Função para incluir nova linha no grid
    ''' </summary>
    Public Function funEmpIncluiNovaLinha(parListaEmpenhoMaterial As List(Of clsEmpenhoMaterial),
                                          partrgEmpenhoMaterial As SUControls.ISUGrid,
                                          ByVal parcdMaterial As Integer,
                                          ByVal pardsMaterial As String,
                                          ByVal parqtdeMaterial As Decimal
                                          ) As Boolean

        ' False also means that no row was added; subEmpCarregaGrid relies on this to stop before
        ' touching row 0.
        funEmpIncluiNovaLinha = False

        Try

            ' A new row is refused when the last row is still blank (quantity 0 and no number), or
            ' when the material's rows already sum to the full received quantity. For example, a
            ' total of 10 with rows of 6 and 4 sums to 10, so nothing is added. An empty list
            ' skips both checks.
            If parListaEmpenhoMaterial.Count > 0 Then
                If (parListaEmpenhoMaterial(parListaEmpenhoMaterial.Count - 1).qtdeEmpenho = 0 AndAlso String.IsNullOrWhiteSpace(parListaEmpenhoMaterial(parListaEmpenhoMaterial.Count - 1).nrEmpenho)) OrElse
                    funEmpRetornaQtdeMaterial(parcdMaterial, parListaEmpenhoMaterial) = parqtdeMaterial Then
                    Exit Function
                End If
            End If

            Dim lcls As New clsEmpenhoMaterial


            lcls.cdMaterial = parcdMaterial
            lcls.dsMaterial = pardsMaterial
            lcls.qtdeEmpenho = 0
            lcls.nrEmpenho = String.Empty

            ' The new row starts with quantity 0 and an empty number, which is exactly the state
            ' the guard above treats as unfinished.
            parListaEmpenhoMaterial.Add(lcls)

            ' The grid row count is kept equal to the list count, and Refresh(0) redraws the grid
            ' from the list.
            partrgEmpenhoMaterial.Rows = parListaEmpenhoMaterial.Count
            partrgEmpenhoMaterial.Refresh(0)

            funEmpIncluiNovaLinha = True

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Function


    ''' <summary>
    ''' Função para incluir registros na tabela Itemnotaempenho
    ''' </summary>
    Public Function funEmpIncTabelaItemNotaEmpenho(parEmpenhoMaterial As List(Of clsEmpenhoMaterial),
                                                   ByVal parcdAlmoxarifado As String,
                                                   ByVal parcdFornecedor As String,
                                                   ByVal parNrNota As String,
                                                   ByVal parNrSerie As String
                                                   ) As Boolean
        Dim lclsSQL As New System.Text.StringBuilder

        ' An empty list runs no SQL and returns True.
        funEmpIncTabelaItemNotaEmpenho = False

        Try

            ' One INSERT per matrix entry, each reusing the note key; this routine only inserts
            ' and never removes rows already stored for the note.
            For Each lclsEmpenho In parEmpenhoMaterial
                lclsSQL.Clear()
                lclsSQL.AppendLine("INSERT INTO ItemNotaEmpenho")
                lclsSQL.AppendLine("     ( cdAlmoxarifado")
                lclsSQL.AppendLine("     , cdFornecedor")
                lclsSQL.AppendLine("     , nrNota")
                lclsSQL.AppendLine("     , nrSerie")
                lclsSQL.AppendLine("     , cdMaterial")
                lclsSQL.AppendLine("     , nrEmpenho")
                lclsSQL.AppendLine("     , qtdeEmpenho)")
                lclsSQL.AppendLine(" VALUES")
                lclsSQL.AppendLine("     ( {0}", parcdAlmoxarifado)
                lclsSQL.AppendLine("     , {0}", parcdFornecedor)
                lclsSQL.AppendLine("     , {0}", fugAjustaCampoSQL(parNrNota, enuContainerDataType.Caractere, False))
                lclsSQL.AppendLine("     , {0}", fugAjustaCampoSQL(parNrSerie, enuContainerDataType.Caractere, False))
                lclsSQL.AppendLine("     , {0}", lclsEmpenho.cdMaterial)
                lclsSQL.AppendLine("     , {0}", fugAjustaCampoSQL(lclsEmpenho.nrEmpenho, enuContainerDataType.Caractere, False))
                ' The quantity is formatted with the display mask of glbMascaraQtdeMaterial
                ' through Format6, then turned into a decimal literal by fugAjustaCampoSQL.
                lclsSQL.AppendLine("     , {0})", fugAjustaCampoSQL(Format6(lclsEmpenho.qtdeEmpenho, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0), enuContainerDataType.Decimal, False))

                ' A failing row stops the loop: supRollback is called and False is returned, and
                ' the later entries are not inserted.
                If Not supCreateRecordset(lclsSQL.ToString, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.trEXC, glbPlataforma) Then
                    supRollback()
                    supSMsgBox("Erro ao deletar registros de Empenho por material.", vbCritical)
                    Exit Function
                End If
            Next

            funEmpIncTabelaItemNotaEmpenho = True

        Catch
            ' Exceptions here also call supRollback, which the delete routine's Catch does not do.
            supRollback()
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Function
    ''' <summary>
    ''' Summarizes a material's matrix rows for display: an empty string for none, the row's number
    ''' for one, and CONST_TEXTO_VARIOS_EMPENHOS for two or more. The String code is compared with
    ''' the Integer cdMaterial by implicit conversion. On an exception the message is shown and
    ''' Nothing is returned.
    ''' </summary>
    Public Function funEmpRetornaDescricaoEmpenho(ByVal parcdMaterial As String,
                                                   ByVal parqtdeMaterial As Decimal,
                                                   parEmpenhoMaterial As List(Of clsEmpenhoMaterial)) As String
        Try
            Dim larrEmpenho As List(Of clsEmpenhoMaterial) = (From x In parEmpenhoMaterial Where x.cdMaterial = parcdMaterial).ToList

            If larrEmpenho.Count = 0 Then
                Return String.Empty
            ElseIf larrEmpenho.Count = 1 Then
                Return larrEmpenho(0).nrEmpenho
            Else
                Return CONST_TEXTO_VARIOS_EMPENHOS
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    ''' <summary>
    ''' Sums qtdeEmpenho over the rows of the given material; funEmpIncluiNovaLinha compares this
    ''' sum with the received quantity. If the call throws, the preset Zero is returned.
    ''' </summary>
    Public Function funEmpRetornaQtdeMaterial(ByVal parcdMaterial As Integer, parEmpenhoMaterial As List(Of clsEmpenhoMaterial)) As Decimal

        funEmpRetornaQtdeMaterial = Decimal.Zero

        Try
            funEmpRetornaQtdeMaterial = parEmpenhoMaterial.SumWhere(Function(x) x.cdMaterial = parcdMaterial, Function(x) x.qtdeEmpenho)

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Function


    ''' <summary>
    ''' Função para carregar o grid com o histórico de empenhos por material
    ''' </summary>
    Public Sub subEmpCarregaGrid(ByVal parcdMaterial As Integer, ByVal pardsMaterial As String,
                                 ByVal parqtdeMaterial As Decimal,
                                 ByVal partrgEmpenhoMaterial As ISUGrid,
                                 ByVal parEmpenhoMaterial As List(Of clsEmpenhoMaterial),
                                 ByVal parListaEmpenhoMaterial As List(Of clsEmpenhoMaterial))

        Try

            ' The caller's grid list is reused, so it is emptied first. Its rows are new objects,
            ' so grid edits do not reach the matrix until subEmpGravaMaterial copies them back.
            parListaEmpenhoMaterial.Clear()

            Dim larrEmpenhoMaterial As List(Of clsEmpenhoMaterial) = (From x In parEmpenhoMaterial Where x.cdMaterial = parcdMaterial).ToList

            For Each lclsEmpenho In larrEmpenhoMaterial
                Dim lcls As New clsEmpenhoMaterial

                lcls.cdMaterial = lclsEmpenho.cdMaterial
                lcls.dsMaterial = lclsEmpenho.dsMaterial
                ' Quantities are formatted with the display mask, the same way the validation
                ' routine stores typed values.
                lcls.qtdeEmpenho = Format6(lclsEmpenho.qtdeEmpenho, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)
                lcls.nrEmpenho = lclsEmpenho.nrEmpenho

                parListaEmpenhoMaterial.Add(lcls)
            Next

            ' When there are no saved rows, a blank row is added (an empty list passes the guard
            ' in funEmpIncluiNovaLinha) and prefilled with the whole received quantity. For
            ' example, a total of 5 gives one row with quantity 5 and no number.
            If parListaEmpenhoMaterial.Count = 0 Then
                If Not funEmpIncluiNovaLinha(parListaEmpenhoMaterial, partrgEmpenhoMaterial, parcdMaterial, pardsMaterial, parqtdeMaterial) Then
                    Exit Sub
                End If

                parListaEmpenhoMaterial(0).qtdeEmpenho = Format6(parqtdeMaterial, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)
            End If

            partrgEmpenhoMaterial.Rows = parListaEmpenhoMaterial.Count
            partrgEmpenhoMaterial.Refresh(0)

            ' Because RowIndex is one-based, Count selects the last row; supVoltaCampo is then
            ' called and column 3 is selected.
            partrgEmpenhoMaterial.RowIndex = parListaEmpenhoMaterial.Count
            supVoltaCampo(partrgEmpenhoMaterial)
            partrgEmpenhoMaterial.ColumnIndex = 3

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Replaces the ByRef matrix with a new list of the note's ItemNotaEmpenho rows, inner-joined
    ''' to Produto for the description, so rows whose material is missing from Produto are left out.
    ''' The selected column names match the clsEmpenhoMaterial properties that supEnumeraSQL fills.
    ''' If the query throws, the assignment is skipped and the caller's list stays as it was.
    ''' </summary>
    Public Sub subEmpCarregaMatriz(ByRef parEmpenhoMaterial As List(Of clsEmpenhoMaterial),
                                   ByVal parcdAlmoxarifado As String,
                                   ByVal parcdFornecedor As String,
                                   ByVal parNrNota As String,
                                   ByVal parNrSerie As String)

        Dim lclsSQL As New System.Text.StringBuilder

        Try

            lclsSQL.Clear()
            lclsSQL.AppendLine("SELECT I.cdMaterial")
            lclsSQL.AppendLine("     , P.dsMaterial")
            lclsSQL.AppendLine("     , I.nrEmpenho")
            lclsSQL.AppendLine("     , I.qtdeEmpenho")
            lclsSQL.AppendLine("  FROM ItemNotaEmpenho I")
            lclsSQL.AppendLine(" INNER JOIN Produto P")
            lclsSQL.AppendLine("    ON P.cdMaterial = I.cdMaterial")
            lclsSQL.AppendLine(" WHERE I.cdAlmoxarifado = {0}", parcdAlmoxarifado)
            lclsSQL.AppendLine("   AND I.cdFornecedor = {0}", parcdFornecedor)
            lclsSQL.AppendLine("   AND I.nrNota = {0}", fugAjustaCampoSQL(parNrNota, enuContainerDataType.Caractere, False))
            lclsSQL.AppendLine("   AND I.nrSerie = {0}", fugAjustaCampoSQL(parNrSerie, enuContainerDataType.Caractere, False))
            parEmpenhoMaterial = supEnumeraSQL(Of clsEmpenhoMaterial)(lclsSQL.ToString, 0, glbDataBaseODBC).ToList

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Removes every matrix row of the material; the String code is compared with the Integer
    ''' cdMaterial by implicit conversion.
    ''' </summary>
    Public Sub subEmpDeletaMaterial(parcdMaterial As String, parEmpenhoMaterial As List(Of clsEmpenhoMaterial))
        Try
            parEmpenhoMaterial.RemoveWhere(Function(x) x.cdMaterial = parcdMaterial)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub subEmpExcluiLinha(ByVal parListaEmpenhosMaterial As List(Of clsEmpenhoMaterial), ByVal partrgEmpenhoMaterial As ISUGrid)
        Try
            ' RowIndex is one-based, and 0 means no row is selected, in which case nothing is
            ' removed.
            If partrgEmpenhoMaterial.RowIndex > 0 Then
                parListaEmpenhosMaterial.RemoveAt(partrgEmpenhoMaterial.RowIndex - 1)

                partrgEmpenhoMaterial.Rows = parListaEmpenhosMaterial.Count
                partrgEmpenhoMaterial.Refresh(0)
            End If
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Writes one material's grid list back into the matrix, replacing that material's previous
    ''' rows, and returns through parnrEmpenho the summary text from funEmpRetornaDescricaoEmpenho.
    ''' </summary>
    Public Sub subEmpGravaMaterial(ByVal parcdMaterial As Integer,
                                   ByVal parqtdeMaterial As Decimal,
                                   ByRef parnrEmpenho As String,
                                   ByRef parEmpenhoMaterial As List(Of clsEmpenhoMaterial),
                                   ByVal parListaEmpenhoMaterial As List(Of clsEmpenhoMaterial))

        Try

            subEmpDeletaMaterial(parcdMaterial, parEmpenhoMaterial)

            If parListaEmpenhoMaterial.Count > 0 Then

                For i As Short = 0 To parListaEmpenhoMaterial.Count - 1
                    ' Only rows with both a nonzero quantity and a nonblank number are kept; blank
                    ' or half-filled rows are dropped without a message. For example, rows (3, a
                    ' number), (0, empty) and (2, another number) add two entries.
                    If parListaEmpenhoMaterial(i).qtdeEmpenho <> 0 And Not String.IsNullOrWhiteSpace(parListaEmpenhoMaterial(i).nrEmpenho) Then

                        Dim lcls As New clsEmpenhoMaterial

                        lcls.cdMaterial = parListaEmpenhoMaterial(i).cdMaterial
                        lcls.dsMaterial = parListaEmpenhoMaterial(i).dsMaterial
                        lcls.qtdeEmpenho = parListaEmpenhoMaterial(i).qtdeEmpenho
                        lcls.nrEmpenho = parListaEmpenhoMaterial(i).nrEmpenho

                        parEmpenhoMaterial.Add(lcls)

                        parnrEmpenho = parListaEmpenhoMaterial(i).nrEmpenho
                    End If
                Next

            End If

            ' The final value is the summary: with the two entries of the example above it becomes
            ' CONST_TEXTO_VARIOS_EMPENHOS, and with no entries it is an empty string.
            parnrEmpenho = funEmpRetornaDescricaoEmpenho(parcdMaterial, parqtdeMaterial, parEmpenhoMaterial)

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub
    ''' <summary>
    ''' Replaces all matrix rows of the material with a single row holding the given number and
    ''' quantity; a blank number leaves the matrix unchanged. The quantity arrives as a String and
    ''' is converted to Decimal on assignment.
    ''' </summary>
    Public Sub subEmpTrataAlteracao(ByVal parcdMaterial As String,
                                    ByVal pardsMaterial As String,
                                    ByVal parqtdeMaterial As String,
                                    ByVal parnrEmpenho As String,
                                    ByVal parEmpenhoMaterial As List(Of clsEmpenhoMaterial))

        Try

            If Not String.IsNullOrWhiteSpace(parnrEmpenho) Then

                subEmpDeletaMaterial(parcdMaterial, parEmpenhoMaterial)

                Dim lcls As New clsEmpenhoMaterial

                lcls.cdMaterial = parcdMaterial
                lcls.dsMaterial = pardsMaterial
                lcls.nrEmpenho = parnrEmpenho
                lcls.qtdeEmpenho = parqtdeMaterial

                parEmpenhoMaterial.Add(lcls)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub subEmpVerificaEmpenhoDigitado(ByVal parListaEmpenhoMaterial As List(Of clsEmpenhoMaterial),
                                             ByVal parValue As String,
                                             pardtMovimento As Date,
                                             ByVal parLinha As Integer
                                             )
        Try

            ' parLinha is the one-based grid row being edited; every other row is checked for the
            ' same number, and a match rejects the entry.
            For i As Short = 0 To parListaEmpenhoMaterial.Count - 1
                If parLinha - 1 <> i Then
                    If parListaEmpenhoMaterial(i).nrEmpenho = parValue Then
                        supSMsgBox("Empenho já digitado.", vbExclamation)
                        ' Shift+Tab is sent to move focus back to the cell just left so the user
                        ' edits it again; the list is not changed.
                        SendKeys("+{Tab}", False)
                        Exit Sub
                    End If
                End If
            Next

            ' A unique value is stored only if it also passes the format check, which shows its
            ' own message when it fails.
            If Not funEmpValidaNrEmpenho(parValue) Then
                SendKeys("+{Tab}", False)
            Else
                parListaEmpenhoMaterial(parLinha - 1).nrEmpenho = parValue
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub

    ''' <summary>
    ''' Valida o número de empenho no formato NNNNNN/AAAA,
    ''' onde N é o número do empenho e A o ano do empenho.
    ''' Se for inválido, emite uma mensagem.
    ''' </summary>
    Public Function funEmpValidaNrEmpenho(ByVal parNrEmpenho As String, Optional ByVal parMensagemAdicional As String = "") As Boolean
        Dim lintAno As Integer = 0

        funEmpValidaNrEmpenho = False

        Try

            ' The year is the text after the first slash; unparsable text becomes 0 through
            ' TryParseInteger's default, which then fails the range test.
            If parNrEmpenho.IndexOf("/") > -1 Then
                lintAno = TryParseInteger(parNrEmpenho.Substring(parNrEmpenho.IndexOf("/") + 1), 0)
            End If

            ' The value needs at least 4 characters, a slash, and a year from 1900 to 2500; the
            ' part before the slash is not examined. For example, "123/2021" passes, while
            ' "123/21" fails because the year is 21. A Nothing input throws at IndexOf, shows the
            ' error and returns False.
            If parNrEmpenho.Length < 4 Or parNrEmpenho.IndexOf("/") = -1 Or lintAno < 1900 Or lintAno > 2500 Then
                supSMsgBox(String.Format("Número de empenho inválido.{0}Deverá ser utilizado NNNNNN/AAAA, onde{0}N=Número do Empenho e{0}A=Ano do Empenho.{1}", Environment.NewLine, parMensagemAdicional), vbExclamation)
                Exit Function
            End If

            funEmpValidaNrEmpenho = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    Public Sub subEmpVerificaQtdeDigitada(ByVal parListaEmpenhoMaterial As List(Of clsEmpenhoMaterial),
                                          ByVal Value As String,
                                          ByVal parLinha As Integer,
                                          parQtdeTotal As Decimal
                                          )
        Try

            ' Non-numeric text is refused, and Shift+Tab is sent back to the cell as in
            ' subEmpVerificaEmpenhoDigitado.
            If Not IsNumeric6(Value) Then
                supSMsgBox("Valor não numérico.", vbExclamation)
                SendKeys("+{Tab}", False)
                Exit Sub
            End If

            Dim qtdeSoma As Decimal

            ' The total is recomputed with the typed value in place of the edited row (parLinha is
            ' one-based). For example, with 10 received and rows of 4 and 3, typing 7 in row 2
            ' gives 11 and is refused; typing 6 gives 10 and is accepted, since only a sum above
            ' the total fails.
            For i As Short = 0 To parListaEmpenhoMaterial.Count - 1
                If i = parLinha - 1 Then
                    qtdeSoma = qtdeSoma + TryParseDecimal(Value, 0)
                Else
                    qtdeSoma = qtdeSoma + parListaEmpenhoMaterial(i).qtdeEmpenho
                End If
            Next

            If qtdeSoma > parQtdeTotal Then
                supSMsgBox("A soma das quantidades ficará maior que a quantidade recebida.", vbExclamation)
                SendKeys("+{Tab}", False)
                Exit Sub
            End If

            ' The value is stored through Format6 with the display mask, matching how
            ' subEmpCarregaGrid formats quantities.
            parListaEmpenhoMaterial(parLinha - 1).qtdeEmpenho = Format6(Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
End Module
