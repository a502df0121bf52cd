' Part of CMComum, the product's shared code: CM.Comum.clsAlmoxarifado, a storeroom as the movement
' screens read it — description, management unit and whether it is the transfer storeroom (the
' one flagged inTransferencia = -1, which holds the material of future transfers).
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL

Namespace Global.CM.Comum

    Public Class clsAlmoxarifado

        Public Property cdAlmoxarifado As Integer
        ''' <summary>Descrição (Nothing enquanto nenhum almoxarifado foi encontrado).</summary>
        Public Property dsAlmoxarifado As String
        Public Property cdUnidadeGestora As Integer
        ''' <summary>-1 no almoxarifado de transferência, 0 nos demais.</summary>
        Public Property inTransferencia As Integer

        Private glfEOF As Boolean = True

        ''' <summary>True quando a última busca (Inicializa) não encontrou o almoxarifado.</summary>
        Public Function EOF() As Boolean
            Return glfEOF
        End Function

        ''' <summary>Carrega o almoxarifado do código. True quando ele existe.</summary>
        Public Function Inicializa(ByVal parcdAlmoxarifado As Object) As Boolean
            Dim vlAlmoxarifado As VBLibrary.DAORecordset = Nothing
            cdAlmoxarifado = CInt(Val(CStr(If(parcdAlmoxarifado, 0))))
            dsAlmoxarifado = Nothing : cdUnidadeGestora = 0 : inTransferencia = 0 : glfEOF = True
            If Not supCreateRecordsetParametros("SELECT dsAlmoxarifado, cdUnidadeGestora, inTransferencia FROM Almoxarifado WHERE cdAlmoxarifado = @p0", vlAlmoxarifado, cdAlmoxarifado) Then Return False
            If Not vlAlmoxarifado.EOF Then
                dsAlmoxarifado = funTexto(vlAlmoxarifado("dsAlmoxarifado").Value)
                cdUnidadeGestora = funInteiro(vlAlmoxarifado("cdUnidadeGestora").Value)
                inTransferencia = funInteiro(vlAlmoxarifado("inTransferencia").Value)
                glfEOF = False
            End If
            vlAlmoxarifado.Close()
            Return Not glfEOF
        End Function

        ''' <summary>
        ''' True quando este é o almoxarifado de transferência, que não recebe movimento direto; o
        ''' motivo vai em parMensagem.
        ''' </summary>
        Public Function EhAlmoxarifaTransferencia(ByRef parMensagem As String) As Boolean
            If inTransferencia = 0 Then Return False
            parMensagem = "O almoxarifado " & cdAlmoxarifado & " é o almoxarifado de transferência: ele só recebe transferências futuras e não pode ser usado nesta operação."
            Return True
        End Function

    End Class

End Namespace
