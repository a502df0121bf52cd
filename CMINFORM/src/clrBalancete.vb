' Holds the state for a screen controller that prints a material stock balance report, with
' opening balance, entries, exits and current balance columns. The constructor passes the form to
' the SUControlador base. The fields then hold the screen's masks, option buttons and check boxes,
' the recordsets, the running quantity and value totals, the balance arrays and the fixed header
' lines.
Imports [AS].Comum
Imports CM.Comum
Imports SULibrary
Imports VBLibrary
Imports SUControls

Partial Public Class clrBalancete
   Inherits SUControlador

	''' <summary>
	''' Hands the form to the base constructor and does nothing else, so every field below keeps its
	''' declared initial value until other code assigns it.
	''' </summary>
	Public Sub New(parForm As SUControls.ISUForm)
		MyBase.New(parForm)
	End Sub
	''' <summary>
	''' Only this container is created up front; the two recordsets below start as Nothing until
	''' assigned.
	''' </summary>
	Private snpMaterial As New clsContainer
	Private snpAlmoxarifado As VBLibrary.DAORecordset
	Private snpClassificacao As VBLibrary.DAORecordset

	''' <summary>
	''' WithEvents lets this class handle the control's events through Handles clauses. Each of
	''' these fields is Nothing until a control is assigned, so no handler runs before then.
	''' </summary>
	Public WithEvents mskDataReferencia As SUControls.ISUMask
	Public WithEvents mskAnoReferencia As SUControls.ISUMask
	Public WithEvents mskcdAlmoxarifado As SUControls.ISUMask
	Public WithEvents mskcdClasseReduzido As SUControls.ISUMask
	Public WithEvents mskcdMaterial As SUControls.ISUMask

	Public WithEvents optAlmoxarifadoNumerico As SUControls.ISUOptionButton
	Public WithEvents optAlmoxarifadoAlfabetico As SUControls.ISUOptionButton
	Public WithEvents optMaterialAlfabetico As SUControls.ISUOptionButton
	Public WithEvents optMaterialNumerico As SUControls.ISUOptionButton
	Public WithEvents optListaTotal As SUControls.ISUOptionButton
	Public WithEvents optListaMaterial As SUControls.ISUOptionButton
	Public WithEvents optSintetico As SUControls.ISUOptionButton
	Public WithEvents optAnalitico As SUControls.ISUOptionButton
	Public WithEvents chkexibir_total_08_casas_decimais As SUControls.ISUCheckBox
	Public WithEvents chkClassificacao As SUControls.ISUCheckBox
	Public WithEvents chkListarTodosNiveis As SUControls.ISUCheckBox

	''' <summary>
	''' Booleans start as False and the strings below start as empty rather than Nothing, so they
	''' can be concatenated or compared without null checks.
	''' </summary>
	Private locPrimeiraVez As Boolean
	Private locLike As Boolean
	Private locClassificacao As String = ""
	Private locCdClassificacao As String = ""
	Private locMesAno As String = ""
	Private locData As Object
	Private locIndice As Integer
	Private locQuebraClasse As String = ""
	Private locLinha As String = ""
	''' <summary>
	''' In VB the 6 is the upper bound, so each of these arrays has seven Decimal slots, indexes 0
	''' to 6, all starting at zero.
	''' </summary>
	Private locqtde(6) As Decimal
	Private locValor(6) As Decimal


	Public WithEvents mskCdUnidadeGestora As SUControls.ISUMask
	Public WithEvents sbbButtonBar As SUControls.ISUButtonBar
	Public WithEvents mskdtMovimento As SUControls.ISUMask
	Public WithEvents txtTipo As SUControls.ISUMask
	Public WithEvents locdtInicio As SUControls.ISUMask
	Public WithEvents locdtFim As SUControls.ISUMask
	Public WithEvents chkListarMatSemSaldo As SUControls.ISUCheckBox
	Public WithEvents lbldsAlmoxarifado As SUControls.ISULabel
	Public WithEvents lbldsClassificacao As SUControls.ISULabel
	Public WithEvents lbldaMaterial As SUControls.ISULabel

	Public WithEvents chkListarValores As SUControls.ISUCheckBox
	Public WithEvents chkAlmoxarifado As SUControls.ISUCheckBox

	Private impValor As String = ""
	Private locSaldoDiferenca As Decimal
	Private locValorDiferenca As Decimal
	Private locSaldoAtual As Decimal
	Private locSaldoSemMovimento As Decimal
	Private locSaldoSemMovimentoAlmox As Decimal
	''' <summary>
	''' These arrays are declared without bounds and stay Nothing until ReDim sizes them.
	''' </summary>
	Private locSaldo() As typSaldos
	Private locSaldoClasse() As typSaldos
	Private locTotalporClasse() As typSaldos
	Private ArrayWork() As typSaldos
	Private locImprimindoClassificacao As Boolean
	Private locClassesImpressas() As String
	Public WithEvents panOrdem As SUControls.ISUPictureBox
	Public WithEvents optDescricaoMaterial0 As SUControls.ISUOptionButton
	Public WithEvents optDescricaoMaterial1 As SUControls.ISUOptionButton
	''' <summary>
	''' Auto-implemented property whose value starts at 0.
	''' </summary>
	Public Property panOrdemTop As Integer

   ''' <summary>
   ''' The header lines are fixed-width text, and their spacing sets the column positions on the
   ''' printed page. Changing a gap moves every column to its right.
   ''' </summary>
   Private Const locLinhaTitulo As String = "  Material  Descricao                                                                                            Unidade"

   ''' <summary>
   ''' Differs from locLinhaSaldoSintetico only by one space in the gap before SAIDAS, which shifts
   ''' the last two titles.
   ''' </summary>
   Private Const locLinhaSaldoSintetico2 As String = _
      "            SALDO ANTERIOR                           ENTRADAS                          SAIDAS                              SALDO ATUAL"

   Private Const locLinhaSaldoSintetico As String = _
      "            SALDO ANTERIOR                           ENTRADAS                           SAIDAS                              SALDO ATUAL"
   Private Const locLinhaSaldoSPeriodo1 As String = _
      "  SALDO ANTERIOR        ENTRADAS  ENTRADAS EXTRA         CONSUMO  TRANSFERENCIAS         ACERTOS                          SALDO ATUAL"
   Private Const locLinhaSaldoSPeriodo2 As String = _
      "  SALDO ANTERIOR        ENTRADAS  ENTRADAS EXTRA         CONSUMO  TRANSFERENCIAS         ACERTOS                          SALDO ATUAL"

	Private Const locLinhaSaldoAnalitico As String = _
      "            SALDO ANTERIOR                           ENTRADAS                           SAIDAS                              SALDO ATUAL"

	''' <summary>
	''' Header for one line per movement: date, operation, document number, requisition or supplier,
	''' quantity, unit cost, operation value and running balance.
	''' </summary>
	Private Const locLinhaMaterial As String = _
      "        DATA   OPERACAO       N.DOCTO         REQUIS/FORNECEDOR             QUANTIDADE CUSTO UNITÁRIO   VALOR OPERAÇÃO            SALDO"
   ''' <summary>
   ''' Its four balance titles start far to the right of the other summary headers.
   ''' </summary>
   Private Const locLinhaSaldoSinteticoClassTodosNiveis As String = _
      "                                                              SALDO ANTERIOR          ENTRADAS            SAIDAS       SALDO ATUAL"

End Class
