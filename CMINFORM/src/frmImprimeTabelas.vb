' Prints tables through a thin view that forwards each UI event to a clrImprimeTabelas controller,
' which does the actual work. The controller is created on first access through the Controlador
' property and receives references to the form's controls, so both work on the same control
' instances. AtualizaHelp picks a help context for a table index and then refreshes help through
' funMudaHelp.
Imports SUControls
Imports SULibrary
Imports CM.Comum
Imports [AS].Comum

Partial Friend Class frmImprimeTabelas
    Inherits SUForm
    Implements ISUFormControlado(Of clrImprimeTabelas)

#Region " Atributos "

    'Controlador Acoplado a esta Forma
    Private glfControlador As clrImprimeTabelas

#End Region

#Region " Comportamento do Controlador "

    ''' <summary>
    ''' Builds the controller only once and caches it in glfControlador, so every handler works
    ''' against the same controller and its state.
    ''' </summary>
    Public ReadOnly Property Controlador() As clrImprimeTabelas Implements ISUFormControlado(Of clrImprimeTabelas).Controlador
        Get
            'Cria e monta a associação entre Forma e Controlador
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrImprimeTabelas Implements ISUFormControlado(Of clrImprimeTabelas).CriaAssociaControlador
        ' Passes the form itself plus each control the controller uses; a control not listed here
        ' stays out of the controller's reach.
        Return New clrImprimeTabelas(Me) With _
        {
            .cmbTabelas = Me.cmbTabelas,
            .sbbButtonBar = Me.sbbButtonBar,
            .mskDtAno = Me.mskDtAno,
            .picAno = Me.picAno,
            .chkClassificacao0 = Me.chkClassificacao0,
            .chkClassificacao1 = Me.chkClassificacao1,
            .Label1 = Me.Label1
        }
    End Function

#End Region

#Region " Comportamento da Interface de Usuários "

    ''' <summary>
    ''' Each handler just delegates, going through Controlador so the controller exists before the
    ''' first event is handled.
    ''' </summary>
    Private Sub cmbTabelas_Click() Handles cmbTabelas.Click
        Controlador.cmbTabelas_Click()
    End Sub

    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Controlador.sbbButtonBar_Imprime()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    Private Sub Form_Load()
        Controlador.Form_Load()
    End Sub

    Private Sub Form_Paint()
        Controlador.Form_Paint()
    End Sub

#Region " Contexto de Ajud "
    ''' <summary>
    ''' Indexes 0 through 16 each set their own HelpContextID; any other value leaves the current
    ''' one unchanged. For example, 3 sets 401020100.
    ''' </summary>
    Private Sub AtualizaHelp(ByVal pFuncao As Integer)
        Select Case pFuncao

            Case 0 ' Consulta 
                Me.HelpContextID = 401010000

            Case 1 ' Restaurado 
                Me.HelpContextID = 401094000

            Case 2 ' Servidores 
                Me.HelpContextID = 401080000

            Case 3 ' Cargos 
                Me.HelpContextID = 401020100

            Case 4 ' Funções 
                Me.HelpContextID = 401040000

            Case 5 ' Padrões 
                Me.HelpContextID = 401030000

            Case 6 ' Suspensos 
                Me.HelpContextID = 401095000

            Case 7 ' Adidos 
                Me.HelpContextID = 401096000

            Case 8 ' Planos 
                Me.HelpContextID = 401060000

            Case 9 ' Pareceristas 
                Me.HelpContextID = 401093000

            Case 10 ' Níveis 
                Me.HelpContextID = 401091000

            Case 11 ' Renda 
                Me.HelpContextID = 401070000

            Case 12 ' Patrimônios 
                Me.HelpContextID = 401097000

            Case 13 ' Dependentes 
                Me.HelpContextID = 401092000

            Case 14 ' Atualização Automática de Salário 
                Me.HelpContextID = 401050000

            Case 15 ' Cargos / Salários 
                Me.HelpContextID = 401020300

            Case 16 ' Funções / Cargos 
                Me.HelpContextID = 401020200

        End Select

        ' Runs after the Select so funMudaHelp sees the form's updated HelpContextID.
        Call funMudaHelp(Me)

    End Sub
#End Region

#End Region

End Class
