Imports Torravo.CM
Imports Xunit

''' <summary>Consultas > Fornecedor (mnuConsultaFornecedor): a supplier's register, phone, address, categories and materials.</summary>
Public Class ConsultaFornecedorTests

    <Fact>
    Public Sub MostraOCadastroEnderecoCategoriasEMateriaisDoFornecedor()
        Dim locTela As New List(Of String)
        Dim locEsperadas As New List(Of String)
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locFornecedor = locDados.Fornecedor("PAPELARIA DE TESTE LTDA")
                            ' With inPessoaFisicaJuridica = 2, the document caption is expected as
                            ' "CNPJ/CPF:". The digits 12345678000190 are expected grouped as
                            ' 12.345.678/0001-90.
                            Cadastros.Executa("UPDATE Fornecedor SET nmFantasia = 'PAPELARIA DE TESTE', NrCGCCPF = '12345678000190', inPessoaFisicaJuridica = 2, nrInscricaoEstadual = '11222333', nrInscricaoMunicipal = '4455' WHERE cdFornecedor = @p0", locFornecedor)
                            ' No address values are passed here. The expected address line holds
                            ' what EnderecoFornecedor writes: street, complement, district, city,
                            ' state, country and postal code.
                            locDados.EnderecoFornecedor(locFornecedor)
                            ' Only the phone is passed. The contact name MARIA DE TESTE in the
                            ' expected row has to come from ContatoFornecedor itself.
                            locDados.ContatoFornecedor(locFornecedor, 1, "2133334444")
                            Dim locCategoria = locDados.Tabela("Categoria", "cdCategoria", "dsCategoria", "PAPELARIA")
                            ' The category is linked through CategoriaFornecedor. The category
                            ' grid is expected to show its code and "PAPELARIA".
                            Cadastros.Executa("INSERT INTO CategoriaFornecedor (cdFornecedor, cdCategoria) VALUES (@p0, @p1)", locFornecedor, locCategoria)
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            locDados.Fornece(locFornecedor, locPapel)
                            locEsperadas.Add("PAPELARIA DE TESTE LTDA|PAPELARIA DE TESTE|CNPJ/CPF:|12.345.678/0001-90|11222333|4455|2133334444|MARIA DE TESTE")
                            locEsperadas.Add("R. LOGRADOURO DE TESTE, 100|SALA 2|BAIRRO DE TESTE|MUNICIPIO DE TESTE|ET|PAIS DE TESTE|20000-000")
                            locEsperadas.Add(locCategoria & "|PAPELARIA")
                            locEsperadas.Add(locPapel & "|PAPEL A4 DE TESTE")

                            Sessao.NaTela(Of frmConsultaFornecedor)(locMdi.mnuConsultaFornecedor, locMensagens,
                                Sub(locForm)
                                    Sessao.Digita(locForm, locForm.mskcdFornecedor, CStr(locFornecedor), locForm.sbbButtonBar)
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    ' The captions are joined in the same order as the first
                                    ' expected string: names, document caption and number,
                                    ' registrations, phone and contact.
                                    locTela.Add(String.Join("|", locForm.lblnmFornecedor.Caption, locForm.lblnmFantasia.Caption, locForm.lblDescDocumento.Caption, locForm.lblCGCCPF.Caption,
                                                            locForm.lblnrInscricaoEstadual.Caption, locForm.lblnrInscricaoMunicipal.Caption, locForm.lblnrTelefone.Caption, locForm.lblnmContato.Caption))
                                    locTela.Add(String.Join("|", locForm.lbldsEndereco.Caption, locForm.lbldsComplemento.Caption, locForm.lbldsBairro.Caption, locForm.lbldsMunicipio.Caption,
                                                            locForm.lblsgUF.Caption, locForm.lblnmPais.Caption, locForm.lblcdCEP.Caption))
                                    ' Categories are read before materials, so the last two
                                    ' expected rows keep that order.
                                    locTela.AddRange(Sessao.Linhas(locForm.trgCategoria, 1, 2))
                                    locTela.AddRange(Sessao.Linhas(locForm.trgMaterial, 1, 2))
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        ' Four strings are expected, in this order: register, address, category, material.
        Assert.Equal(locEsperadas, locTela)
    End Sub

End Class
