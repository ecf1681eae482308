' Declares the license application types with explicit codes 0 through 7, where Unknown takes the
' highest code.
Imports Microsoft.VisualBasic
Imports [MSReg4Lib]

Namespace License
    Public Enum ApplicationType
        Demo = 0
        AltaLin = 1
        AltaLin_Rent = 2
        AltaLin_Viewer = 3
        AltaLin_Basic = 4
        AltaLin_Professional = 5
        AltaLin_Enterprise = 6
        Unknown = 7
    End Enum
End Namespace
