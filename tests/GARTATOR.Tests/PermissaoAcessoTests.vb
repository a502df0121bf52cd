Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Suporte\Permissão de Acesso aos Almoxarifados: for the user typed into frmPermissaoAcesso, two
''' warehouses are added to the grid (one with the user as its storekeeper) and Grava keeps them in
''' PermissaoAlmoxarifado; a warehouse that does not exist is refused with the screen's message; a
''' stored warehouse taken off the grid and added again is kept.
''' </summary>
Public Class PermissaoAcessoTests

    ''' <summary>
    ''' Removes a stored permission from the grid and types the same warehouse back in. Grava must
    ''' then keep the table row, with its storekeeper flag still 'S'.
    ''' </summary>
    <Fact>
    Public Sub KeepsAStoredWarehouseTakenOffTheGridAndAddedAgain()
        ' The session start runs only on the first call in the process, because glfIniciado is
        ' then set. Every test calls it, so any test can run first or alone.
        Programa.IniciaSessao()
        ' The body runs on the program's UI thread, where the screens and their events live.
        Programa.Executa(Sub()
                             ' The two codes come from Telas.Proximo for their table and column.
                             ' The same codes are used again in the Finally block to delete
                             ' exactly these rows.
                             Dim locUsuario As Integer = Telas.Proximo("Usuario", "cdUsuario")
                             Dim locAlmoxarifado As Integer = Telas.Proximo("Almoxarifado", "cdAlmoxarifado")
                             Telas.Executa("INSERT INTO Usuario (cdUsuario, nmUsuario, nmCompletoUsuario) VALUES (@p0, 'tpa', 'Teste Permissao')", locUsuario)
                             Telas.Executa("INSERT INTO Almoxarifado (cdAlmoxarifado, dsAlmoxarifado, cdUnidadeGestora) VALUES (@p0, 'Teste Permissao central', 1)", locAlmoxarifado)
                             ' This permission is already stored, so typing the user in loads one
                             ' row into the grid. That row is the one the test removes and adds
                             ' back.
                             Telas.Executa("INSERT INTO PermissaoAlmoxarifado (cdUsuario, cdAlmoxarifado, inAlmoxarife) VALUES (@p0, @p1, 'S')", locUsuario, locAlmoxarifado)
                             Try
                                 Using locMensagens As New Mensagens()
                                     Dim locTela = Telas.Abre("mnuPermissaoAcesso")
                                     ' Typing the user and then moving to trgAlmoxarife is what
                                     ' loads the user's stored permissions into the grid.
                                     Telas.Digita(locTela, "mskcdUsuario", CStr(locUsuario), "trgAlmoxarife")
                                     Dim locGrade = Telas.Grade(locTela, "trgAlmoxarife")
                                     ' The first cell must be current before the key press,
                                     ' because Shift+Delete acts on the current row.
                                     locGrade.CurrentCell = locGrade.Rows(0).Cells(0)
                                     ' Shift+Delete takes the row off the grid only. The table row
                                     ' is still stored until Grava runs.
                                     Telas.Tecla(locGrade, Keys.Delete Or Keys.Shift)
                                     Assert.Empty(Telas.Celulas(locGrade))
                                     ' Typing the warehouse and leaving for chkUsuarioAlmoxarife
                                     ' loads its description. The checkbox is not touched, and the
                                     ' row expected below reads Sim.
                                     Telas.Digita(locTela, "mskcdAlmoxarifado", CStr(locAlmoxarifado), "chkUsuarioAlmoxarife")
                                     ' Moving the focus into the grid is the step that adds the
                                     ' typed warehouse as a row. ProcessaEventos lets that event
                                     ' run before the grid is read.
                                     locTela.ActiveControl = Telas.Campo(locTela, "trgAlmoxarife")
                                     Programa.ProcessaEventos()
                                     ' Each grid row reads code|description|storekeeper, shown as
                                     ' Sim or Não.
                                     Assert.Equal({locAlmoxarifado & "|Teste Permissao central|Sim"}, Telas.Celulas(locGrade))
                                     Telas.Clica(locTela, "Grava")
                                     ' Grava shows no message here, neither a refusal nor a
                                     ' confirmation.
                                     Assert.Empty(locMensagens.Textos)
                                     ' The screen is closed inside the Using, so the captured
                                     ' messages still cover the whole screen.
                                     locTela.Close()
                                 End Using
                                 ' One row is expected. The removal and the re-adding must leave
                                 ' the stored permission in place, not delete it and not duplicate
                                 ' it.
                                 Assert.Equal({locAlmoxarifado & "|S"}, Telas.Linhas("SELECT cdAlmoxarifado, inAlmoxarife FROM PermissaoAlmoxarifado WHERE cdUsuario = @p0", locUsuario))
                             Finally
                                 ' Permissions are deleted first, then the warehouse, then the
                                 ' user. This runs even when an assertion fails.
                                 Telas.Executa("DELETE FROM PermissaoAlmoxarifado WHERE cdUsuario = @p0", locUsuario)
                                 Telas.Executa("DELETE FROM Almoxarifado WHERE cdAlmoxarifado = @p0", locAlmoxarifado)
                                 Telas.Executa("DELETE FROM Usuario WHERE cdUsuario = @p0", locUsuario)
                             End Try
                         End Sub)
    End Sub

    ''' <summary>
    ''' Covers three things. A warehouse code that does not exist is refused. Two warehouses are
    ''' added, one with the storekeeper box ticked. Grava stores them as 'S' and 'N'.
    ''' </summary>
    <Fact>
    Public Sub GivesAUserAccessToTwoWarehouses()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Dim locUsuario As Integer = Telas.Proximo("Usuario", "cdUsuario")
                             Dim locAlmoxarifado As Integer = Telas.Proximo("Almoxarifado", "cdAlmoxarifado")
                             Telas.Executa("INSERT INTO Usuario (cdUsuario, nmUsuario, nmCompletoUsuario) VALUES (@p0, 'tpa', 'Teste Permissao')", locUsuario)
                             ' One statement inserts two warehouses, with codes @p0 and @p0 + 1.
                             ' The test therefore relies on both codes being free.
                             Telas.Executa("INSERT INTO Almoxarifado (cdAlmoxarifado, dsAlmoxarifado, cdUnidadeGestora) VALUES (@p0, 'Teste Permissao central', 1), (@p0 + 1, 'Teste Permissao obras', 1)", locAlmoxarifado)
                             Try
                                 Using locMensagens As New Mensagens()
                                     Dim locTela = Telas.Abre("mnuPermissaoAcesso")
                                     ' The warehouse code + 2 was never inserted. Leaving the
                                     ' field for the checkbox makes the screen refuse it.
                                     Telas.Preenche(locTela, "mskcdUsuario", CStr(locUsuario), "mskcdAlmoxarifado", CStr(locAlmoxarifado + 2), "chkUsuarioAlmoxarife")
                                     Assert.Equal({"Almoxarifado não cadastrado."}, locMensagens.Textos)
                                     Dim locAlmoxarife = DirectCast(Telas.Campo(locTela, "chkUsuarioAlmoxarife"), CheckBox)
                                     ' Each case is a warehouse code and the state of the
                                     ' storekeeper box: the first warehouse ticked, the second
                                     ' left clear.
                                     For Each locCaso In {New Object() {locAlmoxarifado, True}, New Object() {locAlmoxarifado + 1, False}}
                                         Telas.Digita(locTela, "mskcdAlmoxarifado", CStr(locCaso(0)), "chkUsuarioAlmoxarife")
                                         ' The box is set after the code is typed. Typing the code
                                         ' moves the focus to the box, and the value is then read
                                         ' when the row is added.
                                         locAlmoxarife.Checked = CBool(locCaso(1))
                                         Programa.ProcessaEventos()
                                         ' Focus on the grid adds the row. Events are processed
                                         ' before and after, so the check change and the focus
                                         ' change each run in turn.
                                         locTela.ActiveControl = Telas.Campo(locTela, "trgAlmoxarife")
                                         Programa.ProcessaEventos()
                                     Next
                                     ' The ticked case shows Sim and the unticked one Não, in the
                                     ' order they were added.
                                     Assert.Equal({locAlmoxarifado & "|Teste Permissao central|Sim", locAlmoxarifado + 1 & "|Teste Permissao obras|Não"},
                                                  Telas.Celulas(Telas.Grade(locTela, "trgAlmoxarife", False)))
                                     Telas.Clica(locTela, "Grava")
                                     ' The list still holds only the refusal from earlier, so
                                     ' Grava added no message of its own.
                                     Assert.Equal({"Almoxarifado não cadastrado."}, locMensagens.Textos)
                                     locTela.Close()
                                 End Using
                                 ' ORDER BY 1 sorts by warehouse code, so the first warehouse
                                 ' ('S') comes before the second ('N').
                                 Assert.Equal({locAlmoxarifado & "|S", locAlmoxarifado + 1 & "|N"},
                                              Telas.Linhas("SELECT cdAlmoxarifado, inAlmoxarife FROM PermissaoAlmoxarifado WHERE cdUsuario = @p0 ORDER BY 1", locUsuario))
                             Finally
                                 Telas.Executa("DELETE FROM PermissaoAlmoxarifado WHERE cdUsuario = @p0", locUsuario)
                                 ' Removes both warehouses inserted above. The code + 2 one was
                                 ' never stored.
                                 Telas.Executa("DELETE FROM Almoxarifado WHERE cdAlmoxarifado IN (@p0, @p0 + 1)", locAlmoxarifado)
                                 Telas.Executa("DELETE FROM Usuario WHERE cdUsuario = @p0", locUsuario)
                             End Try
                         End Sub)
    End Sub

End Class
