' Runs the material grid of the transfer screen from the locMaterial array. Grid row N shows
' locMaterial(N), and the grid's Rows count is kept equal to the array's upper bound. Fetch and
' FetchToolTip read cell text from the array. RowInsert and RowDelete grow or shrink the array and
' resize the grid, but only while mskSolicitacao is empty. Each handler shows its errors as a
' translated critical message box instead of letting them propagate.
Imports Torravo.ADODB
Imports SULibrary.modSULIB
Imports SULibrary.modSUGRID
Imports SUControls.SU
Imports CM.Comum
Imports [AS].Comum.modXLIB
Imports VBLibrary.VB6VariantMethods
Imports VBLibrary.VB6StringMethods
Imports VBLibrary.VB6ClassMethods
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6NumberMethods
Imports VBLibrary.VB6FileSystemMethods

Partial Public Class clrTransferencia
    Inherits SULibrary.SUControlador

    Public Sub trgMaterial_ButtonClickExt(column As Short)

        Try

            ' Only column 1, the material code column, opens the paged material lookup.
            If column = 1 Then
                sugConsultaTabelaPaginada(Form, enuTabelaPaginada.sptMaterial, False)
                ' A non-empty glbItemSelect means the lookup returned a selection; it is cleared
                ' at the end so a later click does not reuse it.
                If glbItemSelect <> "" Then

                    supVoltaCampo(trgMaterial)

                    supTGItemSelect(trgMaterial)

                    SendKeys("{TAB}", False)

                    glbItemSelect = Null6

                End If
            End If


        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)

        End Try

    End Sub

    Public Sub trgMaterial_RowDelete(Row As Integer)

        Try

            If String.IsNullOrEmpty(mskSolicitacao.Text) Then
                If trgMaterial.RowIndex > 0 Then
                    ' Moves every row after the deleted one up by one, copying all six fields;
                    ' e.g. deleting row 2 of 4 copies 3 into 2 and 4 into 3.
                    For Counter As Short = trgMaterial.RowIndex + 1 To trgMaterial.Rows
                        locMaterial(Counter - 1).cdMaterial = locMaterial(Counter).cdMaterial
                        locMaterial(Counter - 1).nmMaterial = locMaterial(Counter).nmMaterial
                        locMaterial(Counter - 1).NmUnidade = locMaterial(Counter).NmUnidade
                        locMaterial(Counter - 1).qtdePendente = locMaterial(Counter).qtdePendente
                        locMaterial(Counter - 1).qtdeMaterialGravada = locMaterial(Counter).qtdeMaterialGravada
                        locMaterial(Counter - 1).qtdeMaterial = locMaterial(Counter).qtdeMaterial
                    Next
                    ' Lowering the upper bound by one drops the last element, which is now a
                    ' duplicate, and Rows follows the new bound.
                    RedimPreserve6(locMaterial, 0, UBound6(locMaterial, 1) - 1)
                    trgMaterial.Rows = UBound6(locMaterial, 1)
                    trgMaterial.Refresh(0)
                End If
            End If

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)

        End Try

    End Sub

    Public Sub trgMaterial_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgMaterial.Fetch

        Try

            Select Case col

                Case 1
                    ' The "0" format shows the code as a whole number, while columns 4 to 6 use
                    ' the shared quantity mask.
                    Value = Format6(locMaterial(Row).cdMaterial, "0")
                Case 2
                    Value = locMaterial(Row).nmMaterial
                Case 3
                    Value = locMaterial(Row).NmUnidade
                Case 4
                    Value = Format6(locMaterial(Row).qtdePendente, glbMascaraQtdeMaterial.Mascara)
                Case 5
                    Value = Format6(locMaterial(Row).qtdeMaterialGravada, glbMascaraQtdeMaterial.Mascara)
                Case 6
                    Value = Format6(locMaterial(Row).qtdeMaterial, glbMascaraQtdeMaterial.Mascara)

            End Select

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)

        End Try


    End Sub


    Public Sub trgMaterial_FetchToolTip(Row As Integer, col As Short,
                           ColumnText As String, ByRef Value As String)

        Try

            ' Only column 2 gets a tooltip, showing the full material name.
            If col = 2 Then Value = locMaterial(Row).nmMaterial

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)

        End Try

    End Sub

    Public Sub trgMaterial_RowInsert(Row As Integer)

        Try

            ' No new row is added while the last row still has no material code, so blank rows
            ' cannot pile up; the check is skipped when the upper bound is 0.
            If UBound6(locMaterial, 1) > 0 Then
                If locMaterial(UBound6(locMaterial, 1)).cdMaterial = "" Then Exit Sub
            End If

            If String.IsNullOrEmpty(mskSolicitacao.Text) Then
                ' Adds one blank element, giving the grid one more row.
                RedimPreserve6(locMaterial, 0, UBound6(locMaterial, 1) + 1)
                trgMaterial.Rows = UBound6(locMaterial, 1)
                trgMaterial.Refresh(0)
            End If


        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)

        End Try

    End Sub


End Class
