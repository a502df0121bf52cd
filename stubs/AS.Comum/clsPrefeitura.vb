' Stands in for the entity ("prefeitura") data of the maker's shared library AS.Comum, as the
' programs read it through modXLIB.glbPrefeitura: country, federal state code and abbreviation,
' kept in the parameters cdPais, cdUF and UF.
Namespace Global.AS.Comum

    Public Class clsPrefeitura

        ''' <summary>Country code (parameter cdPais).</summary>
        Public Property cdPais As Integer

        ''' <summary>Federal state code (parameter cdUF).</summary>
        Public Property cdUF As Integer

        ''' <summary>Federal state abbreviation (parameter UF), e.g. "SP".</summary>
        Public Property sgUF As String = ""

        ''' <summary>Federal state as an enuUF; 0 when the abbreviation is not a known state.</summary>
        Public ReadOnly Property UF As enuUF
            Get
                Dim vlUF As enuUF
                If [Enum].TryParse(Trim(sgUF), True, vlUF) AndAlso [Enum].IsDefined(GetType(enuUF), vlUF) Then Return vlUF
                Return CType(0, enuUF)
            End Get
        End Property

    End Class

End Namespace
