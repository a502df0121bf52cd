Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The reference month of Suporte\Limpeza de Movimentação (clrLimpeza.mskDataReferencia_Leave,
''' mask "00/0000"): an incomplete month is refused with M0006; a whole month sets the cut-off date
''' to its last day and enables Grava.
''' </summary>
Public Class LimpezaRegrasTests

    <Fact>
    Public Sub TheReferenceMonthIsRefusedWhenIncompleteAndSetsTheCutOffWhenWhole()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Using locMensagens As New Mensagens()
                                 Dim locMdi = Torravo.CM.My.MyProject.Forms.mdiPrincipal
                                 Programa.NaTelaModal(Of Torravo.CM.frmLimpeza)(
                                     Sub() locMdi.mnuLimpeza.PerformClick(),
                                     Sub(locTela)
                                         Telas.Digita(locTela, "mskDataReferencia", "01/20", "sbbButtonBar")
                                         Assert.Equal({"M0006 - Data inválida!"}, locMensagens.Textos)
                                         Assert.Equal("", locTela.mskdtMovimento.Text)

                                         locMensagens.Textos.Clear()
                                         Telas.Digita(locTela, "mskDataReferencia", "02/2024", "sbbButtonBar")
                                         Assert.Empty(locMensagens.Textos)
                                         Assert.Equal("29/02/2024", locTela.mskdtMovimento.Text)
                                         Assert.True(locTela.sbbButtonBar.Buttons("Grava").Enabled)
                                     End Sub)
                             End Using
                         End Sub)
    End Sub

End Class
