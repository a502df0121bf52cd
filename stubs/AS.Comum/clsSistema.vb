' Stands in for AS.Comum.clsSistema of the maker's shared library: describes the running system
' (which one, its database) and its integrations with the maker's other systems (AF, LC, SP, CM),
' as the programs read them through modXLIB.glbSistema. SistemaCM describes this product.
Namespace Global.AS.Comum

    Public Class clsSistema

        Private Shared glfSistemaCM As clsSistema

        Private glfIntegracaoAF As clsSistema
        Private glfIntegracaoLC As clsSistema
        Private glfIntegracaoSP As clsSistema
        Private glfIntegracaoCM As clsSistema

        ''' <summary>Which of the maker's systems this is.</summary>
        Public Property Sistema As enuSistemas

        ''' <summary>Identifier of the system (section and key names, instance check).</summary>
        Public Property IdentificadorSistema As String = ""

        ''' <summary>Name of the system's database, used to prefix tables of another base.</summary>
        Public Property NomeBase As String = ""

        ''' <summary>True when this system is integrated with the running one.</summary>
        Public Property Integrado As Boolean

        ''' <summary>Icon of the system's main window.</summary>
        Public Property Icon As System.Drawing.Icon

        ''' <summary>The materials control system (this product).</summary>
        Public Shared ReadOnly Property SistemaCM As clsSistema
            Get
                If glfSistemaCM Is Nothing Then
                    glfSistemaCM = New clsSistema With {
                        .Sistema = enuSistemas.Almoxarifado,
                        .IdentificadorSistema = "GartaTor",
                        .Integrado = True,
                        .Icon = IconeEmBranco()}
                End If
                Return glfSistemaCM
            End Get
        End Property

        Public Property IntegracaoAF As clsSistema
            Get
                If glfIntegracaoAF Is Nothing Then glfIntegracaoAF = New clsSistema With {.Sistema = enuSistemas.Afol}
                Return glfIntegracaoAF
            End Get
            Set(value As clsSistema)
                glfIntegracaoAF = value
            End Set
        End Property

        Public Property IntegracaoLC As clsSistema
            Get
                If glfIntegracaoLC Is Nothing Then glfIntegracaoLC = New clsSistema With {.Sistema = enuSistemas.Licitacoes}
                Return glfIntegracaoLC
            End Get
            Set(value As clsSistema)
                glfIntegracaoLC = value
            End Set
        End Property

        Public Property IntegracaoSP As clsSistema
            Get
                If glfIntegracaoSP Is Nothing Then glfIntegracaoSP = New clsSistema With {.Sistema = enuSistemas.Sistema}
                Return glfIntegracaoSP
            End Get
            Set(value As clsSistema)
                glfIntegracaoSP = value
            End Set
        End Property

        ''' <summary>The materials control system seen from this one; in the materials control
        ''' system itself it is the system itself.</summary>
        Public Property IntegracaoCM As clsSistema
            Get
                If glfIntegracaoCM Is Nothing Then
                    If Sistema = enuSistemas.Almoxarifado Then Return Me
                    glfIntegracaoCM = New clsSistema With {.Sistema = enuSistemas.Almoxarifado}
                End If
                Return glfIntegracaoCM
            End Get
            Set(value As clsSistema)
                glfIntegracaoCM = value
            End Set
        End Property

        ''' <summary>Blank placeholder for the system's icon (no art is drawn).</summary>
        Private Shared Function IconeEmBranco() As System.Drawing.Icon
            Try
                Using bmp As New System.Drawing.Bitmap(32, 32)
                    Return System.Drawing.Icon.FromHandle(bmp.GetHicon())
                End Using
            Catch
                Return Nothing
            End Try
        End Function

    End Class

End Namespace
