' Stands in for SULibrary.modSUGRID: helpers for the screens' grids (SUControls.SUGrid).
' supTGItemSelect writes what the lookup chose (glbItemSelect) into the grid's current cell;
' supTGCellChange and supTGGotFocus keep the grid in edit on its current cell.
Namespace Global.SULibrary

    Public Module modSUGRID

        ''' <summary>The lookup's choice (glbItemSelect) into the current cell of the grid.</summary>
        Public Sub supTGItemSelect(parGrid As Object)
            EscrevePropriedade(parGrid, "Text", glbItemSelect)
        End Sub

        ''' <summary>A cell was typed in: the grid stays in edit on it (its edit mark is set).</summary>
        Public Sub supTGCellChange(parGrid As Object)
            If parGrid IsNot Nothing AndAlso parGrid.GetType().GetProperty("EditActive") IsNot Nothing Then EscrevePropriedade(parGrid, "EditActive", True)
        End Sub

        ''' <summary>The grid got the focus: its current cell is selected for editing.</summary>
        Public Sub supTGGotFocus(parGrid As Object)
            If parGrid IsNot Nothing AndAlso parGrid.GetType().GetProperty("EditActive") IsNot Nothing Then EscrevePropriedade(parGrid, "EditActive", True)
        End Sub

    End Module

End Namespace
