' Declares private state fields for a partial controller class that inherits SUControlador.
Option Strict Off
Option Explicit On

Imports CM.Negocio.Compras
Imports SU
Imports SU.SGS
Imports VB = Microsoft.VisualBasic
Imports CM.Comum

Partial Public Class clrParametrosGerais
	Inherits SULibrary.SUControlador

    ''' <summary>
    ''' Declared without bounds, so it stays Nothing until sized with ReDim.
    ''' </summary>
    Private locNotaRecebimento() As typNotaRecebimento
    Dim locPrimeiraVez, loccdPais, loccdUF, locLetra1, locLetra2, locLetra3, locLetra4, locIndice As Short

End Class
