Imports System.Xml
Imports System.Security.Cryptography
Imports System.Text

Imports System.Data.SqlClient


Namespace Datacontainer.ACT7

	''' <summary>
	''' Connection details for the ACT7 SQL Server instance, taken from a PAD file or given
	''' directly. The read connection is opened on demand and serves queries, row counts, the schema
	''' version and login checks.
	''' </summary>
	Public Class ACTDatabase
        Private m_sPAD As String = String.Empty
        Private m_sHost As String = String.Empty
        Private m_sDatabase As String = String.Empty

        Private m_ACTSQLConnection As ACTSQLConnection = Nothing

        Private m_ACTDomains As ACTDomainList = Nothing

        Private Const cSQLSelectDBVersion As String = "SELECT CONFIGVALUE FROM CTL_DBCONFIG WHERE NAME='SCHEMA VERSION'"
        Private Const cSQLSelectUserList As String = "SELECT USERLOGIN, PASSWORD FROM TBL_USER"
        Private Const cACTSQLInstanceName As String = "ACT7"

        Public Sub New()
        End Sub
        ''' <summary>
        ''' Host and database are read from the PAD file at once. If the file cannot be opened or
        ''' lacks the attributes, both stay empty.
        ''' </summary>
        Public Sub New(ByVal PAD As System.String)
            Me.New()
            m_sPAD = PAD
            ParsePADFile()
        End Sub

        Public Sub New(ByVal Host As String, ByVal Database As String)
            Me.New()
            m_sHost = Host
            m_sDatabase = Database
        End Sub


        Public Property Host() As String
            Get
                Return m_sHost
            End Get
            Set(ByVal Value As String)
                ' A new host means a different server, so the cached domain list is dropped and
                ' rebuilt on the next Domains access.
                If (m_sHost <> Value) Then
                    m_ACTDomains = Nothing
                End If
                m_sHost = Value
            End Set
        End Property

        Public Property Database() As String
            Get
                Return m_sDatabase
            End Get
            Set(ByVal Value As String)
                ' A different database also drops the cached domain list.
                If (m_sDatabase <> Value) Then
                    m_ACTDomains = Nothing
                End If
                m_sDatabase = Value
            End Set
        End Property


        Public ReadOnly Property Domains() As ACTDomainList
            Get
                If (m_ACTDomains Is Nothing) Then
                    ' Built on first access and kept until Host or Database changes.
                    m_ACTDomains = New ACTDomainList(Me)
                End If
                Return m_ACTDomains
            End Get
        End Property

        ''' <summary>
        '''     Gibt den aufgelösten SQL-Servernamen zurück, welcher sich über den Hostnamen
        '''     der Adresse und die Instanzbezeichnung "ACT7" zusammensetzt.
        ''' </summary>
        Public ReadOnly Property SQLServer() As String
            Get


                ' This getter rewrites m_sHost itself: "(local)" is replaced by this machine's
                ' name and the whole host is upper-cased. It bypasses the setter, so cached
                ' domains are kept. Example: "(local)" on machine "pc1" gives "PC1\ACT7".
                If (m_sHost.ToLower.IndexOf("(local)") > -1) Then
                    m_sHost = m_sHost.ToLower.Replace("(local)", System.Net.Dns.GetHostName.ToUpper).ToUpper
                End If

                ' The instance name is appended only when "act7" appears nowhere in the host,
                ' compared case-insensitively; "srv\ACT7" is returned unchanged.
                If (m_sHost.ToLower.IndexOf(cACTSQLInstanceName.ToLower) < 0) Then
                    Return m_sHost + "\" + cACTSQLInstanceName
                End If

                Return m_sHost

            End Get
        End Property

        ''' <summary>
        ''' 	Verbindung zur Datenbank für lesende Zugriffe herstellen
        ''' </summary>
        Public Sub Connect()

            ' Any existing connection is closed and dropped, so every call builds a fresh one
            ' against the current host and database.
            If (m_ACTSQLConnection IsNot Nothing) Then
                If (m_ACTSQLConnection.IsConnected = True) Then
                    m_ACTSQLConnection.Disconnect()
                End If
                m_ACTSQLConnection = Nothing
            End If

            ' These checks only show a message; the connection attempt below still runs.
            If (m_sHost = "") Then
                MsgBox(ResACTDatabase.ErrorNoHost, MsgBoxStyle.Information)
            End If

            If (m_sDatabase = "") Then
                MsgBox(ResACTDatabase.ErrorNoDatabase, MsgBoxStyle.Information)
            End If

            m_ACTSQLConnection = New Datacontainer.ACT7.ACTSQLConnection
            m_ACTSQLConnection.Connect(Me.SQLServer, m_sDatabase)
        End Sub

        ''' <summary>
        ''' True only while a connection object exists and reports itself connected.
        ''' </summary>
        Public Function IsConnected() As Boolean
            If (m_ACTSQLConnection Is Nothing) Then
                Return False
            End If

            If (m_ACTSQLConnection.IsConnected) Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' 	Verbindung zur aktuellen Datenbank deaktivieren
        ''' </summary>
        Public Sub Disconnect()
            If (m_ACTSQLConnection Is Nothing) Then
                Exit Sub
            End If
            If (m_ACTSQLConnection.IsConnected = True) Then
                m_ACTSQLConnection.Disconnect()
            End If
        End Sub

        ''' <summary>
        '''     SQL-Query starten und Datareader zurück geben
        ''' </summary>
        ''' <param name="SQLCommand">
        ''' 	SQL-Kommando für die Datenabfrag
        ''' </param>
        ''' <returns>
        ''' 	Gültiger eingehangener DataReader Bei nicht offener Verbindung wird versucht, die Verbindung
        '''     herzustellen. Schlägt dies fehl, wird der SQLDataReader NULL zurück gegeben. Kann
        ''' 	auch bei anderen Fehler NULL sein, prüfen, ob irgendwo her Text ausgegeben wird.
        '''     Der DataReader darf nicht vergessen zu schließen!
        ''' </returns>
        Public Function Query(ByVal SQLCommand As String) As SqlDataReader
