Imports Torravo.CM
Imports Xunit

''' <summary>Consultas > Movimento por Requisitante (mnuConsultaMovimentoRequisitante): a requester's deliveries in a period, by warehouse.</summary>
Public Class ConsultaMovimentoRequisitanteTests

    ''' <summary>
    ''' Two requesters each take paper on the 1st. Only the one typed in the form should be listed,
    ''' the one that PermiteOrgao grants to the test user, and it should show the document R7/year
    ''' given to its requisition. The other requester's delivery of 3 must not appear.
    ''' </summary>
    <Fact>
    Public Sub ListaAsEntregasDoRequisitanteNoPeriodo()
        Dim locLinhas As New List(Of String)
        Dim locEsperadas As New List(Of String)
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO CENTRAL DE TESTE")
                            Dim locRequisitante = locDados.Requisitante("SECRETARIA DE TESTE")
                            Dim locOutro = locDados.Requisitante("OUTRA SECRETARIA DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locDia = New Date(Today.Year, Today.Month, 1)
                            ' Without this grant the screen refuses the requester code, as the
                            ' second test shows.
                            locDados.PermiteOrgao(locRequisitante)
                            locDados.Requisicao(locAlmox, locRequisitante, "7/" & Today.Year, locDia, locPapel, 4, 2.5D, 0, "R7/" & Today.Year)
                            locDados.Requisicao(locAlmox, locOutro, "8/" & Today.Year, locDia, locPapel, 3, 2.5D)
                            ' The value 10 is 4 × 2,5, and the requester column joins code and
                            ' name.
                            locEsperadas.Add(locDia.ToString("dd/MM/yyyy") & "|Entrega Material|R7/" & Today.Year & "|" & locRequisitante & " - SECRETARIA DE TESTE|PAPEL A4 DE TESTE|UT|4|S|10|2,5")

                            Sessao.NaTela(Of frmConsultaMovimentoRequisitante)(locMdi.mnuConsultaMovimentoRequisitante, locMensagens,
                                Sub(locForm)
                                    ' Digita types the requester code and ends on the material
                                    ' field.
                                    Sessao.Digita(locForm, locForm.mskcdLocalReduzido, CStr(locRequisitante), locForm.mskcdMaterial)
                                    Sessao.Preenche(locForm, locForm.mskdtInicio, locDia.ToString("ddMMyyyy"), locForm.mskdtFim, Today.ToString("ddMMyyyy"),
                                                    locForm.cboAlmoxarifado)
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    ' The date is at index 0, so Formata gets 0 first.
                                    locLinhas.AddRange(Sessao.Formata(Sessao.Linhas(locForm.trgMovimento, 1, 3, 4, 9, 11, 12, 19, 20, 21, 23), 0, 6, 7))
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        Assert.Equal(locEsperadas, locLinhas)
    End Sub

    ''' <summary>
    ''' Here the same code is typed without PermiteOrgao. It must raise the permission message, and
    ''' the refused field must stay enabled.
    ''' </summary>
    <Fact>
    Public Sub RecusaRequisitanteSemPermissaoDoUsuario()
        Dim locMensagens() As String = Nothing
        Dim locHabilitado As Boolean
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locRequisitante = locDados.Requisitante("SECRETARIA DE TESTE")
                            Sessao.NaTela(Of frmConsultaMovimentoRequisitante)(locMdi.mnuConsultaMovimentoRequisitante, locMensagens,
                                Sub(locForm)
                                    Sessao.Digita(locForm, locForm.mskcdLocalReduzido, CStr(locRequisitante), locForm.mskcdMaterial)
                                    locHabilitado = locForm.mskcdLocalReduzido.Enabled
                                End Sub)
                        End Sub)

        Assert.Equal({"Usuário TESTE sem permissão para uso deste Órgão Requisitante!"}, locMensagens)
        ' The refusal must not lock the field.
        Assert.True(locHabilitado)
    End Sub

End Class
