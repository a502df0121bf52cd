Option Strict Off
Option Explicit On

Imports SULibrary.modSULIB
Imports [AS].Comum.modXLIB
Imports [AS].Comum.modPROCURA
Imports CM.Comum
Imports VBLibrary

' Module-level names that only CMINFORM's screens use and the first commit lacks, written from
' their callers: two mask kinds, the management-unit look-up the screens' handlers share, the
' three-part SQL builder of some reports and the fillers of three consultation grids.
Module modINFORM

#Region "Máscaras"
    ' The mask kinds two screens pass to glbMascaraQtdeMaterial.Mascara under these names
    ' (clrRelatorioConsumoProjeto.MontaRelatorioConsumoClasse, clrConsultaSaldoAlmoxarifado1).
    Public Const tpMATERIAL As [AS].Comum.enuTipoMascara = [AS].Comum.enuTipoMascara.Material
    Public Const pcNumerico As [AS].Comum.enuTipoMascara = [AS].Comum.enuTipoMascara.Formatacao
#End Region

#Region "Unidade gestora"
    ' The management-unit look-up of the screens whose controllers lack it, as the other CMINFORM screens
    ' look it up (lookup 78, the units above 9990 offered too): the unit picked goes into parUnidade
    ' and the focus moves on. With parAlmoxarifado, subLiberaAlmoxarifado runs first.
    Public Sub subConsultaUnidadeGestora(ByVal parUnidade As SUControls.ISUMask, Optional ByVal parAlmoxarifado As SUControls.ISUMask = Nothing)
        Try
            If parAlmoxarifado IsNot Nothing Then subLiberaAlmoxarifado(parUnidade, parAlmoxarifado)
            glbCondicaoSQL = "OR UG.cdUnidadeGestora > 9990"
            funConsultaTabela(78, "", False)
            If glbItemSelect <> "" Then
                parUnidade.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ' A warehouse typed before any unit is cleared, so it is checked again against the unit picked next.
    Public Sub subLiberaAlmoxarifado(ByVal parUnidade As SUControls.ISUMask, ByVal parAlmoxarifado As SUControls.ISUMask)
        Try
            If Not String.IsNullOrEmpty(parAlmoxarifado.Text) And String.IsNullOrEmpty(parUnidade.Text) Then
                parAlmoxarifado.Clear()
                parAlmoxarifado.Enabled = True
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
#End Region

#Region "SQL em partes"
    ' A query built in parts (1 the select list, 2 the tables, 3 the joins and the WHERE), each part
    ' receiving text in any order; RetornaSQL joins them.
    Private glfPartesSQL() As String

    Public Sub InicializaSQL(ByVal parQtdePartes As Short)
        ReDim glfPartesSQL(parQtdePartes)
        For locParte As Integer = 0 To parQtdePartes
            glfPartesSQL(locParte) = ""
        Next
    End Sub

    Public Sub AddSQLS(ByVal parParte As Short, ByVal parTexto As String)
        glfPartesSQL(parParte) = If(glfPartesSQL(parParte) = "", parTexto, glfPartesSQL(parParte) & " " & parTexto)
    End Sub

    Public Function RetornaSQL() As String
        Return Trim(String.Join(" ", glfPartesSQL))
    End Function
#End Region

