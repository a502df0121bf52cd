''' <summary>
''' Holds one material line of a transfer being cancelled. It carries the material's code,
''' description and unit, the transferred and received quantities, a return quantity derived from
''' them, two control flags, and lists of lots and locations. Two instances are equal when their
''' material codes match. ToString formats the code, description and unit as a single line.
''' </summary>
Public Class clsCancelTransfMaterialObject
    Public Property CodigoMaterial As Integer

    Public Property DescricaoMatrial As String

    Public Property SiglaUnidademedida As String

    Public Property QuantidadeoTransferencia As Decimal

    Public Property QuantidadeRecebida As Decimal

    Public Property QuantidadeDevolver As Decimal

    Public Property InControleLocalFisico As Boolean

    Public Property InControleVencimento As Boolean

    ''' <summary>
    ''' The constructor creates neither list, so both stay Nothing until a caller assigns them.
    ''' </summary>
    Public Property ListaLotes As List(Of clsCancelTransfMaterialLoteObject)

    Public Property ListaLocais As List(Of clsCancelTransfMaterialLocalObject)

    Sub New(ByVal pCodigoMaterial As Integer, ByVal pDecricaoMatrial As String, ByVal pSiglaUnidademedida As String, ByVal pQuantidadeoTransferencia As Decimal, ByVal pQuantidadeRecebida As Decimal, ByVal pInControleLocalFisico As Boolean, ByVal pInControleVencimento As Boolean)
        Me.CodigoMaterial = pCodigoMaterial
        Me.DescricaoMatrial = pDecricaoMatrial
        Me.SiglaUnidademedida = pSiglaUnidademedida
        Me.QuantidadeoTransferencia = pQuantidadeoTransferencia
        Me.QuantidadeRecebida = pQuantidadeRecebida
        ' Computed only once, here: 10 transferred and 4 received give 6 to return, and later
        ' changes to either quantity leave this value as it was.
        Me.QuantidadeDevolver = Me.QuantidadeoTransferencia - Me.QuantidadeRecebida
        Me.InControleLocalFisico = pInControleLocalFisico
        Me.InControleVencimento = pInControleVencimento
    End Sub

    Public Overrides Function Equals(obj As Object) As Boolean

        Dim material = TryCast(obj, clsCancelTransfMaterialObject)

        If material Is Nothing Then
            Return False
        End If

        ' Only the material code decides equality, so two lines for the same material with
        ' different quantities or lots compare equal, for example in List.Contains or IndexOf.
        Return Me.CodigoMaterial = material.CodigoMaterial

    End Function

    Public Overrides Function ToString() As String

        Return String.Format("Código: {0}; Descrição: {1}; Unid.: {2}", _
                             Me.CodigoMaterial, Me.DescricaoMatrial, Me.SiglaUnidademedida)

    End Function
End Class
