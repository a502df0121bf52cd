Imports Torravo.CM
Imports Xunit

''' <summary>Consultas > Material (mnuCMaterial, frmConsultaMaterial): a consumption material's register, its stock levels by warehouse and its months of stock control.</summary>
Public Class ConsultaMaterialTests

    <Fact>
    Public Sub MostraOMaterialComSeusNiveisDeEstoque()
        Dim locTela As New List(Of String)
        Dim locEsperadas As New List(Of String)
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO CENTRAL DE TESTE")
                            Dim locLocal = locDados.LocalFisico("PRATELEIRA DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            ' The paper gets a new description, 5% IPI and a physical location,
                            ' and both flags are set to -1. The name passed to Material stays as
                            ' the second caption, and 5 is expected as "5,00".
                            Cadastros.Executa("UPDATE Produto SET dsMaterial = 'PAPEL A4 BRANCO 75G DE TESTE', perIPI = 5, inIncideIPI = -1, cdLocalFisico = @p1, inControleLocalFisico = -1 WHERE cdMaterial = @p0", locPapel, locLocal)
                            ' Warehouse 0 holds the general levels, expected as the "0 - Controle
                            ' Geral" row with 2, 4, 8 and 10.
                            locDados.NiveisEstoque(0, locPapel, 2, 4, 8, 10)
                            locDados.NiveisEstoque(locAlmox, locPapel, 5, 10, 30, 20)
                            ' Months for maximum 6, minimum 2 and average 12 are expected in the
                            ' parameters grid as "code-name|6|2|12". That grid uses no spaces
                            ' around the dash.
                            Cadastros.Executa("INSERT INTO ParametroEstoqueMeses (cdMaterial, cdAlmoxarifado, numeroMesesEstoqueMaximo, numeroMesesEstoqueMinimo, numeroMesesCalculoMediaConsumo) VALUES (@p0, @p1, 6, 2, 12)", locPapel, locAlmox)
                            ' The ESTOCAVEL flag is not set above, so the expected row relies on
                            ' how Material creates the paper.
                            locEsperadas.Add("PAPEL A4 BRANCO 75G DE TESTE|PAPEL A4 DE TESTE|CLASSE DE TESTE " & locDados.Classe & "|UNIDADE DE TESTE|5,00|" & locLocal & "|PRATELEIRA DE TESTE|IPI|LOCAL|ESTOCAVEL")
                            ' The level rows are sorted by Val, which reads each row's leading
                            ' code. The general row with code 0 comes first whenever the
                            ' warehouse's code is greater.
                            locEsperadas.Add("0 - Controle Geral|2|4|8|10")
                            locEsperadas.Add(locAlmox & " - ALMOXARIFADO CENTRAL DE TESTE|5|10|30|20")
                            locEsperadas.Add(locAlmox & "-ALMOXARIFADO CENTRAL DE TESTE|6|2|12")

                            Sessao.NaTela(Of frmConsultaMaterial)(locMdi.mnuCMaterial, locMensagens,
                                Sub(locForm)
                                    Sessao.Digita(locForm, locForm.mskcdMaterial, CStr(locPapel), locForm.trgAlmoxarifado)
                                    locTela.Add(String.Join("|", locForm.lbldsMaterial.Caption, locForm.lbldaMaterial.Caption, locForm.lbldsClassificacao.Caption, locForm.lbldsUnidadeMedida.Caption,
                                                            locForm.lblperIPI.Caption, locForm.lblcdLocalFisico.Caption, locForm.lbldsLocalFisico.Caption,
                                                            If(locForm.chkinIncideIPI.Checked, "IPI", ""), If(locForm.chkinControleLocalFisico.Checked, "LOCAL", ""), If(locForm.chkinEstocavel.Checked, "ESTOCAVEL", "")))
                                    ' The levels come as the database gives them (the scale of its column): read as numbers.
                                    locTela.AddRange(Sessao.Formata(Sessao.Linhas(locForm.trgAlmoxarifado, 1, 2, 3, 4, 5).OrderBy(Function(l) Val(l)), -1, 1))
                                    locForm.trgParametrosConsumoMensal.Refresh(0)
                                    ' Four columns are read from the months grid, only after the
                                    ' Refresh(0) call above.
                                    locTela.AddRange(Sessao.Linhas(locForm.trgParametrosConsumoMensal, 1, 2, 3, 4))
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        Assert.Equal(locEsperadas, locTela)
    End Sub

    <Fact>
    Public Sub SemNiveisDeEstoqueMostraOCadastroERecusaOutroTipo()
        Dim locTela As New List(Of String)
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locMesa = locDados.Material("MESA DE TESTE", 2)

                            Sessao.NaTela(Of frmConsultaMaterial)(locMdi.mnuCMaterial, locMensagens,
                                Sub(locForm)
                                    ' The desk, created with type 2, is typed first and raises the
                                    ' only expected message.
                                    Sessao.Digita(locForm, locForm.mskcdMaterial, CStr(locMesa), locForm.trgAlmoxarifado)
                                    Sessao.Digita(locForm, locForm.mskcdMaterial, CStr(locPapel), locForm.trgAlmoxarifado)
                                    ' Rows is appended to the caption. With no levels saved for
                                    ' the paper, the grid is expected to have 0 rows.
                                    locTela.Add(locForm.lbldaMaterial.Caption & "|" & locForm.trgAlmoxarifado.Rows)
                                End Sub)
                        End Sub)

        Assert.Equal({"Produto não cadastrado ou não é material de consumo!"}, locMensagens)
        ' The caption is the paper's name, so the desk's rejection left the screen able to show
        ' the next material.
        Assert.Equal({"PAPEL A4 DE TESTE|0"}, locTela)
    End Sub

End Class
