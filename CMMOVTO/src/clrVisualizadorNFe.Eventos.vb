' Load and first paint of the NF-e/NFS-e viewer, which frmVisualizadorNFe calls and the first
' commit's controller lacks: the caller (clrGerenciaNFE.subVisualizar) sets the kind of view and
' the document's keys before it shows the form, and the load shows that document.
Imports SULibrary
Imports SULibrary.modSULIB
Imports [AS].Comum.modXLIB

Partial Public Class clrVisualizadorNFe

    Public Sub Form_Load()
        Try
            glfPrimeiraVez = True
            supAtribuiPermissaoBotoes(Form)
            supCentralizaForm(Form)
            Select Case TipoVisualizacaoNFe
                Case enuTipoVisualizacaoNFe.NFe
                    subCarregaNFe(NrNFe, TpNFe)
                Case enuTipoVisualizacaoNFe.NFeTemp
                    subCarregaNFeTemp(NrNFe, TpNFe, NmTabelaNFe, NmTabelaNFeItens, NmTabelaNFeCriticas)
                Case enuTipoVisualizacaoNFe.NFSe
                    subCarregaNFSe(NrNFSe, NrCpfCnpjPrestador, TpNFSe)
                Case enuTipoVisualizacaoNFe.NFSeTemp
                    subCarregaNFSeTemp(NrNFSe, NrCpfCnpjPrestador, TpNFSe, NmTabelaNFSe, NmTabelaNFSeCriticas)
            End Select
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub Form_Paint()
        If glfPrimeiraVez Then
            glfPrimeiraVez = False
            tabDadosNota.Tab = 0
        End If
    End Sub

End Class
