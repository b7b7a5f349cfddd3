' Stand-in for the maker's licence, registration and time-lock checks (BQTimeLock100Net). There is
' no licence service here, so every check refuses: no key, company name, setting or date passes.
' The checks only answer; they change nothing the program holds (its product globals are its own).
Namespace BQTimeLock100Net
    Public Module TimeLockRegLicProc
        ' Above 0 and not 999/1000 (the evaluation answers): the login treats it as not validated.
        Private Const TimeLockNotValidated As Integer = 1
        ' -1 (True) would mean licensed.
        Private Const NotLicensed As Integer = 0

        Public Function gf_CheckTimeLock(ByVal companyName As String, ByVal productCode As String,
                                         ByVal productName As String, ByVal productVersion As String) As Integer
            Return TimeLockNotValidated
        End Function

        Public Function gf_CheckLicensing(ByVal connection As Object, ByVal companyName As String, ByVal productCode As String,
                                          ByVal productName As String, ByVal productVersion As String) As Integer
            Return NotLicensed
        End Function

        Public Function gf_ValidateLicenseKey(ByVal connection As Object, ByVal companyName As String, ByVal productCode As String,
                                              ByVal productName As String, ByVal productVersion As String, ByVal licenseKey As String) As Boolean
            Return False
        End Function

        Public Function gf_ValidateAndSaveRegKey(ByVal registrationKey As String, ByVal companyName As String,
                                                 ByVal productCode As String, ByVal appendChars As String) As Boolean
            Return False
        End Function
    End Module
End Namespace
