' Members of clrConsultaBalanceteDB that frmConsultaBalanceteDB calls and the first commit lacks:
' Self (CriaAssociaControlador returns `.Self` from its With block) and the Exclui button, which
' removes the marked stored balance sheets (table Arquivos) and then their grid rows.
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL

Partial Class clrConsultaBalanceteDB

    Public ReadOnly Property Self As clrConsultaBalanceteDB
        Get
            Return Me
        End Get
    End Property

    Sub sbbButtonBar_Exclui()
        Try
            If Not ExisteDocumentoSelecionado() Then
                supSMsgBox("Nenhum arquivo assinalado.", vbExclamation)
                Exit Sub
            End If
            If supSMsgBox("Confirma a exclusão dos arquivos assinalados?", vbYesNo + vbQuestion) <> vbYes Then Exit Sub

            supBeginTrans()
            For varCont As Integer = 1 To UBound(glfArrayArquivo)
                If glfArrayArquivo(varCont).nmArquivo <> "" And glfArrayArquivo(varCont).assinalado = 2 Then
                    supExecutaParametros("DELETE FROM Arquivos WHERE nrSequencia = @p0", glfArrayArquivo(varCont).nrSequencia)
                End If
            Next
            supCommitTrans()

            ExcluiLinhasSelecionadas()
        Catch ex As Exception
            supRollback()
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

End Class
