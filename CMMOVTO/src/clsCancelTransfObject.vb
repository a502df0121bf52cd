''' <summary>
''' Represents one transfer from an origin warehouse to a destination warehouse, together with the
''' material lines that callers add to its list. The constructor fills the header data and starts an
''' empty material list. It also stores a status, and DescricaoStatus maps each non-Ok status to a
''' message. Equality is keyed by origin, destination and transfer number. RecebimentoParcial
''' inspects the received quantities of the loaded materials, and OrdenaListaMateriais replaces
''' their order by a caller-supplied key.
''' </summary>
Public Class clsCancelTransfObject
    Public Property Selecionado As Boolean = False
    Public Property CodigoAlmoxarifadoOrigem As Short
    Public Property CodigoAlmoxarifadoDestino As Short
    Public Property DescricaoAlmoxarifadoDestino As String
    Public Property NumeroTransferencia As String
    Public Property DataMovimento As Date
    Public Property DataEmissao As Date
    Public Property IdTransfEnvio As Integer
    Public Property Status As enuStatusCancelTransf
    Public Property Observacao As String
    Public Property ListaMateriais As List(Of clsCancelTransfMaterialObject)

    Sub New(ByVal codigoAlmoxarifadoOrigem As Short, _
                   ByVal codigoAlmoxarifadoDestino As Short, _
                   ByVal descricaoAlmoxarifadoDestino As String, _
                   ByVal numeroTransferencia As String, _
                   ByVal dataMovimento As Date, _
                   ByVal dataEmissao As Date, _
                   ByVal idTransfEnvio As Integer, _
                   ByVal status As enuStatusCancelTransf, _
                   ByVal observacao As String)

        Me.CodigoAlmoxarifadoOrigem = codigoAlmoxarifadoOrigem
        Me.CodigoAlmoxarifadoDestino = codigoAlmoxarifadoDestino
        Me.DescricaoAlmoxarifadoDestino = descricaoAlmoxarifadoDestino
        Me.NumeroTransferencia = numeroTransferencia
        Me.DataEmissao = dataEmissao
        Me.DataMovimento = dataMovimento
        Me.IdTransfEnvio = idTransfEnvio


        ' Selecionado already defaults to False, so every new object starts unselected whatever
        ' the status.
        If status = enuStatusCancelTransf.Ok Then
            Me.Selecionado = False
        End If

        Me.Status = status
        Me.Observacao = observacao

        Me.ListaMateriais = New List(Of clsCancelTransfMaterialObject)

    End Sub

    ''' <summary>
    ''' Ok yields an empty string and each other listed status yields a fixed Portuguese message. A
    ''' value outside the enum falls through to Nothing, so callers can receive either an empty
    ''' string or Nothing.
    ''' </summary>
    Friend Function DescricaoStatus() As String
        Select Case Me.Status
            Case enuStatusCancelTransf.Ok
                Return String.Empty
            Case enuStatusCancelTransf.InventarioPosterior
                Return "Possui Inventário posterior à Transferência"
            Case enuStatusCancelTransf.AcertoInventarioPosterior
                Return "Possui Acerto de Inventário posterior à Transferência"
            Case enuStatusCancelTransf.AlmoxarifadoBloqueado
                Return "Almoxarifado bloqueado em data posterior à Transferência"
            Case enuStatusCancelTransf.MaterialLocalFisico
                Return "Possui Material com controle de Local Físico"
        End Select

        Return Nothing
    End Function

    Public Overrides Function Equals(obj As Object) As Boolean
        Dim t = TryCast(obj, clsCancelTransfObject)

        If t Is Nothing Then
            Return False
        End If

        ' Dates, status, observation and materials are ignored, so two objects with the same
        ' origin, destination and number are equal even when their material lists differ.
        Return t.CodigoAlmoxarifadoOrigem = Me.CodigoAlmoxarifadoOrigem AndAlso _
               t.CodigoAlmoxarifadoDestino = Me.CodigoAlmoxarifadoDestino AndAlso _
               Me.NumeroTransferencia = t.NumeroTransferencia
    End Function


    Friend Function RecebimentoParcial() As Boolean

        ' Only materials already loaded into ListaMateriais are checked, and with an empty list
        ' Exists returns False.
        Return Me.ListaMateriais.Exists(Function(x) [AS].Comum.clsMath.IsMaior(x.QuantidadeRecebida, 0D))
    End Function

    ''' <summary>
    ''' The property is replaced by a new sorted list rather than sorted in place, so a reference
    ''' held to the old list keeps the old order. OrderBy is stable, so ties keep their relative
    ''' order.
    ''' </summary>
    Friend Sub OrdenaListaMateriais(pFunc As Func(Of clsCancelTransfMaterialObject, Object), pAsc As Boolean)
        If pAsc Then
            Me.ListaMateriais = Me.ListaMateriais.OrderBy(pFunc).ToList
        Else
            Me.ListaMateriais = Me.ListaMateriais.OrderByDescending(pFunc).ToList
        End If
    End Sub

    ''' <summary>
    ''' Members start at 1, so a Short of 0 matches no member and DescricaoStatus returns Nothing
    ''' for it.
    ''' </summary>
    Public Enum enuStatusCancelTransf As Short
        Ok = 1
        AlmoxarifadoBloqueado = 2
        InventarioPosterior = 3
        AcertoInventarioPosterior = 4
        MaterialLocalFisico = 5
    End Enum
End Class
