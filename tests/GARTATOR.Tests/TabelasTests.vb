Imports Xunit

''' <summary>
''' Tabelas\Almoxarifado, Motivo da Movimentação and Projeto: one screen, frmTabelas, set by its menu
''' entry to its table. A code and a description typed into each are saved by clrTabelas and read
''' back; a movement's reason, a requisition's project and a warehouse with movements are not deleted.
''' </summary>
Public Class TabelasTests

    ''' <summary>
    ''' Each entry holds a menu item, a table, a code column, a description column and the screen
    ''' title. The same frmTabelas screen opens for all three, and the title shows which table the
    ''' menu item chose.
    ''' </summary>
    Private Shared ReadOnly glfTabelas As String()() = {
        New String() {"mnuMotivoMovimentacao", "Motivo", "cdMotivo", "dsMotivo", "Motivo da Movimentação"},
        New String() {"mnuProjeto", "Projeto", "cdProjeto", "dsProjeto", "Projeto"},
        New String() {"mnuAlmoxarifado", "Almoxarifado", "cdAlmoxarifado", "dsAlmoxarifado", "Almoxarifado"}}

    ''' <summary>
    ''' Removes the rows these tests create, found by their description prefix. It also removes
    ''' permissions whose warehouse no longer exists.
    ''' </summary>
    Private Shared Sub Apaga()
        For Each locTabela In glfTabelas
            ' The LIKE matches every description starting with 'Teste Tabelas'. That covers the
            ' rows saved by this class and the 'usado' / 'livre' rows of TabelasRegrasTests.
            Telas.Executa("DELETE FROM " & locTabela(1) & " WHERE " & locTabela(3) & " LIKE 'Teste Tabelas%'")
        Next
        ' Deleting test warehouses by description can leave their permissions behind. This removes
        ' every permission whose warehouse is gone.
        Telas.Executa("DELETE FROM PermissaoAlmoxarifado WHERE cdAlmoxarifado NOT IN (SELECT cdAlmoxarifado FROM Almoxarifado)")
    End Sub

    ''' <summary>
    ''' For each table in turn, it types a new code and description and saves them. It checks the
    ''' screen's message and reads the description back from the table.
    ''' </summary>
    <Fact>
    Public Sub SavesAReasonAProjectAndAWarehouseTypedIntoTheScreen()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             ' Apaga runs before as well as after the test. Rows left by an
                             ' interrupted earlier run are removed before new ones are typed.
                             Apaga()
                             Try
                                 For Each locTabela In glfTabelas
                                     ' The code is taken per table, just before its screen opens.
                                     Dim locCodigo As Integer = Telas.Proximo(locTabela(1), locTabela(2))
                                     Using locMensagens As New Mensagens()
                                         Dim locTela = Telas.Abre(locTabela(0))
                                         ' The title shows that the menu item set the shared
                                         ' screen to the expected table.
                                         Assert.Equal(locTabela(4), locTela.Text)
                                         ' The code is typed into mskcdTabela and the description
                                         ' into dsTabela. They are the same two controls whichever
                                         ' table the screen was set to.
                                         Telas.Preenche(locTela, "mskcdTabela", CStr(locCodigo), "dsTabela", "Teste Tabelas " & locTabela(1))
                                         Telas.Clica(locTela, "Grava")
                                         ' A new row gives one message: the screen title,
                                         ' "cadastrado sob o código", then the typed code.
                                         Assert.Equal({locTabela(4) & " cadastrado sob o código " & locCodigo & "."}, locMensagens.Textos)
                                         locTela.Close()
                                     End Using
                                     ' The row is read back by the table's own code column. This
                                     ' confirms it was saved to the table the menu item chose.
                                     Assert.Equal("Teste Tabelas " & locTabela(1), Telas.Valor("SELECT " & locTabela(3) & " FROM " & locTabela(1) & " WHERE " & locTabela(2) & " = @p0", locCodigo))
                                 Next
                             Finally
                                 ' This runs even when an assertion fails, so the typed rows do
                                 ' not carry over into later runs.
                                 Apaga()
                             End Try
                         End Sub)
    End Sub

End Class

