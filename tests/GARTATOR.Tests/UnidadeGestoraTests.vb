Imports Xunit

''' <summary>
''' Tabelas\Unidade Gestora: a code, its start date, description, CNPJ, type and situation typed into
''' frmUnidadeGestora are saved by clrUnidadeGestora and read back; the same code and date typed
''' again load that unit.
''' </summary>
Public Class UnidadeGestoraTests

    ''' <summary>
    ''' Saves a unit through the screen and checks the one message and the stored row. Then it types
    ''' the same code and date again and checks that the fields come back from that row with no
    ''' message. The Finally removes the code whether or not an assert failed.
    ''' </summary>
    <Fact>
    Public Sub SavesAManagementUnitAndLoadsItAgain()
        ' The session starts on the test's own thread, before Programa.Executa hands the body to
        ' the UI thread that owns the forms.
        Programa.IniciaSessao()
        ' An exception or failed assert inside the lambda is caught on the UI thread and thrown
        ' again here, wrapped, so the test fails.
        Programa.Executa(Sub()
                             ' The code is MAX + 1 of the table, but never below 9000. A highest
                             ' code of 12 gives 9000, and a highest of 9003 gives 9004.
                             Dim locCodigo As Integer = Telas.Proximo("UnidadeGestoraCM", "cdUnidadeGestora", 9000)
                             Try
                                 ' Textos collects every message the screen shows while the Using
                                 ' lasts, so each step can assert exactly which messages appeared.
                                 Using locMensagens As New Mensagens()
                                     Dim locTela = Telas.Abre("mnuUnidadeGestora")
                                     ' Each field is left to the one after it, so every Leave
                                     ' handler runs in this order. The last field, cboSituacao, is
                                     ' left to the button bar.
                                     Telas.Preenche(locTela, "mskcdUG", CStr(locCodigo), "mskExercicio", "01/01/2024", "txtdsUG", "Teste UG Fundo",
                                                    "mskNrCNPJ", "11222333000181", "cboTipoInstituicao", "7 - Fundo", "cboSituacao", "Ativado")
                                     Telas.Clica(locTela, "Grava")
                                     ' The code is formatted with four digits, so 9000 reads
                                     ' "9000" and a code of 12 would read "0012".
                                     Assert.Equal({"Unidade Gestora cadastrada sob o código " & locCodigo.ToString("0000") & "."}, locMensagens.Textos)
                                     ' "7 - Fundo" is stored as 7 and "Ativado" as 0. The date
                                     ' typed as 01/01/2024 is matched as 2024-01-01.
                                     Assert.Equal({"Teste UG Fundo|7|0|11222333000181"}, Telas.Linhas("SELECT dsUnidadeGestora, idTipoInstituicao, idSituacao, nrCNPJ FROM UnidadeGestora WHERE cdUnidadeGestora = @p0 AND dtVigencia = '2024-01-01'", locCodigo))

                                     ' The stored unit comes back on its code and date.
                                     locMensagens.Textos.Clear()
                                     ' With five strings, the last one, "txtdsUG", is only the
                                     ' field the date is left to. Leaving the date is what loads
                                     ' the stored unit.
                                     Telas.Preenche(locTela, "mskcdUG", CStr(locCodigo), "mskExercicio", "01/01/2024", "txtdsUG")
                                     Assert.Empty(locMensagens.Textos)
                                     Assert.Equal("Teste UG Fundo", Telas.Campo(locTela, "txtdsUG").Text)
                                     Assert.Equal("7 - Fundo", Telas.Campo(locTela, "cboTipoInstituicao").Text)
                                     locTela.Close()
                                 End Using
                             Finally
                                 ' The delete matches on the code alone, so every start date saved
                                 ' under the test's code goes.
                                 Telas.Executa("DELETE FROM UnidadeGestoraCM WHERE cdUnidadeGestora = @p0", locCodigo)
                             End Try
                         End Sub)
    End Sub

End Class

