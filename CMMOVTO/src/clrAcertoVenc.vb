' Holds private instance state for an SUControlador subclass: an unsized glbAcertoSaldo array,
' decimal quantities, an Object-typed cost, integer counters and flags.
Partial Public Class clrAcertoVenc
    Inherits SULibrary.SUControlador

    Dim locPrimeiraVez As Short
    Dim locLoteLocal() As Global.CM.Comum.glbAcertoSaldo
    Dim glfControle As Short
    ''' <summary>
    ''' In VB, one As Decimal clause types both quantity fields, while glfCustoMedio is a late-bound
    ''' Object.
    ''' </summary>
    Dim glfQtdeMaterial, glfQtdeMaterialReal As Decimal, glfCustoMedio As Object
    Dim locCdUg As Integer
    Dim locNrLancamentoContabilCP As Integer
    Dim locNrLancamentoContabil As Integer
    Dim locSaldoAnterior As Integer
    Dim locNrLancamentoEstorno As Integer, locvlMovimento As Decimal, locNrLancamentoContabilCPOrigem As Integer
    Dim locNrEstornadoCP As Integer
    Dim glftpOperacaoEstorno As Short

    Dim locInclusao As Boolean

End Class
