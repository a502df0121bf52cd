' Holds a purchase process record for an order and authorization: material and quantity, process
' year and number, and modality data. The material code is read from the description's start.
Imports [AS].Comum

Public Class clsProcesso

    Public Property nrPedido As String

    Public Property nrAutorizacao As String

    Public ReadOnly Property cdMaterial As Integer
        Get
            If String.IsNullOrEmpty(nmMaterial) Then
                Return 0
            End If

            ' A null or empty description returns 0 before this point. Otherwise the leading seven
            ' characters are parsed, as in clsPedido.
            Return TryParseInteger(nmMaterial.Substring(0, 7), 0)
        End Get
    End Property

    Public Property nmMaterial As String

    Public Property qtdeMaterial As Decimal
    ' Código do Ano do Processo (ex.: 2016)
    Public Property dtAnoProcesso As Int16
    ' Número do Processo
    Public Property nrProcesso As Int32

    Public Property nrModalidade As Int32

    Public Property dsModalidade As String

    Public Property cdTipoProcesso As Int16

    Public Property cdTipoModalidade As Int16

End Class
