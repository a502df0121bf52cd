' Declares the members the controller shares across its partial parts: screen controls that raise
' events, two tab page slots, integer codes for actions and grid columns, and a structure holding
' one row of file data.
Imports CM.Comum
Imports VBLibrary
Imports VBLibrary.Comum
Imports Torravo.Comum
Imports VBLibrary.Events
Imports System.Xml.XPath
Imports System.Security.Permissions
Imports SULibrary.Base.Constante
Imports SULibrary
Imports SULibrary.Base
Imports SUControls
Imports SULibrary.Base.Logger
Imports System.Runtime.InteropServices

Partial Public Class clrGerenciaNFE
    Inherits SUControlador

#Region "EVENTOS PROPRIEDADES"
    ''' <summary>
    ''' WithEvents lets Handles clauses in this class bind to these controls; assigning a new
    ''' instance moves the handlers to it, and assigning Nothing leaves them unbound.
    ''' </summary>
    Public WithEvents btnCancelarDescarte As ISUCommandButton
    Public WithEvents btnCancelarProcessamento As ISUCommandButton
    Public WithEvents btnGravar As ISUCommandButton
    Public WithEvents lblADataRecebimentoArquivo As ISULabel
    Public WithEvents txtSaida As ISUTextBox
    Public WithEvents Label14 As ISULabel
    Public WithEvents Label11 As ISULabel
    Public WithEvents Label10 As ISULabel
    Public WithEvents Label12 As ISULabel
    Public WithEvents optTpDocumento1 As ISUOptionButton
    ''' <summary>
    ''' The setter stores the value with no check, so the getter returns Nothing until a page is
    ''' assigned.
    ''' </summary>
    Public Property SSTabNota_TabPage0() As ISUControl
        Set(ByVal value As ISUControl)
            Me._SSTabNota_TabPage0 = value
        End Set
        Get
            Return Me._SSTabNota_TabPage0
        End Get
    End Property
    Public Property SSTabNota_TabPage1() As ISUControl
        Set(ByVal value As ISUControl)
            Me._SSTabNota_TabPage1 = value
        End Set
        Get
            Return Me._SSTabNota_TabPage1
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Explicit values fix each action's integer, so reordering or adding members never shifts
    ''' existing codes.
    ''' </summary>
    Friend Enum enumAcao As Integer
        importar = 0
        exportar = 1
        descartar = 2
        excluir = 3
        apagarCriticaRazaoSocial = 4
    End Enum

    ''' <summary>
    ''' Numbering starts at 1, so column 0 has no name here; flCheckBox is 1 and
    ''' dtRecebimentoArquivo is 17, matching each member's position in the list.
    ''' </summary>
    Friend Enum enumColunasGrid As Integer
        flCheckBox = 1
        tpNFeNFSe = 2
        nmArquio = 3
        nrNfeNfse = 4
        nmEmitentePrestador = 5
        dtEmissao = 6
        nrNotaFiscal = 7
        nrSerie = 8
        nrProtocoloAutorizacao = 9
        vlValorTotalProdutos = 10
        dtImportacao = 11
        nmUsuarioImportacao = 12
        dtDescarte = 13
        nmUsuarioDescarte = 14
        dtProcessamento = 15
        nmUsuarioProcessamento = 16
        dtRecebimentoArquivo = 17
    End Enum

    Friend Structure typNotaFiscal
        ''' <summary>
        ''' VariantBool makes interop marshal this field as a 16-bit VARIANT_BOOL, where True is -1
        ''' rather than 1.
        ''' </summary>
        <MarshalAs(UnmanagedType.VariantBool)> Public flCheckado As Boolean
        Public nrPkidNfeNfse As Integer
        Public nrNfeNfse As String
        Public dsNomeArquivo As String
        Public nrNotaFiscal As String
        Public dsTipoNfeNfse As String
        Public cdTipoNfeNfse As Short
        Public nrCpfCnpjEmitentePrestador As String
        Public nmEmitentePrestador As String
        ''' <summary>
        ''' Dates and the total are kept as strings, so no parsing or format check happens when a
        ''' row is filled.
        ''' </summary>
        Public dtEmissao As String
        Public nrSerie As String
        Public vlValorTotalProdutos As String
        Public nrProtoculoAutorizacao As String
        Public dsSituacao As String
        ''' <summary>
        ''' Global is needed because, inside namespace Torravo.CM, a bare CM would bind to
        ''' Torravo.CM instead of the root CM.Comum.
        ''' </summary>
        Public cdSituacao As Global.CM.Comum.enumSituacaoArquivoNF
        Public dtImportacao As String
        Public nmUsuarioImportacao As String
        Public dtDescarte As String
        Public nmUsuarioDescarte As String
        Public dtProcessamento As String
        Public nmUsuarioProcessamento As String
        Public dtRecebimentoArquivo As String
    End Structure

End Class