#If (DEBUG) Then
            Debug.WriteLine("Execute SQL-Command:" + vbNewLine + SQLCommand)
#End If
            ' A missing or closed connection is reopened on demand. Nothing is returned when that
            ' fails, and the caller must close any reader it gets.
            If (m_ACTSQLConnection Is Nothing) Then
                Call Connect()
                If (Me.IsConnected = False) Then
                    Return Nothing
                End If
            End If

            If (m_ACTSQLConnection.IsConnected = False) Then
                Call Connect()
                If (Me.IsConnected = False) Then
                    Return Nothing
                End If
            End If

            Return m_ACTSQLConnection.SQLQuery(SQLCommand)
        End Function

        ''' <summary>
        '''     Count der Rows aus der SQL-Query ermitteln. Hierfür wird ein COUNT(*) ausgeführt.
        '''     Hinweis: Die eigentliche Row-Anzahl darf nicht aus dem SqlConnector.AfectedRows abgefragt werden,
        '''     da der SQLDataReader an sich asynchron arbeitet und sobald man zulange keine Daten aus dem DataReader
        '''     ausliest, gibt es wieder frei. Somit würde die Anzahl der Rows fehlerhaft berechnet.
        ''' </summary>
        ''' <param name="SQLQuery">
        '''     SQL-Query zum Abfragen der Anzahl von Datensätzen
        ''' </param>
        ''' <returns>Gültiger Wert größer gleich 0 bei Erfolg</returns>
        Public Function CountOfQuery(ByVal SQLQuery As String) As Integer
#If (DEBUG) Then
            Debug.WriteLine("Execute Count(*) from SQL-Query:" + vbNewLine + SQLQuery)
