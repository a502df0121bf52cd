' Stands in for SULibrary.WebApi.Common.SUMenuServiceBase: the base of an application's menu
' service. CreateMenuBasic gives the menu read from the menu file without the entries the entity
' switched off (the list handed in and clsHierarquiaMenus.MenusDesabilitadosWeb) and those the
' application's check takes out; a group left with no entries goes too. The sign-in stand-in
' lets every user do everything, so the user's code filters nothing here.
Namespace Global.SULibrary.WebApi.Common

    Public MustInherit Class SUMenuServiceBase

        Public MustOverride Function CreateMenu(cdUsuario As Integer, nmMenu As String) As IList(Of MenuModel)

        Protected Function CreateMenuBasic(itensMenu As List(Of MenuModel), cdUsuario As Integer, listaMenuDesabilitado As List(Of String),
                                           checkPermission As Func(Of MenuModel, Boolean)) As IList(Of MenuModel)
            Dim locDesabilitados As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            If listaMenuDesabilitado IsNot Nothing Then locDesabilitados.UnionWith(listaMenuDesabilitado)
            locDesabilitados.UnionWith(clsHierarquiaMenus.MenusDesabilitadosWeb)
            Return Filtra(itensMenu, locDesabilitados, If(checkPermission, clsHierarquiaMenus.CheckPermissionItemMenu))
        End Function

        Private Shared Function Filtra(itens As List(Of MenuModel), desabilitados As HashSet(Of String), checkPermission As Func(Of MenuModel, Boolean)) As List(Of MenuModel)
            Dim locMenu As New List(Of MenuModel)
            If itens Is Nothing Then Return locMenu
            For Each locItem As MenuModel In itens
                If desabilitados.Contains(If(locItem.Id, "")) Then Continue For
                If checkPermission IsNot Nothing AndAlso checkPermission(locItem) Then Continue For
                Dim locTinhaItens As Boolean = locItem.Itens.Count > 0
                locItem.Itens = Filtra(locItem.Itens, desabilitados, checkPermission)
                If locTinhaItens AndAlso locItem.Itens.Count = 0 Then Continue For
                locMenu.Add(locItem)
            Next
            Return locMenu
        End Function

    End Class

End Namespace
