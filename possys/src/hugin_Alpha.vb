''' <summary>
''' Declares native routines from HuginAlpha.dll and exposes one managed method, Plu_Gonder, that
''' calls two of them. It runs gpSetIni and then gfiProgramPluClearStockWrite, and returns the short
''' code from the write. If either call throws, the error is shown in a message box and the method
''' returns 0.
''' </summary>
Public Class hugin_Alpha

    Declare Function gfiPortInit2 Lib "HuginAlpha.dll" (ByRef PDeviceName As Short, ByRef PBaudrate As Short, ByRef PDataBits As Short, ByRef PStopBits As Short, ByRef PRts As Boolean, ByRef BDtr As Boolean, ByRef PXor As Boolean, ByRef PBreak As Boolean) As Short

    Declare Function gfiPortOpen Lib "HuginAlpha.dll" (ByRef RegID As Short) As Short

    Declare Function gfiPortClose Lib "HuginAlpha.dll" () As Short

    Declare Function gfiProgramLogoRead Lib "HuginAlpha.dll" (ByRef RegID As Short) As Short

    Declare Function gfiProgramLogoWrite Lib "HuginAlpha.dll" (ByRef RegID As Short) As Short

    Declare Function gfiProgramFunctionRead Lib "HuginAlpha.dll" (ByRef RegID As Short) As Short

    Declare Function gfiProgramFunctionWrite Lib "HuginAlpha.dll" (ByRef RegID As Short) As Short
    Declare Function gfiProgramPluRead Lib "HuginAlpha.dll" (ByRef RegID As Short) As Short

    Declare Function gfiProgramPluClearStockWrite Lib "HuginAlpha.dll" (ByRef RegID As Short) As Short

    Declare Sub gpSetIni Lib "HuginAlpha.dll" ()

    Public Function Plu_Gonder(ByVal Ch_Id As Short) As Short
        Dim sonuc As Short = 0
        Try

            gpSetIni()
            ' Ch_Id is a ByVal copy, so any change the native routine makes through its ByRef
            ' pointer never reaches the caller.
            sonuc = gfiProgramPluClearStockWrite(Ch_Id)


        Catch ex As Exception
            ' A load failure such as a missing DLL or entry point lands here before sonuc is
            ' assigned, so the result stays 0.
            eyaz.eyazdll4.MKUTU("Hata : " & ex.Message, "T", "Uyarı")

        End Try


        Plu_Gonder = sonuc
    End Function



End Class
