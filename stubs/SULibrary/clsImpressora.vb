' Stands in for SULibrary's printer object (Impressora, a VB6 Printer-like object of modSUPRINT).
' There is no printer here: the page is the text page of modSUPRINT (132 columns, one character per
' column in any font), so a position or a width is a number of characters of the current font
' size, given in the unit ScaleMode names (1 twips, 2 points, 3 pixels, 4 characters, 5 inches,
' 6 millimetres, 7 centimetres). Imprime writes its text at the current position of the report's
' line and, with parNovaLinha, prints that line (supImprimeLinha) and goes to the next.
Namespace Global.SULibrary

    Public Class clsImpressora

        Private Const glfColunas As Integer = 132
        Private glfLinha As String = ""
        Private glfX As Double
        Private glfY As Double

        ''' <summary>Unit of positions and sizes (VB6 ScaleModeConstants); 1 = twips.</summary>
        Public Property ScaleMode As Integer = 1

        Public Property FontName As String = "Courier New"

        Public Property FontSize As Single = 10

        ''' <summary>Width of the page in the current unit.</summary>
        Public ReadOnly Property ScaleWidth As Double
            Get
                Return glfColunas * LarguraCaractere() / TwipsPorUnidade(True)
            End Get
        End Property

        ''' <summary>Horizontal position of the next text, in the current unit.</summary>
        Public Property CurrentX As Double
            Get
                Return glfX / TwipsPorUnidade(True)
            End Get
            Set(value As Double)
                glfX = value * TwipsPorUnidade(True)
            End Set
        End Property

        ''' <summary>Vertical position of the next text, in the current unit.</summary>
        Public Property CurrentY As Double
            Get
                Return glfY / TwipsPorUnidade(False)
            End Get
            Set(value As Double)
                glfY = value * TwipsPorUnidade(False)
            End Set
        End Property

        ''' <summary>Width of the text in the current font and unit.</summary>
        Public Function TextWidth(parTexto As String) As Double
            Return Len(parTexto) * LarguraCaractere() / TwipsPorUnidade(True)
        End Function

        ''' <summary>Height of a line of the current font in the current unit.</summary>
        Public Function TextHeight(parTexto As String) As Double
            Return AlturaLinha() / TwipsPorUnidade(False)
        End Function

        ''' <summary>Writes the text at the current position; with parNovaLinha the line is printed and the position goes to the start of the next.</summary>
        Public Sub Imprime(parTexto As Object, Optional parNovaLinha As Boolean = True)
            Dim locTexto As String = If(parTexto Is Nothing OrElse TypeOf parTexto Is DBNull, "", CStr(parTexto))
            Dim locColuna As Integer = CInt(Math.Round(glfX / LarguraCaractere())) + 1
            If locTexto <> "" Then supMontaLinha(glfLinha, locTexto, locTexto.Length, "E", locColuna)
            If parNovaLinha Then
                supImprimeLinha(glfLinha, "")
                glfLinha = ""
                glfX = 0
                glfY += AlturaLinha()
            Else
                glfX += locTexto.Length * LarguraCaractere()
            End If
        End Sub

        Private Function LarguraCaractere() As Double
            Return If(FontSize > 0, FontSize, 10) * 12
        End Function

        Private Function AlturaLinha() As Double
            Return If(FontSize > 0, FontSize, 10) * 24
        End Function

        Private Function TwipsPorUnidade(parHorizontal As Boolean) As Double
            Select Case ScaleMode
                Case 2 : Return 20
                Case 3 : Return 15
                Case 4 : Return If(parHorizontal, 120, 240)
                Case 5 : Return 1440
                Case 6 : Return 1440 / 25.4
                Case 7 : Return 1440 / 2.54
                Case Else : Return 1
            End Select
        End Function

    End Class

End Namespace