#End If

            ' Returns 0 when no connection can be made, the same as a query that matches no rows.
            If (m_ACTSQLConnection Is Nothing) Then
                Call Connect()
                If (Me.IsConnected = False) Then
                    Return 0
                End If
            End If

            If (m_ACTSQLConnection.IsConnected = False) Then
                Call Connect()
                If (Me.IsConnected = False) Then
                    Return 0
                End If
            End If

            Return m_ACTSQLConnection.CountOfSQLQuery(SQLQuery)
        End Function

        Public Function GetDBVersion() As String

            Dim ResultReader As SqlDataReader = Query(cSQLSelectDBVersion)
            Dim sVersion As String = String.Empty   ' n-Fach vergebenes Feld

            If (ResultReader IsNot Nothing) Then
                If (ResultReader.HasRows) Then
                    ' If several rows match, the last one read wins. No row or no connection gives
                    ' an empty string.
                    Do While (ResultReader.Read)
                        sVersion = ResultReader.GetString(0)
                    Loop
                End If
                ResultReader.Close()
            End If

            Return sVersion
        End Function

        ''' <summary>
        ''' 	Überprüfte, ob die angegebenen Username in der TBL_USER in
        ''' 	der benutzen Datenbank existiert.
        ''' </summary>
        Public Function IsValdUser(ByVal Username As String, ByVal UserPassword As String) As Boolean

            ' Every user row is read and filtered here rather than in SQL, so the size of TBL_USER
            ' sets the cost of each check.
            Dim ResultReader As SqlDataReader = Query(cSQLSelectUserList)
            Dim bUserFound As Boolean = False

            If (ResultReader Is Nothing) Then
                Return False
            End If

            If (Not ResultReader.HasRows) Then
                ResultReader.Close()
                Return False
            End If

            Do While ResultReader.Read
                ' User names match case-insensitively. The password check then tries the ACT7 and
                ' ACT9 hashes, each of the password as typed and lowercased, and the first hit
                ' returns True. The hash comparisons ignore case because stored hex may differ in
                ' letter case.
                If (String.Compare(Username, ResultReader.GetString(0), True) = 0) Then

                    ' PASSWORD encoden und in DB vergleichen [ACT2005 unterstützte nur 32 Zeichen!]
                    Dim ActualPassword As String = GetEncodedPasswordACT7Format(UserPassword)

                    'Überprüfte Usernamen mit PASSWORD (Charakter in Grossbuchstaben)
                    If (String.Compare(ActualPassword, ResultReader.GetString(1), True) = 0) Then
                        ResultReader.Close()

                        'Username und PASSWORD gefunden
                        Return True
                    End If

                    'Überprüfte Usernamen mit allen Kennwörtern (Charakter in Kleinbuchstaben)
                    ActualPassword = GetEncodedPasswordACT7Format(UserPassword.ToLower)
                    If (String.Compare(ActualPassword, ResultReader.GetString(1), True) = 0) Then
                        ResultReader.Close()

                        'Username und PASSWORD gefunden
                        Return True
                    End If

                    'Überprüfte Usernamen mit PASSWORD (Charakter in Grossbuchstaben)
                    ActualPassword = GetEncodedPasswordACT9Format(UserPassword)
                    If (String.Compare(ActualPassword, ResultReader.GetString(1), True) = 0) Then
                        ResultReader.Close()

                        'Username und PASSWORD gefunden
                        Return True
                    End If

                    'Überprüfte Usernamen mit allen Kennwörtern (Charakter in Kleinbuchstaben)
                    ActualPassword = GetEncodedPasswordACT9Format(UserPassword.ToLower)
                    If (String.Compare(ActualPassword, ResultReader.GetString(1), True) = 0) Then
                        ResultReader.Close()

                        'Username und PASSWORD gefunden
                        Return True
                    End If
                End If
            Loop

            ResultReader.Close()

            Return False
        End Function

        Private Function GetEncodedPasswordACT7Format(ByVal Password As String) As String
            'relevant seit ACT7 DB Version 30
            ' PASSWORD encoden und in DB vergleichen
            Return GetHashTextACT7(Password)
        End Function

        Private Function GetEncodedPasswordACT9Format(ByVal Password As String) As String
            ' PASSWORD encoden und in DB vergleichen
            Return GetHashTextACT9(Password)
        End Function
        Private Function GetHashTextACT7(ByVal sText As String) As String
            'relevant seit ACT7 DB Version 30

            ' Dann wandeln wir den String in einen byte-Array um.
            Dim strData() As Byte
            ' Das geht mit UnicodeEncoding
            Dim oUnicode As New System.Text.UnicodeEncoding()
            ' UnicodeEncoding is UTF-16 little-endian with two bytes per character, so "ab" hashes
            ' the four bytes 61 00 62 00.
            strData = oUnicode.GetBytes(sText)

            ' Der eigentliche Hash-Vorgang:
            Dim SHA1 As New System.Security.Cryptography.SHA1CryptoServiceProvider()
            Dim hash() As Byte
            hash = SHA1.ComputeHash(strData)

            ' Als letzten Schritt wandeln wir den byte-Array wieder in ein
            ' lesbare Zeichenkette um.
            Dim puffer As String = ""
            Dim i As Integer
            For i = 0 To hash.Length - 1
                ' "{0:X}" writes each byte without zero padding, so 0x0A becomes "A" and 0xFF
                ' becomes "FF". A 20-byte digest therefore gives 20 to 40 characters. Stored
                ' values must use this same unpadded form or no password will match.
                puffer += String.Format("{0:X}", hash(i))
            Next
            Return puffer
        End Function

        Private Function GetHashTextACT9(ByVal sText As String) As String

            Dim puffer As String = ""
            Dim strDataSHA512() As Byte

            Dim oUnicode As New System.Text.UnicodeEncoding()
            strDataSHA512 = oUnicode.GetBytes(sText)

            Dim SHA512 As New System.Security.Cryptography.SHA512Managed
            Dim hashSHA512() As Byte
            ' The ACT9 form hashes the UTF-16 bytes with SHA-512, then hashes that 64-byte digest
            ' again with SHA-1, so its output has the same unpadded hex shape as the ACT7 form.
            hashSHA512 = SHA512.ComputeHash(strDataSHA512)

            Dim SHA1 As New System.Security.Cryptography.SHA1CryptoServiceProvider()
            Dim hash() As Byte
            hash = SHA1.ComputeHash(hashSHA512)
            Dim i As Integer
            For i = 0 To hash.Length - 1
                puffer += String.Format("{0:X}", hash(i))
            Next
            Return puffer

        End Function

        ''' <summary>
        ''' 	Load the PAD file and read the host and database of the connection.
        ''' </summary>
        Private Sub ParsePADFile()
            Dim objXmlReader As XmlReader

            'Get connection config from PAD file.
            Try
                ' Read PAD file
                Dim objXmlTextReader As New XmlTextReader(m_sPAD)
                ' Without a resolver, no external DTDs or entities referenced by the file are
                ' fetched.
                objXmlTextReader.XmlResolver = Nothing
                objXmlReader = objXmlTextReader

            Catch comErr As Exception
                MsgBox(ResACTDatabase.ErrorOpenPADFile + vbNewLine + comErr.ToString, MsgBoxStyle.Exclamation)
                Exit Sub
            End Try

            Try
                While objXmlReader.Read
                    Select Case objXmlReader.NodeType
                        Case XmlNodeType.Element
                            Select Case objXmlReader.Name
                                ' Any of these three element names carries the connection. If several
                                ' occur, the last one read wins.
                                Case "MercuryDatabase", "ACT2005Database", "ACTDatabase"
                                    ' Parsing of PAD-file successful -> read connection settings
                                    m_sDatabase = objXmlReader.GetAttribute("name")
                                    m_sHost = objXmlReader.GetAttribute("host")

                                    ' A missing name or host attribute clears both values, so no
                                    ' half-filled target remains.
                                    If ((m_sDatabase Is Nothing) Or (m_sHost Is Nothing)) Then
                                        MsgBox(ResACTDatabase.ErrorNoInformationsInPADFile, MsgBoxStyle.Exclamation)
                                        m_sDatabase = ""
                                        m_sHost = ""

                                        objXmlReader.Close()
                                        Exit Sub
                                    End If

                                    ' "." is turned into "localhost", which SQLServer later extends to
                                    ' "localhost\ACT7".
                                    If (m_sHost = ".") Then
                                        m_sHost = "localhost"
                                    End If

                            End Select
                    End Select
                End While
            Catch comErr As Exception
                MsgBox(ResACTDatabase.ErrorOpenPADFile + vbNewLine + comErr.ToString, MsgBoxStyle.Exclamation)
                m_sDatabase = ""
                m_sHost = ""
            End Try

            If (objXmlReader IsNot Nothing) Then
                objXmlReader.Close()
            End If

            Exit Sub
        End Sub

    End Class

End Namespace
