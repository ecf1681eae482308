' Dialog that lists the data container types allowed by the current license and reports which one
' the user picked. On load it fills the list view, storing each type's MainType value as the
' item's image index. On closing it reads the first selected item's image index back as a MainType
' and exposes it through SelectedDataTyp, which is meaningful only after the dialog has closed.
Option Explicit On 
Option Strict On
Imports AltaLin.Localization

Namespace Datacontainer
Public Class FormAddDataContainer

    ''' <summary>
    ''' Keeps MainType's default value if nothing is selected when the form closes.
    ''' </summary>
    Private m_SelectedDataTyp As MainType
    Public ReadOnly Property SelectedDataTyp() As MainType
        Get
            Return m_SelectedDataTyp
        End Get
    End Property

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()
        'Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Icon = ResAltaLin.IconAltaLin

    End Sub

    Private Sub FormNewProject_Closing(ByVal sender As Object, ByVal e As _
    System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If Me.lvMainDataTypes.SelectedItems IsNot Nothing AndAlso Me.lvMainDataTypes.SelectedItems.Count > 0 Then
            ' The image index doubles as the type code set in the load handler, so an item added
            ' with CInt(MainType.OLEDB) maps back to OLEDB. This runs before the DialogResult
            ' check, so a cancelled dialog still records the selection.
            Me.m_SelectedDataTyp = CType(Me.lvMainDataTypes.SelectedItems(0).ImageIndex, MainType)
        End If
        If Me.DialogResult = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
    End Sub

    Private Sub FormAddDataContainer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.lvMainDataTypes.Items.Clear()
        Me.lvMainDataTypes.Items.Add(ResAltaLin.DataContainerDescriptionACT, CInt(MainType.ACT7))
        ' OLEDB and RegExpText are offered only to Enterprise or Demo licenses, and only then is
        ' the first item preselected. ACT7 and AdressPLUS are added for every license.
        If ModMain.g_Registrierung.License.Type = License.ApplicationType.AltaLin_Enterprise Or ModMain.g_Registrierung.License.Type = License.ApplicationType.Demo Then
            Me.lvMainDataTypes.Items.Add(ResAltaLin.DataContainerDescriptionOLEDB, CInt(MainType.OLEDB))
            Me.lvMainDataTypes.Items.Add(ResAltaLin.DataContainerDescriptionRegExpText, CInt(MainType.RegExpText))
            Me.lvMainDataTypes.Items(0).Selected = True
        End If
        Me.lvMainDataTypes.Items.Add(ResAltaLin.DataContainerDescriptionAP, CInt(MainType.AdressPLUS))
    End Sub
    ''' <summary>
    ''' A double-click on a selected item has the same effect as pressing the add button.
    ''' </summary>
    Private Sub lvMainDataTypes_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvMainDataTypes.DoubleClick
        If Me.lvMainDataTypes.SelectedItems.Count > 0 Then
            Me.cmdAdd.PerformClick()
        End If
    End Sub

    Private Sub lvMainDataTypes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvMainDataTypes.SelectedIndexChanged

    End Sub
End Class
End Namespace
