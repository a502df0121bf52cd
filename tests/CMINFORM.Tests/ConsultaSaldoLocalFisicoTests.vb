Imports System.Windows.Forms
Imports SUControls
Imports Xunit

''' <summary>Consultas > Saldo por Local Físico (mnuConsultaSLocalFisico, frmConsultaSaldoLocalFisico): a material's balance at each physical place of the user's warehouses, under each warehouse.</summary>
Public Class ConsultaSaldoLocalFisicoTests

    ''' <summary>
    ''' Seeds paper with 6 units worth 15, both in the warehouse and at one shelf. It queries by
    ''' unit, warehouse and material and expects four grid lines built from columns 2 to 4.
    ''' </summary>
    <Fact>
    Public Sub MostraOSaldoDoMaterialEmCadaLocal()
        Dim locLinhas As New List(Of String)
        Dim locEsperadas As New List(Of String)
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO CENTRAL DE TESTE")
                            Dim locPrateleira = locDados.LocalFisico("PRATELEIRA DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            ' The warehouse balance and the place balance carry the same 6 and 15,
                            ' so the shelf line is expected to show 6,00 and 15,00.
                            locDados.Saldo(locAlmox, locPapel, 6, 15)
                            locDados.SaldoLocal(locAlmox, locPapel, locPrateleira, 6, 15)
                            ' The warehouse's lines from the top: its management unit (none given to this
                            ' screen: blank), the warehouse, its one place; then slot 0 of the list, blank.
                            locEsperadas.AddRange({"||", "Almoxarifado: " & locAlmox & " - ALMOXARIFADO CENTRAL DE TESTE||",
                                                   Cadastros.Codigo(locPrateleira) & " - PRATELEIRA DE TESTE|6,00|15,00", "||"})

                            ' The screen is opened as a plain Form. Each control is therefore
                            ' looked up by name through Sessao.Controle, using its SUControls
                            ' type, instead of through the form's own members.
                            Sessao.NaTela(Of Form)(locMdi.mnuConsultaSLocalFisico, locMensagens,
                                Sub(locForm)
                                    Sessao.Preenche(locForm, Sessao.Controle(Of SUMask)(locForm, "mskUnidadeGestora"), CStr(locDados.UnidadeGestora),
                                                    Sessao.Controle(Of SUMask)(locForm, "mskcdAlmoxarifado"), CStr(locAlmox),
                                                    Sessao.Controle(Of SUMask)(locForm, "mskcdMaterial"), CStr(locPapel),
                                                    Sessao.Controle(Of SUMask)(locForm, "txtcdLocalFisico"))
                                    Sessao.Aperta(Sessao.Controle(Of SUButtonBar)(locForm, "sbbButtonBar"), "Consulta")
                                    ' The expected strings join columns 2, 3 and 4 with "|". A
                                    ' blank line reads "||", and the warehouse header, with
                                    ' nothing in the two value columns, ends in "||".
                                    locLinhas.AddRange(Sessao.Linhas(Sessao.Controle(Of SUGrid)(locForm, "trgSaldoLocalFisico"), 2, 3, 4))
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        ' The order matters: the blank unit line, the warehouse header, its one shelf line, then
        ' the blank slot 0.
        Assert.Equal(locEsperadas, locLinhas)
    End Sub

    ''' <summary>
    ''' Without a warehouse, every warehouse of the unit with balances by place is searched: one
    ''' that holds only another material adds nothing, and the other's place is still listed.
    ''' </summary>
    <Fact>
    Public Sub OutroAlmoxarifadoSemOMaterialNaoApagaOSaldo()
        ' Both warehouses use the same shelf: the central one holds paper 6 worth 15, and the
        ' north one holds pen 4 worth 8.
        Dim locLinhas As New List(Of String)
        Dim locEsperadas As New List(Of String)
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO CENTRAL DE TESTE")
                            Dim locOutro = locDados.Almoxarifado("ALMOXARIFADO NORTE DE TESTE")
                            Dim locPrateleira = locDados.LocalFisico("PRATELEIRA DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locCaneta = locDados.Material("CANETA AZUL DE TESTE")
                            locDados.Saldo(locAlmox, locPapel, 6, 15)
                            locDados.SaldoLocal(locAlmox, locPapel, locPrateleira, 6, 15)
                            ' The pen in the north warehouse sits at the same shelf as the paper,
                            ' so a search by place alone would reach both warehouses.
                            locDados.Saldo(locOutro, locCaneta, 4, 8)
                            locDados.SaldoLocal(locOutro, locCaneta, locPrateleira, 4, 8)
                            locEsperadas.AddRange({"||", "Almoxarifado: " & locAlmox & " - ALMOXARIFADO CENTRAL DE TESTE||",
                                                   Cadastros.Codigo(locPrateleira) & " - PRATELEIRA DE TESTE|6,00|15,00", "||"})

                            Sessao.NaTela(Of Form)(locMdi.mnuConsultaSLocalFisico, locMensagens,
                                Sub(locForm)
                                    ' Compared with the first test, only the warehouse code is
                                    ' left out of the fields typed. The material and the empty
                                    ' place field are kept.
                                    Sessao.Preenche(locForm, Sessao.Controle(Of SUMask)(locForm, "mskUnidadeGestora"), CStr(locDados.UnidadeGestora),
                                                    Sessao.Controle(Of SUMask)(locForm, "mskcdMaterial"), CStr(locPapel),
                                                    Sessao.Controle(Of SUMask)(locForm, "txtcdLocalFisico"))
                                    Sessao.Aperta(Sessao.Controle(Of SUButtonBar)(locForm, "sbbButtonBar"), "Consulta")
                                    locLinhas.AddRange(Sessao.Linhas(Sessao.Controle(Of SUGrid)(locForm, "trgSaldoLocalFisico"), 2, 3, 4))
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        ' The expected list equals the first test's. A header for the north warehouse, a 4,00|8,00
        ' line, or an emptied paper balance would each fail here.
        Assert.Equal(locEsperadas, locLinhas)
    End Sub

End Class
