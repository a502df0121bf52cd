Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Tabelas\Unidade de Medida end to end: the menu entry opens frmUnidadeMedida, the units typed into
''' it are saved by clrUnidadeMedida and read back from the database; an empty description is refused
''' with the screen's own message.
''' </summary>
Public Class UnidadeMedidaTests

    ''' <summary>The stored units (description|abbreviation) whose description starts with parDescricao or whose abbreviation is parSigla.</summary>
    Private Shared Function Unidades(parDescricao As String, Optional parSigla As String = "") As List(Of String)
        Return Telas.Linhas("SELECT dsUnidadeMedida, sgUnidadeMedida FROM UnidadeMedida WHERE dsUnidadeMedida LIKE @p0 OR sgUnidadeMedida = @p1 ORDER BY cdUnidadeMedida", parDescricao & "%", parSigla)
    End Function

    ' Removes the units these tests write (description "Teste UM ...").
    Private Shared Sub ApagaUnidadesDeTeste()
        Telas.Executa("DELETE FROM UnidadeMedida WHERE dsUnidadeMedida LIKE @p0", "Teste UM %")
    End Sub

    <Fact>
    Public Sub SavesTwoUnitsTypedIntoTheScreen()
        Programa.IniciaSessao()
        Dim locMarca As String = "Teste UM " & Now.ToString("HHmmssfff")
        Dim locDigitadas = {New String() {locMarca & " caixa", "C" & Now.ToString("ff")},
                            New String() {locMarca & " pacote", "P" & Now.ToString("ff")}}
        Programa.Executa(Sub()
                             ApagaUnidadesDeTeste()
                             Using locMensagens As New Mensagens()
                                 Dim locTela = Telas.Abre("mnuUnidadeMedida")
                                 Assert.Same(Torravo.CM.My.MyProject.Forms.mdiPrincipal, locTela.MdiParent)
                                 For Each locUnidade In locDigitadas
                                     Telas.Preenche(locTela, "mskcdUnidadeMedida", "", "txtdsUnidadeMedida", locUnidade(0),
                                                    "txtsgUnidadeMedida", locUnidade(1), "mskcdUnidadeMedida")
                                     Telas.Clica(locTela, "Grava")
                                 Next
                                 ' Each save tells the code it gave, and nothing else is said.
                                 Assert.Equal(2, locMensagens.Textos.Count)
                                 Assert.All(locMensagens.Textos, Sub(t) Assert.StartsWith("Unidade de Medida cadastrada sob o código ", t))
                                 locTela.Close()
                             End Using

                             Assert.Equal(locDigitadas.Select(Function(u) u(0) & "|" & u(1)).ToList(), Unidades(locMarca))
                             ApagaUnidadesDeTeste()
                         End Sub)
    End Sub

    <Fact>
    Public Sub RefusesAnEmptyDescription()
        Programa.IniciaSessao()
        Dim locSigla As String = "V" & Now.ToString("ff")
        Programa.Executa(Sub()
                             Using locMensagens As New Mensagens()
                                 Dim locTela = Telas.Abre("mnuUnidadeMedida")
                                 Telas.Digita(locTela, "mskcdUnidadeMedida", "", "txtdsUnidadeMedida")
                                 Telas.Digita(locTela, "txtsgUnidadeMedida", locSigla, "mskcdUnidadeMedida")
                                 locMensagens.Textos.Clear()
                                 Telas.Clica(locTela, "Grava")
                                 ' The screen's own refusal: the description field (caption "Nome:") must be filled.
                                 Assert.Contains(locMensagens.Textos, Function(t) t.Contains("""Nome:""") AndAlso t.Contains("deve ser preenchido"))
                                 locTela.Close()
                             End Using
                             Assert.Empty(Unidades(Guid.NewGuid().ToString(), locSigla))
                         End Sub)
    End Sub

End Class
