Imports System.Resources

Namespace Datacontainer.ACT7.Import

    ''' <summary>
    ''' Stellt einen ResourceManager zur Verfügung um auf binäre Ressourcen (Text, Icon und Bitmap) zuzugreifen
    ''' </summary>
    Public Class XCommonRes
        Private m_ResMan As ResourceManager

        '''------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Erzeugt ein Objekt-Exemplar
        ''' </summary>
        ''' <param name="ResName">Dateiname/Namensraum der Ressource-Datei. Beispiel:"AltaLin.ResImport"</param>
        '''------------------------------------------------------------------------------------------
        Public Sub New(ByVal ResName As String)
            ' The resources are looked up in the assembly of the runtime type, so a subclass
            ' declared in another assembly searches that assembly, not this one.
            Me.m_ResMan = New ResourceManager(ResName, Me.GetType.Assembly)
        End Sub

        '''------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Gibt String-Ressource-Eintrag zurück. Der synonyme Wert ist in zentraler Enummeration 
        ''' <see cref="Text">XCommonRes.Text</see> zu definieren.
        ''' </summary>
        '''	<param name="ResText"><see cref="Text">XCommonRes.Text</see></param>
        ''' <param name="arg">Erforderliche Parameter für Ressource-Ausdruck <seealso cref="String.Format">s. Format-Funktion</seealso></param>
        ''' <returns>Gibt Ausdruck der Ressource-Datei zurück</returns>
        ''' <remarks>
        ''' Bei arg () auch Dereferenzierungen ausführen. 
        ''' Beispiel falsch: ,"[Name].[Vorname]" 
        ''' Beispiel richtig: objItem.Name, objItem.VorName
        ''' </remarks>
        '''------------------------------------------------------------------------------------------
        Public Function GetText(ByVal ResText As Text, ByVal ParamArray arg() As String) As String
            Dim strText As String
            ' If the key is missing, XStr returns "ResourceText(Name)". That text has no braces,
            ' so formatting it succeeds and the caller gets the placeholder text.
            Dim strInput As String = XStr(ResText)
            Try
                ' A placeholder index beyond the number of arguments, or a stray brace, throws
                ' FormatException. In that case the unformatted text is returned after the message
                ' box. For example, "{1}" with one argument fails.
                strText = String.Format(strInput, arg)
            Catch Ex As Exception
                MsgBox("Fehler bei ResourceText '" & CType(ResText, System.Enum).ToString & "'." & System.Environment.NewLine & System.Environment.NewLine & Ex.ToString)
                Return strInput
            End Try
            Return strText
        End Function

        ''' <summary>
        ''' Gibt ein Icon zurück. Wenn nicht angebbar, dann Nothing.
        ''' </summary>
        ''' <param name="ResIcon">XCommonRes.Icon</param>
        ''' <returns>Icon-Objekt</returns>
        Public Function GetIcon(ByVal ResIcon As Icon) As System.Drawing.Icon
            Dim Icoon As System.Drawing.Icon = Nothing
            Dim strIcon As String = CType(ResIcon, System.Enum).ToString
            Try
                ' A missing key gives Nothing, and casting Nothing does not throw, so no message
                ' appears and Nothing is returned. Only a resource of another type raises the
                ' error message.
                Icoon = CType(m_ResMan.GetObject(strIcon), System.Drawing.Icon)
            Catch Ex As Exception
                MsgBox("Fehler bei ResourceIcon '" & strIcon & "'." & System.Environment.NewLine & System.Environment.NewLine & Ex.ToString)
            End Try
            Return Icoon
        End Function

        ''' <summary>
        ''' Gibt ein Bitmap zurück. Wenn nicht angebbar, dann Nothing
        ''' </summary>
        ''' <param name="ResIcon">Identifizierer für das Icon in XCommonRes.Icon</param>
        ''' <returns>Bitmap-Objekt</returns>
        Public Function GetBitmap(ByVal ResIcon As Icon) As System.Drawing.Bitmap
            Dim Bildchen As System.Drawing.Bitmap = Nothing
            Dim strIcon As String = CType(ResIcon, System.Enum).ToString
            Try
                ' The key is the name of the Icon enum member. A missing key returns Nothing
                ' silently, the same as in GetIcon.
                Bildchen = CType(m_ResMan.GetObject(strIcon), System.Drawing.Bitmap)
            Catch Ex As Exception
                MsgBox("Fehler bei ResourceBitmap '" & strIcon & "'." & System.Environment.NewLine & System.Environment.NewLine & Ex.ToString)
            End Try
            Return Bildchen
        End Function

        '''------------------------------------------------------------------------------------------
        ''' <summary>Standardspeicher für Text bereitstellen</summary>
        ''' <param name="ResText"><see cref="Text">XCommonRes.Text</see></param>
        ''' <returns>Gibt unbehandelten String aus Resource-Datei zurück</returns>
        '''------------------------------------------------------------------------------------------
        Private Function XStr(ByVal ResText As Text) As String
            ' The resource key is the enum member name, so renaming a member breaks its lookup.
            ' For example, Text.LogCreated reads the key "LogCreated".
            Dim strID As String = CType(ResText, System.Enum).ToString
            Dim str As String
            Try
                ' GetObject returns Nothing for a missing key. ToString then throws, and that
                ' exception is what leads to the fallback text.
                str = m_ResMan.GetObject(strID).ToString
            Catch Ex As Exception
                MsgBox("Fehler bei ResourceText '" & strID & "'." & System.Environment.NewLine & Ex.ToString)
                str = "ResourceText(" & strID & ")"
            End Try
            Return str
        End Function

        ''' <summary>
        ''' synonyme Zeichenfolge für Text
        ''' </summary>
        Public Enum Text
            ''' <summary>
            ''' Each member name must exactly match a string key in the resource file. Member order
            ''' does not affect the lookup.
            ''' </summary>
            MultipleAttributeNameInSourceAttributes
            MultipleAttributeNameInDestinationAttributes
            NoIDInDestinationAttributes
            DestinationAttributeAlreadyInAttributeLink
            BeSureTargetAttributeIsMappedWithSourceAttribute
            AttributeNameACTImportInfo
            AttributeNameACTImportError
            ProtocolDataImportToACT
            ProtocolExecutionDate
            ProtocolDemoExecution
            ProtocolCountOfFieldMappings
            ProtocolFieldMapping
            ProtocolACTDomainNotSupported
            ProtocolDomainToImportData
            ProtocolAttributeLinkBetweenSourceAndDestination
            ProtocolCountOfSourceDataRecords
            ProtocolCountOfDestinationDataRecords
            StatusImportingData4
            LogNotCreated
            LogDetailNoDataInSourceAttributeForDestinationAttribute
            LogNotCreatedInDemo
            StatusImportingData2
            LogCreated
            LogNotFoundInDestinationData
            ProtocolOperationAbortedByUser
            ProtocolCountOfDifferentDataInDestinationData
            ProtocolCountOfNotFoundedRecords
            ProtocolCountOfCreatedRecords
            ProtocolCountOfChangedFiledValues
            ProtocolCountOfNotChangedFieldValues
            ProtocolCountOfNotChangedBecauseOfAnError
            ProtocolDurationOfOperation
            ErrorWhileCreatingAttribute
            CantConvertAttributeValueToGUID
            StatusReadingGUIDsFromDestinationData
        End Enum

        Public Enum Icon
            Leer
        End Enum

        Public Enum Bitmap
            Leer
        End Enum

    End Class

End Namespace