''' <summary>
''' The rules of the management units: an invalid CNPJ is refused on leaving it; a second unit of
''' direct administration is refused; a unit whose warehouses have movements is not deactivated; a
''' new start date is refused while the unit's latest one is active.
''' </summary>
Public Class UnidadeGestoraRegrasTests

    ''' <summary>
    ''' The stored unit's latest start date is active (idSituacao 0), so saving the same code with a
    ''' 2025 date is refused and no row is added.
    ''' </summary>
    <Fact>
    Public Sub RefusesANewStartDateWhileTheLatestOneIsActive()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Dim locUG As Integer = Telas.Proximo("UnidadeGestoraCM", "cdUnidadeGestora", 9000)
                             Telas.Executa("INSERT INTO UnidadeGestoraCM (cdUnidadeGestora, dtVigencia, dsUnidadeGestora, idTipoInstituicao, idSituacao, nrCNPJ) VALUES (@p0, '2024-01-01', 'Teste UG vigente', 7, 0, 0)", locUG)
                             Try
                                 Using locMensagens As New Mensagens()
                                     Dim locTela = Telas.Abre("mnuUnidadeGestora")
                                     ' The new start date is typed as Desativado, yet the save is
                                     ' still refused, because what blocks it is the stored unit's
                                     ' active situation.
                                     Telas.Preenche(locTela, "mskcdUG", CStr(locUG), "mskExercicio", "01/01/2025", "txtdsUG", "Teste UG nova vigencia",
                                                    "cboTipoInstituicao", "7 - Fundo", "cboSituacao", "Desativado")
                                     Telas.Clica(locTela, "Grava")
                                     Assert.Equal({"Já existe uma Unidade Gestora ativa com este código. Efetue a desativação da mesma para o cadastro de uma nova vigência."}, locMensagens.Textos)
                                     locTela.Close()
                                 End Using
                                 ' to_char turns the date into text, so the comparison does not
                                 ' depend on culture. The 2025 start date must be absent.
                                 Assert.Equal({"2024-01-01"}, Telas.Linhas("SELECT to_char(dtVigencia, 'YYYY-MM-DD') FROM UnidadeGestoraCM WHERE cdUnidadeGestora = @p0", locUG))
                             Finally
                                 Telas.Executa("DELETE FROM UnidadeGestoraCM WHERE cdUnidadeGestora = @p0", locUG)
                             End Try
                         End Sub)
    End Sub

    ''' <summary>
    ''' Three refusals happen in one screen session, and Textos must hold their messages in the
    ''' order the actions caused them.
    ''' </summary>
    <Fact>
    Public Sub RefusesABadCnpjASecondDirectAdministrationAndDeactivatingAUnitInUse()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Dim locUG As Integer = Telas.Proximo("UnidadeGestoraCM", "cdUnidadeGestora", 9000)
                             Dim locAlmoxarifado As Integer = Telas.Proximo("Almoxarifado", "cdAlmoxarifado")
                             Dim locLancamento As Integer = Telas.Proximo("Movimento", "nrLancamento")
                             ' Type 1 makes this stored unit the direct administration that the
                             ' second unit, typed below, collides with.
                             Telas.Executa("INSERT INTO UnidadeGestoraCM (cdUnidadeGestora, dtVigencia, dsUnidadeGestora, idTipoInstituicao, idSituacao, nrCNPJ) VALUES (@p0, '2024-01-01', 'Teste UG prefeitura', 1, 0, 0)", locUG)
                             ' The unit, a warehouse linked to it and a movement of that warehouse
                             ' together make the unit "in use", which blocks deactivation.
                             Telas.Executa("INSERT INTO Almoxarifado (cdAlmoxarifado, dsAlmoxarifado, cdUnidadeGestora) VALUES (@p0, 'Teste UG almoxarifado', @p1)", locAlmoxarifado, locUG)
                             Telas.Executa("INSERT INTO UnidadeGestoraXAlmoxarifado (cdUnidadeGestora, cdAlmoxarifado) VALUES (@p0, @p1)", locUG, locAlmoxarifado)
                             Telas.Executa("INSERT INTO Movimento (nrLancamento, cdAlmoxarifado, dtMovimento) VALUES (@p0, @p1, '2024-02-01')", locLancamento, locAlmoxarifado)
                             Try
                                 Using locMensagens As New Mensagens()
                                     Dim locTela = Telas.Abre("mnuUnidadeGestora")
                                     ' The CNPJ ending in 180 is left to cboTipoInstituicao, and
                                     ' its Leave handler raises "CNPJ inválido." before any save.
                                     Telas.Preenche(locTela, "mskcdUG", CStr(locUG + 1), "mskExercicio", "01/01/2024", "txtdsUG", "Teste UG outra",
                                                    "mskNrCNPJ", "11222333000180", "cboTipoInstituicao")
                                     ' With a valid CNPJ and type 1, Grava meets the existing
                                     ' direct administration and is refused.
                                     Telas.Preenche(locTela, "mskNrCNPJ", "11222333000181", "cboTipoInstituicao", "1 - Adm.Direta - Prefeitura", "cboSituacao", "Ativado")
                                     Telas.Clica(locTela, "Grava")
                                     ' Limpa clears the unsaved unit before the stored one is
                                     ' loaded by its code and date.
                                     Telas.Clica(locTela, "Limpa")
                                     Telas.Preenche(locTela, "mskcdUG", CStr(locUG), "mskExercicio", "01/01/2024", "txtdsUG")
                                     ' Switching the loaded unit to Desativado is refused on
                                     ' Grava, because its warehouse has a movement.
                                     Telas.Digita(locTela, "cboSituacao", "Desativado")
                                     Telas.Clica(locTela, "Grava")
                                     Assert.Equal({"CNPJ inválido.", "Já existe uma Unidade Gestora cadastrada como Administração Direta. ",
                                                   "Desativação não permitida. Unidade Gestora está sendo utilizada. " & vbCr & "Efetue a transferência de localização dos itens vinculados à esta Unidade Gestora."}, locMensagens.Textos)
                                     locTela.Close()
                                 End Using
                                 ' Only the stored unit remains, still with situation 0. The unit
                                 ' at code + 1 was never saved and the deactivation never took
                                 ' effect.
                                 Assert.Equal({locUG & "|0"}, Telas.Linhas("SELECT cdUnidadeGestora, idSituacao FROM UnidadeGestoraCM WHERE cdUnidadeGestora IN (@p0, @p0 + 1)", locUG))
                             Finally
                                 ' Rows go in the reverse order of their inserts, so each is
                                 ' removed before the row it refers to.
                                 Telas.Executa("DELETE FROM Movimento WHERE nrLancamento = @p0", locLancamento)
                                 Telas.Executa("DELETE FROM UnidadeGestoraXAlmoxarifado WHERE cdAlmoxarifado = @p0", locAlmoxarifado)
                                 Telas.Executa("DELETE FROM Almoxarifado WHERE cdAlmoxarifado = @p0", locAlmoxarifado)
                                 Telas.Executa("DELETE FROM UnidadeGestoraCM WHERE cdUnidadeGestora IN (@p0, @p0 + 1)", locUG)
                             End Try
                         End Sub)
    End Sub

End Class
