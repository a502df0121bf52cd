Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The reference month of Suporte\Limpeza de Movimentação (clrLimpeza.mskDataReferencia_Leave,
''' mask "00/0000"): an incomplete month is refused with M0006; a whole month sets the cut-off date
''' to its last day and enables Grava.
''' </summary>
Public Class LimpezaRegrasTests

    Private Shared Sub Digita(parTela As Form, parCampo As Control, parTexto As String, parProximo As Control)
        parTela.ActiveControl = parCampo
        parCampo.Text = parTexto
        parTela.ActiveControl = parProximo
        Programa.ProcessaEventos()
    End Sub

    <Fact>
    Public Sub TheReferenceMonthIsRefusedWhenIncompleteAndSetsTheCutOffWhenWhole()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Using locMensagens As New Mensagens()
                                 Dim locMdi = Torravo.CM.My.MyProject.Forms.mdiPrincipal
                                 Programa.NaTelaModal(Of Torravo.CM.frmLimpeza)(
                                     Sub() locMdi.mnuLimpeza.PerformClick(),
                                     Sub(locTela)
                                         Digita(locTela, locTela.mskDataReferencia, "01/20", locTela.sbbButtonBar)
                                         Assert.Equal({"M0006 - Data inválida!"}, locMensagens.Textos)
                                         Assert.Equal("", locTela.mskdtMovimento.Text)

                                         locMensagens.Textos.Clear()
                                         Digita(locTela, locTela.mskDataReferencia, "02/2024", locTela.sbbButtonBar)
                                         Assert.Empty(locMensagens.Textos)
                                         Assert.Equal("29/02/2024", locTela.mskdtMovimento.Text)
                                         Assert.True(locTela.sbbButtonBar.Buttons("Grava").Enabled)
                                     End Sub)
                             End Using
                         End Sub)
    End Sub

End Class
