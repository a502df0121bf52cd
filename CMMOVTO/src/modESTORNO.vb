' Opens frmDadosEstorno modally, seeded with a date, and reports success only when glbDtEstorno
' and glbJustificativaEstorno are both non-empty afterwards; any exception shows a message and
' returns False.
Imports CM.Comum
Imports [AS].Comum
Imports SULibrary
Imports Torravo.Financeiro
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports Microsoft.VisualBasic.FileIO
Imports Torravo.Comum.modLIBEST
Imports CM.Comum.modCMLIB
Imports [AS].ValidadorSefaz

Module modESTORNO
    Public Function funCarregaTelaDadosEstorno(ByVal parDtEstorno As Date) As Boolean
        Try
            Dim lclr As clrDadosEstorno = supInicializaFormModal(Of frmDadosEstorno, clrDadosEstorno)()

            lclr.DtEstorno = parDtEstorno

            supAbreFormModal(lclr, String.Empty, True)

            ' The result is read from globals after the modal call returns, not from the form
            ' object, so the form has to fill them.
            Return glbDtEstorno <> "" And glbJustificativaEstorno <> ""

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Return False
        End Try
    End Function
End Module
