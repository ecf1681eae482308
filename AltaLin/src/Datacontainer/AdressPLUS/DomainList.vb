' Collects the domains a data source actually has. The constructor probes all twenty table types
' in a fixed order and keeps only those whose Domain found a display name, giving Address,
' Contact, Keyword, then the additional tables in number order, with missing ones left out.
' Lookups are by position or by DomainTypes.
Option Strict On
Option Explicit On 
Imports System.Collections
Imports System.Collections.CollectionBase

Namespace Datacontainer.AdressPLUS

  Public Class DomainList
    Inherits CollectionBase

#Region "     Declarations"
    Dim m_DataSource As DataSource
#End Region

#Region "     New"
    Sub New(ByVal CurrentDataSource As DataSource)
      m_DataSource = CurrentDataSource

      CheckAndAddDomain(DomainTypes.Address)
      CheckAndAddDomain(DomainTypes.Contact)
      CheckAndAddDomain(DomainTypes.Keyword)

      CheckAndAddDomain(DomainTypes.Additional)
      CheckAndAddDomain(DomainTypes.Additional01)
      CheckAndAddDomain(DomainTypes.Additional02)
      CheckAndAddDomain(DomainTypes.Additional03)
      CheckAndAddDomain(DomainTypes.Additional04)
      CheckAndAddDomain(DomainTypes.Additional05)
      CheckAndAddDomain(DomainTypes.Additional06)
      CheckAndAddDomain(DomainTypes.Additional07)
      CheckAndAddDomain(DomainTypes.Additional08)
      CheckAndAddDomain(DomainTypes.Additional09)
      CheckAndAddDomain(DomainTypes.Additional10)
      CheckAndAddDomain(DomainTypes.Additional11)
      CheckAndAddDomain(DomainTypes.Additional12)
      CheckAndAddDomain(DomainTypes.Additional13)
      CheckAndAddDomain(DomainTypes.Additional14)
      CheckAndAddDomain(DomainTypes.Additional15)
      CheckAndAddDomain(DomainTypes.Additional16)
    End Sub
#End Region

#Region "     Item"
    ''' <summary>
    ''' Linear search by type; gives Nothing when the data source lacks that table.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal DomainType As DomainTypes) As Domain
      Get
        Dim Index As Integer = IndexOf(DomainType)
        If Index = -1 Then Return Nothing
        Return Item(Index)
      End Get
    End Property

    Default Public ReadOnly Property Item(ByVal Index As Integer) As Domain
      Get
        Return CType(List(Index), Domain)
      End Get
    End Property
#End Region

#Region "     Add"
    Public Sub Add(ByVal Item As Domain)
      ' Domain does not override Equals, so only the same instance is rejected; a second Domain of
      ' an existing type is still added.
      If List.Contains(Item) = False Then
        List.Add(Item)
      Else
        MsgBox(String.Format(ResAltaLin.ErrorAlreadyInList, "APDomain", Item.ToString), MsgBoxStyle.Exclamation)
      End If
    End Sub
#End Region

#Region "     Contains"
    Public Function Contains(ByVal DomainItem As Domain) As Boolean
      Return List.Contains(DomainItem)
    End Function

    Public Function Contains(ByVal DomainType As DomainTypes) As Boolean
      Return (IndexOf(DomainType) >= 0)
    End Function
#End Region

#Region "     IndexOf"
    Function IndexOf(ByVal DomainItem As Domain) As Integer
      Return List.IndexOf(DomainItem)
    End Function

    Function IndexOf(ByVal DomainType As DomainTypes) As Integer
      Dim I As Integer
      For I = 0 To Count - 1
        ' The first match is returned; the constructor adds each type at most once.
        If Item(I).Type = DomainType Then Return I
      Next I
      Return -1
    End Function
#End Region

#Region "     Remove"
    Public Sub Remove(ByVal DomainItem As Domain)
      List.Remove(DomainItem)
    End Sub
#End Region

#Region "     CheckAndAddDomain"
    Private Sub CheckAndAddDomain(ByVal DomainType As DomainTypes)
      ' Each probe builds a full Domain, which runs the display-name query and, when the table
      ' exists, the field query, so building the list costs up to 40 queries; List.Add is used
      ' directly, so the duplicate message of Add never appears here.
      Dim NewDomain As New Domain(m_DataSource, DomainType)
      If NewDomain.DisplayName.Length > 0 Then
        ' Only Adding Tables and Domains that are avaliable
        List.Add(NewDomain)
      End If

    End Sub

#End Region

  End Class

End Namespace
