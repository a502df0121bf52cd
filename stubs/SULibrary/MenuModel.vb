' Stands in for SULibrary.MenuModel and SULibrary.clsHierarquiaMenus, the menu of the web client
' (read from menu\<nome>.json by the web API): an entry (name, text, the entries under it) and the states (UF) it is limited to; the
' entries the entity switched off and the check the API adds for each entry.
Namespace Global.SULibrary

    Public Class MenuModel
        ''' <summary>Name of the entry (the menu item's name in the programs, e.g. mnuAlmoxarifado).</summary>
        Public Property Id As String
        ''' <summary>What the entry shows.</summary>
        Public Property Texto As String
        ''' <summary>The entries under this one.</summary>
        Public Property Itens As New List(Of MenuModel)
        ''' <summary>States (siglas) the entry is limited to; empty = every state.</summary>
        Public Property Uf As New List(Of String)
    End Class

    Public NotInheritable Class clsHierarquiaMenus
        ''' <summary>Menu entries switched off for the web client.</summary>
        Public Shared ReadOnly Property MenusDesabilitadosWeb As New List(Of String)
        ''' <summary>Extra check of an entry: True takes it out of the menu.</summary>
        Public Shared Property CheckPermissionItemMenu As Func(Of MenuModel, Boolean)
    End Class

End Namespace
