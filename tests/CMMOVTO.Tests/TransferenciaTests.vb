Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Movimento\Transferências: Transferência de Almoxarifado (frmTransferencia), immediate or future
''' (through the transfer storeroom, inTransferencia -1); Recebimento da Transferência
''' (frmConfirmaTransferencia) of a future transfer at its destination; and Cancelamento do
''' Recebimento (frmCancelaRecebimentoTransferencia), which gives back to the origin what was not
''' received. Movements of operation 5 (out) and 6 (in) and the balances are read back.
''' </summary>
Public Class TransferenciaTests

    ''' <summary>Opens Transferência de Almoxarifado (future with parFutura) and types a new transfer's header, from parOrigem to parDestino, up to its grid.</summary>
    Private Shared Function AbreTransferencia(parFutura As Boolean, parOrigem As Integer, parDestino As Integer) As Torravo.CM.frmTransferencia
        ' The DirectCast requires this menu entry to open frmTransferencia.
        Dim locTela = DirectCast(Telas.Abre("mnuTransfere"), Torravo.CM.frmTransferencia)
        ' The future option is chosen before the header is typed, so every field is typed with it
        ' already set.
        If parFutura Then locTela.optFutura.Checked = True
        ' An empty document number makes a new transfer. The movement and issue dates are both
        ' today, and typing stops at the grid.
        Cadastros.Preenche(locTela, locTela.mskcdAlmoxarifado, CStr(parOrigem), locTela.mskdtMovimento, Today.ToString("dd/MM/yyyy"),
                           locTela.txtnrDocumento, "", locTela.mskdtEmissao, Today.ToString("dd/MM/yyyy"),
                           locTela.mskcdAlmoxarifadoDestino, CStr(parDestino), locTela.trgMaterial)
        Return locTela
    End Function

    ''' <summary>Types a transfer of 3 of each material and records it; returns the screen's messages.</summary>
    Private Shared Function Transfere(parFutura As Boolean, parOrigem As Integer, parDestino As Integer, parMateriais As Integer()) As List(Of String)
        Using locMensagens As New Mensagens(DialogResult.No)
            Dim locTela = AbreTransferencia(parFutura, parOrigem, parDestino)
            Dim locGrade = Telas.Grade(locTela, "trgMaterial")
            ' Rows are inserted one per material: the code goes in column 1 and the quantity 3 in
            ' column 6. Each material's balance of 10 is shown as 10,0000.
            For i As Integer = 1 To parMateriais.Length
                Telas.Tecla(locGrade, Keys.Insert)
                Telas.DigitaCelula(locGrade, i, 1, CStr(parMateriais(i - 1)))
                Telas.DigitaCelula(locGrade, i, 6, "3")
            Next
            ' Each line: code, name, unit, quantity pending, balance, quantity to transfer (on the last line still as typed).
            Assert.Equal({parMateriais(0) & "|Material de teste " & parMateriais(0) & "|UT||10,0000|3,0000",
                          parMateriais(1) & "|Material de teste " & parMateriais(1) & "|UT||10,0000|3"}, Telas.Celulas(locGrade))
            ' The transfer is recorded and the screen closed; the list returned is the one
            ' Mensagens filled.
            Telas.Clica(locTela, "Grava")
            locTela.Close()
            Return locMensagens.Textos
        End Using
    End Function

    ''' <summary>Receives 2 of each material of the pending future transfer from the origin; returns the screen's messages.</summary>
    Private Shared Function Recebe(parOrigem As Integer, parDestino As Integer) As List(Of String)
        Using locMensagens As New Mensagens(DialogResult.No)
            ' The DirectCast requires this menu entry to open frmConfirmaTransferencia.
            Dim locTela = DirectCast(Telas.Abre("mnuRecebeTransferencia"), Torravo.CM.frmConfirmaTransferencia)
            ' The receiving storeroom goes in mskcdAlmoxarifado and the sender in
            ' mskcdAlmoxarifadoOrigem. The transfer number is left empty, and typing stops on the
            ' list of pending transfers.
            Cadastros.Preenche(locTela, locTela.mskcdAlmoxarifado, CStr(parDestino), locTela.txtnrAutorizacao, "",
                               locTela.mskdtMovimento, Today.ToString("dd/MM/yyyy"), locTela.mskdtEmissao, Today.ToString("dd/MM/yyyy"),
                               locTela.mskcdAlmoxarifadoOrigem, CStr(parOrigem), locTela.msknrTransf, "", locTela.trgTransferencias)
            Dim locGrade = Telas.Grade(locTela, "trgMaterial")
            ' The material grid holds one row per material of the transfer. With 3 sent and 2
            ' received per row, 1 of each stays pending.
            For i As Integer = 1 To locGrade.RowCount
                Telas.DigitaCelula(locGrade, i, 6, "2")
            Next
            Telas.Clica(locTela, "Grava")
            locTela.Close()
            Return locMensagens.Textos
        End Using
    End Function

    ''' <summary>
    ''' The storerooms, two materials with 10 at 2,50 in the origin, and the transfer storeroom; the
    ''' transfers' own rows (not a storeroom's table) are removed after the test.
    ''' </summary>
    Private Shared Sub Executa(parTeste As Action(Of Integer, Integer, Integer, Integer()))
        ' This overload drops the Cadastros argument for tests that do not need it and hands them
        ' to the overload below.
        Executa(Sub(locCadastros, locOrigem, locDestino, locTransito, locMateriais) parTeste(locOrigem, locDestino, locTransito, locMateriais))
    End Sub

    Private Shared Sub Executa(parTeste As Action(Of Cadastros, Integer, Integer, Integer, Integer()))
        Programa.ComCadastros(Sub(locCadastros)
                                  Dim locOrigem As Integer = locCadastros.Almoxarifado()
                                  Dim locDestino As Integer = locCadastros.Almoxarifado()
                                  ' A third storeroom is made and, on the next line, marked with
                                  ' inTransferencia -1. Future transfers wait there as balance
                                  ' until they are received.
                                  Dim locTransito As Integer = locCadastros.Almoxarifado()
                                  SULibrary.modSUSQL.supExecutaParametros("UPDATE Almoxarifado SET inTransferencia = -1 WHERE cdAlmoxarifado = @p0", locTransito)
                                  ' Only the origin gets balances: two materials, each 10 at 2.5.
                                  Dim locMateriais = locCadastros.Materiais(locOrigem, {10D, 2.5D}, {10D, 2.5D})
                                  ' Finally runs the deletions whether the test passes or throws.
                                  Try
                                      parTeste(locCadastros, locOrigem, locDestino, locTransito, locMateriais)
                                  Finally
                                      ' The two cancellation deletions find their rows through
                                      ' TransferenciaFuturaEnvio, so they must run before those
                                      ' rows are deleted, or they would match nothing. Every
                                      ' statement is keyed on locOrigem alone, so rows whose
                                      ' origin is another storeroom are not removed by this list.
                                      For Each locSQL In {"DELETE FROM CANCELAMENTO_TRANSF_MOVIMENTO WHERE ID_CANCELAMENTO_TRANSFERENCIA IN (SELECT C.ID FROM CANCELAMENTO_TRANSFERENCIA C JOIN TransferenciaFuturaEnvio T ON T.ID = C.ID_TRANSFERENCIAFUTURAENVIO WHERE T.cdAlmoxarifadoOrigem = @p0)",
                                                          "DELETE FROM CANCELAMENTO_TRANSFERENCIA WHERE ID_TRANSFERENCIAFUTURAENVIO IN (SELECT ID FROM TransferenciaFuturaEnvio WHERE cdAlmoxarifadoOrigem = @p0)",
                                                          "DELETE FROM TransferenciaFuturaEnvio WHERE cdAlmoxarifadoOrigem = @p0",
                                                          "DELETE FROM TransferenciaFuturaRecebimento WHERE cdAlmoxarifadoOrigem = @p0",
                                                          "DELETE FROM TRANSFERENCIA_ALMOXARIFADO WHERE CODIGO_ALMOXARIFADO_ORIGEM = @p0"}
                                          ' Each statement gets the origin as @p0.
                                          SULibrary.modSUSQL.supExecutaParametros(locSQL, locOrigem)
                                      Next
                                  End Try
                              End Sub)
    End Sub

    Private Shared Function Saldos(ParamArray parAlmoxarifados() As Integer) As List(Of String)
        ' Exactly three storerooms are read, at indexes 0 to 2, so fewer arguments throw
        ' IndexOutOfRangeException. Rows with a zero balance are left out, so a storeroom that was
        ' emptied disappears from the list. Rows are sorted by storeroom, then material.
        Return Cadastros.Linhas("SELECT cdAlmoxarifado, cdMaterial, sldQuantidade FROM Saldo WHERE cdAlmoxarifado IN (@p0, @p1, @p2) AND sldQuantidade <> 0 ORDER BY 1, 2",
                                parAlmoxarifados(0), parAlmoxarifados(1), parAlmoxarifados(2))
    End Function

    ''' <summary>Puts the two materials in a new class and transfers the whole balance of the class (frmTransferenciaGlobal); returns the class.</summary>
    Private Shared Function TransfereClasse(parOrigem As Integer, parDestino As Integer, parMateriais As Integer()) As Integer
        ' The new class code comes from Telas.Proximo over Classificacao.cdClasseReduzido.
        Dim locClasse As Integer = Telas.Proximo("Classificacao", "cdClasseReduzido")
        ' cdClassificacao is "9" followed by the code, so class 12 would get "912".
        SULibrary.modSUSQL.supExecutaParametros("INSERT INTO Classificacao (cdClasseReduzido, cdClassificacao, dsClassificacao) VALUES (@p0, @p1, 'Classe de teste')", locClasse, "9" & locClasse)
        ' Both materials are put in the class, so the global transfer of the class takes both of
        ' them.
        SULibrary.modSUSQL.supExecutaParametros("UPDATE Produto SET cdClasseReduzido = @p0 WHERE cdMaterial IN (@p1, @p2)", locClasse, parMateriais(0), parMateriais(1))
        Using locMensagens As New Mensagens(DialogResult.No)
            Dim locTela = DirectCast(Telas.Abre("mnuTransfereGlobal"), Torravo.CM.frmTransferenciaGlobal)
            ' The header names the class instead of material lines, and typing stops at the grid.
            Cadastros.Preenche(locTela, locTela.mskcdAlmoxarifado, CStr(parOrigem),
                               locTela.mskdtMovimento, Today.ToString("dd/MM/yyyy"), locTela.txtnrDocumento, "",
                               locTela.mskdtEmissao, Today.ToString("dd/MM/yyyy"), locTela.mskcdAlmoxarifadoDestino, CStr(parDestino),
                               locTela.mskcdClasseReduzido, CStr(locClasse), locTela.trgMaterial)
            Telas.Clica(locTela, "Grava")
            locTela.Close()
            ' The exact number 1 of this year means this must be the origin's first global
            ' transfer of the year. EstornaClasse relies on that number.
            Assert.Equal({"Transferência gravada sob número 1/" & Today.Year & "."}, locMensagens.Textos)
        End Using
        ' The class is returned so the caller can pass it to RemoveClasses once it is done.
        Return locClasse
    End Function

    ''' <summary>Types the origin's global transfer 1/year again and reverses it, giving parJustificativa.</summary>
    Private Shared Sub EstornaClasse(parOrigem As Integer, parJustificativa As String)
        ' Yes is given here, so the reversal's questions are confirmed.
        Using New Mensagens(DialogResult.Yes)
            Dim locTela = DirectCast(Telas.Abre("mnuTransfereGlobal"), Torravo.CM.frmTransferenciaGlobal)
            ' Typing the number 1 of this year calls up the recorded global transfer instead of
            ' starting a new one.
            Cadastros.Preenche(locTela, locTela.mskcdAlmoxarifado, CStr(parOrigem),
                               locTela.mskdtMovimento, Today.ToString("dd/MM/yyyy"), locTela.txtnrDocumento, "1/" & Today.Year, locTela.trgMaterial)
            ' DadosEstorno provides the justification only while Estorna is clicked and is
            ' disposed right after.
            Using New DadosEstorno(parJustificativa)
                Telas.Clica(locTela, "Estorna")
            End Using
            locTela.Close()
        End Using
    End Sub

    ''' <summary>Removes the classes TransfereClasse made.</summary>
    Private Shared Sub RemoveClasses(ParamArray parClasses() As Integer)
        For Each locClasse In parClasses
            ' Products are unlinked from the class before it is deleted, so no Produto row keeps
            ' pointing at a removed class.
            SULibrary.modSUSQL.supExecutaParametros("UPDATE Produto SET cdClasseReduzido = NULL WHERE cdClasseReduzido = @p0", locClasse)
            SULibrary.modSUSQL.supExecutaParametros("DELETE FROM Classificacao WHERE cdClasseReduzido = @p0", locClasse)
        Next
    End Sub

    <Fact>
    Public Sub TransfersTwoMaterialsAtOnce()
        Executa(Sub(locOrigem, locDestino, locTransito, locMateriais)
                    Dim locNumero As String = "1/" & Today.Year
                    ' The immediate transfer is the origin's first, so it is numbered 1 of this
                    ' year.
                    Assert.Equal({"Transferência gravada sob número " & locNumero & "."}, Transfere(False, locOrigem, locDestino, locMateriais))
                    ' Operation 5 is the origin's exit: 3 sent, leaving 10 - 3 = 7. Operation 6 is
                    ' the destination's entry: 3 arrive, giving a balance of 3. The sort by
                    ' storeroom expects the origin's code to be the lower one.
                    Assert.Equal({locOrigem & "|" & locMateriais(0) & "|5|3|7", locOrigem & "|" & locMateriais(1) & "|5|3|7",
                                  locDestino & "|" & locMateriais(0) & "|6|3|3", locDestino & "|" & locMateriais(1) & "|6|3|3"},
                                 Cadastros.Linhas("SELECT cdAlmoxarifado, cdMaterial, cdOperacao, qtdeTransferida, sldQuantidade FROM Movimento WHERE nrDocumento = @p0 AND cdAlmoxarifadoOrigem = @p1 AND cdAlmoxarifadoDestino = @p2 ORDER BY 1, 2",
                                                  locNumero, locOrigem, locDestino))
                    ' The transfer storeroom is untouched by an immediate transfer, holds no
                    ' balance and so does not appear.
                    Assert.Equal({locOrigem & "|" & locMateriais(0) & "|7", locOrigem & "|" & locMateriais(1) & "|7",
                                  locDestino & "|" & locMateriais(0) & "|3", locDestino & "|" & locMateriais(1) & "|3"}, Saldos(locOrigem, locDestino, locTransito))
                End Sub)
    End Sub

    ''' <summary>After a transfer of part of a unit (2,5), the quantity sent and the origin's balance (7,5) are read back as they are.</summary>
    <Fact>
    Public Sub ReadsBackAFractionalQuantitySent()
        Executa(Sub(locOrigem, locDestino, locTransito, locMateriais)
                    Using New Mensagens(DialogResult.No)
                        Dim locTela = AbreTransferencia(False, locOrigem, locDestino)
                        Dim locGrade = Telas.Grade(locTela, "trgMaterial")
                        Telas.Tecla(locGrade, Keys.Insert)
                        Telas.DigitaCelula(locGrade, 1, 1, CStr(locMateriais(0)))
                        ' The comma is the decimal separator, as in the grid's 10,0000, so "2,5"
                        ' means two and a half.
                        Telas.DigitaCelula(locGrade, 1, 6, "2,5")
                        Telas.Clica(locTela, "Grava")
                        ' The codes are narrowed with CShort, so storeroom codes above 32767 would
                        ' throw OverflowException. The quantity is read for document 1 of this
                        ' year before the screen is closed.
                        Dim locQtde = locTela.Controlador.funQtdeRecebida("1/" & Today.Year, CShort(locOrigem), CShort(locDestino), locMateriais(0))
                        locTela.Close()
                        locTela = AbreTransferencia(False, locOrigem, locDestino)
                        ' A freshly opened transfer screen is asked for the balance: 10 - 2.5 =
                        ' 7.5.
                        Dim locSaldo = locTela.Controlador.funSaldoAlmox(locMateriais(0))
                        locTela.Close()
                        Assert.Equal(2.5D, CDec(locQtde))
                        Assert.Equal(7.5D, CDec(locSaldo))
                    End Using
                End Sub)
    End Sub

    ''' <summary>A material already on the transfer, typed again with a leading zero, is refused.</summary>
    <Fact>
    Public Sub RefusesAMaterialTypedAgainWithALeadingZero()
        Executa(Sub(locOrigem, locDestino, locTransito, locMateriais)
                    Using locMensagens As New Mensagens(DialogResult.No)
                        Dim locTela = AbreTransferencia(False, locOrigem, locDestino)
                        Dim locGrade = Telas.Grade(locTela, "trgMaterial")
                        Telas.Tecla(locGrade, Keys.Insert)
                        Telas.DigitaCelula(locGrade, 1, 1, CStr(locMateriais(0)))
                        Telas.Tecla(locGrade, Keys.Insert)
                        ' The leading zero changes the text but not the number. This screen's
                        ' message ends in "." rather than the request screen's "!".
                        Telas.DigitaCelula(locGrade, 2, 1, "0" & locMateriais(0))
                        Assert.Equal({"Este item já foi solicitado acima."}, locMensagens.Textos)
                        locTela.Close()
                    End Using
                End Sub)
    End Sub

    ''' <summary>A future transfer typed in the transfer screen waits in the transfer storeroom; its destination receives part of it.</summary>
    <Fact>
    Public Sub ReceivesPartOfAFutureTransfer()
        Executa(Sub(locOrigem, locDestino, locTransito, locMateriais)
                    Dim locNumero As String = "1/" & Today.Year
                    Assert.Equal({"Transferência gravada sob número " & locNumero & "."}, Transfere(True, locOrigem, locDestino, locMateriais))
                    ' The pending flag is -1 until the transfer is closed. The cancellation test
                    ' expects 0 here afterwards.
                    Assert.Equal(locDestino & "|-1", Cadastros.Linhas("SELECT cdAlmoxarifadoDestino, idPendente FROM TransferenciaFuturaEnvio WHERE cdAlmoxarifadoOrigem = @p0 AND nrTransfEnvio = @p1", locOrigem, locNumero).Single())
                    ' A future transfer takes the 3 out of the origin and puts them in the
                    ' transfer storeroom. The destination has nothing yet and is left out.
                    Assert.Equal({locOrigem & "|" & locMateriais(0) & "|7", locOrigem & "|" & locMateriais(1) & "|7",
                                  locTransito & "|" & locMateriais(0) & "|3", locTransito & "|" & locMateriais(1) & "|3"}, Saldos(locOrigem, locDestino, locTransito))

                    ' The receipt's first message quotes the number of the transfer sent.
                    Assert.Equal("Recebimento da Trasferência de Número: " & locNumero & ".", Recebe(locOrigem, locDestino).First())
                    ' The receipt is filed under the same number as the transfer sent.
                    Assert.Equal(locNumero, Telas.Valor("SELECT nrTransfRecebimento FROM TransferenciaFuturaRecebimento WHERE cdAlmoxarifadoOrigem = @p0 AND nrTransfEnvio = @p1", locOrigem, locNumero))
                    ' Receiving 2 of the 3 moves 2 from the transfer storeroom to the destination,
                    ' leaving 1 of each in transit.
                    Assert.Equal({locOrigem & "|" & locMateriais(0) & "|7", locOrigem & "|" & locMateriais(1) & "|7",
                                  locDestino & "|" & locMateriais(0) & "|2", locDestino & "|" & locMateriais(1) & "|2",
                                  locTransito & "|" & locMateriais(0) & "|1", locTransito & "|" & locMateriais(1) & "|1"}, Saldos(locOrigem, locDestino, locTransito))
                End Sub)
    End Sub

    ''' <summary>The cancellation of what was not received gives it back to the origin and closes the transfer.</summary>
    <Fact>
    Public Sub CancelsWhatWasNotReceived()
        Executa(Sub(locOrigem, locDestino, locTransito, locMateriais)
                    ' Sending 3 and receiving 2 of each material leaves 1 of each pending; their
                    ' messages are not checked here.
                    Transfere(True, locOrigem, locDestino, locMateriais)
                    Recebe(locOrigem, locDestino)

                    Using locMensagens As New Mensagens(DialogResult.No)
                        Dim locTela = DirectCast(Telas.Abre("mnuCancelRecebeTr"), Torravo.CM.frmCancelaRecebimentoTransferencia)
                        Cadastros.Preenche(locTela, locTela.mskcdAlmoxOrigem, CStr(locOrigem), locTela.mskDocCancelamento, "",
                                           locTela.mskdtMovimento, Today.ToString("dd/MM/yyyy"), locTela.mskdtEmissao, Today.ToString("dd/MM/yyyy"),
                                           locTela.mskcdAlmoxDestino)
                        ' Consulta lists the origin's transfers that still have something pending.
                        Telas.Clica(locTela, "Consulta")
                        ' The transfer listed is chosen (Space on its line) and the cancellation recorded.
                        Telas.Tecla(Telas.Grade(locTela, "trgTransferencias"), Keys.Space)
                        Telas.Clica(locTela, "Grava")
                        locTela.Close()
                        ' A single message is expected, and only its beginning is compared.
                        Assert.StartsWith("Cancelamento gravado com sucesso.", locMensagens.Textos.Single())
                    End Using

                    ' The transfer is closed: idPendente goes from -1 to 0.
                    Assert.Equal("0", CStr(Telas.Valor("SELECT idPendente FROM TransferenciaFuturaEnvio WHERE cdAlmoxarifadoOrigem = @p0", locOrigem)))
                    Assert.Equal(1L, CLng(Telas.Valor("SELECT COUNT(*) FROM CANCELAMENTO_TRANSFERENCIA C JOIN TransferenciaFuturaEnvio T ON T.ID = C.ID_TRANSFERENCIAFUTURAENVIO WHERE T.cdAlmoxarifadoOrigem = @p0", locOrigem)))
                    ' The pending 1 goes back to the origin, 7 + 1 = 8. The destination keeps the
                    ' 2 it received, and the transfer storeroom falls to 0 and drops out.
                    Assert.Equal({locOrigem & "|" & locMateriais(0) & "|8", locOrigem & "|" & locMateriais(1) & "|8",
                                  locDestino & "|" & locMateriais(0) & "|2", locDestino & "|" & locMateriais(1) & "|2"}, Saldos(locOrigem, locDestino, locTransito))
                End Sub)
    End Sub

    ''' <summary>
    ''' The reversal of a global transfer gives back to the origin's lot what left it, and takes from the
    ''' destination's lot what the transfer brought, not the lot's balance after it.
    ''' </summary>
    <Fact>
    Public Sub ReversesAGlobalTransferOfALotTheDestinationAlreadyHad()
        Executa(Sub(locCadastros, locOrigem, locDestino, locTransito, locMateriais)
                    ' Both lots share one expiry date a year ahead.
                    Dim locValidade As Date = Today.AddYears(1)
                    ' Lot L1 holds the origin's whole balance of 10 for the first material.
                    locCadastros.Lote(locOrigem, locMateriais(0), "L1", locValidade, 10)
                    locCadastros.Saldo(locDestino, locMateriais(0), 5, 2.5D)
                    ' The destination already holds 5 of the same material, all in lot L1, before
                    ' the transfer.
                    locCadastros.Lote(locDestino, locMateriais(0), "L1", locValidade, 5)
                    ' The global transfer moves the origin's whole 10 of each material.
                    Dim locClasse As Integer = TransfereClasse(locOrigem, locDestino, locMateriais)
                    Try
                        ' A lambda is used so each call reads the lots again after the steps that
                        ' change them.
                        Dim locLotes = Function() Cadastros.Linhas("SELECT cdAlmoxarifado, sldQuantidade FROM MaterialVencimento WHERE cdMaterial = @p0 AND nrLote = 'L1' ORDER BY 1", locMateriais(0))
                        ' The origin's lot is emptied and the destination's grows from 5 to 5 + 10
                        ' = 15.
                        Assert.Equal({locOrigem & "|0", locDestino & "|15"}, locLotes())
                        EstornaClasse(locOrigem, "Estorno de teste")
                        ' The reversal takes back the 10 that arrived, leaving the destination 15
                        ' - 10 = 5. It does not take the lot's whole balance of 15.
                        Assert.Equal({locOrigem & "|10", locDestino & "|5"}, locLotes())
                    Finally
                        ' The class is removed even if an assertion fails.
                        RemoveClasses(locClasse)
                    End Try
                End Sub)
    End Sub

    ''' <summary>
    ''' Two origins send their global transfer 1/year to the same destination; reversing the second
    ''' leaves the first reversal's justification in its archived rows.
    ''' </summary>
    <Fact>
    Public Sub KeepsTheJustificationOfAnotherOriginsReversal()
        Executa(Sub(locCadastros, locOrigem, locDestino, locTransito, locMateriais)
                    Dim locOutraOrigem As Integer = locCadastros.Almoxarifado()
                    ' The second origin gets its own two materials of 10 at 2.5 each.
                    Dim locOutrosMateriais = locCadastros.Materiais(locOutraOrigem, {10D, 2.5D}, {10D, 2.5D})
                    Dim locClasses As New List(Of Integer)
                    Try
                        locClasses.Add(TransfereClasse(locOrigem, locDestino, locMateriais))
                        ' Each origin's first global transfer is numbered 1 of this year, so the
                        ' destination receives two transfers with the same number. TransfereClasse
                        ' asserts this each time.
                        locClasses.Add(TransfereClasse(locOutraOrigem, locDestino, locOutrosMateriais))
                        EstornaClasse(locOrigem, "Estorno da primeira")
                        ' The second reversal runs after the first, so it must not overwrite the
                        ' first one's rows.
                        EstornaClasse(locOutraOrigem, "Estorno da segunda")
                        ' There are two entry rows (operation 6) per origin at the destination.
                        ' Each keeps its own origin's justification, sorted by origin, then
                        ' material.
                        Assert.Equal({locOrigem & "|Estorno da primeira", locOrigem & "|Estorno da primeira", locOutraOrigem & "|Estorno da segunda", locOutraOrigem & "|Estorno da segunda"},
                                     Cadastros.Linhas("SELECT cdAlmoxarifadoOrigem, dsJustificativaEstorno FROM MovimentoEstorno WHERE cdAlmoxarifado = @p0 AND cdOperacao = 6 ORDER BY 1, cdMaterial", locDestino))
                    Finally
                        ' The classes made so far are removed even if the second TransfereClasse
                        ' or an assertion failed.
                        RemoveClasses(locClasses.ToArray())
                    End Try
                End Sub)
    End Sub

    ''' <summary>Transferência de Almoxarifado - Global (frmTransferenciaGlobal): the whole balance of every material of a class goes to the destination.</summary>
    <Fact>
    Public Sub TransfersTheWholeBalanceOfAClass()
        Executa(Sub(locOrigem, locDestino, locTransito, locMateriais)
                    Dim locClasse As Integer = TransfereClasse(locOrigem, locDestino, locMateriais)
                    Try
                        ' The whole balance of 10 per material leaves with operation 5 and arrives
                        ' with operation 6.
                        Assert.Equal({locOrigem & "|" & locMateriais(0) & "|5|10", locOrigem & "|" & locMateriais(1) & "|5|10",
                                      locDestino & "|" & locMateriais(0) & "|6|10", locDestino & "|" & locMateriais(1) & "|6|10"},
                                     Cadastros.Linhas("SELECT cdAlmoxarifado, cdMaterial, cdOperacao, qtdeTransferida FROM Movimento WHERE cdOperacao IN (5, 6) AND cdAlmoxarifadoOrigem = @p0 ORDER BY 1, 2", locOrigem))
                        ' The origin's balances fall to 0 and are left out by Saldos, so only the
                        ' destination's 10 of each remain.
                        Assert.Equal({locDestino & "|" & locMateriais(0) & "|10", locDestino & "|" & locMateriais(1) & "|10"}, Saldos(locOrigem, locDestino, locTransito))
                    Finally
                        RemoveClasses(locClasse)
                    End Try
                End Sub)
    End Sub

End Class
