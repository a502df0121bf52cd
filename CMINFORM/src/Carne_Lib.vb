Option Strict Off
Option Explicit On

''' <summary>
''' Fields declared with Dim inside a Structure are Public, and as value types these records are
''' copied whole on assignment.
''' </summary>
Structure typCampoSecundario
    Dim nrCampoSecundario As String
    Dim dsCampoSecundario As String
End Structure

Structure typEstruturaCarne
    ''' <summary>
    ''' The only numeric field in these structures; every other field is String.
    ''' </summary>
    Dim inImprime As Short
    Dim cdCarne As String
    Dim dsCarne As String
    Dim inFigura As String
    Dim inConvMoeda As String
End Structure

Structure typSaidaConversao
    Dim cdCampo As String
    Dim dsCampo As String
    Dim inTamanho As String
    Dim dsComando As String
    Dim dsParametro As String
End Structure

Structure typCampoBoletim
    Dim nrCampoBoletim As String
    Dim dsCampoBoletim As String
    ''' <summary>
    ''' Stored as String, like the two fields below, so these must be converted before any
    ''' arithmetic.
    ''' </summary>
    Dim vlTamanhoCampo As String
    Dim inPosicaoInicial As String
    Dim inQtdadeBytes As String
End Structure
