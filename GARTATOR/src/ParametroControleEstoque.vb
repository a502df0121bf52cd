' Written for GARTATOR: ParametroControleEstoque and ParametroControleEstoqueRepository are missing
' from the first commit. clrControleEstoque (trgParametrosMensais: stock limits of a material in
' months of consumption, per warehouse; warehouse 0 = "Controle Geral") is their caller; the table is
' PARAMETROESTOQUEMESES, as CMINFORM's clrConsultaMaterial reads it.
Imports SULibrary

''' <summary>A material's stock limits in months of average consumption, for one warehouse.</summary>
Public Class ParametroControleEstoque

    ''' <summary>Most months the average monthly consumption may be computed over.</summary>
    Public Const MaximoDeMesesParaCalculoDoConsumoMedio As Integer = 12

    Public Property cdMaterial As Integer
    Public Property cdAlmoxarifado As Integer?
    Public Property numeroMesesEstoqueMaximo As Integer?
    Public Property numeroMesesEstoqueMinimo As Integer?
    Public Property numeroMesesCalculoMediaConsumo As Integer?

    ''' <summary>The rules the grid enforces cell by cell, for the whole row.</summary>
    Public Function ValidarDados() As Boolean
        If Not cdAlmoxarifado.HasValue OrElse cdAlmoxarifado.Value < 0 Then Return False
        If numeroMesesEstoqueMaximo.GetValueOrDefault() < 0 OrElse numeroMesesEstoqueMinimo.GetValueOrDefault() < 0 Then Return False
        If numeroMesesEstoqueMaximo.GetValueOrDefault() > 0 AndAlso numeroMesesEstoqueMinimo.GetValueOrDefault() > 0 AndAlso
           numeroMesesEstoqueMaximo.Value <= numeroMesesEstoqueMinimo.Value Then Return False
        If Not numeroMesesCalculoMediaConsumo.HasValue OrElse numeroMesesCalculoMediaConsumo.Value < 1 OrElse
           numeroMesesCalculoMediaConsumo.Value > MaximoDeMesesParaCalculoDoConsumoMedio Then Return False
        Return True
    End Function

End Class

''' <summary>Reads and writes ParametroControleEstoque rows (table PARAMETROESTOQUEMESES).</summary>
Public Class ParametroControleEstoqueRepository

    ''' <summary>The material's rows, of one warehouse when parCdAlmoxarifado is given.</summary>
    Public Function Consultar(parCdMaterial As Integer, parCdAlmoxarifado As Integer?) As List(Of ParametroControleEstoque)
        Dim lista As New List(Of ParametroControleEstoque)
        Dim rs As DAORecordset = Nothing
        Dim sql As String = "SELECT cdMaterial, cdAlmoxarifado, numeroMesesEstoqueMaximo, numeroMesesEstoqueMinimo, numeroMesesCalculoMediaConsumo" &
                            " FROM PARAMETROESTOQUEMESES WHERE cdMaterial = @p0"
        If parCdAlmoxarifado.HasValue Then sql &= " AND cdAlmoxarifado = @p1"
        sql &= " ORDER BY cdAlmoxarifado"
        If Not modSUSQL.supCreateRecordsetParametros(sql, rs, parCdMaterial, parCdAlmoxarifado.GetValueOrDefault()) Then
            Throw New ApplicationException("Não foi possível ler os parâmetros de controle de estoque do material " & parCdMaterial & ".")
        End If
        Do Until rs.EOF
            lista.Add(New ParametroControleEstoque With {
                .cdMaterial = CInt(rs("cdMaterial").Value),
                .cdAlmoxarifado = Inteiro(rs("cdAlmoxarifado").Value),
                .numeroMesesEstoqueMaximo = Inteiro(rs("numeroMesesEstoqueMaximo").Value),
                .numeroMesesEstoqueMinimo = Inteiro(rs("numeroMesesEstoqueMinimo").Value),
                .numeroMesesCalculoMediaConsumo = Inteiro(rs("numeroMesesCalculoMediaConsumo").Value)})
            rs.MoveNext()
        Loop
        rs.Close()
        Return lista
    End Function

    Public Sub ExcluirTodosDoMaterial(parCdMaterial As Integer)
        modSUSQL.supExecutaParametros("DELETE FROM PARAMETROESTOQUEMESES WHERE cdMaterial = @p0", parCdMaterial)
    End Sub

    Public Sub Inserir(parParametro As ParametroControleEstoque)
        modSUSQL.supExecutaParametros("INSERT INTO PARAMETROESTOQUEMESES (cdMaterial, cdAlmoxarifado, numeroMesesEstoqueMaximo, numeroMesesEstoqueMinimo, numeroMesesCalculoMediaConsumo)" &
                                      " VALUES (@p0, @p1, @p2, @p3, @p4)",
                                      parParametro.cdMaterial, Valor(parParametro.cdAlmoxarifado), Valor(parParametro.numeroMesesEstoqueMaximo),
                                      Valor(parParametro.numeroMesesEstoqueMinimo), Valor(parParametro.numeroMesesCalculoMediaConsumo))
    End Sub

    Private Shared Function Inteiro(parValor As Object) As Integer?
        If parValor Is Nothing OrElse IsDBNull(parValor) Then Return Nothing
        Return CInt(parValor)
    End Function

    Private Shared Function Valor(parValor As Integer?) As Object
        Return If(parValor.HasValue, CObj(parValor.Value), DBNull.Value)
    End Function

End Class