#Region "Grades das consultas"
    ''' <summary>
    ''' The consumption by project and classification (clrConsultaConsumoProjeto) for its grid:
    ''' one element a row of parRecordset (cdProjeto, cdClassificacao, dsClassificacao,
    ''' cdUnidadeMedida, qtdeRequisitada, qtdeEntregue, qtdeDevolvida, Valor), from element 1 in
    ''' the order read. Quantities are kept as plain numbers (the grid subtracts them with Val);
    ''' parTipoProduto (1 consumption, 2 permanent goods, 3 works) picks the classification mask.
    ''' parTipoConsulta ("MATERIAL" or "PROJETO") is the order the query used.
    ''' </summary>
    Public Sub subMontaTGProjetoClasse(ByVal parRecordset As DAORecordset, ByRef parProjetoClasse() As typProjetoClasse, ByVal parTipoConsulta As String, ByVal parTipoProduto As Short)
        Dim locMascara As String = Choose(Math.Max(1, Math.Min(3, CInt(parTipoProduto))), glbMascClasse, glbMascClasseBens, glbMascClasseObras)
        ReDim parProjetoClasse(0)
        Do While Not parRecordset.EOF
            ReDim Preserve parProjetoClasse(UBound(parProjetoClasse) + 1)
            With parProjetoClasse(UBound(parProjetoClasse))
                .Projeto = CStr(parRecordset("cdProjeto").Value)
                .Classificacao = supEditaMascara(parRecordset("cdClassificacao").Value, locMascara) & " - " & parRecordset("dsClassificacao").Value
                .dsUnidadeMedida = funProcuraSgUnidadeMedida(CShort(parRecordset("cdUnidadeMedida").Value))
                .qtdeRequisitada = Numero(parRecordset("qtdeRequisitada").Value)
                .qtdeEntregue = Numero(parRecordset("qtdeEntregue").Value)
                .qtdeDevolvida = Numero(parRecordset("qtdeDevolvida").Value)
                .Valor = VB6Methods.Format6(CDec(parRecordset("Valor").Value), "#,##0.00", 0, 0)
            End With
            parRecordset.MoveNext()
        Loop
    End Sub

    ''' <summary>
    ''' The consumption by project and material (clrConsultaConsumoProjeto) for its grid, as
    ''' subMontaTGProjetoClasse: cdProjeto, cdMaterial, daMaterial, cdUnidadeMedida and the sums.
    ''' </summary>
    Public Sub subMontaTGProjetoMaterial(ByVal parRecordset As DAORecordset, ByRef parProjetoMaterial() As typProjetoMaterial, ByVal parTipoConsulta As String)
        ReDim parProjetoMaterial(0)
        Do While Not parRecordset.EOF
            ReDim Preserve parProjetoMaterial(UBound(parProjetoMaterial) + 1)
            With parProjetoMaterial(UBound(parProjetoMaterial))
                .Projeto = CStr(parRecordset("cdProjeto").Value)
                .cdMaterial = CStr(parRecordset("cdMaterial").Value)
                .daMaterial = parRecordset("daMaterial").Value & ""
                .dsUnidadeMedida = funProcuraSgUnidadeMedida(CShort(parRecordset("cdUnidadeMedida").Value))
                .qtdeRequisitada = Numero(parRecordset("qtdeRequisitada").Value)
                .qtdeEntregue = Numero(parRecordset("qtdeEntregue").Value)
                .qtdeDevolvida = Numero(parRecordset("qtdeDevolvida").Value)
                .Valor = VB6Methods.Format6(CDec(parRecordset("Valor").Value), "#,##0.00", 0, 0)
            End With
            parRecordset.MoveNext()
        Loop
    End Sub

    ''' <summary>
    ''' The organs and the materials exclusive to them (clrConsultaMaterialExclusivo1) for its grid,
    ''' read in descending organ code: elements 0 to n-1 hold the n rows and element n stays empty,
    ''' so UBound is the row count and the grid, reading UBound - Row, shows them in ascending
    ''' order. The organ is indented by its level; a synthetic organ has no material.
    ''' </summary>
    Public Sub subMontaTrueGridOrgao(ByVal parRecordset As DAORecordset, ByRef parMaterialExclusivo() As typMaterialExclusivo)
        Dim locNivel As Integer
        ReDim parMaterialExclusivo(0)
        Do While Not parRecordset.EOF
            locNivel = CInt(parRecordset("nrNivel").Value)
            With parMaterialExclusivo(UBound(parMaterialExclusivo))
                .dsOrgao = Space(Math.Max(0, locNivel - 1) * 3) & supEditaMascara(parRecordset("cdLocalizacao").Value, glbMascLocal) & " - " &
                           funProcuradsLocalizacao(parRecordset("cdLocalizacao").Value, glbdtAnoCorrente)
                If IsNull(parRecordset("cdMaterial").Value) Then
                    .cdMaterial = ""
                    .dsMaterial = ""
                Else
                    .cdMaterial = CStr(parRecordset("cdMaterial").Value)
                    .dsMaterial = .cdMaterial & " - " & parRecordset("dsMaterial").Value
                End If
            End With
            ReDim Preserve parMaterialExclusivo(UBound(parMaterialExclusivo) + 1)
            parRecordset.MoveNext()
        Loop
    End Sub

    ''' <summary>A quantity as the grid shows it, in the screen's culture and the column's mask (no thousands separator, so Val still reads its whole part).</summary>
    Private Function Numero(ByVal parValor As Object) As String
        Return CStr(CDec(parValor))
    End Function
#End Region

End Module
