Namespace ExcelExport
    
    '''<summary>
    '''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class CSVManagerRes
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Gibt die zwischengespeicherte ResourceManager-Instanz zurück, die von dieser Klasse verwendet wird.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("AltaLin.CSVManagerRes", GetType(CSVManagerRes).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Überschreibt die CurrentUICulture-Eigenschaft des aktuellen Threads für alle
        '''  Ressourcenzuordnungen, die diese stark typisierte Ressourcenklasse verwenden.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Der Name der Spalte darf nicht leer sein.  ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property errEmptyColumnName() As String
            Get
                Return ResourceManager.GetString("errEmptyColumnName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Die Tabelle konnte nicht gefunden werden.  ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property errMissingDataTable() As String
            Get
                Return ResourceManager.GetString("errMissingDataTable", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Beim Erzeugen des folgenden Ordners ist ein Fehler aufgetreten: ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property errWhileCreatingFolder() As String
            Get
                Return ResourceManager.GetString("errWhileCreatingFolder", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Beim Erstellen der OLEDB-Verbindung ist ein Fehler aufgetreten.  ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property errWhileCreatingOLEDBConnection() As String
            Get
                Return ResourceManager.GetString("errWhileCreatingOLEDBConnection", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Beim Löschen der Datei ist ein Fehler aufgetreten.  ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property errWhileDeletingFile() As String
            Get
                Return ResourceManager.GetString("errWhileDeletingFile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Beim Ausführen des SQL-Befehls ist ein Fehler aufgetreten: ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property errWhileExecutingSQLCommand() As String
            Get
                Return ResourceManager.GetString("errWhileExecutingSQLCommand", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Beim Öffnen der Datei ist ein Fehler aufgetreten.  ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property errWhileOpeningFile() As String
            Get
                Return ResourceManager.GetString("errWhileOpeningFile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Beim Schreiben in die Datei ist ein Fehler aufgetreten.  ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property errWhileWritingToFile() As String
            Get
                Return ResourceManager.GetString("errWhileWritingToFile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Die Daten aus dem Datensatz: ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property msgDataFromCurrentRecord() As String
            Get
                Return ResourceManager.GetString("msgDataFromCurrentRecord", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Export läuft ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property msgExporting() As String
            Get
                Return ResourceManager.GetString("msgExporting", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Der Vorgang wurde durch den Benutzer abgebrochen.  ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property msgShouldAbbort() As String
            Get
                Return ResourceManager.GetString("msgShouldAbbort", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Der folgende Ordner existiert nicht.
        '''Soll er erzeugt werden? ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property msgShouldCreateFolderForExportCSVFile() As String
            Get
                Return ResourceManager.GetString("msgShouldCreateFolderForExportCSVFile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Die Datei existiert bereits und soll überschrieben werden? ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property msgShouldOverwriteExistingCSVFile() As String
            Get
                Return ResourceManager.GetString("msgShouldOverwriteExistingCSVFile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die CSV ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property txtCSV() As String
            Get
                Return ResourceManager.GetString("txtCSV", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Provider=Microsoft.Jet.OLEDB.4.0;Data Source=%file_path%;Extended Properties=&quot;text;HDR=Yes;FMT=Delimited(char)&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property txtJet4ConnectionString() As String
            Get
                Return ResourceManager.GetString("txtJet4ConnectionString", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die text;HDR=Yes;FMT=Delimited(char) ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property txtJet4ExtendedProperties() As String
            Get
                Return ResourceManager.GetString("txtJet4ExtendedProperties", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Schema.ini ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property txtSchemaini() As String
            Get
                Return ResourceManager.GetString("txtSchemaini", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Unbenannt ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property txtUnnamed() As String
            Get
                Return ResourceManager.GetString("txtUnnamed", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
