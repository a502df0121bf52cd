' Part of CMComum, the product's shared code: CM.Comum.modCMFD, the documents printed on the fixed
' forms (formulários) of the materials control system, and the internal fields the document
' formatter asks the product for.
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary

Namespace Global.CM.Comum

    Public Module modCMFD

        ''' <summary>
        ''' Valor de um campo interno do documento (não vem da consulta do documento): nome da entidade,
        ''' usuário, data e hora da emissão. Devolve 0 com o valor em parRetornoCampo, ou -1 quando o
        ''' campo não é interno.
        ''' </summary>
        Public Function funFDCamposInternos(ByVal parNrIndice As Short, ByVal parNrQuery As Short, ByVal parNmCampo As String, ByRef parRetornoCampo As Object) As Short
            Select Case UCase(Trim(If(parNmCampo, "")))
                Case "NOMECLIENTE", "ENTIDADE"
                    parRetornoCampo = Torravo.CM.modRotinas.glbGenericas.NomeCliente
                Case "USUARIO", "NMUSUARIO"
                    parRetornoCampo = modCMLIB.glbnmUsuario
                Case "CDUSUARIO"
                    parRetornoCampo = glbCdUsuario
                Case "DATAATUAL", "DTATUAL", "DTEMISSAODOCUMENTO"
                    parRetornoCampo = Format(Today, "dd/MM/yyyy")
                Case "HORAATUAL", "HRATUAL"
                    parRetornoCampo = Format(Now, "HH:mm:ss")
                Case Else
                    Return -1
            End Select
            Return 0
        End Function

    End Module

End Namespace
