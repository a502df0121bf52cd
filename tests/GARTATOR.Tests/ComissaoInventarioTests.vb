Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Tabelas\Comissão de Inventário\Cargo and Integrante: the posts and members typed into
''' frmCadastroCargo and frmCadastroIntegrante (a blank code takes the next one) are saved and read back.
''' </summary>
Public Class CargoIntegranteTests

    <Fact>
    Public Sub SavesTwoPostsTypedIntoTheScreen()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             ' A blank code takes the next one, so the first post saved gets
                             ' locCodigo and the second locCodigo + 1. If Proximo returns 40, the
                             ' messages name posts 40 and 41.
                             Dim locCodigo As Integer = Telas.Proximo("CARGO", "CODIGO_CARGO")
                             Try
                                 Assert.Equal({"Cargo " & locCodigo & " gravado com sucesso.", "Cargo " & locCodigo + 1 & " gravado com sucesso."},
                                              Telas.GravaRegistros("mnuCargo", {"mskCodigo", "txtDescricao"}, {"", "Teste Cargo presidente"}, {"", "Teste Cargo membro"}))
                                 Assert.Equal({locCodigo & "|Teste Cargo presidente", locCodigo + 1 & "|Teste Cargo membro"},
                                              Telas.Linhas("SELECT CODIGO_CARGO, DESCRICAO FROM CARGO WHERE CODIGO_CARGO >= @p0 ORDER BY 1", locCodigo))
                             Finally
                                 ' Rows are removed by description prefix, which covers both posts
                                 ' whatever codes they got.
                                 Telas.Executa("DELETE FROM CARGO WHERE DESCRICAO LIKE 'Teste Cargo%'")
                             End Try
                         End Sub)
    End Sub

    <Fact>
    Public Sub SavesTwoMembersTypedIntoTheScreen()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Dim locCodigo As Integer = Telas.Proximo("INTEGRANTE", "CODIGO_INTEGRANTE")
                             ' Any member already holding either CPF is removed first, because the
                             ' screen refuses a CPF used by another member.
                             Telas.Executa("DELETE FROM INTEGRANTE WHERE CPF IN ('11144477735', '52998224725')")
                             Try
                                 ' The CPFs are typed with their dots and dash. Both are valid, so
                                 ' no refusal comes before the success messages.
                                 Assert.Equal({"Integrante " & locCodigo & " gravado com sucesso.", "Integrante " & locCodigo + 1 & " gravado com sucesso."},
                                              Telas.GravaRegistros("mnuIntegrante", {"mskCdIntegrante", "txtNome", "mskNrCPF"}, {"", "Teste Integrante Ana", "111.444.777-35"}, {"", "Teste Integrante Rui", "529.982.247-25"}))
                                 ' CPFs come back as 11 digits, without punctuation.
                                 Assert.Equal({locCodigo & "|Teste Integrante Ana|11144477735", locCodigo + 1 & "|Teste Integrante Rui|52998224725"},
                                              Telas.Linhas("SELECT CODIGO_INTEGRANTE, NOME_INTEGRANTE, CPF FROM INTEGRANTE WHERE CODIGO_INTEGRANTE >= @p0 ORDER BY 1", locCodigo))
                             Finally
                                 Telas.Executa("DELETE FROM INTEGRANTE WHERE NOME_INTEGRANTE LIKE 'Teste Integrante%'")
                             End Try
                         End Sub)
    End Sub

End Class

