' Declares Win32 registry, help, sound, shell and kernel functions with their constants, and wraps
' string reads and writes of registry values. The managed wrappers use
' Microsoft.Win32.RegistryKey, mostly under HKEY_CURRENT_USER, while gp_SetDBtoRegistry and
' gp_WritetoReg_Local call the ANSI RegCreateKeyEx and RegSetValueEx declared here.
' gf_SaveRegSetting and the four-argument gf_GetRegSetting build the same key path from AppName
' and the trimmed SectionName, so a value written by one is found by the other. The one-argument
' gf_GetRegSetting instead takes a database path from gf_GetDBfromReg and reads a parameter row
' over OLE DB.
Imports Microsoft.Win32
Imports System.Data.OleDb

Module regDeclarations

    '-- Registry Function Constants
    Public Const HKEY_CLASSES_ROOT As Integer = &H80000000
    Public Const HKEY_CURRENT_USER As Integer = &H80000001
    Public Const HKEY_LOCAL_MACHINE As Integer = &H80000002
    Public Const HKEY_USERS As Integer = &H80000003

    Public Declare Function lstrcat Lib "kernel32" Alias "lstrcatA" (ByVal lpString1 As String, ByVal lpString2 As String) As Integer
    Public Declare Function SHGetPathFromIDList Lib "shell32" (ByVal pidList As Integer, ByVal lpBuffer As String) As Integer

    '-- Reg Key ROOT Types
    Public Const KEY_QUERY_VALUE As Short = &H1S
    Public Const KEY_SET_VALUE As Short = &H2S
    Public Const KEY_CREATE_SUB_KEY As Short = &H4S
    Public Const KEY_ENUMERATE_SUB_KEYS As Short = &H8S
    Public Const KEY_NOTIFY As Short = &H10S
    Public Const KEY_CREATE_LINK As Short = &H20S
    ''' <summary>
    ''' Union of the six access flags above: &amp;H1 Or &amp;H2 Or &amp;H4 Or &amp;H8 Or &amp;H10 Or
    ''' &amp;H20 gives &amp;H3F.
    ''' </summary>
    Public Const KEY_ALL_ACCESS As Short = &H3FS

    '-- Reg Key Option Types
    Public Const REG_OPTION_NON_VOLATILE As Short = 0    ' Key is preserved when system is rebooted
    Public Const REG_OPTION_VOLATILE As Short = 1    ' Key is not preserved when system is rebooted

    '-- Reg Key Data Types
    Public Const REG_NONE As Short = 0     ' No value type
    Public Const REG_SZ As Short = 1     ' Unicode nul terminated string
    Public Const REG_EXPAND_SZ As Short = 2     ' Unicode nul terminated string
    ' (with environment variable references)
    Public Const REG_BINARY As Short = 3     ' Free form binary
    Public Const REG_DWORD As Short = 4     ' 32-bit number
    Public Const REG_DWORD_LITTLE_ENDIAN As Short = 4     ' 32-bit number (same as REG_DWORD)
    Public Const REG_DWORD_BIG_ENDIAN As Short = 5     ' 32-bit number
    Public Const REG_LINK As Short = 6     ' Symbolic Link (unicode)
    Public Const REG_MULTI_SZ As Short = 7     ' Multiple Unicode strings
    Public Const REG_RESOURCE_LIST As Short = 8     ' Resource list in the resource map
    Public Const REG_FULL_RESOURCE_DESCRIPTOR As Short = 9     ' Resource list in the hardware description
    Public Const REG_RESOURCE_REQUIREMENTS_LIST As Short = 10

    '-- Folder Browser
    Public Const BIF_RETURNONLYFSDIRS As Integer = &H1

    Public Const MAX_PATH As Integer = 260

    '-- Help Constants
    Public Const HELP_CONTEXT As Integer = &H1
    Public Const HELP_FINDER As Integer = &HBS
    Public Const HELP_PARTIALKEY As Integer = &H105S

    Public Declare Function BQHelp Lib "user32" Alias "WinHelpA" (ByVal hwnd As Integer, ByVal lpHelpFile As String, ByVal wCommand As Integer, ByVal dwData As Integer) As Integer

    '-- Sound Constants
    Public Const SND_ASYNC As Short = &H1S


    Public Structure SECURITY_ATTRIBUTES
        Dim nLength As Integer
        Dim lpSecurityDescriptor As Integer
        Dim bInheritHandle As Boolean
    End Structure

    Public AppPath As String

    Public Declare Function GetComputerName Lib "kernel32" Alias "GetComputerNameA" (ByVal lpBuffer As String, ByRef nSize As Integer) As Integer

    ''' <summary>
    ''' A Declare without Unicode or Auto marshals strings as ANSI, so callers size cbData as the
    ''' character count plus one for the terminating null.
    ''' </summary>
    Public Declare Function RegSetValueEx Lib "advapi32" Alias "RegSetValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal Reserved As Integer, ByVal dwType As Integer, ByVal szData As String, ByVal cbData As Integer) As Integer
    Public Declare Function RegCloseKey Lib "advapi32.dll" (ByVal hKey As Integer) As Integer
    Public Declare Function RegCreateKeyEx Lib "advapi32.dll" Alias "RegCreateKeyExA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByVal Reserved As Integer, ByVal lpClass As String, ByVal dwOptions As Integer, ByVal samDesired As Integer, ByVal lpSecurityAttributes As Integer, ByRef phkResult As Integer, ByRef lpdwDisposition As Integer) As Integer
    Public Declare Function sndPlaySound Lib "WINMM.DLL" Alias "sndPlaySoundA" (ByVal lpszSoundName As String, ByVal uFlags As Integer) As Integer

    ''' <summary>
    ''' Creates or opens the subkey under HKEY_CURRENT_USER and stores TheKeyValue as a string
    ''' value; any exception is swallowed, so a failed write gives no signal to the caller.
    ''' </summary>
    Public Sub gp_WritetoReg(ByRef BufferString As String, ByRef TheKey As String, ByRef TheKeyValue As String)
        Try
            Dim RBKvalue As RegistryKey
            RBKvalue = Registry.CurrentUser.CreateSubKey(BufferString)
            RBKvalue.SetValue(TheKey, TheKeyValue)
            RBKvalue.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same write under HKEY_LOCAL_MACHINE, but with no Try block, so exceptions from CreateSubKey
    ''' or SetValue reach the caller.
    ''' </summary>
    Public Sub gp_WritetoRegMac(ByRef BufferString As String, ByRef TheKey As String, ByRef TheKeyValue As String)
        Dim RMKvalue As RegistryKey
        RMKvalue = Registry.LocalMachine.CreateSubKey(BufferString)
        RMKvalue.SetValue(TheKey, TheKeyValue)
        RMKvalue.Close()
    End Sub

    ''' <summary>
    ''' Returns "" when the subkey is missing, but Nothing when the subkey exists without the value,
    ''' because GetValue then returns Nothing; non-string values are converted to String implicitly.
    ''' </summary>
    Public Function gf_GetfromReg(ByRef keybuffer As String, ByRef KeyValue As String) As String
        Dim KeyData As String, RBKvalue As RegistryKey
        RBKvalue = Registry.CurrentUser.OpenSubKey(keybuffer)
        If RBKvalue Is Nothing Then Return ""
        KeyData = RBKvalue.GetValue(KeyValue)
        If Not RBKvalue Is Nothing Then RBKvalue.Close()
        gf_GetfromReg = KeyData
    End Function

    ''' <summary>
    ''' Same lookup and return rules as gf_GetfromReg.
    ''' </summary>
    Public Function gf_GetfromReg1(ByRef keybuffer As String, ByRef KeyValue As String) As String
        Dim KeyData As String, RBKvalue As RegistryKey
        RBKvalue = Registry.CurrentUser.OpenSubKey(keybuffer)
        If RBKvalue Is Nothing Then Return ""
        KeyData = RBKvalue.GetValue(KeyValue)
        If Not RBKvalue Is Nothing Then RBKvalue.Close()
        gf_GetfromReg1 = KeyData
    End Function

    Public Sub gf_SaveRegSetting(ByRef AppName As String, ByRef SectionName As String, ByRef KeyName As String, ByRef KeyValue As String)
        Try
            Dim myKey As String
            Dim myname As String
            Dim mydata As String = ""

            ' Only SectionName is trimmed in the path. AppName "App" with section " Main " gives
            ' "SOFTWARE\BRINOMEX\App\Main".
            myKey = "SOFTWARE\BRINOMEX\" & AppName & "\" & Trim(SectionName)
            Dim RBKvalue As RegistryKey
            RBKvalue = Registry.CurrentUser.CreateSubKey(myKey)
            ' Name and value are both trimmed; the four-argument gf_GetRegSetting trims the name
            ' and the read value the same way, and any exception here is discarded.
            myname = KeyName.Trim
            mydata = KeyValue.Trim()
            RBKvalue.SetValue(myname, mydata)
            RBKvalue.Close()
        Catch ex As Exception

        End Try
    End Sub


    Public Sub gp_SetDBtoRegistry(ByRef db As String)
        Dim lResult As Integer
        Dim hKey As Integer
        Dim hKeySaved As Integer
        Dim lDisposition As Integer
        Dim sValueName As String
        Dim sKeyName As String
        Dim sKeyValue As String
        Dim ipos As Short

        ' Cuts the string at its first null character, and since db is ByRef the caller's variable
        ' is shortened too: "C:\a.mdb" followed by a null and padding gives ipos 9 and keeps the
        ' first 8 characters.
        ipos = InStr(1, UCase(db), vbNullChar)
        If ipos > 0 Then
            db = Left(db, ipos - 1)
        End If

        sKeyName = "SOFTWARE\BRINOMEX\BillQuick"

        ' hKeySaved receives the handle that the write and the close below use.
        lResult = RegCreateKeyEx(HKEY_CURRENT_USER, sKeyName, 0, "", REG_OPTION_NON_VOLATILE, KEY_ALL_ACCESS, 0, hKeySaved, lDisposition)

        sValueName = "Database"
        sKeyValue = db

        ' cbData counts the terminating null, so an 8-character path is written as 9 bytes.
        lResult = RegSetValueEx(hKeySaved, sValueName, 0, REG_SZ, sKeyValue, Len(sKeyValue) + 1)

        RegCloseKey(hKey)
        RegCloseKey(hKeySaved)
        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Returns DefaultValue when the subkey or the value is missing, otherwise the stored value
    ''' trimmed; if an exception is thrown, the result is Nothing because the Catch assigns no
    ''' return value.
    ''' </summary>
    Public Function gf_GetRegSetting(ByVal AppName As String, ByVal SectionName As String, ByVal KeyName As String, ByVal DefaultValue As String) As String
        Dim strValue As String
        Try

            strValue = ""

            Dim myKey As String
            Dim myname As String
            Dim mydata As String

            myname = KeyName.Trim
            myKey = "SOFTWARE\BRINOMEX\" & AppName & "\" & Trim(SectionName)

            Dim RBKvalue As RegistryKey
            RBKvalue = Registry.CurrentUser.OpenSubKey(myKey)
            If RBKvalue Is Nothing Then Return DefaultValue
            strValue = RBKvalue.GetValue(myname, DefaultValue)
            mydata = strValue.Trim()
            If Not RBKvalue Is Nothing Then RBKvalue.Close()
            gf_GetRegSetting = mydata
        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Reads ParamValue from AGSTable in the database whose path is stored for the .DEFAULT
    ''' profile; returns defVal when that path is empty, the file is missing, no non-empty value is
    ''' found or the query fails.
    ''' </summary>
    Public Function gf_GetRegSetting(ByVal sParamName As String, Optional ByVal defVal As String = "") As String
        Dim cnReg As New OleDbConnection
        ' The connection given here is replaced by cnReg before the query runs.
        Dim cmdRead As New OleDbCommand("", cnAGGlobal)
        Dim sSQL As String, sTest As String
        Try
            Dim sTemp As String = gf_GetDBfromReg(".DEFAULT\Software\BRINOMEX\AG100", "AgentDatabase")
            ' gf_GetDBfromReg can return Nothing, which VB compares as an empty string, so that
            ' case also takes the Throw branch.
            If sTemp <> "" And System.IO.File.Exists(sTemp) Then
                cnReg.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sTemp & ";Jet OLEDB:Database Password=admin" ' the password the program creates Agent.mdb with (gs_DBAPpwd)
            Else
                ' Caught below: shown in a message box unless its text contains "initialized",
                ' after which defVal is returned.
                Throw New Exception
            End If
            sSQL = "Select ParamValue From AGSTable Where ParamName=?"
            cmdRead.CommandText = sSQL
            ' OLE DB binds ? placeholders by position, so the name only labels the parameter;
            ' appending "" turns a Nothing argument into an empty string.
            cmdRead.Parameters.AddWithValue("ParamName", sParamName & "")
            cmdRead.Connection = cnReg
            cnReg.Open()
            ' VB's & treats Nothing and DBNull as empty strings, so a missing row or a null
            ' ParamValue gives "" and falls through to defVal.
            sTest = cmdRead.ExecuteScalar & ""
            If Not IsDBNull(sTest) And sTest <> "" Then
                Return sTest
            End If
            Return defVal
        Catch ex As Exception
            If ex.Message.IndexOf("initialized") = -1 Then
                MessageBox.Show(ex.Message, "BillQuick Agent 2009", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Return defVal
        Finally
            ' Runs on every path, including the early Return statements, so the connection is
            ' always closed and disposed.
            If cnReg.State <> ConnectionState.Closed Then cnReg.Close()
            cnReg.Dispose()
            sSQL = Nothing
            sTest = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Win32 counterpart of gp_WritetoReg: creates or opens BufferString under HKEY_CURRENT_USER
    ''' and writes TheKeyValue as a string sized as its length plus one.
    ''' </summary>
    Public Sub gp_WritetoReg_Local(ByRef BufferString As String, ByRef TheKey As String, ByRef TheKeyValue As String)
        Dim lResult As Integer
        Dim hKeySaved As Integer
        Dim lDisposition As Integer

        Dim sValueName As String
        Dim sKeyName As String
        Dim sKeyValue As String


        sKeyName = BufferString
        lResult = RegCreateKeyEx(HKEY_CURRENT_USER, sKeyName, 0, "", REG_OPTION_NON_VOLATILE, KEY_ALL_ACCESS, 0, hKeySaved, lDisposition)

        sValueName = TheKey
        sKeyValue = TheKeyValue
        lResult = RegSetValueEx(hKeySaved, sValueName, 0, REG_SZ, sKeyValue, Len(sKeyValue) + 1)

        '-- Close keys

        RegCloseKey(HKEY_CURRENT_USER)
        RegCloseKey(hKeySaved)

    End Sub

    ''' <summary>
    ''' Writes under the AL100 key for Form, trimmed and upper-cased (" main " gives a subkey ending
    ''' in \MAIN); a blank or whitespace-only pref leaves any existing value unchanged, while a
    ''' non-blank one is stored untrimmed.
    ''' </summary>
    Public Sub gp_SetRegistryPrefs(ByRef Form As String, ByRef valtype As String, ByRef pref As String)
        Try
            Dim myKey As String
            Dim myname As String
            Dim mydata As String

            myKey = "SOFTWARE\BRINOMEX\AL100\" & UCase(Trim(Form))
            Dim RBKvalue As RegistryKey
            RBKvalue = Registry.CurrentUser.CreateSubKey(myKey)
            myname = valtype

            If Len(Trim(pref)) > 0 Then
                mydata = pref
                RBKvalue.SetValue(myname, mydata)
            End If
            RBKvalue.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Reads from HKEY_USERS, so keybuffer must begin with a profile name, as gf_GetRegSetting does
    ''' with .DEFAULT; returns "" for a missing key and Nothing for a missing value.
    ''' </summary>
    Public Function gf_GetDBfromReg(ByRef keybuffer As String, ByRef KeyValue As String) As String
        Dim KeyData As String, RBKvalue As RegistryKey
        RBKvalue = Registry.Users.OpenSubKey(keybuffer)
        If RBKvalue Is Nothing Then Return ""
        KeyData = RBKvalue.GetValue(KeyValue)
        If Not RBKvalue Is Nothing Then RBKvalue.Close()
        gf_GetDBfromReg = KeyData
    End Function

End Module
