Option Strict On
Option Explicit On

'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class AltaLinCommandImage

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                resourceMan = New Global.System.Resources.ResourceManager("AltaLin.AltaLinCommandImage", GetType(AltaLinCommandImage).Assembly)
            End If
            Return resourceMan
        End Get
    End Property

    Friend Shared ReadOnly Property AddAttributeLink() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("AddAttributeLink", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property AddDataContainer() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("AddDataContainer", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property CreateDateAttributes() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("CreateDateAttributes", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property EditDataSource() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("EditDataSource", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property EditPrintPreferences() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("EditPrintPreferences", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property ExitProgram() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("ExitProgram", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property ExportToExcel() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("ExportToExcel", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property NewProject() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("NewProject", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property OpenProject() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("OpenProject", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property PrintPreview() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("PrintPreview", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property PrintTable() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("PrintTable", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property ReloadDataContainer() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("ReloadDataContainer", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property RemoveAttributeLink() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("RemoveAttributeLink", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property RemoveDataContainer() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("RemoveDataContainer", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property SaveCopyAs() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("SaveCopyAs", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property SaveProject() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("SaveProject", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property SelectAttributes() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("SelectAttributes", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property SelectAttributesWith() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("SelectAttributesWith", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property SelectColorScheme() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("SelectColorScheme", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property SetLinkActionToCombine() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("SetLinkActionToCombine", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property SetLinkActionToMarkOnly() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("SetLinkActionToMarkOnly", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property ShowDataContainerAtBottom() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("ShowDataContainerAtBottom", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property ShowDataContainerAtTop() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("ShowDataContainerAtTop", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property ShowInfoAboutProgramm() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("ShowInfoAboutProgramm", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property UseAttributeLinkDown01() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("UseAttributeLinkDown01", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property UseAttributeLinkDown02() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("UseAttributeLinkDown02", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property UseAttributeLinkDown03() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("UseAttributeLinkDown03", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property UseAttributeLinkDown04() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("UseAttributeLinkDown04", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property UseAttributeLinkDown05() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("UseAttributeLinkDown05", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property UseAttributeLinkDown06() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("UseAttributeLinkDown06", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property UseAttributeLinkDown07() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("UseAttributeLinkDown07", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property UseAttributeLinkDown08() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("UseAttributeLinkDown08", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property UseAttributeLinkDown09() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("UseAttributeLinkDown09", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property UseAttributeLinkDown10() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("UseAttributeLinkDown10", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property UseAttributeLinkUp01() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("UseAttributeLinkUp01", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property UseAttributeLinkUp02() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("UseAttributeLinkUp02", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property UseAttributeLinkUp03() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("UseAttributeLinkUp03", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property UseAttributeLinkUp04() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("UseAttributeLinkUp04", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property UseAttributeLinkUp05() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("UseAttributeLinkUp05", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property UseAttributeLinkUp06() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("UseAttributeLinkUp06", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property UseAttributeLinkUp07() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("UseAttributeLinkUp07", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property UseAttributeLinkUp08() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("UseAttributeLinkUp08", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property UseAttributeLinkUp09() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("UseAttributeLinkUp09", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
    Friend Shared ReadOnly Property UseAttributeLinkUp10() As System.Drawing.Bitmap
        Get
            Return CType(ResourceManager.GetObject("UseAttributeLinkUp10", resourceCulture), System.Drawing.Bitmap)
        End Get
    End Property
End Class
