Imports SULibrary.modSUSQL
Imports VBLibrary

' Missing in the first commit; written from its caller, clrRelatorioEstoqueMaximo (Pontos de
' Controle do Estoque por Consumo Mensal).

''' <summary>Where the control points in months of a material in a warehouse come from.</summary>
Public Enum OrigemParametrosControleEstoque
    NaoPossuiParametrosDeControle = 0
    ''' <summary>PARAMETROESTOQUEMESES row of the material in this warehouse.</summary>
    MaterialNoAlmoxarifado = 1
    ''' <summary>PARAMETROESTOQUEMESES row of the material with warehouse 0 ("Controle Geral").</summary>
    MaterialControleGeral = 2
    ''' <summary>The warehouse's own months (Almoxarifado.numeroMeses*).</summary>
    Almoxarifado = 3
End Enum

''' <summary>
''' A material's stock in a warehouse against its control points expressed in months of average
''' consumption: the minimum (maximum) balance is the monthly consumption times the months of
''' minimum (maximum) stock. The monthly consumption is what requisitions took (operations 1 and 2)
''' less what came back (operation 3) in the last numeroMesesCalculoMediaConsumo whole months,
''' divided by those months.
''' </summary>
Public Class VerificadorDePontoDeControlePorConsumoMensal

    Public ReadOnly Property OrigemDosParametrosDeControleDeEstoque As OrigemParametrosControleEstoque
    Public ReadOnly Property NumeroMesesEstoqueMaximo As Integer
    Public ReadOnly Property NumeroMesesEstoqueMinimo As Integer
    Public ReadOnly Property NumeroMesesCalculoMediaConsumo As Integer
    Public ReadOnly Property ConsumoMedioMensal As Decimal
    Public ReadOnly Property SaldoAtual As Decimal

    Public ReadOnly Property SaldoEstoqueMinimo As Decimal
        Get
            Return ConsumoMedioMensal * NumeroMesesEstoqueMinimo
        End Get
    End Property

    Public ReadOnly Property SaldoEstoqueMaximo As Decimal
        Get
            Return ConsumoMedioMensal * NumeroMesesEstoqueMaximo
        End Get
    End Property

    ''' <param name="parConsideraControleGeral">When the material has no row for this warehouse,
    ''' take its "Controle Geral" row and then the warehouse's own months.</param>
    Public Sub New(ByVal parCdMaterial As Integer, ByVal parCdAlmoxarifado As Integer, ByVal parConsideraControleGeral As Boolean)
        Dim locRs As DAORecordset = Nothing

        If supCreateRecordsetParametros("SELECT cdAlmoxarifado, numeroMesesEstoqueMaximo, numeroMesesEstoqueMinimo, numeroMesesCalculoMediaConsumo" &
                                        " FROM PARAMETROESTOQUEMESES WHERE cdMaterial = @p0 AND cdAlmoxarifado IN (@p1, 0)" &
                                        " ORDER BY cdAlmoxarifado DESC", locRs, parCdMaterial, parCdAlmoxarifado) Then
            If Not locRs.EOF AndAlso (CInt(locRs("cdAlmoxarifado").Value) = parCdAlmoxarifado OrElse parConsideraControleGeral) Then
                OrigemDosParametrosDeControleDeEstoque = If(CInt(locRs("cdAlmoxarifado").Value) = parCdAlmoxarifado, OrigemParametrosControleEstoque.MaterialNoAlmoxarifado, OrigemParametrosControleEstoque.MaterialControleGeral)
                LeMeses(locRs)
            End If
            locRs.Close()
        End If

        If OrigemDosParametrosDeControleDeEstoque = OrigemParametrosControleEstoque.NaoPossuiParametrosDeControle AndAlso parConsideraControleGeral Then
            If supCreateRecordsetParametros("SELECT numeroMesesEstoqueMaximo, numeroMesesEstoqueMinimo, numeroMesesCalculoMediaConsumo" &
                                            " FROM Almoxarifado WHERE cdAlmoxarifado = @p0", locRs, parCdAlmoxarifado) Then
                If Not locRs.EOF Then
                    LeMeses(locRs)
                    If NumeroMesesEstoqueMaximo > 0 OrElse NumeroMesesEstoqueMinimo > 0 Then OrigemDosParametrosDeControleDeEstoque = OrigemParametrosControleEstoque.Almoxarifado
                End If
                locRs.Close()
            End If
        End If

        If OrigemDosParametrosDeControleDeEstoque = OrigemParametrosControleEstoque.NaoPossuiParametrosDeControle Then Exit Sub

        If supCreateRecordsetParametros("SELECT SUM(sldQuantidade) AS sldQuantidade FROM Saldo WHERE cdMaterial = @p0 AND cdAlmoxarifado = @p1",
                                        locRs, parCdMaterial, parCdAlmoxarifado) Then
            If Not locRs.EOF Then SaldoAtual = CDec(locRs("sldQuantidade").Value)
            locRs.Close()
        End If

        If NumeroMesesCalculoMediaConsumo > 0 Then
            Dim locFim As Date = DateSerial(Today.Year, Today.Month, 1)
            If supCreateRecordsetParametros("SELECT SUM(qtdeSaida) - SUM(qtdeEntrada) AS qtdeConsumida FROM Movimento" &
                                            " WHERE cdMaterial = @p0 AND cdAlmoxarifado = @p1 AND cdOperacao IN (1, 2, 3)" &
                                            " AND dtMovimento >= @p2 AND dtMovimento < @p3",
                                            locRs, parCdMaterial, parCdAlmoxarifado, locFim.AddMonths(-NumeroMesesCalculoMediaConsumo), locFim) Then
                If Not locRs.EOF Then
                    ConsumoMedioMensal = CDec(locRs("qtdeConsumida").Value) / NumeroMesesCalculoMediaConsumo
                End If
                locRs.Close()
            End If
        End If
    End Sub

    Private Sub LeMeses(ByVal parRs As DAORecordset)
        _NumeroMesesEstoqueMaximo = CInt(parRs("numeroMesesEstoqueMaximo").Value)
        _NumeroMesesEstoqueMinimo = CInt(parRs("numeroMesesEstoqueMinimo").Value)
        _NumeroMesesCalculoMediaConsumo = CInt(parRs("numeroMesesCalculoMediaConsumo").Value)
    End Sub

End Class
