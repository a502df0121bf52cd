Option Strict On
Option Explicit On

Namespace My.Resources

    ' The report templates (.mrt) that CMINFORM's reports hand to clsRelatorioStimulsoftCM; their
    ' text is not part of the first commit, so Resources.resx holds a blank placeholder for each.
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Torravo.CM.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property CMANEXOTC13() As String
            Get
                Return ResourceManager.GetString("CMANEXOTC13", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CMCONSCC() As String
            Get
                Return ResourceManager.GetString("CMCONSCC", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CMTCERJ30() As String
            Get
                Return ResourceManager.GetString("CMTCERJ30", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
