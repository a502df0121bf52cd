' Stands in for AS.Comum.clsSaldoVirtualRepository of the maker's shared library: the query of the
' "virtual balance" of the materials: per material (of the kinds asked, of a classification, or
' one material) its balance in the warehouses the user may use, with its unit, ordered by code
' or description. The callers run the SQL it returns.
Imports System.Globalization

Namespace Global.AS.Comum

    Public Class clsSaldoVirtualRepository

        ''' <summary>What the query takes.</summary>
        Public Class filtros

            Public Enum enuOrdenacao
                OrderPorCodigo = 0
                OrderPorDescricao = 1
                pelaDescricao = 1
            End Enum

            ''' <summary>The user whose warehouses count (PermissaoAlmoxarifado).</summary>
            Public Property CodigoUsuario As Integer
            ''' <summary>One material (0: all).</summary>
            Public Property CodigoMaterial As Integer
            ''' <summary>A classification code, with or without mask ("": all); its sub-levels count too.</summary>
            Public Property Classificacao As String = ""
            Public Property ExibeMaterialConsumo As Boolean
            Public Property ExibeBensPatrimonial As Boolean
            Public Property ExibeObrasServicos As Boolean
            Public Property Ordenacao As enuOrdenacao = enuOrdenacao.OrderPorDescricao

        End Class

        ''' <summary>
        ''' The SQL of the virtual balance: tpMaterial, cdMaterial, daMaterial, cdUnidadeMedida and
        ''' sldQuantidade (sum over the user's warehouses); with parSomenteComSaldo only the
        ''' materials whose balance is not zero.
        ''' </summary>
        Public Shared Function RetornaSQLConsultaSaldoVirtual(ByVal parFiltros As filtros, Optional ByVal parSomenteComSaldo As Boolean = True) As String
            Dim locTipos As New List(Of String)
            If parFiltros.ExibeMaterialConsumo Then locTipos.Add("1")
            If parFiltros.ExibeBensPatrimonial Then locTipos.Add("2")
            If parFiltros.ExibeObrasServicos Then locTipos.Add("3")
            If locTipos.Count = 0 Then locTipos.Add("1")

            Dim locSQL As New Text.StringBuilder()
            locSQL.Append("SELECT P.tpMaterial, P.cdMaterial, P.daMaterial, P.cdUnidadeMedida, SUM(S.sldQuantidade) AS sldQuantidade")
            locSQL.Append(" FROM Produto P INNER JOIN Saldo S ON S.cdMaterial = P.cdMaterial")
            locSQL.Append(" WHERE S.cdAlmoxarifado IN (SELECT PA.cdAlmoxarifado FROM PermissaoAlmoxarifado PA WHERE PA.cdUsuario = " & parFiltros.CodigoUsuario.ToString(CultureInfo.InvariantCulture) & ")")
            locSQL.Append(" AND P.tpMaterial IN (" & String.Join(", ", locTipos) & ")")
            If parFiltros.CodigoMaterial <> 0 Then locSQL.Append(" AND P.cdMaterial = " & parFiltros.CodigoMaterial.ToString(CultureInfo.InvariantCulture))
            Dim locClasse As String = New String(If(parFiltros.Classificacao, "").Where(Function(c) Char.IsLetterOrDigit(c)).ToArray())
            If locClasse <> "" Then
                locSQL.Append(" AND ((P.tpMaterial = 1 AND P.cdClasseReduzido IN (SELECT cdClasseReduzido FROM Classificacao WHERE cdClassificacao LIKE '" & locClasse & "%'))")
                locSQL.Append(" OR (P.tpMaterial = 2 AND P.cdClasseReduzido IN (SELECT cdClasseReduzido FROM Classificacao_Bens WHERE cdClassificacao LIKE '" & locClasse & "%'))")
                locSQL.Append(" OR (P.tpMaterial = 3 AND P.cdClasseReduzido IN (SELECT cdClasseReduzido FROM Classificacao_Obras WHERE cdClassificacao LIKE '" & locClasse & "%')))")
            End If
            locSQL.Append(" GROUP BY P.tpMaterial, P.cdMaterial, P.daMaterial, P.cdUnidadeMedida")
            If parSomenteComSaldo Then locSQL.Append(" HAVING SUM(S.sldQuantidade) <> 0")
            If parFiltros.Ordenacao = filtros.enuOrdenacao.OrderPorCodigo Then
                locSQL.Append(" ORDER BY P.tpMaterial, P.cdMaterial")
            Else
                locSQL.Append(" ORDER BY P.tpMaterial, P.daMaterial")
            End If
            Return locSQL.ToString()
        End Function

    End Class

End Namespace
