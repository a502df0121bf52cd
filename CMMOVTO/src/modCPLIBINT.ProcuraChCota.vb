' Builds a quota key for one expense. It reads from ParametrosMovimento the list of field names
' that make up the key, then finds the expense row in Despesa or else in DespesaSecundaria. It
' joins the chosen parts of that row, each followed by "@". All queries share glbSnapShot, so each
' lookup closes it before the next opens, and the expense row stays open until the key is built.
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports SULibrary
Imports CM.Comum
Imports VBLibrary.VB6Methods

Partial Module modCPLIBINT

    ''' <summary>
    ''' pcdUG is ByRef and is rewritten with its own numeric value. The result is Nothing when a
    ''' query fails or finds no row, and an empty string when the parameter list is empty.
    ''' </summary>
    Public Function funprocurachcota(ByRef pcdUG As Short, ByVal pcdDespesa As Short) As String
        Dim stritem As String = ""
        Dim strnivel As String = ""
        pcdUG = Val(pcdUG)
        glbSQL = "SELECT chCotaDespesa FROM ParametrosMovimento"
        If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, TipoRecordset.Snapshot, glbPlataforma) Then Exit Function
        If glbSnapShot.EOF Then glbSnapShot.Close() : Exit Function
        ' The field list is read before the expense lookup because both use glbSnapShot;
        ' glbItemSelect keeps the list after the recordset is closed.
        glbItemSelect = Trim(glbSnapShot("ChcotaDespesa").Value)
        glbSnapShot.Close()
        glbSQL = "SELECT * FROM Despesa "
        glbSQL = glbSQL & " WHERE cdDespesa = " & pcdDespesa
        If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, TipoRecordset.Snapshot, glbPlataforma) Then Exit Function
        ' With no row in Despesa, the same code is tried in DespesaSecundaria. If neither has it,
        ' the function ends without a result; otherwise glbSnapShot stays open on the found row.
        If glbSnapShot.EOF Then
            glbSnapShot.Close()
            glbSQL = "SELECT * FROM DespesaSecundaria "
            glbSQL = glbSQL & " WHERE cdDespesaSecundaria = " & pcdDespesa
            If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, TipoRecordset.Snapshot, glbPlataforma) Then Exit Function
            If glbSnapShot.EOF Then
                glbSnapShot.Close()
                Exit Function
            End If
        End If
        If glbPortaria42 = 2 Then
            stritem = Format6(Format6(glbSnapShot("cdOrgao").Value, "00", 0, 0) & "." & Format6(glbSnapShot("cdUnidade").Value, "00", 0, 0) & Format6(glbSnapShot("cdFuncao").Value, "00", 0, 0) & Format6(glbSnapShot("cdPrograma").Value, "000", 0, 0) & Format6(glbSnapShot("cdSubprograma").Value, "0000", 0, 0) & glbSnapShot("cdDestino").Value & Format6(glbSnapShot("cdProjetoAtividade").Value, "000", 0, 0) & Format6(glbSnapShot("cdSubprojetoSubatividade").Value, "000", 0, 0) & glbSnapShot("cdCategoriaNivel1").Value & glbSnapShot("cdCategoriaNivel2").Value & Format6(glbSnapShot("cdCategoriaNivel3").Value, "00", 0, 0) & Format6(glbSnapShot("cdCategoriaNivel4").Value, "00", 0, 0) & Format6(glbSnapShot("cdCategoriaNivel5").Value, "00", 0, 0) & Format6(glbSnapShot("cdCategoriaNivel6").Value, "00", 0, 0) & Format6(glbSnapShot("cdCategoriaNivel7").Value, "00", 0, 0), "&&&&.&&&&&&&&&.&.&&&&&&.&&&&&&&&&&&&", 0, 0)
        Else
            stritem = Format6(Format6(glbSnapShot("cdOrgao").Value, "00", 0, 0) & Format6(glbSnapShot("cdUnidade").Value, "00", 0, 0) & Format6(glbSnapShot("cdFuncao").Value, "00", 0, 0) & Format6(glbSnapShot("cdPrograma").Value, "00", 0, 0) & Format6(glbSnapShot("cdSubprograma").Value, "000", 0, 0) & glbSnapShot("cdDestino").Value & Format6(glbSnapShot("cdProjetoAtividade").Value, "000", 0, 0) & Format6(glbSnapShot("cdSubprojetoSubatividade").Value, "000", 0, 0) & glbSnapShot("cdCategoriaNivel1").Value & glbSnapShot("cdCategoriaNivel2").Value & Format6(glbSnapShot("cdCategoriaNivel3").Value, "00", 0, 0) & Format6(glbSnapShot("cdCategoriaNivel4").Value, "00", 0, 0) & Format6(glbSnapShot("cdCategoriaNivel5").Value, "00", 0, 0) & Format6(glbSnapShot("cdCategoriaNivel6").Value, "00", 0, 0) & Format6(glbSnapShot("cdCategoriaNivel7").Value, "00", 0, 0), "&&&&.&&&&&&&.&.&&&&&&.&&&&&&&&&&&&", 0, 0)
        End If
        ' stritem holds fifteen dot-separated segments, from organ first to category level 7 last.
        ' The positions passed to funRetornaNivel below follow this order, so adding or moving a
        ' segment here shifts every case.
        stritem = Format6(glbSnapShot("cdOrgao").Value, "00", 0, 0) & "." & Format6(glbSnapShot("cdUnidade").Value, "00", 0, 0) & "." & Format6(glbSnapShot("cdFuncao").Value, "00", 0, 0) & "." & Format6(glbSnapShot("cdPrograma").Value, "00", 0, 0) & "." & Format6(glbSnapShot("cdSubprograma").Value, "000", 0, 0) & "." & glbSnapShot("cdDestino").Value & "." & Format6(glbSnapShot("cdProjetoAtividade").Value, "000", 0, 0) & "." & Format6(glbSnapShot("cdSubprojetoSubatividade").Value, "000", 0, 0) & "." & glbSnapShot("cdCategoriaNivel1").Value & "." & glbSnapShot("cdCategoriaNivel2").Value & "." & Format6(glbSnapShot("cdCategoriaNivel3").Value, "00", 0, 0) & "." & Format6(glbSnapShot("cdCategoriaNivel4").Value, "00", 0, 0) & "." & Format6(glbSnapShot("cdCategoriaNivel5").Value, "00", 0, 0) & "." & Format6(glbSnapShot("cdCategoriaNivel6").Value, "00", 0, 0) & "." & Format6(glbSnapShot("cdCategoriaNivel7").Value, "00", 0, 0)
        ' The loop ends only when glbItemSelect becomes empty; nothing in this body assigns it, so
        ' ending depends on the calls made inside. Names are upper-cased before matching, and
        ' names with no Case add nothing. For example, a list giving CDUNIDADE then CDORGAO yields
        ' segment 2 of stritem, "@", segment 1, "@".
        Do Until glbItemSelect = ""
            Select Case UCase(supRetiraRetorno())
                Case "CDORGAO"
                    strnivel = strnivel & funRetornaNivel(stritem, 1) & "@"
                Case "CDUNIDADE"
                    strnivel = strnivel & funRetornaNivel(stritem, 2) & "@"
                Case "CDFUNCAO"
                    strnivel = strnivel & funRetornaNivel(stritem, 3) & "@"
                Case "CDPROGRAMA"
                    strnivel = strnivel & funRetornaNivel(stritem, 4) & "@"
                Case "CDSUBPROGRAMA"
                    strnivel = strnivel & funRetornaNivel(stritem, 5) & "@"
                Case "CDDESTINO"
                    strnivel = strnivel & funRetornaNivel(stritem, 6) & "@"
                Case "CDPROJETOATIVIDADE"
                    strnivel = strnivel & funRetornaNivel(stritem, 7) & "@"
                Case "CDSUBPROJETOSUBATIVIDADE"
                    strnivel = strnivel & funRetornaNivel(stritem, 8) & "@"
                Case "CDCATEGORIANIVEL1"
                    strnivel = strnivel & funRetornaNivel(stritem, 9) & "@"
                Case "CDCATEGORIANIVEL2"
                    strnivel = strnivel & funRetornaNivel(stritem, 10) & "@"
                Case "CDCATEGORIANIVEL3"
                    strnivel = strnivel & funRetornaNivel(stritem, 11) & "@"
                Case "CDCATEGORIANIVEL4"
                    strnivel = strnivel & funRetornaNivel(stritem, 12) & "@"
                Case "CDCATEGORIANIVEL5"
                    strnivel = strnivel & funRetornaNivel(stritem, 13) & "@"
                Case "CDCATEGORIANIVEL6"
                    strnivel = strnivel & funRetornaNivel(stritem, 14) & "@"
                Case "CDCATEGORIANIVEL7"
                    strnivel = strnivel & funRetornaNivel(stritem, 15) & "@"
                ' The expense code comes from the open row as stored, since stritem has no segment
                ' for it.
                Case "CDDESPESA"
                    strnivel = strnivel & (glbSnapShot("cdDespesa").Value & "@")
            End Select
        Loop
        ' The recordset is closed only after the loop, because the CDDESPESA case still reads the
        ' row.
        glbSnapShot.Close()
        funprocurachcota = strnivel
    End Function


End Module