''' <summary>
''' Tabelas\Comissão de Inventário\Comissão de Inventário: an ordinance, its dates and name and a
''' member (member and post codes typed into a line of the grid, inserted with the Insert key)
''' are saved by frmComissaoInventario and read back with the member.
''' </summary>
Public Class ComissaoInventarioTests

    <Fact>
    Public Sub SavesACommitteeWithAMemberTypedIntoTheGrid()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             ' The post and member are inserted directly so their codes can be
                             ' typed into the grid. The member's CPF is empty.
                             Dim locCargo As Integer = Telas.Proximo("CARGO", "CODIGO_CARGO")
                             Dim locIntegrante As Integer = Telas.Proximo("INTEGRANTE", "CODIGO_INTEGRANTE")
                             Telas.Executa("INSERT INTO CARGO (CODIGO_CARGO, DESCRICAO) VALUES (@p0, 'Teste Comissao cargo')", locCargo)
                             Telas.Executa("INSERT INTO INTEGRANTE (CODIGO_INTEGRANTE, NOME_INTEGRANTE, CPF) VALUES (@p0, 'Teste Comissao integrante', '')", locIntegrante)
                             Try
                                 Using locMensagens As New Mensagens()
                                     Dim locTela = Telas.Abre("mnuComissaoInvetario")
                                     ' Dates are typed as dd/MM/yyyy. The call ends on the grid's
                                     ' name with no value, moving on to the grid after the last
                                     ' date.
                                     Telas.Preenche(locTela, "mskNrPortaria", "T-77/2024", "mskDtPublicacao", "02/01/2024",
                                                    "mskdtInicio", "03/01/2024", "mskdtFinal", "31/12/2024", "mskNomeComissao", "Teste Comissao anual",
                                                    "tgrIntegranteComissao")
                                     Dim locGrade = Telas.Grade(locTela, "tgrIntegranteComissao")
                                     ' Insert adds a line to the grid for the member.
                                     Telas.Tecla(locGrade, Keys.Insert)
                                     ' Column 1 takes the member code and column 3 the post code.
                                     ' The screen fills columns 2 and 4 with their names, as
                                     ' Celulas shows next.
                                     Telas.DigitaCelula(locGrade, 1, 1, CStr(locIntegrante))
                                     Telas.DigitaCelula(locGrade, 1, 3, CStr(locCargo))
                                     Assert.Equal({locIntegrante & "|Teste Comissao integrante|" & locCargo & "|Teste Comissao cargo"}, Telas.Celulas(locGrade))
                                     Telas.Clica(locTela, "Grava")
                                     Assert.Equal({"Comissão de inventário gravada com sucesso."}, locMensagens.Textos)
                                     locTela.Close()
                                 End Using
                                 ' Typed dates come back in ISO form (02/01/2024 as 2024-01-02).
                                 ' The join checks that the member line was saved under this
                                 ' committee.
                                 Assert.Equal({"Teste Comissao anual|2024-01-02|2024-01-03|2024-12-31|" & locIntegrante & "|" & locCargo},
                                              Telas.Linhas("SELECT NOME_COMISSAO, to_char(DATA_PUBLICACAO, 'YYYY-MM-DD'), to_char(DATA_INICIO_VIGENCIA, 'YYYY-MM-DD'), to_char(DATA_FINAL_VIGENCIA, 'YYYY-MM-DD'), CODIGO_INTEGRANTE, CODIGO_CARGO" &
                                                           " FROM COMISSAO_INVENTARIO C JOIN COMISSAO_INVENTARIO_INTEGRANTE I ON I.ID_COMISSAO_INVENTARIO = C.ID WHERE NUMERO_PORTARIA = 'T-77/2024'"))
                             Finally
                                 ' Member lines go before the committee, post and member they
                                 ' refer to.
                                 Telas.Executa("DELETE FROM COMISSAO_INVENTARIO_INTEGRANTE WHERE CODIGO_CARGO = @p0", locCargo)
                                 Telas.Executa("DELETE FROM COMISSAO_INVENTARIO WHERE NUMERO_PORTARIA = 'T-77/2024'")
                                 Telas.Executa("DELETE FROM CARGO WHERE CODIGO_CARGO = @p0", locCargo)
                                 Telas.Executa("DELETE FROM INTEGRANTE WHERE CODIGO_INTEGRANTE = @p0", locIntegrante)
                             End Try
                         End Sub)
    End Sub

End Class

''' <summary>
''' The rules of the committee registers: a post or member in a committee is not deleted (an unused
''' one is); a CPF must be valid and not another member's; a committee needs its validity in order,
''' known members and at least one of them.
''' </summary>
Public Class ComissaoInventarioRegrasTests

    ''' <summary>
    ''' Builds the fixture the rule tests share. A post and a member are linked in committee T-78,
    ''' with a free post and member at the next codes. The action receives the used codes, so the
    ''' free ones are code + 1.
    ''' </summary>
    Private Shared Sub ComComissao(parAcao As Action(Of Integer, Integer))
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Dim locCargo As Integer = Telas.Proximo("CARGO", "CODIGO_CARGO")
                             Dim locIntegrante As Integer = Telas.Proximo("INTEGRANTE", "CODIGO_INTEGRANTE")
                             ' Clears this CPF so the used member can hold it. The repeated-CPF
                             ' test depends on that member having it.
                             Telas.Executa("DELETE FROM INTEGRANTE WHERE CPF = '11144477735'")
                             Telas.Executa("INSERT INTO CARGO (CODIGO_CARGO, DESCRICAO) VALUES (@p0, 'Teste Regras usado'), (@p0 + 1, 'Teste Regras livre')", locCargo)
                             ' The free member has an empty CPF, so it does not clash with the CPF
                             ' typed for it later.
                             Telas.Executa("INSERT INTO INTEGRANTE (CODIGO_INTEGRANTE, NOME_INTEGRANTE, CPF) VALUES (@p0, 'Teste Regras usado', '11144477735'), (@p0 + 1, 'Teste Regras livre', '')", locIntegrante)
                             Telas.Executa("INSERT INTO COMISSAO_INVENTARIO (NUMERO_PORTARIA, NOME_COMISSAO) VALUES ('T-78/2024', 'Teste Regras')")
                             ' Links the used member and post through committee T-78. This link is
                             ' what blocks their deletion.
                             Telas.Executa("INSERT INTO COMISSAO_INVENTARIO_INTEGRANTE (ID_COMISSAO_INVENTARIO, CODIGO_INTEGRANTE, CODIGO_CARGO) SELECT ID, @p0, @p1 FROM COMISSAO_INVENTARIO WHERE NUMERO_PORTARIA = 'T-78/2024'", locIntegrante, locCargo)
                             Try
                                 parAcao(locCargo, locIntegrante)
                             Finally
                                 Telas.Executa("DELETE FROM COMISSAO_INVENTARIO_INTEGRANTE WHERE CODIGO_CARGO = @p0", locCargo)
                                 ' T-79 is included in case the committee test ever saved it.
                                 Telas.Executa("DELETE FROM COMISSAO_INVENTARIO WHERE NUMERO_PORTARIA IN ('T-78/2024', 'T-79/2024')")
                                 Telas.Executa("DELETE FROM CARGO WHERE CODIGO_CARGO IN (@p0, @p0 + 1)", locCargo)
                                 Telas.Executa("DELETE FROM INTEGRANTE WHERE CODIGO_INTEGRANTE IN (@p0, @p0 + 1)", locIntegrante)
                             End Try
                         End Sub)
    End Sub

    <Fact>
    Public Sub DeletesAPostOrMemberOnlyOutsideACommittee()
        ComComissao(Sub(parCargo, parIntegrante)
                        Using locMensagens As New Mensagens(DialogResult.Yes)
                            ' Each case holds, in order: menu, code field, table, code column,
                            ' used code and the refusal expected for it.
                            For Each locCaso In {New String() {"mnuCargo", "mskCodigo", "CARGO", "CODIGO_CARGO", CStr(parCargo), "Existe(m) comissão(ões) de inventário com integrante neste cargo. Exclusão não permitida."},
                                                 New String() {"mnuIntegrante", "mskCdIntegrante", "INTEGRANTE", "CODIGO_INTEGRANTE", CStr(parIntegrante), "O integrante é membro de comissão de inventário. Exclusão não permitida."}}
                                Dim locTela = Telas.Abre(locCaso(0))
                                Telas.Digita(locTela, locCaso(1), locCaso(4))
                                ' Deleting the used code is refused at once. The expected list has
                                ' no question before the refusal.
                                Telas.Clica(locTela, "Exclui")
                                Assert.Equal({locCaso(5)}, locMensagens.Textos)
                                locMensagens.Textos.Clear()
                                Telas.Clica(locTela, "Limpa")
                                ' The free record is the used code + 1. It passes the check, so
                                ' only the confirmation appears, answered Yes.
                                Telas.Digita(locTela, locCaso(1), CStr(CInt(locCaso(4)) + 1))
                                Telas.Clica(locTela, "Exclui")
                                Assert.Equal({"Confirma a exclusão do registro?"}, locMensagens.Textos)
                                locMensagens.Textos.Clear()
                                ' Only the used code is left from it upward. With post 40 used and
                                ' 41 free, the query returns just 40.
                                Assert.Equal({locCaso(4)}, Telas.Linhas("SELECT " & locCaso(3) & " FROM " & locCaso(2) & " WHERE " & locCaso(3) & " >= @p0", CInt(locCaso(4))))
                                locTela.Close()
                            Next
                        End Using
                    End Sub)
    End Sub

    <Fact>
    Public Sub RefusesAnInvalidOrRepeatedCpf()
        ComComissao(Sub(parCargo, parIntegrante)
                        Using locMensagens As New Mensagens()
                            Dim locTela = Telas.Abre("mnuIntegrante")
                            ' Opens the free member (code + 1) and moves on to the name, so the
                            ' CPF typed next is checked against other members.
                            Telas.Digita(locTela, "mskCdIntegrante", CStr(parIntegrante + 1), "txtNome")
                            ' This CPF fails the check digits and gives "CPF Inválido.". The next
                            ' one differs only in its last digit and passes that check.
                            Telas.Digita(locTela, "mskNrCPF", "111.444.777-36")
                            ' A valid CPF, but already held by the used member, so it is refused
                            ' as repeated.
                            Telas.Digita(locTela, "mskNrCPF", "111.444.777-35")
                            Assert.Equal({"CPF Inválido.", "CPF informado esta sendo utilizado por outro integrante."}, locMensagens.Textos)
                            locTela.Close()
                        End Using
                    End Sub)
    End Sub

    <Fact>
    Public Sub RefusesACommitteeOutOfOrderWithoutMembersOrWithAnUnknownOne()
        ComComissao(Sub(parCargo, parIntegrante)
                        Using locMensagens As New Mensagens()
                            Dim locTela = Telas.Abre("mnuComissaoInvetario")
                            ' The final date, 02/01/2024, is before the start, 03/01/2024. Grava
                            ' refuses with the first message.
                            Telas.Preenche(locTela, "mskNrPortaria", "T-79/2024", "mskDtPublicacao", "02/01/2024", "mskdtInicio", "03/01/2024",
                                           "mskdtFinal", "02/01/2024")
                            Telas.Clica(locTela, "Grava")
                            ' With the dates in order, Grava stops at the empty member grid, the
                            ' second message.
                            Telas.Digita(locTela, "mskdtFinal", "31/12/2024")
                            Telas.Clica(locTela, "Grava")
                            Dim locGrade = Telas.Grade(locTela, "tgrIntegranteComissao")
                            Telas.Tecla(locGrade, Keys.Insert)
                            ' Code + 2 was never inserted, so typing it into the member column
                            ' gives "Integrante não cadastrado.".
                            Telas.DigitaCelula(locGrade, 1, 1, CStr(parIntegrante + 2))
                            Assert.Equal({"Data de início da vigência não pode ser maior que final da vigência.", "Membro(s) da comissão não informado(s).", "Integrante não cadastrado."}, locMensagens.Textos)
                            ' Drops the cell edit holding the unknown code before the screen is
                            ' closed.
                            locGrade.CancelEdit()
                            locTela.Close()
                        End Using
                        ' None of the three attempts saved committee T-79.
                        Assert.Equal(0, CInt(Telas.Valor("SELECT COUNT(*) FROM COMISSAO_INVENTARIO WHERE NUMERO_PORTARIA = 'T-79/2024'")))
                    End Sub)
    End Sub

End Class
