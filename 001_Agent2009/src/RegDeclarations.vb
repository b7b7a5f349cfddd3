' Stores and reads application settings in three places: the current user's registry hive, the
' local machine and users hives, and a name/value table AGSTable reached over the shared OleDb
' connection ConAG. Registry access goes through Microsoft.Win32.RegistryKey. The Win32 constants
' and Declare functions sit beside it for direct API calls. Overloads of gp_WritetoReg and
' gf_GetRegSetting choose between the database and the registry by argument count. A failed
' database write falls back to gf_SaveRegSetting, and exceptions are passed to
' gp_ExceptionHandler.
Option Strict Off
Option Explicit On

Imports Microsoft.Win32
Imports System.Data.OleDb

Module regDeclarations

#Region "Shared Variables"
    Public AppPath As String
#End Region

#Region "Constants"

    ''' <summary>
    ''' Predefined hive handles. The high bit is set, so as signed Integers these values are
    ''' negative.
    ''' </summary>
    Public Const HKEY_CLASSES_ROOT As Integer = &H80000000
    Public Const HKEY_CURRENT_USER As Integer = &H80000001
    Public Const HKEY_LOCAL_MACHINE As Integer = &H80000002
    Public Const HKEY_USERS As Integer = &H80000003
    ''' <summary>
    ''' Access rights are bit flags combined with Or; KEY_ALL_ACCESS (&amp;H3F = 63) is exactly
    ''' 1+2+4+8+16+32, the six flags listed here.
    ''' </summary>
    Public Const KEY_QUERY_VALUE As Short = &H1S
    Public Const KEY_SET_VALUE As Short = &H2S
    Public Const KEY_CREATE_SUB_KEY As Short = &H4S
    Public Const KEY_ENUMERATE_SUB_KEYS As Short = &H8S
    Public Const KEY_NOTIFY As Short = &H10S
    Public Const KEY_CREATE_LINK As Short = &H20S
    Public Const KEY_ALL_ACCESS As Short = &H3FS
    Public Const REG_OPTION_NON_VOLATILE As Short = 0
    Public Const REG_OPTION_VOLATILE As Short = &H1S
    ''' <summary>
    ''' Registry value type codes; REG_DWORD and REG_DWORD_LITTLE_ENDIAN are the same code, 4.
    ''' </summary>
    Public Const REG_NONE As Short = 0
    Public Const REG_SZ As Short = 1
    Public Const REG_EXPAND_SZ As Short = 2
    Public Const REG_BINARY As Short = 3
    Public Const REG_DWORD As Short = 4
    Public Const REG_DWORD_LITTLE_ENDIAN As Short = 4
    Public Const REG_DWORD_BIG_ENDIAN As Short = 5
    Public Const REG_LINK As Short = 6
    Public Const REG_MULTI_SZ As Short = 7
    Public Const REG_RESOURCE_LIST As Short = 8
    Public Const REG_FULL_RESOURCE_DESCRIPTOR As Short = 9
    Public Const REG_RESOURCE_REQUIREMENTS_LIST As Short = 10

    Public Const BIF_RETURNONLYFSDIRS As Integer = 1
    Public Const MAX_PATH As Integer = 260

    ' To get r of help in an application.
    Public Const HELP_CONTEXT As Integer = &H1             ' Display topic in ulTopic
    Public Const HELP_FINDER As Integer = &HB              ' Display topic in finder
    Public Const HELP_PARTIALKEY As Integer = &H105         ' call the search engine in winhelp

#End Region

#Region "Structures"
    ''' <summary>
    ''' RegCreateKeyEx below declares lpSecurityAttributes as an Integer, so this structure is not
    ''' passed through that declaration.
    ''' </summary>
    Public Structure SECURITY_ATTRIBUTES
        Dim nLength As Integer
        Dim lpSecurityDescriptor As Integer
        Dim bInheritHandle As Boolean
    End Structure
#End Region

#Region "Connection String"



#End Region

#Region "Declare Functions"
    ' Windows 98 code Win98 registry functions
    Declare Function lstrcat Lib "kernel32" Alias "lstrcatA" (ByVal lpString1 As String, ByVal lpString2 As String) As Integer
    ''' <summary>
    ''' The string buffers in these ANSI declarations are written by the API, so callers must
    ''' pre-size them, for example to MAX_PATH characters.
    ''' </summary>
    Declare Function SHGetPathFromIDList Lib "shell32" (ByVal pidList As Integer, ByVal lpBuffer As String) As Integer

    ' 32 bit API declarations
    Declare Function RegCloseKey Lib "advapi32.dll" (ByVal hKey As Integer) As Integer
    Declare Function RegCreateKeyEx Lib "advapi32.dll" Alias "RegCreateKeyExA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByVal Reserved As Integer, ByVal lpClass As String, ByVal dwOptions As Integer, ByVal samDesired As Integer, ByVal lpSecurityAttributes As Integer, ByRef phkResult As Integer, ByRef lpdwDisposition As Integer) As Integer
    ''' <summary>
    ''' nSize is in/out: the buffer length goes in, the length written comes back.
    ''' </summary>
    Declare Function GetComputerName Lib "kernel32" Alias "GetComputerNameA" (ByVal lpBuffer As String, ByRef nSize As Integer) As Integer
    Declare Function RegSetValueEx Lib "advapi32" Alias "RegSetValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal Reserved As Integer, ByVal dwType As Integer, ByVal szData As String, ByVal cbData As Integer) As Integer
