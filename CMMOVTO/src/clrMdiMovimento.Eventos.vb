' Menu entry Movimentos > Gerenciamento de NF-e/NFS-e (mnuGerNF), which mdiPrincipal calls and the
' first commit's menu controller lacks; it opens its screen as the other entries open theirs.
Imports SULibrary.modSULIB
Imports SULibrary.modSUFORMS
Imports [AS].Comum.modXLIB
Imports SUControls

Partial Public Class clrMdiMovimento

    Public Sub mnuGerNF_Click()
        Try
            If funTrataMenu(mnuMenu) = False Then Exit Sub
            supAbreForm(mnuMenu, Sub() frmGerenciaNFE.Show(0, Nothing))
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

End Class
