Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Tabelas\Órgão Requisitante: with the órgão mask set in Parâmetros Gerais, a first level and an
''' órgão below it typed into frmLocalizacao are saved (the first becomes synthetic) and read back.
''' </summary>
Public Class LocalizacaoTests

    Friend Shared Sub Apaga()
        Telas.Executa("DELETE FROM Requisicao WHERE nrRequisicao = 'TL1/2024'")
        Telas.Executa("DELETE FROM Localizacao WHERE dsLocalizacao LIKE 'Teste Orgao%'")
    End Sub

    <Fact>
    Public Sub SavesTwoLevelsOfOrgaosUnderTheMask()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Apaga()
                             Using Telas.Parametros("dsMascaraLocalizacao", "#.##.##", "inControlaOrgaoAno", "0")
                                 Try
                                     Using locMensagens As New Mensagens()
                                         Dim locTela = Telas.Abre("mnuLocalizacao")
                                         For Each locOrgao In {New String() {"6", "Teste Orgao secretaria", "Ana", "SEC"}, New String() {"6.01", "Teste Orgao setor", "Rui", "SET"}}
                                             Telas.Digita(locTela, "txtcdLocalizacao", locOrgao(0), "txtdsLocalizacao")
                                             Telas.Digita(locTela, "txtdsLocalizacao", locOrgao(1), "txtdsResponsavel")
                                             Telas.Digita(locTela, "txtdsResponsavel", locOrgao(2), "txtSigla")
                                             Telas.Digita(locTela, "txtSigla", locOrgao(3))
                                             Telas.Clica(locTela, "Grava")
                                         Next
                                         Assert.Empty(locMensagens.Textos)
                                         locTela.Close()
                                     End Using
                                     Assert.Equal({"6|Teste Orgao secretaria|Ana|SEC|S|1", "601|Teste Orgao setor|Rui|SET|A|2"},
                                                  Telas.Linhas("SELECT cdLocalizacao, dsLocalizacao, dsResponsavel, sgLocalizacao, inNatureza, nrNivel FROM Localizacao WHERE dsLocalizacao LIKE 'Teste Orgao%' ORDER BY 1"))
                                 Finally
                                     Apaga()
                                 End Try
                             End Using
                         End Sub)
    End Sub

End Class
