' Starts CADASTRO.EXE from the application folder with a window title that carries the client name
' and an @-delimited argument naming the system identifier and CadastroFornecedor; any exception
' is shown as a translated critical message.
Imports [AS].Comum.clsSQL
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL

Partial Public Class clrDoacao
    Inherits SUControlador

#Region "Método"

#Region "Públicos"

    Public Sub cmdCadFornecedor_Click()

        Try

            ' A backslash is added only when the application path lacks a trailing one, so both
            ' forms give a valid executable path.
            supChamaModulo(supCaminhoAplicacao() & If(Right(supCaminhoAplicacao(), 1) = "\", "", "\") & "CADASTRO.EXE", _
                           "CM - Cadastros - " & glbGenericas.NomeCliente, _
                           "@" & glbGenericas.CodigoIdentificadorSistema & "@CadastroFornecedor")

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

#End Region
#End Region

End Class
