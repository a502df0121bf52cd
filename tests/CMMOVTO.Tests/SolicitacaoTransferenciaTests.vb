Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Movimentações\Transferências\Solicitação de Transferência (frmSolicitaTransferencia,
''' clrSolicitaTransferencia): a storeroom asks another for two materials typed into the grid; the
''' request is recorded as movements of operation 14 of the requesting storeroom.
''' </summary>
Public Class SolicitacaoTransferenciaTests

    ''' <summary>Opens Solicitação de Transferência and types a new request's header, of parSolicitante to parSolicitado, up to its grid.</summary>
    Private Shared Function AbreSolicitacao(parSolicitante As Integer, parSolicitado As Integer) As Torravo.CM.frmSolicitaTransferencia
        ' The menu entry name must open this exact form, because the DirectCast throws
        ' InvalidCastException if Telas.Abre returns a different form type.
        Dim locTela = DirectCast(Telas.Abre("mnuSolicitaTransf"), Torravo.CM.frmSolicitaTransferencia)
        ' The fields go as control and text pairs, typed in this order. The request number is left
        ' empty for a new request. The list ends with the grid alone, with no text, so typing
        ' stops there.
        Cadastros.Preenche(locTela, locTela.mskSolicitante, CStr(parSolicitante),
                           locTela.mskDtSolicitacao, Today.ToString("dd/MM/yyyy"), locTela.mskNrSolicitacao, "",
                           locTela.mskSolicitado, CStr(parSolicitado), locTela.trgMaterial)
        Return locTela
    End Function

    <Fact>
    Public Sub RecordsARequestForTwoMaterials()
        Programa.ComCadastros(Sub(locCadastros)
                                  Dim locSolicitante As Integer = locCadastros.Almoxarifado()
                                  Dim locSolicitado As Integer = locCadastros.Almoxarifado()
                                  ' The materials get their balance in the requested storeroom,
                                  ' not the requesting one. Each {quantity, unit value} pair makes
                                  ' one material holding 10 at 2.5.
                                  Dim locMateriais = locCadastros.Materiais(locSolicitado, {10D, 2.5D}, {10D, 2.5D})

                                  ' Mensagens gathers every message text into Textos, and No is
                                  ' the reply for questions. That reply answers the print question
                                  ' checked after recording.
                                  Using locMensagens As New Mensagens(DialogResult.No)
                                      Dim locTela = AbreSolicitacao(locSolicitante, locSolicitado)
                                      Dim locGrade = Telas.Grade(locTela, "trgMaterial")
                                      ' Each pass inserts a row, types the material code in column
                                      ' 1 and the quantity i + 2 in column 4. Row 1 therefore asks
                                      ' for 3 and row 2 for 4, which are the qtdeRequisitada
                                      ' values checked below.
                                      For i As Integer = 1 To 2
                                          Telas.Tecla(locGrade, Keys.Insert)
                                          ' Grid rows count from 1 and locMateriais from 0, hence
                                          ' i - 1.
                                          Telas.DigitaCelula(locGrade, i, 1, CStr(locMateriais(i - 1)))
                                          Telas.DigitaCelula(locGrade, i, 4, CStr(i + 2))
                                      Next
                                      Telas.Clica(locTela, "Grava")
                                      ' The requesting storeroom is new, so its first request is
                                      ' numbered 1, a slash, then the current year.
                                      Dim locNumero As String = "1/" & Today.Year
                                      ' The recording message comes first and the print question
                                      ' second; the comparison is exact and in order.
                                      Assert.Equal({"Solicitação de transferência gravada sob número " & locNumero, "Deseja imprimir a Solicitação de Transferência?"}, locMensagens.Textos)
                                      locTela.Close()

                                      ' Each row is its columns joined by "|". The movements are
                                      ' filed under the requesting storeroom, with the request
                                      ' number as nrDocumento and the requested storeroom as
                                      ' destination. Rows are sorted by cdMaterial, so this
                                      ' expectation needs locMateriais(0) to have the lower code.
                                      Assert.Equal({locMateriais(0) & "|" & locNumero & "|3|" & locSolicitado, locMateriais(1) & "|" & locNumero & "|4|" & locSolicitado},
                                                   Cadastros.Linhas("SELECT cdMaterial, nrDocumento, qtdeRequisitada, cdAlmoxarifadoDestino FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdOperacao = 14 ORDER BY cdMaterial", locSolicitante))
                                  End Using
                              End Sub)
    End Sub

    ''' <summary>After a request numbered 1 of this year, the next number built for the same requesting storeroom is 2 of this year.</summary>
    <Fact>
    Public Sub BuildsTheNextRequestNumberAfterTheLastOne()
        Programa.ComCadastros(Sub(locCadastros)
                                  Dim locSolicitante As Integer = locCadastros.Almoxarifado()
                                  Dim locSolicitado As Integer = locCadastros.Almoxarifado()
                                  ' Only one material is needed here, so just the first code of
                                  ' the returned list is kept.
                                  Dim locMaterial As Integer = locCadastros.Materiais(locSolicitado, {10D, 2.5D})(0)

                                  Using locMensagens As New Mensagens(DialogResult.No)
                                      Dim locTela = AbreSolicitacao(locSolicitante, locSolicitado)
                                      Dim locGrade = Telas.Grade(locTela, "trgMaterial")
                                      Telas.Tecla(locGrade, Keys.Insert)
                                      Telas.DigitaCelula(locGrade, 1, 1, CStr(locMaterial))
                                      Telas.DigitaCelula(locGrade, 1, 4, "3")
                                      ' Recording this single line makes request 1 of this year
                                      ' for the requesting storeroom.
                                      Telas.Clica(locTela, "Grava")
                                      locTela.Close()
                                      ' The messages of the first recording are cleared so the
                                      ' Assert.Empty below sees only what the reopening and the
                                      ' numbering produce.
                                      locMensagens.Textos.Clear()

                                      locTela = AbreSolicitacao(locSolicitante, locSolicitado)
                                      ' The controller is asked for the number directly, without
                                      ' recording. After 1 of this year it gives 2 of this year.
                                      Assert.Equal("2/" & Today.Year, locTela.Controlador.funProximoNrSolicitacao())
                                      Assert.Empty(locMensagens.Textos)
                                      locTela.Close()
                                  End Using
                              End Sub)
    End Sub

    ''' <summary>A material already on the request, typed again with a leading zero, is refused.</summary>
    <Fact>
    Public Sub RefusesAMaterialTypedAgainWithALeadingZero()
        Programa.ComCadastros(Sub(locCadastros)
                                  Dim locSolicitante As Integer = locCadastros.Almoxarifado()
                                  Dim locSolicitado As Integer = locCadastros.Almoxarifado()
                                  Dim locMateriais = locCadastros.Materiais(locSolicitado, {10D, 2.5D})

                                  Using locMensagens As New Mensagens(DialogResult.No)
                                      Dim locTela = AbreSolicitacao(locSolicitante, locSolicitado)
                                      Dim locGrade = Telas.Grade(locTela, "trgMaterial")
                                      Telas.Tecla(locGrade, Keys.Insert)
                                      Telas.DigitaCelula(locGrade, 1, 1, CStr(locMateriais(0)))
                                      Telas.DigitaCelula(locGrade, 1, 4, "3")
                                      Telas.Tecla(locGrade, Keys.Insert)
                                      ' "0" followed by the same code is the same number written
                                      ' differently, so the duplicate check must compare the codes
                                      ' as numbers. This screen's message ends in "!", and the
                                      ' text is compared exactly.
                                      Telas.DigitaCelula(locGrade, 2, 1, "0" & locMateriais(0))
                                      Assert.Equal({"Este item já foi solicitado acima!"}, locMensagens.Textos)
                                      locTela.Close()
                                  End Using
                              End Sub)
    End Sub

End Class
