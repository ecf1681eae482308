' Decides which product edition is licensed by wrapping an external registration object. The
' constructor builds the edition list (four coded editions plus a demo without code), hands its
' parallel name and code arrays to that object, and starts with the demo as the current licence.
' ValidateLicense and ChangeLicense load the stored registration, ask the user for entry when
' needed and map the registered product name back to an edition, falling back to the demo. The
' read-only properties pass values through from the registration object, and ClearLicense deletes
' stored registration files.
Imports MSReg4Lib
Imports System.IO
Imports System.Reflection

Namespace License
    Public Class Manager
        Inherits BaseErrorMessage

        Private m_oRegistrierung As clMSReg4Lib
        Private m_oApps As ApplicationVersionList
        Private m_oDemoLicense As ApplicationVersion
        Private m_oCurrentLicense As ApplicationVersion

        Public Sub New()
            Dim sProduct As String
            Dim oTrademark As AssemblyTrademarkAttribute
            Dim oCrypter As MSCrypter
            Dim sKeySeparator As String

            ClearError()

            ' The product text comes from the assembly's trademark attribute; the registration
            ' name is cut from it further down.
            oTrademark = Attribute.GetCustomAttribute(System.Reflection.Assembly.GetExecutingAssembly(), GetType(System.Reflection.AssemblyTrademarkAttribute))
            sProduct = oTrademark.Trademark
            oCrypter = New MSCrypter("<MSCRYPTER-KEY>")
            sKeySeparator = "="

            m_oApps = New ApplicationVersionList
            ' The four paid editions get decoded codes, which GetCodeArray later turns into digit
            ' strings for ProduktLizenzen.
            m_oApps.Add("AltaLin4 Viewer", "AltaLin4 Viewer", oCrypter.Decode("EaanE1hyPnCApx00z2dNBNv7mIUFpY21kuDcU9iooOE" + sKeySeparator), ApplicationType.AltaLin_Viewer)
            m_oApps.Add("AltaLin4 Basic", "AltaLin4 Basic", oCrypter.Decode("0ddFe4ioyc4unkN1wf21g4MoL5NJOzw/cbieK9eWGD8" + sKeySeparator), ApplicationType.AltaLin_Basic)
            m_oApps.Add("AltaLin4 Professional", "AltaLin4 Professional", oCrypter.Decode("19v8rIz2ZbVXBVz5iXLhvDro87APcEknUp8BVMZWarg" + sKeySeparator), ApplicationType.AltaLin_Professional)
            m_oApps.Add("AltaLin4 Enterprise", "AltaLin4 Enterprise", oCrypter.Decode("99HAoIqYYsO37W6OdzWAqgJwrJubpBnlj2twvLlMhxA" + sKeySeparator), ApplicationType.AltaLin_Enterprise)

            ' The demo has an empty code, so it is left out of both arrays given to the
            ' registration object, yet it can still be chosen as the current licence.
            m_oDemoLicense = m_oApps.Add("AltaLin4 Demo", "AltaLin4 Demo", "", ApplicationType.Demo)
            m_oCurrentLicense = m_oDemoLicense

            m_oRegistrierung = New clMSReg4Lib
            With m_oRegistrierung
                .ProduktNamen = m_oApps.GetNameArray
                .ProduktLizenzen = m_oApps.GetCodeArray
                ' The first two characters are read as digits giving start and length: for a
                ' trademark "14abcdef", Val gives 1 and 4, and Substring(1, 4) returns "4abc".
                .Name = sProduct.Substring(Val(sProduct.Chars(0)), Val(sProduct.Chars(1)))

                .HinweisTestVersion = ResAltaLin.VersionMsgNoACTLookupInDemoMode
            End With
        End Sub


        Public Function ValidateLicense() As Boolean
            ClearError()

            With m_oRegistrierung
                Try
                    .RegistrierungLaden()
                Catch ex As Exception
                    SetError("Es ist ein Fehler bei der Jalnelia-Solsanor Registrierung aufgetreten." & vbNewLine & ex.ToString)
                    Return False
                End Try

                ' A mode of 0 counts as unregistered and brings up the entry dialog; if it is
                ' still 0 afterwards the check fails. Mode 1 selects the demo, and any other mode
                ' selects the edition named by Produkt.
                If .RegistrierungsModus = 0 Then
                    .RegistrierungEingeben()
                    If .RegistrierungsModus = 0 Then
                        Return False
                    End If
                End If

                If .RegistrierungsModus = 1 Then
                    m_oCurrentLicense = m_oDemoLicense
                Else
                    ' A product name missing from the list falls back to the demo instead of
                    ' keeping the previous licence.
                    If m_oApps.Contains(.Produkt) Then
                        m_oCurrentLicense = m_oApps.Item(.Produkt)
                    Else
                        m_oCurrentLicense = m_oDemoLicense
                    End If
                End If

            End With

            ' True means some licence, possibly the demo, is now current; False comes only from a
            ' load failure or a mode still 0.
            Return True
        End Function

        Public Function ChangeLicense() As Boolean
            ClearError()

            With m_oRegistrierung
                Try
                    .RegistrierungLaden()
                Catch ex As Exception
                    SetError(ResAltaLin.ErrorWhileRegistration & vbNewLine & ex.ToString)
                    Return False
                End Try

                ' Unlike ValidateLicense, the entry dialog is always shown here, so the user can
                ' switch editions.
                .RegistrierungEingeben()
                If .RegistrierungsModus = 0 Then
                    Return False
                End If

                If .RegistrierungsModus = 1 Then
                    m_oCurrentLicense = m_oDemoLicense
                Else
                    If m_oApps.Contains(.Produkt) Then
                        m_oCurrentLicense = m_oApps.Item(.Produkt)
                    Else
                        m_oCurrentLicense = m_oDemoLicense
                    End If
                End If

            End With

            Return True
        End Function

        Public Sub ClearLicense()
            Dim oApp As ApplicationVersion
            Dim sFile As String
            Dim oEx As Exception

            ClearError()

            ' For each edition, the demo included, two files named after it are tried under the
            ' common application-data folder: one in an older folder layout and one in the current
            ' one.
            For Each oApp In m_oApps
                'Alt
                sFile = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & _
                       System.IO.Path.DirectorySeparatorChar & "Jalnelia-Solsanor" & _
                       System.IO.Path.DirectorySeparatorChar & "MSReg3" & _
                       System.IO.Path.DirectorySeparatorChar & "MSReg3_" & oApp.Name & ".xml"

                ' A file that cannot be deleted is reported through SetError, and the loop goes on
                ' with the remaining files.
                If IO.File.Exists(sFile) Then
                    Try
                        IO.File.Delete(sFile)
                    Catch ex As Exception
                        oEx = ex
                        SetError(oEx.Message)
                    End Try
                End If
                'Neu
                sFile = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & _
                       System.IO.Path.DirectorySeparatorChar & "Jalnelia-Solsanor" & _
                       System.IO.Path.DirectorySeparatorChar & "MSReg" & _
                       System.IO.Path.DirectorySeparatorChar & "MSReg_" & oApp.Name & ".xml"

                If IO.File.Exists(sFile) Then
                    Try
                        IO.File.Delete(sFile)
                    Catch ex As Exception
                        oEx = ex
                        SetError(oEx.Message)
                    End Try
                End If
            Next
        End Sub

        Public ReadOnly Property License() As ApplicationVersion
            Get
                Return m_oCurrentLicense
            End Get
        End Property

        Public ReadOnly Property LicenseNumber() As String
            Get
                ' Joins the two parts with a hyphen: "AB" and "1234" give "AB-1234".
                Return String.Format("{0}-{1}", m_oRegistrierung.LizenzKuerzel, _
                                                m_oRegistrierung.LizenzZiffern)
            End Get
        End Property
        Public ReadOnly Property SystemNumber() As String
            Get
                Return m_oRegistrierung.Systemnummer
            End Get
        End Property
        Public ReadOnly Property RegCode() As String
            Get
                Return m_oRegistrierung.RegCodeEingabe
            End Get
        End Property

        Public ReadOnly Property LicenseIsTimeLimited() As Boolean
            Get
                Return m_oRegistrierung.EndDatum
            End Get
        End Property
        Public ReadOnly Property LicenseLimitedDate() As DateTime
            Get
                Return m_oRegistrierung.EndDatumMod
            End Get
        End Property

        Public ReadOnly Property DemoRemainingDays() As Integer
            Get
                Return m_oRegistrierung.Testdauer
            End Get
        End Property

        Public ReadOnly Property DemoRemainingStarts() As Integer
            Get
                Return m_oRegistrierung.Testversuche
            End Get
        End Property

        Public ReadOnly Property DemoRestrictions() As String
            Get
                ' Returns the hint text that the constructor set from a resource string.
                Return m_oRegistrierung.HinweisTestVersion
            End Get
        End Property
    End Class
End Namespace
