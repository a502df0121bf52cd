Option Strict Off
Option Explicit On

''' <summary>
''' Field order and Integer sizes must match the Windows message record, since Structures keep
''' the declared field order when passed to OS calls.
''' </summary>
Public Structure MSG
    Dim hWnd As Integer
    Dim message As Integer
    Dim wParam As Integer
    Dim lParam As Integer
    Dim time As Integer
    Dim pt As POINTAPI
End Structure

Public Structure POINTAPI
    Dim X As Integer
    Dim Y As Integer
End Structure

Public Structure PROCESS_INFORMATION
    Dim hProcess As Integer
    Dim hThread As Integer
    Dim dwProcessID As Integer
    Dim dwThreadID As Integer
End Structure

''' <summary>
''' Right and Bottom are edge coordinates, not width and height; width is Right minus Left, e.g.
''' 300 - 100 = 200.
''' </summary>
Public Structure RECT
    Dim Left As Integer
    Dim Top As Integer
    Dim Right As Integer
    Dim Bottom As Integer
End Structure

Structure typCampoSecundario
    Dim nrCampoSecundario As String
    Dim dsCampoSecundario As String
End Structure

Structure typEstruturaCarne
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
    Dim vlTamanhoCampo As String
    Dim inPosicaoInicial As String
    Dim inQtdadeBytes As String
End Structure
