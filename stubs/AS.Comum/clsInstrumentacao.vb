' Stands in for AS.Comum.clsInstrumentacao of the maker's shared library: the instrumentation of a
' development run (#DESENVOLVIMENTO#): the run is written, as XML, to Instrumentacao.xml beside
' the program when the main window closes (ToXml). Nothing in the programs records measurements,
' so the file holds the run's start and end only.
Imports System.Xml.Linq
Imports SULibrary.modSULIB

Namespace Global.AS.Comum

    Public Class clsInstrumentacao

        Private Shared ReadOnly glfInstancia As New clsInstrumentacao
        Private ReadOnly glfInicio As Date = Now

        ''' <summary>The instrumentation of this run.</summary>
        Public Shared ReadOnly Property Instrumentacao As clsInstrumentacao
            Get
                Return glfInstancia
            End Get
        End Property

        ''' <summary>Writes the run's instrumentation to Instrumentacao.xml beside the program; returns its path.</summary>
        Public Function ToXml() As String
            Dim locArquivo As String = IO.Path.Combine(supCaminhoAplicacao(), "Instrumentacao.xml")
            Dim locXml As New XElement("Instrumentacao",
                                       New XAttribute("inicio", glfInicio.ToString("s")),
                                       New XAttribute("fim", Now.ToString("s")))
            locXml.Save(locArquivo)
            Return locArquivo
        End Function

    End Class

End Namespace
