' Recording of the opening and closing terms of the inventory's book, which frmTermoDiario's Grava
' button calls and the first commit's controller lacks: the terms and the page number go back to
' the inventory's ParametrosInventario row, where Form_Paint reads them.
Imports SULibrary
Imports SULibrary.modSUSQL
Imports [AS].Comum
Imports CM.Comum

Partial Public Class clrTermoDiario

    Public Sub sbbButtonBar_Grava()
        Try
            If Not supValidaCampo(mskNrPagina) Then Exit Sub
            If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then Exit Sub
            supBeginTrans()
            If supExecutaParametros("UPDATE ParametrosInventario SET dsTermoAbertura = @p0, dsTermoEncerramento = @p1, nrPagina = @p2 WHERE cdInventario = @p3",
                                    txtTermoAbertura.Text, txtTermoEncerramento.Text, CInt(Val(mskNrPagina.Text)), CInt(Val(glbcdInventario))) = 0 Then
                supExecutaParametros("INSERT INTO ParametrosInventario (cdInventario, dsTermoAbertura, dsTermoEncerramento, nrPagina) VALUES (@p0, @p1, @p2, @p3)",
                                     CInt(Val(glbcdInventario)), txtTermoAbertura.Text, txtTermoEncerramento.Text, CInt(Val(mskNrPagina.Text)))
            End If
            If Not supLogAtualizacao(sbbButtonBar.Menu, "ALT TERMO DIARIO-cdInventario:" & glbcdInventario & ";nrPagina:" & mskNrPagina.Text) Then
                supRollback()
                Exit Sub
            End If
            supCommitTrans()
            supFechaForm(Form)
        Catch ex As Exception
            supRollback()
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

End Class
