Namespace Datacontainer.ACT7.Import
	''' <summary>
	''' Keeps each GUID at most once. Indices follow the order in which items were added.
	''' </summary>
	Public Class GUIDList
		Inherits CollectionBase

		' Ein GUID in der Liste referenzieren
		Default Public Property Item(ByVal Index As Integer) As Guid
			Get
				Dim oValue As Object

				oValue = Me.List(Index)

				If oValue Is Nothing Then
					Return Nothing
				Else
					Return CType(oValue, Guid)
				End If
			End Get
			Set(ByVal Value As Guid)
				Me.List(Index) = Value
			End Set
		End Property

		' Ein Objekt zur Liste hinzufügen
		Public Function Add(ByVal Item As Guid) As Integer
			' A duplicate is not added. The user gets a modal warning and the caller receives -1
			' instead of an index.
			If Not Contains(Item) Then
				Return Me.List.Add(Item)
			Else
				MsgBox(String.Format(ResAltaLin.ErrorAlreadyInList, _
									 "GUID", _
									 Item.ToString), _
					   MsgBoxStyle.Exclamation, _
					   Nothing)
				Return -1
			End If
		End Function


		' Checken, ob ein Objekt mit den entsprechenden Werten in der Liste
		' gefunden wird
		Public Function Contains(ByVal Value As Guid) As Boolean

			Return IndexOf(Value) <> -1

		End Function

		' IndexOf gibt den Index des Items (wenn gefunden) zurück
		' Parameters: ein GUID 

		Private Function IndexOf(ByVal Value As Guid) As Integer
			Dim iIndex As Integer

			' This is a linear scan, so every Add costs time in proportion to Count.
			For iIndex = 0 To Me.Count - 1
				If Value.CompareTo(Item(iIndex)) = 0 Then
					Return iIndex
				End If
			Next iIndex

			Return -1
		End Function 'IndexOf 

	End Class


End Namespace
