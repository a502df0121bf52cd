' Stands in for the controls SULibrary.WebApi gives a screen controller on the web, where there is
' no window (Windows Forms can't start on a server without a display): each ISU* property or field
' of the controller gets one of these, named after it, holding the value the call carries (text
' for a mask or label, True/False for an option button (the screen's option buttons are one
' group: one set True unchecks the others), or an object setting its properties by
' name: {"Text": "...", "Caption": "...", "Columns": 3}) and answering its state after the event.
' A grid answers its rows' cells as its Fetch handler gives them, for columns 1 to Columns.
Imports System.Reflection
Imports Newtonsoft.Json.Linq
Imports SUControls

Namespace Global.SULibrary.WebApi.ApiGeneration

    ''' <summary>What every web control holds (ISUControl).</summary>
    Public MustInherit Class ControleWeb
        Implements ISUControl

        Public Overridable Property Text As String = "" Implements ISUControl.Text
        Public Property Enabled As Boolean = True Implements ISUControl.Enabled
        Public Property Visible As Boolean = True Implements ISUControl.Visible
        Public Property Tag As Object Implements ISUControl.Tag
        Public Property Name As String = "" Implements ISUControl.Name

        ''' <summary>Takes the call's value: an object sets the properties it names, anything else is the control's value.</summary>
        Public Sub DefineValor(parValor As JToken)
            Dim locObjeto As JObject = TryCast(parValor, JObject)
            If locObjeto Is Nothing Then
                DefineValorSimples(parValor)
                Exit Sub
            End If
            For Each locPar As JProperty In locObjeto.Properties()
                Dim locPropriedade As PropertyInfo = Me.GetType().GetProperties().FirstOrDefault(
                    Function(p) String.Equals(p.Name, locPar.Name, StringComparison.OrdinalIgnoreCase) AndAlso p.CanWrite AndAlso p.GetIndexParameters().Length = 0)
                If locPropriedade IsNot Nothing Then locPropriedade.SetValue(Me, locPar.Value.ToObject(locPropriedade.PropertyType))
            Next
        End Sub

        Protected Overridable Sub DefineValorSimples(parValor As JToken)
            Text = parValor.ToObject(Of String)()
        End Sub

        ''' <summary>The control's state as the call answers it.</summary>
        Public MustOverride Function Estado() As Object

    End Class

    Public Class MascaraWeb
        Inherits ControleWeb
        Implements ISUMask

        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                MyBase.Text = If(value, "")
            End Set
        End Property

        ''' <summary>The text as the client shows it, formatted by the mask it typed in.</summary>
        Public ReadOnly Property FormattedText As String Implements ISUMask.FormattedText
            Get
                Return Text
            End Get
        End Property

        Public Property Description As String = "" Implements ISUMask.Description
        Public Property Mask As String = "" Implements ISUMask.Mask
        Public Property MaxLength As Integer Implements ISUMask.MaxLength
        Public Property Caption As String = "" Implements ISUMask.Caption
        Public Property HelpButton As Boolean Implements ISUMask.HelpButton
        Public Property DataType As SUMaskDataType Implements ISUMask.DataType
        Public Property Alignment As SUMaskAlignment Implements ISUMask.Alignment

        Public Sub Clear() Implements ISUMask.Clear
            Text = ""
        End Sub

        Public Overrides Function Estado() As Object
            Return New With {Text, Description, Enabled, Visible}
        End Function
    End Class

    Public Class OpcaoWeb
        Inherits ControleWeb
        Implements ISUOptionButton

        Public Event Click As EventHandler Implements ISUOptionButton.Click

        Private glfValor As Boolean

        ''' <summary>The option buttons of the screen, one group (the desktop groups them by their frame, which the web does not know).</summary>
        Friend Property Grupo As IEnumerable(Of OpcaoWeb)

        ''' <summary>True unchecks the other option buttons of the group, as a click does.</summary>
        Public Property Value As Boolean Implements ISUOptionButton.Value
            Get
                Return glfValor
            End Get
            Set(value As Boolean)
                glfValor = value
                If value AndAlso Grupo IsNot Nothing Then
                    For Each locOutra As OpcaoWeb In Grupo.Where(Function(o) o IsNot Me)
                        locOutra.glfValor = False
                    Next
                End If
            End Set
        End Property

        Public Property Checked As Boolean Implements ISUOptionButton.Checked
            Get
                Return Value
            End Get
            Set(value As Boolean)
                Me.Value = value
            End Set
        End Property

        Protected Overrides Sub DefineValorSimples(parValor As JToken)
            Value = parValor.ToObject(Of Boolean)()
        End Sub

        Public Overrides Function Estado() As Object
            Return New With {Value, Enabled, Visible}
        End Function
    End Class

    Public Class RotuloWeb
        Inherits ControleWeb
        Implements ISULabel

        Public Property Caption As String Implements ISULabel.Caption
            Get
                Return Text
            End Get
            Set(value As String)
                Text = If(value, "")
            End Set
        End Property

        Public Overrides Function Estado() As Object
            Return New With {Caption, Visible}
        End Function
    End Class

    ''' <summary>A button bar: its buttons are the ones the controller names (Buttons.Item("Grava")).</summary>
    Public Class BarraBotoesWeb
        Inherits ControleWeb
        Implements ISUButtonBar, ISUButtonBarButtons

        Private ReadOnly glfBotoes As New Dictionary(Of String, BotaoWeb)(StringComparer.OrdinalIgnoreCase)

        Public ReadOnly Property Buttons As ISUButtonBarButtons Implements ISUButtonBar.Buttons
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Item(key As String) As ISUButtonBarButton Implements ISUButtonBarButtons.Item
            Get
                Dim locBotao As BotaoWeb = Nothing
                If Not glfBotoes.TryGetValue(key, locBotao) Then
                    locBotao = New BotaoWeb()
                    glfBotoes.Add(key, locBotao)
                End If
                Return locBotao
            End Get
        End Property

        ''' <summary>The menu entry the screen was opened from: on the web, none.</summary>
        Public ReadOnly Property Menu As SUMenu Implements ISUButtonBar.Menu
            Get
                Return Nothing
            End Get
        End Property

        Public Overrides Function Estado() As Object
            Return New With {.Buttons = glfBotoes.ToDictionary(Function(b) b.Key, Function(b) New With {b.Value.Enabled, b.Value.Visible})}
        End Function

        Private Class BotaoWeb
            Implements ISUButtonBarButton
            Public Property Enabled As Boolean = True Implements ISUButtonBarButton.Enabled
            Public Property Visible As Boolean = True Implements ISUButtonBarButton.Visible
            Public Property Tag As Object Implements ISUButtonBarButton.Tag
        End Class
    End Class

    Public Class GradeWeb
        Inherits ControleWeb
        Implements ISUGrid

        Public Event Fetch(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String) Implements ISUGrid.Fetch
        Public Event CellValidate(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String, ByRef Cancel As Boolean) Implements ISUGrid.CellValidate
        Public Event RowChange As EventHandler Implements ISUGrid.RowChange
        Public Event RowInfo(Row As Integer) Implements ISUGrid.RowInfo
        Public Event ClickOnPoint(Row As Integer, Col As Short, Button As Short, ByRef Cancel As Boolean) Implements ISUGrid.ClickOnPoint
        Public Event FetchToolTip(Row As Integer, Col As Short, ColumnText As String, ByRef Value As String) Implements ISUGrid.FetchToolTip
        Public Event FetchUnBound(ByRef Row As Integer, ByRef Col As Short, ByRef Bookmark As Object, ByRef Value As String) Implements ISUGrid.FetchUnBound
        Public Event KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Implements ISUGrid.KeyDown

        Private ReadOnly glfTextos As New Dictionary(Of Tuple(Of Integer, Integer), String)
        Private ReadOnly glfColunas As New Dictionary(Of Integer, SUGridColumn)

        Public Property Rows As Integer Implements ISUGrid.Rows
        Public Property RowIndex As Integer Implements ISUGrid.RowIndex
        Public Property ColumnIndex As Integer Implements ISUGrid.ColumnIndex
        Public Property Editable As Boolean Implements ISUGrid.Editable
        Public Property Columns As Integer Implements ISUGrid.Columns
        Public Property Recordset As VBLibrary.DAORecordset Implements ISUGrid.Recordset
        Public Property Header As String = "" Implements ISUGrid.Header

        ''' <summary>The text of a cell of the current row: what was written there, else what Fetch gives.</summary>
        Public Property ColumnText(Col As Integer) As String Implements ISUGrid.ColumnText
            Get
                Dim locTexto As String = Nothing
                If glfTextos.TryGetValue(Tuple.Create(RowIndex, Col), locTexto) Then Return locTexto
                Return Celula(RowIndex, Col)
            End Get
            Set(value As String)
                glfTextos(Tuple.Create(RowIndex, Col)) = If(value, "")
            End Set
        End Property

        Public ReadOnly Property Column(Col As Integer) As SUGridColumn Implements ISUGrid.Column
            Get
                If Not glfColunas.ContainsKey(Col) Then glfColunas(Col) = New SUGridColumn()
                Return glfColunas(Col)
            End Get
        End Property

        Public Property ColumnVisible(Col As Integer) As Boolean Implements ISUGrid.ColumnVisible
            Get
                Return Column(Col).Visible
            End Get
            Set(value As Boolean)
                Column(Col).Visible = value
            End Set
        End Property

        Public Property ColumnStyle(Col As Integer) As SUGridStyle Implements ISUGrid.ColumnStyle
            Get
                Return SUGridStyle.gsDefault
            End Get
            Set(value As SUGridStyle)
            End Set
        End Property

        Public Property ColumnOrder(Col As Integer) As Integer Implements ISUGrid.ColumnOrder
            Get
                Return Col
            End Get
            Set(value As Integer)
            End Set
        End Property

        ''' <summary>The cells are fetched when the call answers; a refresh drops what was written in them.</summary>
        Public Sub Refresh(Optional Row As Integer = 0) Implements ISUGrid.Refresh
            If Row = 0 Then glfTextos.Clear() Else glfTextos.Keys.Where(Function(k) k.Item1 = Row).ToList().ForEach(Sub(k) glfTextos.Remove(k))
        End Sub

        Public WriteOnly Property RefreshColumn As Integer Implements ISUGrid.RefreshColumn
            Set(value As Integer)
            End Set
        End Property

        Public Sub Clear() Implements ISUGrid.Clear
            glfTextos.Clear()
            Rows = 0
        End Sub

        Private Function Celula(parLinha As Integer, parColuna As Integer) As String
            Dim locLinha As Integer = parLinha
            Dim locColuna As Short = CShort(parColuna)
            Dim locValor As String = ""
            RaiseEvent Fetch(locLinha, locColuna, locValor)
            Dim locMarcador As Object = parLinha
            RaiseEvent FetchUnBound(locLinha, locColuna, locMarcador, locValor)
            Return If(locValor, "")
        End Function

        Public Overrides Function Estado() As Object
            Dim locLinhas As New List(Of List(Of String))
            Dim locAtual As Integer = RowIndex
            For locLinha As Integer = 1 To Rows
                RowIndex = locLinha
                locLinhas.Add(Enumerable.Range(1, Math.Max(0, Columns)).Select(Function(c) ColumnText(c)).ToList())
            Next
            RowIndex = locAtual
            Return New With {Rows, RowIndex, Enabled, Visible, .Cells = locLinhas}
        End Function
    End Class

End Namespace