''' <summary>
''' The rules frmTabelas rests on: a stored code typed in loads its description and Grava changes
''' it; Exclui is refused while a movement uses the reason, a requisition the project, or the
''' warehouse has movements; an unused reason, and an unused warehouse with its permissions, are
''' deleted once confirmed.
''' </summary>
Public Class TabelasRegrasTests

    ''' <summary>
    ''' Covers three rules of the screen. A refused delete leaves the row in place. A stored row can
    ''' be changed through Grava. An unused row is deleted once the deletion is confirmed.
    ''' </summary>
    <Fact>
    Public Sub ChangesARowAndDeletesItOnlyWhenNothingUsesIt()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             ' For each table, code is the 'usado' row and code + 1, where
                             ' inserted, is the 'livre' row.
                             Dim locMotivo As Integer = Telas.Proximo("Motivo", "cdMotivo")
                             Dim locProjeto As Integer = Telas.Proximo("Projeto", "cdProjeto")
                             Dim locAlmoxarifado As Integer = Telas.Proximo("Almoxarifado", "cdAlmoxarifado")
                             Dim locLancamento As Integer = Telas.Proximo("Movimento", "nrLancamento")
                             Telas.Executa("INSERT INTO Motivo (cdMotivo, dsMotivo) VALUES (@p0, 'Teste Tabelas usado'), (@p0 + 1, 'Teste Tabelas livre')", locMotivo)
                             Telas.Executa("INSERT INTO Projeto (cdProjeto, dsProjeto) VALUES (@p0, 'Teste Tabelas usado')", locProjeto)
                             Telas.Executa("INSERT INTO Almoxarifado (cdAlmoxarifado, dsAlmoxarifado) VALUES (@p0, 'Teste Tabelas usado'), (@p0 + 1, 'Teste Tabelas livre')", locAlmoxarifado)
                             ' Both warehouses get a permission for the signed-in user. The later
                             ' checks can then show that deleting the unused warehouse also
                             ' removed its permission.
                             Telas.Executa("INSERT INTO PermissaoAlmoxarifado (cdUsuario, cdAlmoxarifado) VALUES (@p0, @p1), (@p0, @p1 + 1)", SULibrary.modSULIB.glbCdUsuario, locAlmoxarifado)
                             ' This movement is what uses both the first reason and the first
                             ' warehouse. It makes the screen refuse to delete either of them.
                             Telas.Executa("INSERT INTO Movimento (nrLancamento, cdAlmoxarifado, cdMotivo) VALUES (@p0, @p1, @p2)", locLancamento, locAlmoxarifado, locMotivo)
                             ' This requisition is what uses the project.
                             Telas.Executa("INSERT INTO Requisicao (cdAlmoxarifado, nrRequisicao, cdProjeto) VALUES (@p0, 'T1/2024', @p1)", locAlmoxarifado, locProjeto)
                             Try
                                 ' Every question is answered Yes, so each delete is confirmed. A
                                 ' row that survives was therefore refused by the screen, not
                                 ' cancelled.
                                 Using locMensagens As New Mensagens(Windows.Forms.DialogResult.Yes)
                                     ' Each case gives a menu item, a code in use and the refusal
                                     ' the screen must show after the confirmation.
                                     For Each locCaso In {New Object() {"mnuMotivoMovimentacao", locMotivo, "Existe(m) movimento(s) com este motivo. Exclusão não permitida."},
                                                          New Object() {"mnuProjeto", locProjeto, "Existe(m) Requisição(ões) de materiais com este projeto. Exclusão não permitida."},
                                                          New Object() {"mnuAlmoxarifado", locAlmoxarifado, "Exclusão não permitida. Existe(m) movimento(s) para este almoxarifado."}}
                                         Dim locTela = Telas.Abre(CStr(locCaso(0)))
                                         ' Typing a stored code and leaving the field loads its
                                         ' description into dsTabela.
                                         Telas.Digita(locTela, "mskcdTabela", CStr(locCaso(1)), "dsTabela")
                                         Assert.Equal("Teste Tabelas usado", Telas.Campo(locTela, "dsTabela").Text)
                                         ' Cleared per case, so each assertion sees only that
                                         ' case's confirmation and refusal.
                                         locMensagens.Textos.Clear()
                                         Telas.Clica(locTela, "Exclui")
                                         ' The confirmation comes first and the refusal second.
                                         ' The screen checks for use only after the deletion is
                                         ' confirmed.
                                         Assert.Equal({"Confirma a exclusão do registro?", CStr(locCaso(2))}, locMensagens.Textos)
                                         locTela.Close()
                                     Next
                                     ' After the refusals, the project and the warehouse in use
                                     ' are still stored. The reason in use is checked in the
                                     ' Motivo rows further down.
                                     Assert.Equal(1, CInt(Telas.Valor("SELECT COUNT(*) FROM Projeto WHERE cdProjeto = @p0", locProjeto)))
                                     Assert.Equal(1, CInt(Telas.Valor("SELECT COUNT(*) FROM Almoxarifado WHERE cdAlmoxarifado = @p0", locAlmoxarifado)))

                                     ' The unused reason: its description changed, then deleted.
                                     Dim locMotivos = Telas.Abre("mnuMotivoMovimentacao")
                                     ' Typing the stored code + 1 loads 'livre', and the new
                                     ' description replaces it before Grava.
                                     Telas.Preenche(locMotivos, "mskcdTabela", CStr(locMotivo + 1), "dsTabela", "Teste Tabelas alterado")
                                     locMensagens.Textos.Clear()
                                     Telas.Clica(locMotivos, "Grava")
                                     ' Changing a stored row gives no message. A new row, by
                                     ' contrast, gives the "cadastrado sob o código" message.
                                     Assert.Empty(locMensagens.Textos)
                                     ' Only code + 1 changed. The reason in use keeps its
                                     ' description.
                                     Assert.Equal({locMotivo & "|Teste Tabelas usado", locMotivo + 1 & "|Teste Tabelas alterado"}, Telas.Linhas("SELECT cdMotivo, dsMotivo FROM Motivo WHERE cdMotivo >= @p0 ORDER BY 1", locMotivo))
                                     ' The code is typed again so that the screen holds that row
                                     ' when Exclui is clicked.
                                     Telas.Digita(locMotivos, "mskcdTabela", CStr(locMotivo + 1), "dsTabela")
                                     Telas.Clica(locMotivos, "Exclui")
                                     ' No refusal follows the confirmation, because no movement
                                     ' uses this reason.
                                     Assert.Equal({"Confirma a exclusão do registro?"}, locMensagens.Textos)
                                     Assert.Equal({locMotivo & "|Teste Tabelas usado"}, Telas.Linhas("SELECT cdMotivo, dsMotivo FROM Motivo WHERE cdMotivo >= @p0 ORDER BY 1", locMotivo))
                                     locMotivos.Close()

                                     ' The unused warehouse is deleted with its permissions.
                                     locMensagens.Textos.Clear()
                                     ' The unused warehouse has no movements, only the permission
                                     ' inserted above.
                                     Dim locAlmoxarifados = Telas.Abre("mnuAlmoxarifado")
                                     Telas.Digita(locAlmoxarifados, "mskcdTabela", CStr(locAlmoxarifado + 1), "dsTabela")
                                     Telas.Clica(locAlmoxarifados, "Exclui")
                                     Assert.Equal({"Confirma a exclusão do registro?"}, locMensagens.Textos)
                                     Assert.Equal(0, CInt(Telas.Valor("SELECT COUNT(*) FROM Almoxarifado WHERE cdAlmoxarifado = @p0", locAlmoxarifado + 1)))
                                     ' The warehouse's permission rows were removed with it.
                                     Assert.Equal(0, CInt(Telas.Valor("SELECT COUNT(*) FROM PermissaoAlmoxarifado WHERE cdAlmoxarifado = @p0", locAlmoxarifado + 1)))
                                     locAlmoxarifados.Close()
                                 End Using
                             Finally
                                 ' Requisition and movement are deleted first, because they point
                                 ' at the warehouse, the project and the reason. The remaining
                                 ' rows follow in the same child-before-parent order.
                                 Telas.Executa("DELETE FROM Requisicao WHERE cdAlmoxarifado = @p0", locAlmoxarifado)
                                 Telas.Executa("DELETE FROM Movimento WHERE nrLancamento = @p0", locLancamento)
                                 Telas.Executa("DELETE FROM PermissaoAlmoxarifado WHERE cdAlmoxarifado IN (@p0, @p0 + 1)", locAlmoxarifado)
                                 Telas.Executa("DELETE FROM Almoxarifado WHERE cdAlmoxarifado IN (@p0, @p0 + 1)", locAlmoxarifado)
                                 Telas.Executa("DELETE FROM Projeto WHERE cdProjeto = @p0", locProjeto)
                                 Telas.Executa("DELETE FROM Motivo WHERE cdMotivo IN (@p0, @p0 + 1)", locMotivo)
                             End Try
                         End Sub)
    End Sub

End Class
