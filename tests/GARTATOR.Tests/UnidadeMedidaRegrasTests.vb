Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The rules Tabelas\Unidade de Medida rests on (clrUnidadeMedida over [AS].Comum.clsUnidadeMedida):
''' a code typed into the screen loads that unit and Grava updates it; Exclui of a unit that a
''' material uses is refused by the integrity check; Exclui of an unused unit deletes it.
''' </summary>
Public Class UnidadeMedidaRegrasTests

    Private Shared Function Valor(parSQL As String, ParamArray parValores() As Object) As Object
        Dim locRs As VBLibrary.DAORecordset = Nothing
        Assert.True(SULibrary.modSUSQL.supCreateRecordsetParametros(parSQL, locRs, parValores))
        Dim locValor As Object = If(locRs.EOF, Nothing, locRs(0).Value)
        locRs.Close()
        Return locValor
    End Function

    ''' <summary>Types text into a field and leaves it, as the user does with Tab.</summary>
    Private Shared Sub Digita(parTela As Form, parCampo As Control, parTexto As String, parProximo As Control)
        parTela.ActiveControl = parCampo
        parCampo.Text = parTexto
        parTela.ActiveControl = parProximo
        Programa.ProcessaEventos()
    End Sub

    ''' <summary>Clicks a button of the bar; as with the mouse, the bar takes the focus from the field first.</summary>
    Private Shared Sub Clica(parTela As Torravo.CM.frmUnidadeMedida, parBotao As String)
        parTela.ActiveControl = parTela.sbbButtonBar
        Programa.ProcessaEventos()
        parTela.sbbButtonBar.Buttons(parBotao).PerformClick()
        Programa.ProcessaEventos()
    End Sub

    <Fact>
    Public Sub UpdatesAnExistingUnitAndDeletesItOnlyWhenNoMaterialUsesIt()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             ' Two units of the test; the second is the unit of a material.
                             Dim locLivre As Integer = CInt(Valor("SELECT COALESCE(MAX(cdUnidadeMedida), 0) + 1 FROM UnidadeMedida"))
                             Dim locUsada As Integer = locLivre + 1
                             Dim locMaterial As Integer = CInt(Valor("SELECT COALESCE(MAX(cdMaterial), 0) + 1 FROM Produto"))
                             SULibrary.modSUSQL.supExecutaParametros("INSERT INTO UnidadeMedida (cdUnidadeMedida, dsUnidadeMedida, sgUnidadeMedida) VALUES (@p0, 'Teste UM livre', @p1)", locLivre, "L" & (locLivre Mod 1000))
                             SULibrary.modSUSQL.supExecutaParametros("INSERT INTO UnidadeMedida (cdUnidadeMedida, dsUnidadeMedida, sgUnidadeMedida) VALUES (@p0, 'Teste UM usada', @p1)", locUsada, "U" & (locUsada Mod 1000))
                             SULibrary.modSUSQL.supExecutaParametros("INSERT INTO Produto (cdMaterial, daMaterial, dsMaterial, tpMaterial, cdUnidadeMedida) VALUES (@p0, 'Material de teste UM', 'Material de teste UM', 1, @p1)", locMaterial, locUsada)
                             Dim locTotal As Integer = CInt(Valor("SELECT COUNT(*) FROM UnidadeMedida"))
                             Try
                                 Using locMensagens As New Mensagens()
                                     Dim locMdi = Torravo.CM.My.MyProject.Forms.mdiPrincipal
                                     locMdi.mnuUnidadeMedida.PerformClick()
                                     Programa.ProcessaEventos()
                                     Dim locTela = Torravo.CM.My.MyProject.Forms.frmUnidadeMedida
                                     locTela.Refresh()
                                     Programa.ProcessaEventos()

                                     ' The typed code loads the stored unit; Grava changes that row, and adds none.
                                     Digita(locTela, locTela.mskcdUnidadeMedida, CStr(locLivre), locTela.txtdsUnidadeMedida)
                                     Assert.Equal("Teste UM livre", locTela.txtdsUnidadeMedida.Text)
                                     Assert.Equal("L" & (locLivre Mod 1000), locTela.txtsgUnidadeMedida.Text)
                                     Digita(locTela, locTela.txtdsUnidadeMedida, "Teste UM alterada", locTela.txtsgUnidadeMedida)
                                     Clica(locTela, "Grava")
                                     Assert.Empty(locMensagens.Textos)
                                     Assert.Equal("Teste UM alterada", CStr(Valor("SELECT dsUnidadeMedida FROM UnidadeMedida WHERE cdUnidadeMedida = @p0", locLivre)))
                                     Assert.Equal(locTotal, CInt(Valor("SELECT COUNT(*) FROM UnidadeMedida")))

                                     ' The unit of a material is not deleted: the integrity check says why.
                                     Digita(locTela, locTela.mskcdUnidadeMedida, CStr(locUsada), locTela.txtdsUnidadeMedida)
                                     Clica(locTela, "Exclui")
                                     Assert.Equal({"A Unidade de Medida " & locUsada & " está vinculada a 1 material(is)." & vbCrLf & "Exclusão não permitida."}, locMensagens.Textos)
                                     Assert.Equal(1, CInt(Valor("SELECT COUNT(*) FROM UnidadeMedida WHERE cdUnidadeMedida = @p0", locUsada)))

                                     ' An unused unit is deleted once confirmed.
                                     Clica(locTela, "Limpa")
                                     locMensagens.Textos.Clear()
                                     Digita(locTela, locTela.mskcdUnidadeMedida, CStr(locLivre), locTela.txtdsUnidadeMedida)
                                     Clica(locTela, "Exclui")
                                     Assert.Equal({"Confirma a exclusão do registro?"}, locMensagens.Textos)
                                     Assert.Equal(0, CInt(Valor("SELECT COUNT(*) FROM UnidadeMedida WHERE cdUnidadeMedida = @p0", locLivre)))
                                     locTela.Close()
                                 End Using
                             Finally
                                 SULibrary.modSUSQL.supExecutaParametros("DELETE FROM Produto WHERE cdMaterial = @p0", locMaterial)
                                 SULibrary.modSUSQL.supExecutaParametros("DELETE FROM UnidadeMedida WHERE cdUnidadeMedida IN (@p0, @p1)", locLivre, locUsada)
                             End Try
                         End Sub)
    End Sub

End Class
