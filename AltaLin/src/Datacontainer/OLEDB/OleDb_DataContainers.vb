' Declares two enumerations naming tree-node icon kinds and toolbar button actions, numbered
' implicitly from zero.
Imports Microsoft.VisualBasic
Imports AltaLin.Datacontainer
Namespace Datacontainer.OLEDB

#Region "ENUMS"
    Public Enum icoTree
        Database
        Tables
        Table
        Field
    End Enum
    Public Enum icoButton
        ReadDataSourceScheme
        InsertElement
    End Enum
#End Region

End Namespace
