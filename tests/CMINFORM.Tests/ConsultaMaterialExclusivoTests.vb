Imports Torravo.CM
Imports Xunit

''' <summary>Consultas > Produtos Exclusivos (mnuConsultaMaterialExclusivo, frmConsultaMaterialExclusivo1): the requesters' tree with the materials exclusive to each.</summary>
Public Class ConsultaMaterialExclusivoTests

    <Fact>
    Public Sub MostraOsOrgaosComOMaterialExclusivo()
        Dim locLinhas As New List(Of String)
        Dim locEsperadas As New List(Of String)
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            ' Only this call passes True. The secretariat is expected in the tree
                            ' with an empty material column.
                            Dim locSecretaria = locDados.Requisitante("SECRETARIA DE TESTE", True)
                            Dim locSetor = locDados.Requisitante("SETOR DE TESTE")
                            Dim locOutro = locDados.Requisitante("OUTRO SETOR DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locCaneta = locDados.Material("CANETA AZUL DE TESTE")
                            locDados.Exclusivo(locSetor, locPapel)
                            ' The pen is exclusive to the other sector. Filtering by the paper
                            ' must leave that sector out.
                            locDados.Exclusivo(locOutro, locCaneta)
                            ' Cadastros.Codigo writes the requester code as the grid shows it.
                            ' Nothing follows the "|" because no material is attached to the
                            ' secretariat.
                            locEsperadas.Add(Cadastros.Codigo(locSecretaria) & " - SECRETARIA DE TESTE|")
                            locEsperadas.Add(Cadastros.Codigo(locSetor) & " - SETOR DE TESTE|" & locPapel & " - PAPEL A4 DE TESTE")

                            Sessao.NaTela(Of frmConsultaMaterialExclusivo1)(locMdi.mnuConsultaMaterialExclusivo, locMensagens,
                                Sub(locForm)
                                    Sessao.Digita(locForm, locForm.mskcdMaterial, CStr(locPapel), locForm.trgMaterialExclusivo)
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    locLinhas.AddRange(Sessao.Linhas(locForm.trgMaterialExclusivo, 2, 3))
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        ' The order is fixed: the secretariat row first, then the sector carrying the paper.
        Assert.Equal(locEsperadas, locLinhas)
    End Sub

End Class
