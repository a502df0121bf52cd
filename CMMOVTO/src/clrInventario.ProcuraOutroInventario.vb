' Checks whether another open inventory exists, and switches the form between the print frame and
' the tab view, showing chkListar6 only when no warehouse code is entered.
Option Strict Off
Option Explicit On

Imports SULibrary.modSUSQL
Imports SULibrary.modSULIB
Imports [AS].Comum.modASPROCEDURES
Imports SULibrary.modSUFUNC
Imports SULibrary.SUControlador
Imports VBLibrary

Partial Public Class clrInventario
	Inherits SULibrary.SUControlador

    Public WithEvents chkListar6 As SUControls.ISUCheckBox
    Public WithEvents fraImpressao As SUControls.ISUFrame

    ''' <summary>
    ''' Returns True when any inventory with no end date exists other than parInventario, limited to
    ''' parAlmoxarifado when it is nonzero; a failed query or an error yields False.
    ''' </summary>
    Private Function funProcuraOutroInventario(ByVal parAlmoxarifado As Integer, ByVal parInventario As Integer) As Short

        Dim rsTemp As DAORecordset = Nothing

        Try

            funProcuraOutroInventario = False

            glbSQL = "SELECT Inventario.cdInventario FROM Inventario "
            ' A nonzero value counts as True, so 0 drops the warehouse filter and searches every
            ' warehouse.
            If parAlmoxarifado Then
                glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & parAlmoxarifado & " AND "
            Else
                glbSQL = glbSQL & " WHERE "
            End If

            ' With warehouse 3 and inventory 10, the query ends with "WHERE cdAlmoxarifado = 3 AND
            ' dtFim is Null AND cdInventario <> 10".
            glbSQL = glbSQL & " dtFim is Null AND cdInventario <> " & parInventario

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.tpDynaset, glbPlataforma, rsTemp) Then
                funProcuraOutroInventario = False
                Exit Function
            End If

            If rsTemp.EOF = False Then
                funProcuraOutroInventario = True
                rsTemp.Close()
                Exit Function
            End If

            rsTemp.Close()

            funProcuraOutroInventario = False

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
            funProcuraOutroInventario = False
        End Try

    End Function


    Private Sub HabilitaImpressao(ByVal parImpressao As Short)

        Try

            fraImpressao.Visible = parImpressao
            SSTab.Visible = Not parImpressao

            ' An empty code becomes 0, so a blank or zero warehouse enables the option.
            If IIf(String.IsNullOrEmpty(mskcdAlmoxarifado.Text), 0, mskcdAlmoxarifado.Text) = 0 Then 'NULO
                chkListar6.Visible = True
                chkListar6.Enabled = True
            Else
                chkListar6.Visible = False
                chkListar6.Enabled = False
            End If


        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try

    End Sub

End Class
