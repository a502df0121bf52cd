' Stands in for the quantity mask of the maker's shared library AS.Comum, as the programs read it
' through modXLIB.glbMascaraQtdeMaterial: the format in which material quantities are written
' (screens, reports, grids, input fields), with the number of decimals the quantities keep.
Namespace Global.AS.Comum

    Public Class clsMascaraQuantidade

        ''' <summary>Decimals of a material quantity.</summary>
        Public Property NrCasasDecimais As Integer = 4

        ''' <summary>
        ''' The format of a quantity for the kind asked (Format/Format6 and the Mask of the fields):
        ''' digits grouped by thousands, with NrCasasDecimais decimals ("#,##0.0000"); Inteiro,
        ''' UmaCasaDecimal and DuasCasasDecimais give 0, 1 and 2 decimals.
        ''' </summary>
        Public Function Mascara(Optional ByVal parTipo As enuTipoMascara = enuTipoMascara.Formatacao) As String
            Select Case parTipo
                Case enuTipoMascara.Inteiro
                    Return ComDecimais(0)
                Case enuTipoMascara.UmaCasaDecimal
                    Return ComDecimais(1)
                Case enuTipoMascara.DuasCasasDecimais
                    Return ComDecimais(2)
                Case Else
                    Return ComDecimais(NrCasasDecimais)
            End Select
        End Function

        ''' <summary>The mask of a quantity input field.</summary>
        Public ReadOnly Property MascaraCampo As String
            Get
                Return Mascara(enuTipoMascara.CampoEntrada)
            End Get
        End Property

        ''' <summary>The mask of a quantity column of a grid.</summary>
        Public ReadOnly Property MascaraGrid As String
            Get
                Return Mascara(enuTipoMascara.Grid)
            End Get
        End Property

        Private Shared Function ComDecimais(parDecimais As Integer) As String
            Return "#,##0" & If(parDecimais > 0, "." & New String("0"c, parDecimais), "")
        End Function

    End Class

    ''' <summary>One lot of a material with expiry control (warehouse, material, physical place, number, dates and quantities as text).</summary>
    Public Structure glbTabMaterial
        Public cdAlmoxarifado As String
        Public cdMaterial As String
        Public cdLocalFisico As String
        Public lote As String
        Public dtValidade As String
        Public dtFabricacao As String
        Public qtdeMaterial As String
        Public sldMaterial As String
    End Structure

    Partial Public Module modXLIB

        ''' <summary>The quantity mask of the materials.</summary>
        Public glbMascaraQtdeMaterial As New clsMascaraQuantidade

        ''' <summary>The lots of the material being moved (filled by the lot screen).</summary>
        Public glbLoteMaterial() As glbTabMaterial = New glbTabMaterial(0) {}

    End Module

End Namespace
