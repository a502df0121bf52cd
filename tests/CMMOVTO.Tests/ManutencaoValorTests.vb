Imports Xunit

''' <summary>
''' Movimentações\Manutenção de Valor de Compra (frmManuValorCompra, clrManuValorCompra): the
''' materials of a code range are listed, their last purchase date and value typed into the grid
''' and recorded in Produto.
''' </summary>
Public Class ManutencaoValorTests

    ''' <summary>Opens the screen, types the code range (parAte empty for one code) and loads the materials.</summary>
    Private Shared Function Carrega(parDe As Integer, parAte As String) As Torravo.CM.frmManuValorCompra
        Dim locTela = DirectCast(Telas.Abre("mnuManutValor"), Torravo.CM.frmManuValorCompra)
        ' The code range goes from mskCodigo to mskAte and typing ends on mskClassificacao, which
        ' is not filled.
        Cadastros.Preenche(locTela, locTela.mskCodigo, CStr(parDe), locTela.mskAte, parAte, locTela.mskClassificacao)
        ' After the click the pending events are processed, so trgMaterial is loaded before the
        ' caller reads it.
        locTela.cmdImporta.PerformClick()
        Programa.ProcessaEventos()
        Return locTela
    End Function

    <Fact>
    Public Sub RecordsTheLastPurchaseOfTwoMaterials()
        Programa.ComCadastros(Sub(locCadastros)
                                  Using locMensagens As New Mensagens()
                                      Dim locUnidade As Integer = locCadastros.Unidade()
                                      Dim locMaterial1 As Integer = locCadastros.Material(locUnidade)
                                      Dim locMaterial2 As Integer = locCadastros.Material(locUnidade)
                                      ' The range runs from the first new material to the second,
                                      ' so the grid lists both, in rows 1 and 2 of the cells typed
                                      ' below.
                                      Dim locTela = Carrega(locMaterial1, CStr(locMaterial2))
                                      Dim locGrade = Telas.Grade(locTela, "trgMaterial")
                                      ' Column 3 takes the purchase date and column 4 the value;
                                      ' the value is typed with a comma, "3,25", and read back
                                      ' from Produto as 3.25.
                                      Telas.DigitaCelula(locGrade, 1, 3, Today.ToString("dd/MM/yyyy"))
                                      Telas.DigitaCelula(locGrade, 1, 4, "3,25")
                                      ' Yesterday for the second material, since a date later than
                                      ' today is refused.
                                      Telas.DigitaCelula(locGrade, 2, 3, Today.AddDays(-1).ToString("dd/MM/yyyy"))
                                      Telas.DigitaCelula(locGrade, 2, 4, "1,5")
                                      Telas.Clica(locTela, "Grava")
                                      ' One success message covers both rows.
                                      Assert.Equal({"Registro alterado com sucesso."}, locMensagens.Textos)
                                      locTela.Close()
                                      Assert.Equal({locMaterial1 & "|" & Today.ToString("dd/MM/yyyy") & "|3.25", locMaterial2 & "|" & Today.AddDays(-1).ToString("dd/MM/yyyy") & "|1.5"},
                                                   Cadastros.Linhas("SELECT cdMaterial, dtUltimaCompra, vlUltimaCompra FROM Produto WHERE cdMaterial IN (@p0, @p1) ORDER BY cdMaterial", locMaterial1, locMaterial2))
                                  End Using
                              End Sub)
    End Sub

    <Fact>
    Public Sub RefusesAnUnknownCodeAFutureDateAndAValueWithoutDate()
        Programa.ComCadastros(Sub(locCadastros)
                                  Using locMensagens As New Mensagens()
                                      Dim locMaterial As Integer = locCadastros.Material(locCadastros.Unidade())
                                      ' locMaterial + 1 is used as a code with no material; the
                                      ' screen answers with one message.
                                      Dim locTela = Carrega(locMaterial + 1, "")
                                      Assert.Equal({"Material não encontrado!"}, locMensagens.Textos)

                                      locMensagens.Textos.Clear()
                                      ' Only the code is typed again, with mskAte as Carrega left
                                      ' it, so only locMaterial is loaded.
                                      Cadastros.Digita(locTela, locTela.mskCodigo, CStr(locMaterial), locTela.mskAte)
                                      locTela.cmdImporta.PerformClick()
                                      Programa.ProcessaEventos()
                                      Dim locGrade = Telas.Grade(locTela, "trgMaterial")
                                      ' A value in column 4 while column 3 has no date is refused.
                                      Telas.DigitaCelula(locGrade, 1, 4, "3,25")
                                      Assert.Equal({"A data deve ser preenchida!"}, locMensagens.Textos)
                                      locMensagens.Textos.Clear()
                                      ' CancelEdit drops the refused edit so the next cell can be
                                      ' typed.
                                      locGrade.CancelEdit()
                                      ' Tomorrow's date is refused as later than today.
                                      Telas.DigitaCelula(locGrade, 1, 3, Today.AddDays(1).ToString("dd/MM/yyyy"))
                                      Assert.Equal({"Data informada não pode ser maior que a data atual!"}, locMensagens.Textos)
                                      locGrade.CancelEdit()

                                      ' Without a value nothing is recorded.
                                      locMensagens.Textos.Clear()
                                      Telas.Clica(locTela, "Grava")
                                      ' Both cells were refused, so Grava finds nothing to record.
                                      Assert.Equal({"Nenhum registro foi alterado."}, locMensagens.Textos)
                                      locTela.Close()
                                      ' vlUltimaCompra stays NULL for the new material.
                                      Assert.Null(Telas.Valor("SELECT vlUltimaCompra FROM Produto WHERE cdMaterial = @p0", locMaterial))
                                  End Using
                              End Sub)
    End Sub

End Class
