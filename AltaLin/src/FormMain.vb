' Defines the main window of the program: a menu strip, a status bar, a project tree with a
' property list, and two info-zoom panels. The constructor builds the controls first, then sets
' the window icon and prepares the tool strips and the project tree. Dispose releases the
' component container before handing off to the base form.
Imports System.Drawing
Imports System.Windows.Forms
Imports Act.Shared.Collections.Collections
Imports DalraRel.ACTRemote.Remote
Imports AltaLin.Common

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    ' True, wenn in einem Loop Minimized/Maximized/Normalized statt findet.
    ' Wird hier gebraucht, um im ...SizeChanged-Ereignis eine GPF zu verhindern.
    Private m_bWasMinimized As Boolean

    ''' <summary>
    ''' Holds the designer's non-visual components. It can stay Nothing when none were added, which
    ''' is why Dispose checks it first.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each WithEvents field lets handler methods elsewhere in this partial class attach to its
    ''' events through a Handles clause.
    ''' </summary>
    Friend WithEvents StatusBar As System.Windows.Forms.StatusBar
    Friend WithEvents plStatus As System.Windows.Forms.StatusBarPanel
    ''' <summary>
    ''' This is the second status bar panel, next to plStatus, so the two messages can be shown
    ''' separately.
    ''' </summary>
    Friend WithEvents plSQLStatus As System.Windows.Forms.StatusBarPanel
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents PanelInfoZoomBottom As System.Windows.Forms.Panel
    Friend WithEvents TitleIZBottom As System.Windows.Forms.Label
    Friend WithEvents PanelInfoZoomTop As System.Windows.Forms.Panel
    Friend WithEvents TitleIZTop As System.Windows.Forms.Label
    Friend WithEvents PanelIZTopHeader As System.Windows.Forms.Panel
    Friend WithEvents PanelIZBottomHeader As System.Windows.Forms.Panel
    Friend WithEvents IZBottom As AxAxTable.AxCtrl
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents PanelProject As System.Windows.Forms.Panel
    Friend WithEvents PanelProjectBottom As System.Windows.Forms.Panel
    Friend WithEvents lvProperties As System.Windows.Forms.ListView
    Friend WithEvents clmPropertyName As System.Windows.Forms.ColumnHeader
    Friend WithEvents clmPropertyValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents TitleProperties As System.Windows.Forms.Label
    Friend WithEvents SplitterProject As System.Windows.Forms.Splitter
    Friend WithEvents PanelProjectTop As System.Windows.Forms.Panel
    Friend WithEvents tvProject As System.Windows.Forms.TreeView
    Friend WithEvents TitleProject As System.Windows.Forms.Label
    Friend WithEvents PanelInfoZoom As System.Windows.Forms.Panel
    ''' <summary>
    ''' The top-level menus are File, Edit, Data and Help. The separator items split each menu into
    ''' groups.
    ''' </summary>
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents MenuItemFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemNewProject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemOpenProject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemSaveProject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemFileSep01 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItemAddDataContainer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemRemoveDataContainer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemFileSep02 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItemExitProgramm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemResetToolbars As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemShowDataAtTop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemShowDataAtBottom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemDataSep01 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItemSelectColorScheme As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemShowInfoAboutAltaLinVersions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemShowInfoAboutProgramm As System.Windows.Forms.ToolStripMenuItem

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The order matters here. The control fields are created only inside InitializeComponent, so
    ''' every step that uses them has to come after it.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Setting the icon after InitializeComponent replaces any icon the designer may have
        ' assigned.
        Icon = ResAltaLin.IconAltaLin

        ' This runs after the toolbar controls exist, so the setup can reach them.
        InitToolStrips()

        ' The project tree is prepared last, once the form and its menus are built.
        InitProjectTreeview()

        'Initialisierungen werden nach dem Aufruf von InitializeComponent() hinzugefügt

    End Sub

    'Das Formular überschreibt den Löschvorgang der Basisklasse, um Komponenten zu bereinigen.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call. On the finalizer path it is False,
        ' and managed objects are not touched.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' This call runs whether or not disposing is True, so the base form always releases its
        ' own resources and child controls.
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class
