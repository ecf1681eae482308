Option Strict Off
Option Explicit On

'''<summary>
'''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
Friend Class AltaLinCommandName

    ''' <summary>
    ''' Created on the first read of ResourceManager and reused for every command-name lookup after
    ''' that.
    ''' </summary>
    Private Shared resourceMan As Global.System.Resources.ResourceManager

    ''' <summary>
    ''' Nothing until Culture is assigned. While it is Nothing, lookups use the calling thread's
    ''' CurrentUICulture.
    ''' </summary>
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    ''' <summary>
    ''' All members are Shared; no member uses an instance.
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
            ' Lazy creation with no lock. A race on first use can build two managers, and the last
            ' one assigned stays; both read the same resources.
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                ' The base name must equal the manifest name of the embedded .resources file. A
                ' mismatch makes the first GetString throw MissingManifestResourceException.
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("AltaLin.AltaLinCommandName", GetType(AltaLinCommandName).Assembly)
                resourceMan = temp
            End If
            ' The same instance is returned every time, so resource sets already loaded by the
            ' manager are reused.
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
            ' Nothing stands for "use the thread's CurrentUICulture".
            Return resourceCulture
        End Get
        Set(ByVal value As Global.System.Globalization.CultureInfo)
            ' Shared field: the new culture applies to every later lookup from every thread.
            resourceCulture = value
        End Set
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die AddAttributeLink ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property AddAttributeLink() As String
        Get
            ' Returns Nothing when the key is absent in the chosen culture and in the neutral
            ' resources. The key text is independent of the property name. Each of the 45 keys
            ' here also has a property in AltaLinCommandText.
            Return ResourceManager.GetString("AddAttributeLink", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die AddDataContainer ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property AddDataContainer() As String
        Get
            ' No caching at this level: every read calls GetString again, so a Culture change
            ' shows on the next read.
            Return ResourceManager.GetString("AddDataContainer", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die CreateDateAttributes ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property CreateDateAttributes() As String
        Get
            Return ResourceManager.GetString("CreateDateAttributes", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die EditAccessors ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property EditAccessors() As String
        Get
            Return ResourceManager.GetString("EditAccessors", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die EditDataSource ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property EditDataSource() As String
        Get
            Return ResourceManager.GetString("EditDataSource", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die EditPrintPreferences ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property EditPrintPreferences() As String
        Get
            Return ResourceManager.GetString("EditPrintPreferences", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die ExitProgram ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property ExitProgram() As String
        Get
            Return ResourceManager.GetString("ExitProgram", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die ExportToExcel ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property ExportToExcel() As String
        Get
            Return ResourceManager.GetString("ExportToExcel", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die NewProject ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property NewProject() As String
        Get
            Return ResourceManager.GetString("NewProject", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die OpenProject ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property OpenProject() As String
        Get
            Return ResourceManager.GetString("OpenProject", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die PrintPreview ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property PrintPreview() As String
        Get
            Return ResourceManager.GetString("PrintPreview", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die PrintTable ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property PrintTable() As String
        Get
            Return ResourceManager.GetString("PrintTable", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die ReloadDataContainer ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property ReloadDataContainer() As String
        Get
            Return ResourceManager.GetString("ReloadDataContainer", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die RemoveAttributeLink ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property RemoveAttributeLink() As String
        Get
            Return ResourceManager.GetString("RemoveAttributeLink", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die RemoveDataContainer ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property RemoveDataContainer() As String
        Get
            Return ResourceManager.GetString("RemoveDataContainer", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die SaveCopyAs ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property SaveCopyAs() As String
        Get
            Return ResourceManager.GetString("SaveCopyAs", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die SaveProject ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property SaveProject() As String
        Get
            Return ResourceManager.GetString("SaveProject", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die SelectAttributes ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property SelectAttributes() As String
        Get
            Return ResourceManager.GetString("SelectAttributes", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die SelectAttributesWith ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property SelectAttributesWith() As String
        Get
            Return ResourceManager.GetString("SelectAttributesWith", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die SelectColorScheme ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property SelectColorScheme() As String
        Get
            Return ResourceManager.GetString("SelectColorScheme", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die SetLinkActionToCombine ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property SetLinkActionToCombine() As String
        Get
            Return ResourceManager.GetString("SetLinkActionToCombine", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die SetLinkActionToMarkOnly ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property SetLinkActionToMarkOnly() As String
        Get
            Return ResourceManager.GetString("SetLinkActionToMarkOnly", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die ShowDataContainerAtBottom ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property ShowDataContainerAtBottom() As String
        Get
            Return ResourceManager.GetString("ShowDataContainerAtBottom", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die ShowDataContainerAtTop ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property ShowDataContainerAtTop() As String
        Get
            Return ResourceManager.GetString("ShowDataContainerAtTop", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die ShowInfoAboutProgram ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property ShowInfoAboutProgram() As String
        Get
            Return ResourceManager.GetString("ShowInfoAboutProgram", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die UseAttributeLinkDown01 ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property UseAttributeLinkDown01() As String
        Get
            ' Keys run from Down01 to Down10 with a two-digit suffix. A key built from a number
            ' needs padding, e.g. 9 gives "UseAttributeLinkDown09".
            Return ResourceManager.GetString("UseAttributeLinkDown01", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die UseAttributeLinkDown02 ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property UseAttributeLinkDown02() As String
        Get
            Return ResourceManager.GetString("UseAttributeLinkDown02", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die UseAttributeLinkDown03 ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property UseAttributeLinkDown03() As String
        Get
            Return ResourceManager.GetString("UseAttributeLinkDown03", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die UseAttributeLinkDown04 ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property UseAttributeLinkDown04() As String
        Get
            Return ResourceManager.GetString("UseAttributeLinkDown04", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die UseAttributeLinkDown05 ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property UseAttributeLinkDown05() As String
        Get
            Return ResourceManager.GetString("UseAttributeLinkDown05", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die UseAttributeLinkDown06 ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property UseAttributeLinkDown06() As String
        Get
            Return ResourceManager.GetString("UseAttributeLinkDown06", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die UseAttributeLinkDown07 ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property UseAttributeLinkDown07() As String
        Get
            Return ResourceManager.GetString("UseAttributeLinkDown07", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die UseAttributeLinkDown08 ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property UseAttributeLinkDown08() As String
        Get
            Return ResourceManager.GetString("UseAttributeLinkDown08", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die UseAttributeLinkDown09 ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property UseAttributeLinkDown09() As String
        Get
            Return ResourceManager.GetString("UseAttributeLinkDown09", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die UseAttributeLinkDown10 ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property UseAttributeLinkDown10() As String
        Get
            Return ResourceManager.GetString("UseAttributeLinkDown10", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die UseAttributeLinkUp01 ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property UseAttributeLinkUp01() As String
        Get
            ' Up01 to Up10 use the same two-digit suffix, e.g. 10 gives "UseAttributeLinkUp10".
            Return ResourceManager.GetString("UseAttributeLinkUp01", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die UseAttributeLinkUp02 ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property UseAttributeLinkUp02() As String
        Get
            Return ResourceManager.GetString("UseAttributeLinkUp02", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die UseAttributeLinkUp03 ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property UseAttributeLinkUp03() As String
        Get
            Return ResourceManager.GetString("UseAttributeLinkUp03", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die UseAttributeLinkUp04 ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property UseAttributeLinkUp04() As String
        Get
            Return ResourceManager.GetString("UseAttributeLinkUp04", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die UseAttributeLinkUp05 ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property UseAttributeLinkUp05() As String
        Get
            Return ResourceManager.GetString("UseAttributeLinkUp05", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die UseAttributeLinkUp06 ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property UseAttributeLinkUp06() As String
        Get
            Return ResourceManager.GetString("UseAttributeLinkUp06", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die UseAttributeLinkUp07 ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property UseAttributeLinkUp07() As String
        Get
            Return ResourceManager.GetString("UseAttributeLinkUp07", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die UseAttributeLinkUp08 ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property UseAttributeLinkUp08() As String
        Get
            Return ResourceManager.GetString("UseAttributeLinkUp08", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die UseAttributeLinkUp09 ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property UseAttributeLinkUp09() As String
        Get
            Return ResourceManager.GetString("UseAttributeLinkUp09", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die UseAttributeLinkUp10 ähnelt.
    '''</summary>
    Friend Shared ReadOnly Property UseAttributeLinkUp10() As String
        Get
            Return ResourceManager.GetString("UseAttributeLinkUp10", resourceCulture)
        End Get
    End Property
End Class
