Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Movimentações\Manutenção de Lote (frmAcertoDataValidade, clrAcertoDataValidade): a material's lot
''' is renamed and given another validity, after the screen's question is answered Yes; the lot's
''' balance and movements follow.
''' </summary>
Public Class ManutencaoLoteTests

    Private Shared Function Abre() As Torravo.CM.frmAcertoDataValidade
        Return DirectCast(Telas.Abre("mnuAcertoData"), Torravo.CM.frmAcertoDataValidade)
    End Function

    ''' <summary>Types the material and its lot, the new name and the new validity, and clicks Grava.</summary>
    Private Shared Sub Altera(parTela As Torravo.CM.frmAcertoDataValidade, parMaterial As Integer, parLote As String, parNovoLote As String, parValidade As Date)
        ' The fields and their texts are paired in screen order, ending on sbbButtonBar; the
        ' validity is typed as dd/MM/yyyy, the same form the rows read back by Lotes show.
        Cadastros.Preenche(parTela, parTela.mskcdMaterial, CStr(parMaterial), parTela.mskLote, parLote, parTela.mskNovoLote, parNovoLote,
                           parTela.mskdtValidade, parValidade.ToString("dd/MM/yyyy"), parTela.sbbButtonBar)
        Telas.Clica(parTela, "Grava")
    End Sub

    ''' <summary>
    ''' Joins each lot balance row to the movement rows of the same storeroom and material, not of
    ''' the same lot, so a material with several lots or movements gives one line per pair; the
    ''' tests keep one lot per material, so after a rename both lot names and both dates on a line
    ''' must agree. Rows are ordered by material only.
    ''' </summary>
    Private Shared Function Lotes(parAlmox As Integer) As List(Of String)
        Return Cadastros.Linhas("SELECT V.cdMaterial, V.nrLote, V.dtValidade, V.sldQuantidade, M.nrLote, M.dtValidade FROM MaterialVencimento V" &
                                " JOIN MovimentoVencimento M ON M.cdAlmoxarifado = V.cdAlmoxarifado AND M.cdMaterial = V.cdMaterial WHERE V.cdAlmoxarifado = @p0 ORDER BY V.cdMaterial", parAlmox)
    End Function

    <Fact>
    Public Sub RenamesTheLotsOfTwoMaterialsAndChangesTheirValidity()
        Programa.ComCadastros(Sub(locCadastros)
                                  Using locMensagens As New Mensagens(DialogResult.Yes)
                                      Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                      ' Two materials in the storeroom, with balances of 10 at
                                      ' 2,50 and 4 at 1,25; the lots below carry the same 10 and 4
                                      ' units.
                                      Dim locMateriais = locCadastros.Materiais(locAlmox, {10, 2.5D}, {4, 1.25D})
                                      Dim locMaterial1 As Integer = locMateriais(0), locMaterial2 As Integer = locMateriais(1)
                                      locCadastros.Lote(locAlmox, locMaterial1, "L1", Today.AddYears(1), 10)
                                      locCadastros.Lote(locAlmox, locMaterial2, "L2", Today.AddYears(1), 4)
                                      Dim locTela = Abre()
                                      ' The same open screen takes both changes in turn, each
                                      ' answered Yes, so it must accept a second lot after
                                      ' recording the first.
                                      Altera(locTela, locMaterial1, "L1", "N1", Today.AddYears(2))
                                      Altera(locTela, locMaterial2, "L2", "N2", Today.AddYears(3))
                                      ' One question per Grava; only the first is checked in
                                      ' detail, naming both the rename and the validity moving
                                      ' from one year to two years ahead.
                                      Assert.Equal(2, locMensagens.Textos.Count)
                                      Assert.StartsWith("Deseja alterar:", locMensagens.Textos(0))
                                      Assert.Contains("a decrição do Lote De: L1 Para: N1", locMensagens.Textos(0))
                                      Assert.Contains("a data de validade do Lote L1 De: " & Today.AddYears(1).ToString("dd/MM/yyyy") & " Para: " & Today.AddYears(2).ToString("dd/MM/yyyy"), locMensagens.Textos(0))
                                      locTela.Close()
                                      ' Read after Close: each material keeps its 10 or 4 units,
                                      ' while its balance row and its movement both carry the new
                                      ' name and validity.
                                      Assert.Equal({locMaterial1 & "|N1|" & Today.AddYears(2).ToString("dd/MM/yyyy") & "|10|N1|" & Today.AddYears(2).ToString("dd/MM/yyyy"),
                                                    locMaterial2 & "|N2|" & Today.AddYears(3).ToString("dd/MM/yyyy") & "|4|N2|" & Today.AddYears(3).ToString("dd/MM/yyyy")}, Lotes(locAlmox))
                                  End Using
                              End Sub)
    End Sub

    <Fact>
    Public Sub RefusesAnUnknownLotOrAMaterialWithoutLotsAndChangesNothingWhenNotConfirmed()
        Programa.ComCadastros(Sub(locCadastros)
                                  Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                  Dim locUnidade As Integer = locCadastros.Unidade()
                                  Dim locMaterial As Integer = locCadastros.Material(locUnidade)
                                  Dim locSemLote As Integer = locCadastros.Material(locUnidade)
                                  ' The material gets a balance of 10 at 2,50 and then lot L1 for
                                  ' those 10 units; locSemLote gets no lot and is answered with
                                  ' the message checked below.
                                  locCadastros.Saldo(locAlmox, locMaterial, 10, 2.5D)
                                  locCadastros.Lote(locAlmox, locMaterial, "L1", Today.AddYears(1), 10)
                                  ' Snapshot taken before the screen opens and compared at the
                                  ' end, so any change the No answer let through would show.
                                  Dim locAntes = Lotes(locAlmox)
                                  Dim locTela = Abre()
                                  Using locMensagens As New Mensagens(DialogResult.No)
                                      ' Typing the lotless material and moving to the lot field
                                      ' raises the refusal; only the first message is checked.
                                      Cadastros.Digita(locTela, locTela.mskcdMaterial, CStr(locSemLote), locTela.mskLote)
                                      Assert.Equal("Este material não controla vencimento.", locMensagens.Textos.First())
                                      ' Textos keeps every message seen, so it is emptied before
                                      ' each next check.
                                      locMensagens.Textos.Clear()
                                      ' X9 was never created for locMaterial, so leaving the lot
                                      ' field is refused.
                                      Cadastros.Preenche(locTela, locTela.mskcdMaterial, CStr(locMaterial), locTela.mskLote, "X9", locTela.mskNovoLote)
                                      Assert.Equal("Lote não cadastrado para este material.", locMensagens.Textos.First())

                                      ' The question answered No leaves the lot as it was.
                                      locMensagens.Textos.Clear()
                                      ' The material is still in its field from the step before,
                                      ' so only the lot, the new name and the validity are typed.
                                      Cadastros.Preenche(locTela, locTela.mskLote, "L1", locTela.mskNovoLote, "N1", locTela.mskdtValidade)
                                      Telas.Clica(locTela, "Grava")
                                      ' Single proves that the question is the one message, with
                                      ' nothing else after the No.
                                      Assert.StartsWith("Deseja alterar:", locMensagens.Textos.Single())
                                      locTela.Close()
                                  End Using
                                  Assert.Equal(locAntes, Lotes(locAlmox))
                              End Sub)
    End Sub

End Class
