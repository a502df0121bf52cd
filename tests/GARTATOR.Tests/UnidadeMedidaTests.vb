Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Tabelas\Unidade de Medida end to end: the menu entry opens frmUnidadeMedida, the units typed into
''' it are saved by clrUnidadeMedida and read back from the database; an empty description is refused
''' with the screen's own message.
''' </summary>
Public Class UnidadeMedidaTests

    Private Shared Function AbreTela() As Torravo.CM.frmUnidadeMedida
        Dim locMdi = Torravo.CM.My.MyProject.Forms.mdiPrincipal
        locMdi.mnuUnidadeMedida.PerformClick()
        Programa.ProcessaEventos()
        Dim locTela = Torravo.CM.My.MyProject.Forms.frmUnidadeMedida
        ' The screen is drawn (its first paint clears it and prepares the controller).
        locTela.Refresh()
        Programa.ProcessaEventos()
        Assert.True(locTela.Visible)
        Assert.Same(locMdi, locTela.MdiParent)
        Return locTela
    End Function

    ''' <summary>The stored units (description|abbreviation) whose description starts with parDescricao or whose abbreviation is parSigla.</summary>
    Private Shared Function Unidades(parDescricao As String, Optional parSigla As String = "") As List(Of String)
        Dim locLista As New List(Of String)
        Dim locRs As VBLibrary.DAORecordset = Nothing
        Assert.True(SULibrary.modSUSQL.supCreateRecordsetParametros("SELECT dsUnidadeMedida, sgUnidadeMedida FROM UnidadeMedida WHERE dsUnidadeMedida LIKE @p0 OR sgUnidadeMedida = @p1 ORDER BY cdUnidadeMedida",
                                                                    locRs, parDescricao & "%", parSigla))
        Do Until locRs.EOF
            locLista.Add(CStr(locRs("dsUnidadeMedida").Value) & "|" & CStr(locRs("sgUnidadeMedida").Value))
            locRs.MoveNext()
        Loop
        locRs.Close()
        Return locLista
    End Function

    ' Removes the units these tests write (description "Teste UM ...").
    Private Shared Sub ApagaUnidadesDeTeste()
        SULibrary.modSUSQL.supExecutaParametros("DELETE FROM UnidadeMedida WHERE dsUnidadeMedida LIKE @p0", "Teste UM %")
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
                                 Dim locTela = AbreTela()
                                 For Each locUnidade In locDigitadas
                                     Telas.Digita(locTela, "mskcdUnidadeMedida", "", "txtdsUnidadeMedida")
                                     Telas.Digita(locTela, "txtdsUnidadeMedida", locUnidade(0), "txtsgUnidadeMedida")
                                     Telas.Digita(locTela, "txtsgUnidadeMedida", locUnidade(1), "mskcdUnidadeMedida")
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
                                 Dim locTela = AbreTela()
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
