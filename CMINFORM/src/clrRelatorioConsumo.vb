' Controller for a consumption report filter form that fills the filter fields from lookup dialogs
' and validates them. The form hands its controls to this class through the public properties, and
' the handlers read and write them. Each ButtonClick handler calls funConsultaTabela with a lookup
' code, sometimes first putting a filter in the shared glbCondicaoSQL, glbSQL or glbParametro. The
' chosen value comes back in the shared glbItemSelect, which is copied into the mask, reset, and
' followed by a TAB keystroke. The management unit field controls the warehouse field: while the
' unit is empty, any warehouse code is cleared, and once a unit is validated on Leave, the unit
' field is locked.
Imports SULibrary
Imports SULibrary.modSULIB
Imports [AS].Comum.modXLIB
Imports SUControls
Imports CM.Comum.modCMUG
Imports CM.Comum.modCMGeral
Partial Public Class clrRelatorioConsumo

    Inherits SUControlador

#Region "Variáveis Locais"

    Private locCabecalho As String = ""
    Private locdtInicial As String = ""
    Private locdtFinal As String = ""
    ''' <summary>
    ''' Declared as Short with no initializer, so it starts at zero rather than at an empty string
    ''' like its neighbours.
    ''' </summary>
    Private locqtMeses As Short
    Private locSQL As String = ""
    Private locCdClassificacao As String = "" 'esses campos são do relatório de almoxarifado reduzido
    Private loccdLocalizacao As String = "" 'esses campos são do relatório de almoxarifado reduzido
    Private locMensagem As String = ""
    ''' <summary>
    ''' The only Boolean state field, and it starts True.
    ''' </summary>
    Private glfPrimeiraVez As Boolean = True

#End Region

#Region "Construtor"
    ''' <summary>
    ''' The form is passed to the SUControlador base constructor, which ties this controller to the
    ''' form before any property is set.
    ''' </summary>
    Public Sub New(ByVal parForm As ISUForm)
        'Construtor
        'Chama a rotina herdada do construtor da classe base
        MyBase.New(parForm)
    End Sub

#End Region


#Region "Propriedades"
    ''' <summary>
    ''' Backing fields for controls the form assigns through the properties below. The handlers
    ''' dereference them directly, so the form must set every control a handler touches before that
    ''' handler can run.
    ''' </summary>
    Private _mskcdAlmoxarifado, _mskUnidadeGestora, _mskcdClasseReduzido, _mskcdLocalReduzido, _mskdtInicial, _mskcdMaterial, _mskdtFinal As ISUMask
    Private _lbldsLocal As ISULabel
    Private _optMaterialNumerico, _optSintetico, _optAgrupaMaterial As ISUOptionButton
    Private _chkTipoProduto0, _chkTipoProduto1, _chkTipoProduto2 As ISUCheckBox

    Public Property mskcdAlmoxarifado() As ISUMask
        Get
            Return _mskcdAlmoxarifado
        End Get
        Set(ByVal Value As ISUMask)
            _mskcdAlmoxarifado = Value
        End Set
    End Property

    Public Property mskUnidadeGestora() As ISUMask
        Get
            Return _mskUnidadeGestora
        End Get
        Set(ByVal Value As ISUMask)
            _mskUnidadeGestora = Value
        End Set
    End Property

    Public Property mskcdClasseReduzido() As ISUMask
        Get
            Return _mskcdClasseReduzido
        End Get
        Set(ByVal Value As ISUMask)
            _mskcdClasseReduzido = Value
        End Set
    End Property

    Public Property mskcdLocalReduzido() As ISUMask
        Get
            Return _mskcdLocalReduzido
        End Get
        Set(ByVal Value As ISUMask)
            _mskcdLocalReduzido = Value
        End Set
    End Property

    Public Property mskdtInicial() As ISUMask
        Get
            Return _mskdtInicial
        End Get
        Set(ByVal Value As ISUMask)
            _mskdtInicial = Value
        End Set
    End Property

    Public Property mskcdMaterial() As ISUMask
        Get
            Return _mskcdMaterial
        End Get
        Set(ByVal Value As ISUMask)
            _mskcdMaterial = Value
        End Set
    End Property

    ''' <summary>
    ''' Like several properties below, its backing field is declared just after the property. VB
    ''' allows this because member order inside a class does not matter.
    ''' </summary>
    Public Property sbbButtonBar() As ISUButtonBar
        Get
            Return _sbbButtonBar
        End Get
        Set(ByVal Value As ISUButtonBar)
            _sbbButtonBar = Value
        End Set
    End Property
    Private _sbbButtonBar As ISUButtonBar

    Public Property mskdtFinal() As ISUMask
        Get
            Return _mskdtFinal
        End Get
        Set(ByVal Value As ISUMask)
            _mskdtFinal = Value
        End Set
    End Property

    Public Property lbldsLocal() As ISULabel
        Get
            Return _lbldsLocal
        End Get
        Set(ByVal Value As ISULabel)
            _lbldsLocal = Value
        End Set
    End Property

    Public Property optMaterialNumerico() As ISUOptionButton
        Get
            Return _optMaterialNumerico
        End Get
        Set(ByVal Value As ISUOptionButton)
            _optMaterialNumerico = Value
        End Set
    End Property

    Public Property optAgrupaRequisitante() As ISUOptionButton
        Get
            Return _optAgrupaRequisitante
        End Get
        Set(ByVal Value As ISUOptionButton)
            _optAgrupaRequisitante = Value
        End Set
    End Property
    Private _optAgrupaRequisitante As ISUOptionButton

    Public Property optSintetico() As ISUOptionButton
        Get
            Return _optSintetico
        End Get
        Set(ByVal Value As ISUOptionButton)
            _optSintetico = Value
        End Set
    End Property

    Public Property optMaterialAlfabetico() As ISUOptionButton
        Get
            Return _optMaterialAlfabetico
        End Get
        Set(ByVal Value As ISUOptionButton)
            _optMaterialAlfabetico = Value
        End Set
    End Property
    Private _optMaterialAlfabetico As ISUOptionButton

    Public Property optAgrupaMaterial() As ISUOptionButton
        Get
            Return _optAgrupaMaterial
        End Get
        Set(ByVal Value As ISUOptionButton)
            _optAgrupaMaterial = Value
        End Set
    End Property

    Public Property optAnalitico() As ISUOptionButton
        Get
            Return _optAnalitico
        End Get
        Set(ByVal Value As ISUOptionButton)
            _optAnalitico = Value
        End Set
    End Property
    Private _optAnalitico As ISUOptionButton

    Public Property Frame3D7() As ISUFrame
        Get
            Return _Frame3D7
        End Get
        Set(ByVal Value As ISUFrame)
            _Frame3D7 = Value
        End Set
    End Property
    Private _Frame3D7 As ISUFrame

    Public Property Panel3D1() As ISUPictureBox
        Get
            Return _Panel3D1
        End Get
        Set(ByVal Value As ISUPictureBox)
            _Panel3D1 = Value
        End Set
    End Property
    Private _Panel3D1 As ISUPictureBox

    Public Property Frame3D5() As ISUFrame
        Get
            Return _Frame3D5
        End Get
        Set(ByVal Value As ISUFrame)
            _Frame3D5 = Value
        End Set
    End Property
    Private _Frame3D5 As ISUFrame

    Public Property Frame3D6() As ISUFrame
        Get
            Return _Frame3D6
        End Get
        Set(ByVal Value As ISUFrame)
            _Frame3D6 = Value
        End Set
    End Property
    Private _Frame3D6 As ISUFrame

    Public Property Frame3D8() As ISUFrame
        Get
            Return _Frame3D8
        End Get
        Set(ByVal Value As ISUFrame)
            _Frame3D8 = Value
        End Set
    End Property
    Private _Frame3D8 As ISUFrame

    Public Property Frame3D9() As ISUFrame
        Get
            Return _Frame3D9
        End Get
        Set(ByVal Value As ISUFrame)
            _Frame3D9 = Value
        End Set
    End Property
    Private _Frame3D9 As ISUFrame

    Public Property Frame3D1() As ISUFrame
        Get
            Return _Frame3D1
        End Get
        Set(ByVal Value As ISUFrame)
            _Frame3D1 = Value
        End Set
    End Property
    Private _Frame3D1 As ISUFrame

    Public Property Frame3D10() As ISUFrame
        Get
            Return _Frame3D10
        End Get
        Set(ByVal Value As ISUFrame)
            _Frame3D10 = Value
        End Set
    End Property
    Private _Frame3D10 As ISUFrame

    Public Property chkLote() As ISUCheckBox
        Get
            Return _chkLote
        End Get
        Set(ByVal Value As ISUCheckBox)
            _chkLote = Value
        End Set
    End Property
    Private _chkLote As ISUCheckBox

    Public Property optDescricao0() As ISUOptionButton
        Get
            Return _optDescricao0
        End Get
        Set(ByVal Value As ISUOptionButton)
            _optDescricao0 = Value
        End Set
    End Property
    Private _optDescricao0 As ISUOptionButton

    Public Property optDescricao1() As ISUOptionButton
        Get
            Return _optDescricao1
        End Get
        Set(ByVal Value As ISUOptionButton)
            _optDescricao1 = Value
        End Set
    End Property
    Private _optDescricao1 As ISUOptionButton

    Public Property optTipoRelatorio0() As ISUOptionButton
        Get
            Return _optTipoRelatorio0
        End Get
        Set(ByVal Value As ISUOptionButton)
            _optTipoRelatorio0 = Value
        End Set
    End Property
    Private _optTipoRelatorio0 As ISUOptionButton

    Public Property optTipoRelatorio1() As ISUOptionButton
        Get
            Return _optTipoRelatorio1
        End Get
        Set(ByVal Value As ISUOptionButton)
            _optTipoRelatorio1 = Value
        End Set
    End Property
    Private _optTipoRelatorio1 As ISUOptionButton

    Public Property optTipoRelatorio2() As ISUOptionButton
        Get
            Return _optTipoRelatorio2
        End Get
        Set(ByVal Value As ISUOptionButton)
            _optTipoRelatorio2 = Value
        End Set
    End Property
    Private _optTipoRelatorio2 As ISUOptionButton

    Public Property optTipoValores0() As ISUOptionButton
        Get
            Return _optTipoValores0
        End Get
        Set(ByVal Value As ISUOptionButton)
            _optTipoValores0 = Value
        End Set
    End Property
    Private _optTipoValores0 As ISUOptionButton

    Public Property optTipoValores1() As ISUOptionButton
        Get
            Return _optTipoValores1
        End Get
        Set(ByVal Value As ISUOptionButton)
            _optTipoValores1 = Value
        End Set
    End Property
    Private _optTipoValores1 As ISUOptionButton

    Public Property chkTipoProduto2() As ISUCheckBox
        Get
            Return _chkTipoProduto2
        End Get
        Set(ByVal Value As ISUCheckBox)
            _chkTipoProduto2 = Value
        End Set
    End Property

    Public Property chkTipoProduto0() As ISUCheckBox
        Get
            Return _chkTipoProduto0
        End Get
        Set(ByVal Value As ISUCheckBox)
            _chkTipoProduto0 = Value
        End Set
    End Property

    Public Property chkTipoProduto1() As ISUCheckBox
        Get
            Return _chkTipoProduto1
        End Get
        Set(ByVal Value As ISUCheckBox)
            _chkTipoProduto1 = Value
        End Set
    End Property
    ''' <summary>
    ''' The Get assigns to the property name, which VB returns as the result. Reading or writing it
    ''' goes straight to locCdClassificacao.
    ''' </summary>
    Public Property glbCdClassificacao() As String
        Get
            glbCdClassificacao = locCdClassificacao
        End Get
        Set(ByVal Value As String)
            locCdClassificacao = Value
        End Set
    End Property
    ''' <summary>
    ''' Same pattern as glbCdClassificacao, backed by loccdLocalizacao.
    ''' </summary>
    Public Property glbCdLocalizacao() As String
        Get
            glbCdLocalizacao = loccdLocalizacao
        End Get
        Set(ByVal Value As String)
            loccdLocalizacao = Value
        End Set
    End Property

#End Region

#Region "Métodos Privados"

#End Region

#Region "Métodos Públicos"

    ''' <summary>
    ''' Opens warehouse lookup 16 using the current management unit as its condition, so the unit
    ''' should be filled first.
    ''' </summary>
    Sub mskcdAlmoxarifado_ButtonClick()
        Try

            ' The trimmed unit code is handed to the lookup through the shared glbCondicaoSQL, not
            ' as an argument.
            glbCondicaoSQL = Trim(mskUnidadeGestora.Text)
            funConsultaTabela(16)

            ' An empty selection means the user picked nothing, and the warehouse field is left
            ' unchanged.
            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = glbItemSelect
                ' Reset after use so a later cancelled lookup cannot reuse this value as if it
                ' were a new selection.
                glbItemSelect = VBLibrary.VB6VariantMethods.Null6
                ' Moves focus to the next control as if the user had tabbed out, so that control's
                ' Enter/Leave logic runs after the filled value.
                SendKeys("{TAB}")
            End If
        Catch ex As Exception
            ' Any failure is shown to the user as a translated error message instead of
            ' propagating.
            supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try

    End Sub

    Sub mskcdClasseReduzido_ButtonClick()
        Try

            ' Only the first checked product type picks the classification lookup. For example,
            ' with Consumo and Bens both checked, lookup 6 runs. With nothing checked, no lookup
            ' opens.
            If chkTipoProduto0.Value = 1 Then
                funConsultaTabela(6) 'tipo material de consumo)
            ElseIf chkTipoProduto1.Value = 1 Then
                funConsultaTabela(39) 'tipo bens patrimoniais)
            ElseIf chkTipoProduto2.Value = 1 Then
                funConsultaTabela(40) 'tipo material de obras/serviços)
            End If

            If glbItemSelect <> "" Then
                mskcdClasseReduzido.Text = glbItemSelect
                glbItemSelect = VBLibrary.VB6VariantMethods.Null6
                SendKeys("{TAB}")
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try

    End Sub

    Sub mskcdLocalReduzido_ButtonClick()

        ' The year of the start date is passed through the shared glbParametro, so the start date
        ' must be valid before this button is used.
        glbParametro = (Year(mskdtInicial.FormattedText))

        ' Opens location lookup 53. This handler has no Try, so errors from the date or the lookup
        ' are not caught here.
        funConsultaTabela(53, 2)

        If glbItemSelect <> "" Then
            mskcdLocalReduzido.Text = glbItemSelect
            glbItemSelect = VBLibrary.VB6VariantMethods.Null6
            SendKeys("{TAB}")
        End If

    End Sub

    Sub mskcdMaterial_ButtonClick()
        Dim lcCondicao As String = ""
        Try

            ' If no product type is checked, it defaults to material de consumo. This keeps the OR
            ' list below from being empty and the WHERE clause from becoming "WHERE ()".
            If chkTipoProduto0.Value = 0 And chkTipoProduto1.Value = 0 And chkTipoProduto2.Value = 0 Then
                chkTipoProduto0.Value = 1
                chkTipoProduto1.Value = 0
                chkTipoProduto2.Value = 0
            End If

            ' The nested iif labels tpMaterial 1 and 2. Any other value falls through to 'Obras e
            ' Serviços'.
            glbSQL = ("SELECT iif (tpMaterial = 1, 'Material de Consumo', ")
            glbSQL = glbSQL & (" iif (tpMaterial = 2, 'Bens Patrimoniais', ")
            glbSQL = glbSQL & (" 'Obras e Serviços')) as Tipo, ")
            glbSQL = glbSQL & (" cdMaterial, daMaterial FROM Produto ")
            glbSQL = glbSQL & (" WHERE (")

            ' Builds an OR list with one term per checked type. For example, boxes 0 and 2 give "
            ' tpMaterial = 1  OR  tpMaterial = 3 ".
            lcCondicao = ""
            If chkTipoProduto0.Value = 1 Then
                If lcCondicao <> "" Then
                    lcCondicao = lcCondicao & " OR "
                End If
                lcCondicao = lcCondicao & " tpMaterial = 1 "
            End If
            If chkTipoProduto1.Value = 1 Then
                If lcCondicao <> "" Then
                    lcCondicao = lcCondicao & " OR "
                End If
                lcCondicao = lcCondicao & " tpMaterial = 2 "
            End If
            If chkTipoProduto2.Value = 1 Then
                If lcCondicao <> "" Then
                    lcCondicao = lcCondicao & " OR "
                End If
                lcCondicao = lcCondicao & " tpMaterial = 3 "
            End If

            ' A filled class code is ANDed with the parenthesised type list, for example "(
            ' tpMaterial = 1 ) AND cdClasseReduzido = 12". A non-numeric class makes CLng throw,
            ' and the Catch below reports it.
            If mskcdClasseReduzido.Text <> "" AndAlso lcCondicao <> "" Then
                lcCondicao = "(" & lcCondicao & ") AND cdClasseReduzido = " & CLng(mskcdClasseReduzido.Text)
            End If

            ' Closes the parenthesis opened after WHERE, so the class filter stays inside the same
            ' group as the type list.
            glbSQL = glbSQL & lcCondicao & ")"
            ' The text "daMaterial @" is left for lookup 44, which receives the whole query
            ' through the shared glbSQL. Results are ordered by type and then by description.
            glbSQL = glbSQL & (" AND daMaterial @ ORDER BY tpMaterial, daMaterial")

            funConsultaTabela(44)

            If glbItemSelect <> "" Then
                mskcdMaterial.Text = glbItemSelect
                glbItemSelect = VBLibrary.VB6VariantMethods.Null6
                SendKeys("{TAB}")
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Opens management unit lookup 78 after first clearing a warehouse that no longer matches an
    ''' empty unit.
    ''' </summary>
    Sub mskUnidadeGestora_ButtonClick()
        Try
            ' Uses And, so both sides are always evaluated. A warehouse code with no unit is
            ' cleared and made editable again, because the warehouse lookup is filtered by unit.
            If mskcdAlmoxarifado.Text <> "" And String.IsNullOrEmpty(mskUnidadeGestora.Text) Then
                mskcdAlmoxarifado.Clear()
                mskcdAlmoxarifado.Enabled = True
            End If

            ' The condition starts with OR, so it adds units whose code is above 9990 to the units
            ' lookup 78 would otherwise list.
            glbCondicaoSQL = "OR UG.cdUnidadeGestora > 9990"
            funConsultaTabela(78)

            ' Unlike the other lookups, this one checks for Null rather than an empty string
            ' before copying the selection.
            If Not IsNull(glbItemSelect) Then
                mskUnidadeGestora.Text = glbItemSelect
                glbItemSelect = VBLibrary.VB6VariantMethods.Null6
                SendKeys("{TAB}")
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same warehouse clearing whenever focus enters the unit field, including when
    ''' SendKeys tabs into it.
    ''' </summary>
    Sub mskUnidadeGestora_Enter()
        Try
            If mskcdAlmoxarifado.Text <> "" And String.IsNullOrEmpty(mskUnidadeGestora.Text) Then
                mskcdAlmoxarifado.Clear()
                mskcdAlmoxarifado.Enabled = True
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the unit on exit, checks the current user's permission for it, shows its
    ''' description, then locks the field.
    ''' </summary>
    Sub mskUnidadeGestora_Leave()

        Try
            ' If the generic field validation fails, the field is left as it is and none of the
            ' checks below run.
            If Not supValidaCampo(mskUnidadeGestora) Then Exit Sub

            ' An empty unit skips the permission check, so the field stays enabled and can be left
            ' blank.
            If mskUnidadeGestora.Text <> "" Then

                'Carrega requisitante
                If Not fugValidaPermissaoUG(CInt(glbCdUsuario), CInt(Trim(mskUnidadeGestora.Text))) Then
                    ' When permission is refused, focus goes back to the unit field and it is not
                    ' locked, so the user must enter another unit.
                    supVoltaCampo(mskUnidadeGestora)
                    Exit Sub
                End If

                ' The description is fetched by numeric code, and the field is then disabled, so
                ' the validated unit cannot be changed by typing.
                mskUnidadeGestora.Description = FunRetornaDsUnidadeGestora(CInt(mskUnidadeGestora.Text))
                mskUnidadeGestora.Enabled = False
            End If

        Catch ex As Exception
            ' Conversion errors, such as a non-numeric unit code in CInt, end up here as a
            ' translated message.
            supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try

    End Sub

#End Region

End Class
