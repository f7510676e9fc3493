Imports System.Resources

''' <summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
''' </summary>
<Global.Microsoft.VisualBasic.HideModuleNameAttribute(), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")> _
Friend Module Multi_Lang

    Private resourceMan As Global.System.Resources.ResourceManager

    Private resourceCulture As Global.System.Globalization.CultureInfo

    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    Friend Function GetResourceManager() As Global.System.Resources.ResourceManager
        If Object.ReferenceEquals(resourceMan, Nothing) Then
            Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Multi_Lang", GetType(Multi_Lang).Assembly)
            resourceMan = temp
        End If
        Return resourceMan
    End Function

    '''<summary>
    '''  Returns the culture used for resource lookups.
    '''</summary>
    Friend Function GetResourceCulture() As Global.System.Globalization.CultureInfo
        Return resourceCulture
    End Function

    '''<summary>
    '''  Sets the culture used for resource lookups.
    '''</summary>
    Friend Sub SetResourceCulture(ByVal value As Global.System.Globalization.CultureInfo)
        resourceCulture = value
    End Sub

End Module
