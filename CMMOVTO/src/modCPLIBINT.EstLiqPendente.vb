' Checks whether any item of a purchase note still has a settled commitment that must be reversed
' first, before the note can be returned or reversed. For each material it looks up settlement
' rows in the stock database. It then checks each row against the movement database for a matching
' status row that is not yet carried out. Every commitment found is added to a warning message. If
' any is found, the message is shown and the result is False.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports CM.Data.SQL
Imports CM.TEF
Imports CM.Reinf
Imports VBLibrary
Imports CM.Oracle
Imports SULibrary

Partial Module modCPLIBINT


    Public Function funVerificaEstLiqPendente(ByRef parMaterial() As Global.CM.Comum.typMaterialRequisicao, ByVal parcdAlmoxarifado As Short, ByVal parcdFornecedor As Integer, ByVal parAnoMovimento As Short, ByVal parTpMovto As Short, Optional ByVal parNrDocumento As String = "", Optional ByVal parNrSerie As String = "") As Boolean

        Dim tmRst As DAORecordset
        Dim tmRstEmp As DAORecordset
        Dim tmSQL As String
        Dim tmMsg As String
        tmMsg = ""
        ' False is the default, so every early exit reports that the operation may not go ahead.
        funVerificaEstLiqPendente = False
        On Error GoTo funVerificaEstLiqPendente_Error
        'Abre o banco de dados da CP
        If funAbreBancoDadosCP("GARTATOR", parAnoMovimento) Then
            Dim tmValida As Boolean

            tmValida = False
            ' Type 4 gets the return wording and any other type gets the reversal wording; both
            ' ask the user to reverse the settlement in the CP system first.
            If parTpMovto = 4 Then
                tmMsg = "Para efetuar a devolução de uma nota de compra que teve o seu empenho liquidado, é necessário efetuar o estorno da liquidação do empenho no " & modCP.callCPNO & " antes de executar o procedimento de devolução da nota."
            Else
                tmMsg = "Para efetuar o estorno de uma nota de compra que teve o seu empenho liquidado, é necessário efetuar o estorno da liquidação do empenho no " & modCP.callCPNO & " antes de executar o procedimento de estorno da nota."
            End If
            tmMsg = tmMsg & vbCrLf & vbCrLf & "Empenho(s):" & vbCrLf
            'BUSCAR POR NOTA/SERIE NA MOVTO, SE NADA RETORNAR INSERE OS VALORES DO PARAMETRO
            'PARA PODER BUSCAR A VERSÃO E NÃO CONDICIONAR  AO PARÂMETRO DE VERSÃO, JÁ OBTIDO DO VB-ADM

            For i As Short = 1 To UBound(parMaterial)
                ' Items without their own document take the note and series from the optional
                ' parameters; the array is ByRef, so the caller sees these values.
                If parMaterial(i).nrDocumento = "" Then
                    parMaterial(i).nrDocumento = parNrDocumento
                    parMaterial(i).nrSerie = parNrSerie
                End If

                ' Picks settlement rows of operation 7 for this item, with no return value and
                ' inConferencia 0, whose entry also has a row with inConferencia 1 and an
                ' unchecked row with a positive return value.
                tmSQL = "SELECT MOVIMENTOLIQUIDACAOEMP.*"
                tmSQL = tmSQL & " FROM Movimento MOVMAT"
                tmSQL = tmSQL & " INNER JOIN MOVIMENTOLIQUIDACAOEMP"
                tmSQL = tmSQL & "    ON MOVIMENTOLIQUIDACAOEMP.nrLancamento = MOVMAT.NrLancamento"
                tmSQL = tmSQL & "    AND MOVIMENTOLIQUIDACAOEMP.VlDevolucao = 0"
                tmSQL = tmSQL & " WHERE MOVMAT.cdAlmoxarifado = " & parcdAlmoxarifado
                tmSQL = tmSQL & "   AND MOVMAT.cdOperacao = 7"
                tmSQL = tmSQL & "   AND MOVMAT.NrNota = " & Chr(34) & supDuplicaAspas(parMaterial(i).nrDocumento) & Chr(34)
                tmSQL = tmSQL & "   AND MOVMAT.NrSerie = " & Chr(34) & supDuplicaAspas(parMaterial(i).nrSerie) & Chr(34)
                tmSQL = tmSQL & "   AND MOVMAT.cdMaterial = " & parMaterial(i).cdMaterial
                tmSQL = tmSQL & "   AND MOVMAT.cdFornecedor = " & parcdFornecedor
                tmSQL = tmSQL & "   AND inConferencia = 0"
                tmSQL = tmSQL & "   AND EXISTS (SELECT *"
                tmSQL = tmSQL & "               FROM MOVIMENTOLIQUIDACAOEMP ME"
                tmSQL = tmSQL & "               WHERE nrLancamento = MOVIMENTOLIQUIDACAOEMP.nrLancamento"
                tmSQL = tmSQL & "               AND inConferencia = 1)"
                tmSQL = tmSQL & "  AND EXISTS (SELECT *"
                tmSQL = tmSQL & "              FROM MOVIMENTOLIQUIDACAOEMP ME"
                tmSQL = tmSQL & "              WHERE nrLancamento = MOVIMENTOLIQUIDACAOEMP.nrLancamento"
                tmSQL = tmSQL & "              AND inConferencia = 0"
                tmSQL = tmSQL & "              AND VLDEVOLUCAO > 0)"

                ' A True result from supCreateRecordset is treated as a failure and ends the
                ' function with False.
                If supCreateRecordset(tmSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.SDB_SNAPSHOT, glbPlataforma, tmRst) Then Exit Function
                If Not tmRst.EOF Then
                    Do While Not tmRst.EOF

                        tmSQL = " SELECT * FROM MOVIMENTOINTEGRACAOSTATUS M"
                        ' The exercise year comes from the settlement's movement date, and the
                        ' issue year from the last four characters of the commitment number.
                        tmSQL = tmSQL & " Where cdUnidadeGestora = " & tmRst.Fields("cdUnidadeGestora").Value
                        tmSQL = tmSQL & " AND dtExercicio =  " & VB.Year(tmRst.Fields("dtMovimento").Value)
                        tmSQL = tmSQL & " AND dtAnoEmissao = " & VB.Right(tmRst.Fields("nrEmpenho").Value, 4)
                        ' The part of nrEmpenho before the slash gets a prefix from String6 of "0"
                        ' repeated six minus its length; for "123/…" the slash is at 4, so three
                        ' zeros give "000123".
                        tmSQL = tmSQL & " AND nrEmpenho = '" & String6(6 - (InStr(1, tmRst.Fields("nrEmpenho").Value, "/") - 1), "0") & Mid(tmRst.Fields("nrEmpenho").Value, 1, InStr(1, tmRst.Fields("nrEmpenho").Value, "/") - 1) & "'"
                        tmSQL = tmSQL & " AND idMovimentoEfetivado = 0"
                        tmSQL = tmSQL & " and cdTipoMovimento = 444"
                        If supCreateRecordset(tmSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, TipoRecordset.SDB_SNAPSHOT, glbPlataforma, tmRstEmp) Then Exit Function
                        ' A status row of type 444 that is not carried out means the settlement is
                        ' still pending, so the commitment is listed.
                        If Not tmRstEmp.EOF Then
                            tmMsg = tmMsg & " " & tmRst.Fields("nrEmpenho").Value & ","
                            tmValida = True
                        End If
                        tmRstEmp.Close()
                        tmRst.MoveNext()
                    Loop
                End If
                tmRst.Close()
            Next
            If tmValida Then
                ' Each commitment ends with a comma, so the last character is dropped before the
                ' message is shown.
                tmMsg = Left(tmMsg, Len(tmMsg) - 1)
                Call supSMsgBox(tmMsg, vbExclamation)
                Exit Function
            End If
        Else
            Exit Function
        End If
        ' True is reached only when the database opened and no item had a pending commitment.
        funVerificaEstLiqPendente = True
        Exit Function


funVerificaEstLiqPendente_Error:
        ' Any runtime error shows a translated message and leaves the result False.
        Call supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)


    End Function


End Module