#End Region

#Region "GetfromReg"
    ''' <summary>
    ''' CreateSubKey opens the subkey under the current user or creates the whole path, so a missing
    ''' key is not an error here.
    ''' </summary>
    Public Sub gp_WritetoReg(ByRef BufferString As String, ByRef TheKey As String, ByRef TheKeyValue As String)
        Try
            Dim keyName As String = BufferString
            Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey(keyName)
            Dim key1 As String = TheKey
            Dim value1 As Object = TheKeyValue
            key.SetValue(key1, value1)
            key.Close()
        Catch oEx As Exception
            gp_ExceptionHandler(oEx, False, "BillQuick Agent 2009", True)
        End Try
    End Sub

    ''' <summary>
    ''' Database overload, an upsert keyed on ParamName. OleDb parameters bind by position, not by
    ''' name, so each AddWithValue order must match the order of the ? marks. The update adds the
    ''' value before the name; the insert adds the name first. Appending "" turns Nothing into an
    ''' empty string.
    ''' </summary>
    Public Sub gp_WritetoReg(ByVal sParamName As String, ByVal sParamValue As String)
        Try
            Dim ocmdADO As New OleDbCommand("", ConAG)
            Dim bExist As Byte
            Dim sSql As String
            If ConAG.State <> ConnectionState.Open Then ConAG.Open()
            sSql = "Select Count(*) FROM AGSTable Where [ParamName]=?;"
            ocmdADO.CommandText = sSql
            ocmdADO.Parameters.AddWithValue("@ParamName", sParamName & "")
            ' A nonzero count updates every row with that name; zero inserts a new row.
            bExist = CByte(ocmdADO.ExecuteScalar)
            ' Clearing is needed because the select's parameter would otherwise stay first in the
            ' positional list.
            ocmdADO.Parameters.Clear()
            If bExist Then
                sSql = "Update AGSTable Set [ParamValue] = ? "
                sSql = sSql & "Where [ParamName]=?"
                ocmdADO.Parameters.AddWithValue("@ParamValue", sParamValue & "")
                ocmdADO.Parameters.AddWithValue("@ParamName", sParamName & "")
            Else
                sSql = "Insert into AGSTable (ParamName, ParamValue) Values (?, ?)"
                ocmdADO.Parameters.AddWithValue("@ParamName", sParamName & "")
                ocmdADO.Parameters.AddWithValue("@ParamValue", sParamValue & "")
            End If
            ocmdADO.CommandText = sSql
            ocmdADO.ExecuteNonQuery()
        Catch oEx As Exception
            ' Errors whose message contains "initialized" are not reported, but they still fall
            ' through to the registry fallback.
            If oEx.Message.IndexOf("initialized") = -1 Then
                gp_ExceptionHandler(oEx, False, "BillQuick Agent 2009", True)
            End If
            ' The fallback stores the value under GENERAL with sParamName as the value name in the
            ' current user's hive.
            gf_SaveRegSetting(AppName:="AG100", SectionName:="GENERAL", KeyName:=sParamName, KeyValue:=sParamValue)
        End Try
    End Sub

    ''' <summary>
    ''' Same as gp_WritetoReg, but under the local machine hive and without a Try, so exceptions
    ''' reach the caller.
    ''' </summary>
    Public Sub gp_WritetoRegMac(ByRef BufferString As String, ByRef TheKey As String, ByRef TheKeyValue As String)
        Dim keyName As String = BufferString
        Dim key As RegistryKey = Registry.LocalMachine.CreateSubKey(keyName)
        Dim key1 As String = TheKey
        Dim value1 As Object = TheKeyValue
        key.SetValue(key1, value1)
        key.Close()
    End Sub

    ''' <summary>
    ''' Returns "" when the subkey is missing. A missing value name makes GetValue return Nothing;
    ''' CStr keeps it Nothing, which VB string comparison treats as equal to "".
    ''' </summary>
    Public Function gf_GetfromReg(ByRef keybuffer As String, ByRef KeyValue As String) As String
        Dim keyName As String, keyvalue1 As String
        keyName = keybuffer
        Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey(keyName)
        ' If subkey does not exist, then return nothing.
        If key Is Nothing Then
            Return ""
        End If
        keyvalue1 = CStr(key.GetValue(KeyValue))
        If Not key Is Nothing Then
            key.Close()
        End If
        Return keyvalue1
    End Function

    ''' <summary>
    ''' Reads relative to the HKEY_USERS root, so keybuffer must start with a user hive name. For
    ''' example, ".DEFAULT\SOFTWARE\BRINOMEX\AG100" reads what gp_SetDBtoRegistry writes.
    ''' </summary>
    Public Function gf_GetDBfromReg(ByRef keybuffer As String, ByRef KeyValue As String) As String
        Dim keyName As String, keyvalue1 As String
        keyName = keybuffer
        Dim key As RegistryKey = Registry.Users.OpenSubKey(keyName)
        ' If subkey does not exist, then return nothing.
        If key Is Nothing Then
            Return ""
        End If
        keyvalue1 = CStr(key.GetValue(KeyValue))
        If Not key Is Nothing Then
            key.Close()
        End If
        Return keyvalue1
    End Function
    ''' <summary>
    ''' Same body as gf_GetfromReg: it reads the current user hive.
    ''' </summary>
    Public Function gf_GetfromReg1(ByRef keybuffer As String, ByRef KeyValue As String) As String
        Dim keyName As String, keyvalue1 As String
        keyName = keybuffer
        Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey(keyName)
        ' If subkey does not exist, then return nothing.
        If key Is Nothing Then
            Return ""
        End If
        keyvalue1 = CStr(key.GetValue(KeyValue))
        If Not key Is Nothing Then
            key.Close()
        End If
        Return keyvalue1
    End Function
    ''' <summary>
    ''' Writes to HKCU\SOFTWARE\BRINOMEX\&lt;AppName&gt;\&lt;trimmed SectionName&gt;, with the name
    ''' and value trimmed. This is the path that the four-argument gf_GetRegSetting reads.
    ''' </summary>
    Public Sub gf_SaveRegSetting(ByRef AppName As String, ByRef SectionName As String, ByRef KeyName As String, ByRef KeyValue As String)
        Dim sKeyName As String, sKeyValue As String
        Dim sSectionName As String
        Try
            sKeyValue = ""
            sSectionName = "SOFTWARE\BRINOMEX\" & AppName & "\" & Trim(SectionName)
            Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey(sSectionName)
            sKeyName = KeyName.Trim
            sKeyValue = KeyValue.Trim
            key.SetValue(sKeyName, sKeyValue)
            key.Close()
        Catch oEx As Exception
            gp_ExceptionHandler(oEx, False, "BillQuick Agent 2009", True)
        End Try
    End Sub

    Public Sub gp_SetDBtoRegistry(ByRef KeyValue As String, Optional ByVal keyName As String = "")
        Dim nPosition As Short
        ' Cuts the value at the first Chr(0), as a buffer filled by an API would hold. Because
        ' KeyValue is ByRef, the caller's variable is shortened too. For example, "C:\a.mdb" &
        ' Chr(0) & "xx" becomes "C:\a.mdb". UCase does not move the position.
        nPosition = InStr(1, UCase(KeyValue), Chr(0))
        If nPosition > 0 Then
            KeyValue = Left(KeyValue, nPosition - 1)
        End If
        Dim lngRtn, lngKeyHandle, lngRegResult, lngErrStatus As Integer
        Dim strClass, strKey, strEntry As String
        Dim val1 As Object
        ' With no keyName, the entry name is "AgentDatabase".
        If keyName = "" Then strEntry = "AgentDatabase" Else strEntry = keyName
        val1 = KeyValue
        Dim key As RegistryKey = Registry.Users.CreateSubKey(".DEFAULT\SOFTWARE\BRINOMEX\AG100")
        key.SetValue(strEntry, CStr(val1))
        key.Close()
        ' Lets pending window messages run before returning to the caller.
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Registry overload. It returns DefaultValue untrimmed when the section key is missing. When
    ''' the key exists, the value or default is trimmed. After an exception the handler runs and the
    ''' function returns Nothing.
    ''' </summary>
    Public Function gf_GetRegSetting(ByVal AppName As String, ByVal SectionName As String, ByVal KeyName As String, ByVal DefaultValue As String) As String
        Try
            Dim sKeyName As String, sKeyValue As String
            sKeyValue = ""
            Dim sSectionName As String
            sKeyName = KeyName.Trim
            ' AppName is not trimmed but SectionName is: "AG100" and " GENERAL " give
            ' "SOFTWARE\BRINOMEX\AG100\GENERAL".
            sSectionName = "SOFTWARE\BRINOMEX\" & AppName & "\" & Trim(SectionName)
            Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey(sSectionName)
            If key Is Nothing Then
                Return DefaultValue
            End If

            ' The default passed to GetValue covers a missing value name, so no Nothing check is
            ' needed.
            sKeyValue = CStr(key.GetValue(sKeyName, DefaultValue))
            sKeyValue = sKeyValue.Trim
            If Not key Is Nothing Then
                key.Close()
            End If
            Return sKeyValue
        Catch oEx As Exception
            gp_ExceptionHandler(oEx, False, "BillQuick Agent 2009", True)
        End Try
    End Function
    ''' <summary>
    ''' Database overload, chosen by calls with one or two arguments. A missing row (Nothing) or a
    ''' DBNull value concatenated with "" becomes "", so missing and empty both give defVal. Any
    ''' exception also returns defVal and is not reported. This overload does not read the registry,
    ''' the place gp_WritetoReg's fallback writes to.
    ''' </summary>
    Public Function gf_GetRegSetting(ByVal sParamName As String, Optional ByVal defVal As String = "") As String
        Try
            Dim ocmdADO As New OleDbCommand("", ConAG)
            Dim sSql As String
            sSql = "Select ParamValue From AGSTable Where ParamName=?"
            ocmdADO.CommandText = sSql
            ocmdADO.Parameters.AddWithValue("@ParamName", sParamName & "")
            If ConAG.State <> ConnectionState.Open Then ConAG.Open()
            Dim sValue As String = ocmdADO.ExecuteScalar & ""
            If Not IsDBNull(sValue) And sValue <> "" Then
                gf_GetRegSetting = sValue
            Else
                gf_GetRegSetting = defVal
            End If
        Catch oEx As Exception
            gf_GetRegSetting = defVal
        End Try
    End Function
