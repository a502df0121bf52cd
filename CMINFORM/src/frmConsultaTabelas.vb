' Connects a table-lookup form to a clrConsultaTabelas controller. Each event handler here
' forwards to the matching controller method, so the form itself holds only layout logic. The
' controller is created lazily on first access to Controlador and gets references to the form's
' controls, which it then works on directly. On paint, control positions are set before the
' controller's own paint step, and the help context is read from the controller afterwards.
Imports SULibrary
Imports SUControls

Friend Class frmConsultaTabelas

    Implements ISUFormControlado(Of clrConsultaTabelas)

    ''' <summary>
    ''' Backing field for Controlador; it stays Nothing until the first property access creates the
    ''' controller.
    ''' </summary>
    Dim glfControlador As clrConsultaTabelas

    ReadOnly Property Controlador _
                        As clrConsultaTabelas Implements ISUFormControlado(Of clrConsultaTabelas).Controlador
        Get

            ' Whichever handler fires first builds the controller, and later calls reuse that same
            ' instance.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If

            Return glfControlador

        End Get
    End Property

    Function CriaAssociaControlador() As clrConsultaTabelas Implements ISUFormControlado(Of clrConsultaTabelas).CriaAssociaControlador
        ' Passes the form plus each control the controller works on; a control not listed here is
        ' not assigned by this initializer.
        Return New clrConsultaTabelas(Me) With
           {
               .cmbTabelas = Me.cmbTabelas,
               .trgConsulta = Me.trgConsulta,
               .mskUnidadeGestora = Me.mskUnidadeGestora,
               .sbbButtonBar = Me.sbbButtonBar,
               .mskDtAno = Me.mskDtAno,
               .picAno = Me.picAno,
               .picUnidadeGestora = Me.picUnidadeGestora,
               .lblClassificar = Me.lblClassificar,
               .PicPercentual = Me.PicPercentual,
               .lbltabela = Me.lbltabela,
               .chkClassificacao0 = Me.chkClassificacao0,
               .chkClassificacao1 = Me.chkClassificacao1
           }
    End Function

#Region "Handles CMInform form"

    Private Sub cmbTabelas_DropDown() Handles cmbTabelas.DropDown
        Controlador.cmbTabelas_DropDown()
    End Sub


    Private Sub cmbTabelas_Enter() Handles cmbTabelas.Enter
        Controlador.cmbTabelas_Enter()
    End Sub


    Private Sub cmbTabelas_Leave() Handles cmbTabelas.Leave
        Controlador.cmbTabelas_Leave()
    End Sub


    Private Sub mskUnidadeGestora_ButtonClick() Handles mskUnidadeGestora.ButtonClick
        Controlador.mskUnidadeGestora_ButtonClick()
    End Sub


    Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave
        Controlador.mskUnidadeGestora_Leave()
    End Sub

    Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta
        Controlador.sbbButtonBar_Consulta()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub


#End Region

#Region "Handles base form"

    Private Sub Form_Load() Handles Me.Load
        Controlador.Form_Load()
    End Sub

    Private Sub Form_Paint() Handles Me.Paint

        If Controlador.locPrimeiraVez Then

            ' Tag 0 places the controls lower. Any other Tag moves them up by 540 and makes the
            ' grid 540 taller, so the grid's bottom edge stays at 8595 in both cases (1605+6990 =
            ' 1065+7530).
            If Me.Tag = 0 Then
                picAno.Top = 1215
                lblClassificar.Top = 1275
                PicPercentual.Top = 1275
                lbltabela.Top = 1275
                cmbTabelas.Top = 1215
                trgConsulta.Top = 1605
                trgConsulta.Height = 6990
            Else
                picAno.Top = 675
                lblClassificar.Top = 705
                PicPercentual.Top = 705
                lbltabela.Top = 705
                cmbTabelas.Top = 645
                trgConsulta.Top = 1065
                trgConsulta.Height = 7530
            End If

        End If

        Controlador.Form_Paint()
        Me.HelpContextID = Controlador.formHelpContextID

    End Sub

#End Region

#Region "Handles trgConsulta"

    Private Sub trgConsulta_Leave() Handles trgConsulta.Leave
        Controlador.trgConsulta_Leave()
    End Sub


    ''' <summary>
    ''' The arguments are ByRef so the controller can fill Value for the requested row and column of
    ''' the unbound grid.
    ''' </summary>
    Private Sub trgConsulta_FetchUnBound(ByRef row As Integer, ByRef col As Short, ByRef Bookmark As Object, ByRef Value As String) Handles trgConsulta.FetchUnBound
        Controlador.trgConsulta_FetchUnBound(row, col, Bookmark, Value)
    End Sub

#End Region


End Class
