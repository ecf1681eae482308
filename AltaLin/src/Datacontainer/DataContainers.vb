' Declares shared enumerations and two interfaces. IDataContainer describes one source, its
' strings, attributes and display defaults, and how it fills a TreeView, a ToolStrip and an
' AxCtrl, with DataMainType naming its kind. IDataContainerManager receives the container and link
' lists by reference and edits a container's source, exposing failure through HasAnError and
' ErrorMessage.
Imports Microsoft.VisualBasic
Imports System
Imports AxAxTable
Namespace Datacontainer
''' <summary>
''' Values are implicit, 0 for ACT7 through 4 for RegExpText, so reordering members changes the
''' number behind each kind.
''' </summary>
Public Enum MainType
    ACT7
    OLEDB
    AdressPLUS
    AdressPLUSCom
    RegExpText
End Enum
Public Enum ColorSchemeTypes
    Butter
    Orange
    Chocolate
    Chameleon
    SkyBlue
    Plum
    ScarletRed
    Aluminium
    Turquoise
    Lime
    BlueSteele
    Sahara
    Rose
End Enum
Public Enum InfoZoomTables
    Top
    Bottom
End Enum

Public Enum DotNETProvider
    SQLClient
    OLEDB
    ODBC
    Unkown
End Enum
<CLSCompliant(False)> Public Interface IDataContainer
    Property PUN() As String
    Property SourceString() As String
    Property SourceName() As String
    Property DataString() As String
    Property DataName() As String
    Property CreationDate() As Date
    Property SelectedAttributes() As AltaLin.Datacontainer.AttributeList
    Property DefaultInfoZoomTable() As InfoZoomTables
    Property DefaultInfoZoomColorScheme() As ColorSchemeTypes
    Property ExcelExporter() As AltaLin.ExcelExport.Manager
    ReadOnly Property DataMainType() As MainType
    Function GetAllAttributes() As AltaLin.Datacontainer.AttributeList
    Sub ShowInTreeView(ByRef Tree As System.Windows.Forms.TreeView)
    Sub LoadInIZ(ByRef IZ As AxCtrl)
    Sub AddCommandButtons(ByRef CurrentToolbar As System.Windows.Forms.ToolStrip)
    Function GetInfoText(ByRef IZ As AxCtrl) As String
End Interface
<CLSCompliant(False)> Public Interface IDataContainerManager
    Overloads Sub AddToDataContainerList(ByRef DataContainers As AltaLin.Datacontainer.DataContainerList, ByRef LinkList As AltaLin.Datacontainer.ContainerLinkList)
    ''' <summary>
    ''' Results come back through the ByRef outputs, the four new strings and PUNChanged, which the
    ''' caller reads after the call returns.
    ''' </summary>
    Sub EditDataSource(ByVal Containers As AltaLin.Datacontainer.DataContainerList, ByVal Container As AltaLin.Datacontainer.IDataContainer, ByRef NewSourceName As String, ByRef NewSourceString As String, ByRef NewDataName As String, ByRef NewDataString As String, ByRef PUNChanged As Boolean)
    ReadOnly Property HasAnError() As Boolean
    ReadOnly Property ErrorMessage() As String
End Interface
End Namespace
