Option Strict On
Option Explicit On

Namespace Datacontainer.ACT7.Import

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class ResImportCmdName

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("AltaLin.ResImportCmdName", GetType(ResImportCmdName).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Shared ReadOnly Property AddMap() As String
            Get
                Return ResourceManager.GetString("AddMap", resourceCulture)
            End Get
        End Property
        Friend Shared ReadOnly Property AutoMapping() As String
            Get
                Return ResourceManager.GetString("AutoMapping", resourceCulture)
            End Get
        End Property
        Friend Shared ReadOnly Property OpenMappingFile() As String
            Get
                Return ResourceManager.GetString("OpenMappingFile", resourceCulture)
            End Get
        End Property
        Friend Shared ReadOnly Property RemoveMap() As String
            Get
                Return ResourceManager.GetString("RemoveMap", resourceCulture)
            End Get
        End Property
        Friend Shared ReadOnly Property RemoveMappings() As String
            Get
                Return ResourceManager.GetString("RemoveMappings", resourceCulture)
            End Get
        End Property
        Friend Shared ReadOnly Property SaveMappingFile() As String
            Get
                Return ResourceManager.GetString("SaveMappingFile", resourceCulture)
            End Get
        End Property
    End Class

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class ResImportCmdText

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("AltaLin.ResImportCmdText", GetType(ResImportCmdText).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Shared ReadOnly Property AddMap() As String
            Get
                Return ResourceManager.GetString("AddMap", resourceCulture)
            End Get
        End Property
        Friend Shared ReadOnly Property AutoMapping() As String
            Get
                Return ResourceManager.GetString("AutoMapping", resourceCulture)
            End Get
        End Property
        Friend Shared ReadOnly Property OpenMappingFile() As String
            Get
                Return ResourceManager.GetString("OpenMappingFile", resourceCulture)
            End Get
        End Property
        Friend Shared ReadOnly Property RemoveMap() As String
            Get
                Return ResourceManager.GetString("RemoveMap", resourceCulture)
            End Get
        End Property
        Friend Shared ReadOnly Property RemoveMappings() As String
            Get
                Return ResourceManager.GetString("RemoveMappings", resourceCulture)
            End Get
        End Property
        Friend Shared ReadOnly Property SaveMappingFile() As String
            Get
                Return ResourceManager.GetString("SaveMappingFile", resourceCulture)
            End Get
        End Property
    End Class

End Namespace
