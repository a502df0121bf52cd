' Stands in for SULibrary.WebApi.ApiGeneration.CustomAssemblyResolver: Web API looks for its
' controllers in the assemblies loaded in the application (the application's, this library's and
' the programs' whose controllers the application's start-up loads), not only in the web folder's.
Imports System.Reflection
Imports System.Web.Http.Dispatcher

Namespace Global.SULibrary.WebApi.ApiGeneration

    Public Class CustomAssemblyResolver
        Implements IAssembliesResolver

        Public Function GetAssemblies() As ICollection(Of Assembly) Implements IAssembliesResolver.GetAssemblies
            Dim locAssemblies As New List(Of Assembly)(AppDomain.CurrentDomain.GetAssemblies().Where(Function(a) Not a.IsDynamic))
            If Not locAssemblies.Contains(GetType(CustomAssemblyResolver).Assembly) Then locAssemblies.Add(GetType(CustomAssemblyResolver).Assembly)
            Return locAssemblies
        End Function

    End Class

End Namespace
