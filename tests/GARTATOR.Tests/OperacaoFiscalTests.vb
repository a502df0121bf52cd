Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Tabelas\Operação Fiscal: two fiscal operations (CFOP) typed into frmCFOP are saved and read back;
''' one that a nota fiscal uses is not deleted (the screen lists the notes), an unused one is.
''' </summary>
Public Class OperacaoFiscalTests

    ''' <summary>
    ''' Both tests use these two fixed CFOP codes. Apaga removes their rows before and after each
    ''' test, so rows left over from an earlier run don't disturb the checks.
    ''' </summary>
    Private Shared ReadOnly glfCodigos As Integer() = {9971, 9972}

    Private Shared Sub Apaga()
        ' Notes that use the codes are deleted first, before the operations they refer to.
        Telas.Executa("DELETE FROM NotaFiscal WHERE cdCFOP IN (@p0, @p1)", glfCodigos(0), glfCodigos(1))
        Telas.Executa("DELETE FROM OperacaoFiscal WHERE cdCFOP IN (@p0, @p1)", glfCodigos(0), glfCodigos(1))
    End Sub

    <Fact>
    Public Sub SavesTwoOperationsTypedIntoTheScreen()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Apaga()
                             Try
                                 ' Each code becomes two values for mskcdCFOP and txtCFOP, for
                                 ' example 9971 becomes {"9971", "Teste CFOP 9971"}.
                                 ' GravaRegistros must return an empty result.
                                 Assert.Empty(Telas.GravaRegistros("mnuOperacaoFiscal", {"mskcdCFOP", "txtCFOP"}, glfCodigos.Select(Function(c) {CStr(c), "Teste CFOP " & c}).ToArray()))
                                 ' Rows come back as "code|description", ordered by code so they
                                 ' match the order of glfCodigos.
                                 Assert.Equal(glfCodigos.Select(Function(c) c & "|Teste CFOP " & c), Telas.Linhas("SELECT cdCFOP, dsCFOP FROM OperacaoFiscal WHERE cdCFOP IN (@p0, @p1) ORDER BY 1", glfCodigos(0), glfCodigos(1)))
                             Finally
                                 Apaga()
                             End Try
                         End Sub)
    End Sub

    <Fact>
    Public Sub DeletesOnlyAnOperationNoNoteUses()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Apaga()
                             Telas.Executa("INSERT INTO OperacaoFiscal (cdCFOP, dsCFOP) VALUES (@p0, 'Teste CFOP usada'), (@p1, 'Teste CFOP livre')", glfCodigos(0), glfCodigos(1))
                             ' Only the first code gets a note: supplier 77, number T123, series
                             ' U. The refusal message must list exactly these.
                             Telas.Executa("INSERT INTO NotaFiscal (cdAlmoxarifado, cdFornecedor, nrNota, nrSerie, cdCFOP) VALUES (1, 77, 'T123', 'U', @p0)", glfCodigos(0))
                             Try
                                 Using locMensagens As New Mensagens(DialogResult.Yes)
                                     Dim locTela = Telas.Abre("mnuOperacaoFiscal")
                                     ' Both codes are deleted and each confirmation is answered
                                     ' Yes. The used code is refused with its note listed, and the
                                     ' free one goes through. Together this gives the three
                                     ' messages below, in order.
                                     Telas.Exclui(locTela, "mskcdCFOP", "txtCFOP", CStr(glfCodigos(0)), CStr(glfCodigos(1)))
                                     Assert.Equal({"Confirma a exclusão do registro?", "Existe nota fiscal vinculada a este código de operação fiscal. Operação cancelada." & vbCrLf & "Fornecedor: 77 Nota: T123 Serie: U" & vbCrLf,
                                                   "Confirma a exclusão do registro?"}, locMensagens.Textos)
                                     locTela.Close()
                                 End Using
                                 ' Only the used operation remains.
                                 Assert.Equal({glfCodigos(0) & "|Teste CFOP usada"}, Telas.Linhas("SELECT cdCFOP, dsCFOP FROM OperacaoFiscal WHERE cdCFOP IN (@p0, @p1)", glfCodigos(0), glfCodigos(1)))
                             Finally
                                 Apaga()
                             End Try
                         End Sub)
    End Sub

End Class