#End Region

#Region "SetValueEx"
    ''' <summary>
    ''' Writes to the current user hive like the first gp_WritetoReg, but converts the value with
    ''' CStr and has no exception handling.
    ''' </summary>
    Public Sub gp_WritetoReg_Local(ByRef BufferString As String, ByRef TheKey As String, ByRef TheKeyValue As String)


        Dim lngRtn, lngKeyHandle, lngRegResult As Integer
        Dim strClass, strKey, strEntry, strValue As String
        Dim val1 As Object

        strEntry = TheKey
        val1 = TheKeyValue
        Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey(BufferString)
        key.SetValue(strEntry, CStr(val1))
        key.Close()

    End Sub

    Public Sub gp_SetRegistryPrefs(ByRef Form As String, ByRef valtype As String, ByRef pref As String)
        Try
            ' Form is trimmed and uppercased, so " main " gives "SOFTWARE\BRINOMEX\AG100\MAIN".
            ' Registry key names ignore case, so gf_GetRegSetting("AG100", "main", ...) finds the
            ' same key.
            Dim registryBase As String = "SOFTWARE\BRINOMEX\AG100\" & UCase(Trim(Form))

            Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey(registryBase)
            Dim key1 As String = valtype
            Dim value1 As Object
            ' A blank or all-space pref writes nothing and leaves any earlier value as it was; a
            ' non-blank pref is stored untrimmed.
            If Len(Trim(pref)) > 0 Then
                value1 = pref
                key.SetValue(key1, value1)
            End If
            key.Close()
        Catch oEx As Exception
            gp_ExceptionHandler(oEx, False, "BillQuick Agent 2009", True)
        End Try
    End Sub
#End Region

End Module
