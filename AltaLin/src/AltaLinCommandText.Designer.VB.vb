Option Strict Off
Option Explicit On

'''<summary>
'''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
Friend Class AltaLinCommandText

    ''' <summary>
    ''' Created on first use by the ResourceManager property and kept for the life of the process.
    ''' Every text property below reads through it.
    ''' </summary>
    Private Shared resourceMan As Global.System.Resources.ResourceManager

    ''' <summary>
    ''' Stays Nothing unless Culture is set. GetString then falls back to the current thread's
    ''' CurrentUICulture, so each lookup follows the UI culture at the moment of the call.
    ''' </summary>
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    ''' <summary>
    ''' Every member of this class is Shared, so nothing here reads instance state.
    ''' </summary>
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
    Friend Sub New()
        MyBase.New()
    End Sub

    '''<summary>
    '''  Gibt die zwischengespeicherte ResourceManager-Instanz zurück, die von dieser Klasse verwendet wird.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            ' Created lazily and without a lock. Two threads that arrive first at the same time
            ' can each build a manager; the later assignment is the one kept, and both read the
            ' same embedded resources.
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                ' The base name must match the manifest name of the embedded .resources file,
                ' namespace included. If it does not, the first GetString throws
                ' MissingManifestResourceException instead of returning Nothing.
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("AltaLin.AltaLinCommandText", GetType(AltaLinCommandText).Assembly)
                resourceMan = temp
            End If
            ' Later calls return this same instance, so the manager's own cache of loaded resource
            ' sets is reused across lookups.
            Return resourceMan
        End Get
    End Property

    '''<summary>
    '''  Überschreibt die CurrentUICulture-Eigenschaft des aktuellen Threads für alle
    '''  Ressourcenzuordnungen, die diese stark typisierte Ressourcenklasse verwenden.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            ' Nothing means lookups use the thread's CurrentUICulture.
            Return resourceCulture
        End Get
        Set(ByVal value As Global.System.Globalization.CultureInfo)
            ' The field is shared, so setting it changes every later lookup of this class on all
            ' threads, not just the calling one.
            resourceCulture = value
        End Set
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Add attribute link ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property AddAttributeLink() As String
        Get
            ' Returns Nothing, not an empty string, when the key is missing from both the
            ' requested culture and the neutral resources. The key string is separate from the
            ' property name, so renaming the property leaves the key unchanged. This class and
            ' AltaLinCommandName cover the same 45 keys.
            Return ResourceManager.GetString("AddAttributeLink", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Add data container ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property AddDataContainer() As String
        Get
            ' Each read performs a fresh lookup and does not cache the string, so a change to
            ' Culture takes effect on the next read.
            Return ResourceManager.GetString("AddDataContainer", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Create date attributes in data containers ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property CreateDateAttributes() As String
        Get
            Return ResourceManager.GetString("CreateDateAttributes", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Edit accessors ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property EditAccessors() As String
        Get
            Return ResourceManager.GetString("EditAccessors", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Edit data source ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property EditDataSource() As String
        Get
            Return ResourceManager.GetString("EditDataSource", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Print preferences ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property EditPrintPreferences() As String
        Get
            Return ResourceManager.GetString("EditPrintPreferences", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Exit pogramm ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property ExitProgram() As String
        Get
            Return ResourceManager.GetString("ExitProgram", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Export result to Excel ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property ExportToExcel() As String
        Get
            Return ResourceManager.GetString("ExportToExcel", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Create new project ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property NewProject() As String
        Get
            Return ResourceManager.GetString("NewProject", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Open project ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property OpenProject() As String
        Get
            Return ResourceManager.GetString("OpenProject", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Print preview ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property PrintPreview() As String
        Get
            Return ResourceManager.GetString("PrintPreview", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Print result ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property PrintTable() As String
        Get
            Return ResourceManager.GetString("PrintTable", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Reload data container ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property ReloadDataContainer() As String
        Get
            Return ResourceManager.GetString("ReloadDataContainer", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Remove attribute link ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property RemoveAttributeLink() As String
        Get
            Return ResourceManager.GetString("RemoveAttributeLink", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Remove data container ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property RemoveDataContainer() As String
        Get
            Return ResourceManager.GetString("RemoveDataContainer", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Save copy as ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property SaveCopyAs() As String
        Get
            Return ResourceManager.GetString("SaveCopyAs", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Save project ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property SaveProject() As String
        Get
            Return ResourceManager.GetString("SaveProject", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Select attributes ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property SelectAttributes() As String
        Get
            Return ResourceManager.GetString("SelectAttributes", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Select attributes with a certain value ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property SelectAttributesWith() As String
        Get
            Return ResourceManager.GetString("SelectAttributesWith", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Select color scheme ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property SelectColorScheme() As String
        Get
            Return ResourceManager.GetString("SelectColorScheme", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Combine records according attribute link ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property SetLinkActionToCombine() As String
        Get
            ' This key and SetLinkActionToMarkOnly are separate entries; neither lookup decides
            ' which link action is in effect.
            Return ResourceManager.GetString("SetLinkActionToCombine", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Mark records according attribute link ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property SetLinkActionToMarkOnly() As String
        Get
            Return ResourceManager.GetString("SetLinkActionToMarkOnly", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Show data container at bottom of pane area ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property ShowDataContainerAtBottom() As String
        Get
            Return ResourceManager.GetString("ShowDataContainerAtBottom", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Show data container at top of pane area ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property ShowDataContainerAtTop() As String
        Get
            Return ResourceManager.GetString("ShowDataContainerAtTop", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Show General information of program ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property ShowInfoAboutProgram() As String
        Get
            Return ResourceManager.GetString("ShowInfoAboutProgram", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Link using attribute 1n ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property UseAttributeLinkDown01() As String
        Get
            ' The Down series has ten keys numbered 01 to 10, and the two-digit suffix is part of
            ' the key. Code that composes a key from a number must pad it, e.g. 3 gives
            ' "UseAttributeLinkDown03".
            Return ResourceManager.GetString("UseAttributeLinkDown01", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Link using attribute 2n ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property UseAttributeLinkDown02() As String
        Get
            Return ResourceManager.GetString("UseAttributeLinkDown02", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Link using attribute 3n ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property UseAttributeLinkDown03() As String
        Get
            Return ResourceManager.GetString("UseAttributeLinkDown03", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Link using attribute 4n ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property UseAttributeLinkDown04() As String
        Get
            Return ResourceManager.GetString("UseAttributeLinkDown04", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Link using attribute 5n ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property UseAttributeLinkDown05() As String
        Get
            Return ResourceManager.GetString("UseAttributeLinkDown05", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Link using attribute 6n ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property UseAttributeLinkDown06() As String
        Get
            Return ResourceManager.GetString("UseAttributeLinkDown06", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Link using attribute 7n ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property UseAttributeLinkDown07() As String
        Get
            Return ResourceManager.GetString("UseAttributeLinkDown07", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Link using attribute 8n ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property UseAttributeLinkDown08() As String
        Get
            Return ResourceManager.GetString("UseAttributeLinkDown08", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Link using attribute 9n ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property UseAttributeLinkDown09() As String
        Get
            Return ResourceManager.GetString("UseAttributeLinkDown09", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Link using attribute 0n ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property UseAttributeLinkDown10() As String
        Get
            Return ResourceManager.GetString("UseAttributeLinkDown10", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Link using attribute 1 ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property UseAttributeLinkUp01() As String
        Get
            ' The Up series follows the same two-digit numbering as the Down series, 01 to 10,
            ' e.g. 7 gives "UseAttributeLinkUp07".
            Return ResourceManager.GetString("UseAttributeLinkUp01", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Link using attribute 2 ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property UseAttributeLinkUp02() As String
        Get
            Return ResourceManager.GetString("UseAttributeLinkUp02", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Link using attribute 3 ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property UseAttributeLinkUp03() As String
        Get
            Return ResourceManager.GetString("UseAttributeLinkUp03", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Link using attribute 4 ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property UseAttributeLinkUp04() As String
        Get
            Return ResourceManager.GetString("UseAttributeLinkUp04", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Link using attribute 5 ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property UseAttributeLinkUp05() As String
        Get
            Return ResourceManager.GetString("UseAttributeLinkUp05", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Link using attribute 6 ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property UseAttributeLinkUp06() As String
        Get
            Return ResourceManager.GetString("UseAttributeLinkUp06", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Link using attribute 7 ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property UseAttributeLinkUp07() As String
        Get
            Return ResourceManager.GetString("UseAttributeLinkUp07", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Link using attribute 8 ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property UseAttributeLinkUp08() As String
        Get
            Return ResourceManager.GetString("UseAttributeLinkUp08", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Link using attribute 9 ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property UseAttributeLinkUp09() As String
        Get
            Return ResourceManager.GetString("UseAttributeLinkUp09", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Link using attribute 10 ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property UseAttributeLinkUp10() As String
        Get
            Return ResourceManager.GetString("UseAttributeLinkUp10", resourceCulture)
        End Get
    End Property
End Class
