Option Explicit On

Imports System.Collections.Generic
Imports System.text
Imports System.IO
Imports System.Reflection
Imports ADODB
Imports System.Math
Imports System.Data.OleDb
Imports System.ServiceProcess
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win.UltraWinTabControl
Imports System.Drawing


''' <summary>
''' Shared helpers for a WinForms database client. They cover a reference-counted global OleDb
''' connection, a reversible hex cipher for stored passwords and security strings, pipe-delimited
''' per-module security flags, license-checked logon records, Infragistics grid, combo and tab
''' styling, grid searching, and central exception reporting. Callers open and release cnGlobal in
''' pairs through gp_cnGlobal, so nested users share one open connection. Passwords move from a PWD
''' file or the registry through DoDecrypt, and new ones are stored with DoEncrypt; both are built
''' on gf_crypt. Security strings are read by gf_getSecuritySettings, filled from
''' gf_getDefaultSecuritySettings when absent, and written by gf_setSecuritySettings over cnGlobal,
''' while many routines send their errors to gp_ExceptionHandler.
''' </summary>
Module mdlStandard

    ''' <summary>
    ''' Used with SM_REMOTESESSION, defined just below; a non-zero result from GetSystemMetrics
    ''' means the process is running in a remote desktop session.
    ''' </summary>
    Public Declare Function GetSystemMetrics Lib "User32" (ByVal metric As Integer) As Long
    Public Const SM_REMOTESESSION As Long = &H1000

    ''' <summary>
    ''' One connection shared by gf_setSecuritySettings, gf_UserLog and the SQL path of gp_FindRow.
    ''' Open and release it through gp_cnGlobal rather than calling Open or Close directly, so that
    ''' Num_of_open_Cn stays in step with the real connection state.
    ''' </summary>
    Public cnGlobal As Oledb.OleDbConnection = New System.Data.OleDb.OleDbConnection
    ''' <summary>
    ''' Number of gp_cnGlobal(True) calls not yet matched by a False call. The connection is closed
    ''' only when this count would drop from 1 to 0.
    ''' </summary>
    Public Num_of_open_Cn As Short

    ''' <summary>
    ''' ANSI INI reader. The caller passes a pre-sized string as lpReturnedString and its length as
    ''' nSize, and the return value is the number of characters copied into it.
    ''' </summary>
    Public Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Public Declare Function GetOpenFilename Lib "comdlg32.dll" Alias "GetOpenFileNameA" (ByVal pOpenfilename As OPENFILENAME) As Long
    Public Declare Function GetWindow Lib "user32" (ByVal hwnd As Integer, ByVal wCmd As Integer) As Integer
    Public Declare Function MoveWindow Lib "user32" (ByVal hwnd As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal bRepaint As Integer) As Integer
    Public Declare Function sndPlaySound Lib "WINMM.DLL" Alias "sndPlaySoundA" (ByVal lpszSoundName As String, ByVal uFlags As Integer) As Integer

    Public Declare Function DeleteFile Lib "kernel32" Alias "DeleteFileA" (ByVal lpFileName As String) As Integer
    ''' <summary>
    ''' For both of these calls, nSize goes in as the buffer length and comes back ByRef updated by
    ''' the API, so the caller can cut the buffer to the returned length.
    ''' </summary>
    Public Declare Function GetComputerName Lib "kernel32" Alias "GetComputerNameA" (ByVal lpBuffer As String, ByRef nSize As Integer) As Integer
    Public Declare Function GetUserName Lib "advapi32.dll" Alias "GetUserNameA" (ByVal lpBuffer As String, ByRef nSize As Integer) As Integer
    ' CopyFile through .NET (kernel32 is not there under Mono): non-zero when the file was copied.
    Public Function CopyFile(ByVal lpExistingFileName As String, ByVal lpNewFileName As String, ByVal bFailIfExists As Integer) As Integer
        Try
            File.Copy(lpExistingFileName, lpNewFileName, bFailIfExists = 0)
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Mirrors the Win32 open-file dialog structure used by GetOpenFilename. The field order and
    ''' sizes must match that layout, so fields should not be added or reordered.
    ''' </summary>
    Public Structure OPENFILENAME
        Dim lStructSize As Integer
        Dim hwndOwner As Integer
        Dim hInstance As Integer
        Dim lpstrFilter As String
        Dim lpstrCustomFilter As String
        Dim nMaxCustFilter As Integer
        Dim nFilterIndex As Integer
        Dim lpstrFile As String
        Dim nMaxFile As Integer
        Dim lpstrFileTitle As String
        Dim nMaxFileTitle As Integer
        Dim lpstrInitialDir As String
        Dim lpstrTitle As String
        Dim flags As Integer
        Dim nFileOffset As Short
        Dim nFileExtension As Short
        Dim lpstrDefExt As String
        Dim lCustData As Integer
        Dim lpfnHook As Integer
        Dim lpTemplateName As String
    End Structure

    ''' <summary>
    ''' Character cipher that returns hex text. "E" draws a random seed and writes it as the first
    ''' hex pair. For each character it then adds the previous output byte (the seed at first)
    ''' modulo 255 and XORs with the next key character, cycling through the key. "D" reads the seed
    ''' back and undoes both steps pair by pair, and any other Action returns an empty string. Hex
    ''' writes values below 16 as one digit while "D" always reads two characters, so not every seed
    ''' round-trips; DoEncrypt and DoDecrypt check the round trip.
    ''' </summary>
    Public Function gf_crypt(ByVal Action As String, ByVal Key As String, ByVal Src As String)
        Dim KeyPos As Short, CryptDec As Short
        Dim SrcPos As Short
        Dim SrcAsc As Short
        Dim TmpSrc As Short
        Dim Tmp As String

        Tmp = ""
        KeyPos = 0
        SrcPos = 0
        SrcAsc = 0
        TmpSrc = 0
        CryptDec = 0

        'check action
        Select Case (Action)
            Case "E"
                'create the seed
                Randomize()
                ' Rnd lies in [0,1), so Rnd*10000 Mod 255 lies in [0,255); after adding 1, CShort
                ' rounds the result to a seed between 1 and 256.
                CryptDec = CShort(Rnd() * 10000 Mod 255 + 1)
                'store the seed
                Tmp = Hex(CryptDec)
                'start of crypting loop
                For SrcPos = 1 To Len(Src)
                    'get source character and calculate ASCII value
                    SrcAsc = CShort((Asc(Mid(Src, SrcPos, 1)) + CryptDec) Mod 255)
                    'get 'next' key-char
                    If KeyPos < Key.Length Then KeyPos = KeyPos + 1 Else KeyPos = 1
                    'exclusive or syntax (Or, But not both)
                    SrcAsc = CShort(SrcAsc Xor Asc(Mid(Key, KeyPos, 1)))
                    'add encrypted value to string
                    Tmp = Tmp & Hex(SrcAsc)
                    'set new crypt value
                    CryptDec = SrcAsc
                Next
            Case "D"
                'get the seed from encrypted string (first 2 uppercase chars)
                CryptDec = CShort(CDbl(Val("&H" + Left(Src, 2))))
                'start of decrypt loop
                For SrcPos = 3 To Len(Src) Step 2
                    'get two uppercase chars and convert then into ASCII
                    SrcAsc = CShort(CDbl(Val("&H" + Trim(Mid(Src, SrcPos, 2)))))
                    'change KeyPos'
                    If KeyPos < Key.Length Then KeyPos = KeyPos + 1 Else KeyPos = 1
                    'decrypt with key/seed
                    TmpSrc = CShort(SrcAsc Xor Asc(Mid(Key, KeyPos, 1)))
                    'check difference between next random number and current ASCII value
                    If TmpSrc <= CryptDec Then TmpSrc = 255 + TmpSrc - CryptDec Else TmpSrc = TmpSrc - CryptDec
                    'add result character to return value
                    Tmp = Tmp & Chr(TmpSrc)
                    'set new random seed
                    CryptDec = SrcAsc
                Next
        End Select

        Return Tmp

    End Function
    ''' <summary>
    ''' Encrypts with the fixed key and accepts the result only if decrypting it gives back the
    ''' input; otherwise it tries again with a fresh random seed. After 101 attempts it stops and
    ''' returns the last encryption even if that one did not round-trip. A Nothing input is treated
    ''' as an empty string.
    ''' </summary>
    Public Function DoEncrypt(ByVal StringPassed As String) As String

        If StringPassed Is Nothing Then StringPassed = ""

        Dim EncryptedString As String = ""
        Dim DecryptedString As String = ""
        Dim I As Integer

        EncryptedString = ""
        DecryptedString = ""
        I = 0
        Do
            EncryptedString = CStr(gf_crypt("E", "BRINOMEX", StringPassed))
            ' Null characters are removed from the encrypted text, and from its decryption, before
            ' the comparison, so an accepted result never contains Chr(0).
            EncryptedString = EncryptedString.Replace(Chr(0), "")
            DecryptedString = CStr(gf_crypt("D", "BRINOMEX", EncryptedString))
            DecryptedString = DecryptedString.Replace(Chr(0), "")
            If DecryptedString = StringPassed Then
                DoEncrypt = EncryptedString
                Exit Do
            End If
            I = I + 1
            If I > 100 Then Exit Do
        Loop

        Return EncryptedString
    End Function
    ''' <summary>
    ''' Decrypts with the fixed key, then re-encrypts the result with a new random seed and decrypts
    ''' that again. When both decryptions agree, the loop stops. It gives up after 101 passes and
    ''' returns the decryption either way, so bad input yields text rather than an error. A Nothing
    ''' input is treated as an empty string.
    ''' </summary>
    Public Function DoDecrypt(ByVal StringPassed As String) As String

        If StringPassed Is Nothing Then StringPassed = ""

        Dim EncryptedString As String = ""
        Dim DecryptedString As String = ""
        Dim I As Integer

        EncryptedString = ""
        DecryptedString = ""
        I = 0
        Do
            DecryptedString = CStr(gf_crypt("D", "BRINOMEX", StringPassed))
            DecryptedString = DecryptedString.Replace(Chr(0), "")
            EncryptedString = CStr(gf_crypt("E", "BRINOMEX", DecryptedString))
            EncryptedString = EncryptedString.Replace(Chr(0), "")
            If DecryptedString = gf_crypt("D", "BRINOMEX", EncryptedString) Then
                DoDecrypt = DecryptedString
                Exit Do
            End If
            I = I + 1
            If I > 100 Then Exit Do
        Loop

        Return DecryptedString
    End Function
    ''' <summary>
    ''' Trims every character with code 32 or below from both ends, not only spaces: tabs, line
    ''' breaks and other control characters go too.
    ''' </summary>
    Public Function MyTrim(ByVal inString As String) As String
        MyTrim = MyRTrim(MyLTrim(inString))
    End Function
    ''' <summary>
    ''' Scans back from the last character to the last one above code 32. Empty input, or input made
    ''' only of such characters, returns Nothing rather than an empty string, because the function
    ''' exits before assigning a value.
    ''' </summary>
    Public Function MyRTrim(ByVal inString As String) As String
        Dim intSpace As Long

        intSpace = Len(inString)
        If intSpace > 0 Then
            Do While ASC(Mid(inString, intSpace, 1)) <= 32
                intSpace = intSpace - 1
                If intSpace = 0 Then Exit Function
            Loop
            MyRTrim = Left(inString, intSpace)
        End If
    End Function

    ''' <summary>
    ''' Scans forward to the first character above code 32 and returns the text from there. For
    ''' example, a tab, two spaces and then "ab" stops at position 4 and gives "ab". Empty or
    ''' all-blank input returns Nothing.
    ''' </summary>
    Public Function MyLTrim(ByVal inString As String) As String
        Dim intSpace As Long
        Dim intSpaceTmp As Long
        Const SPACEASC As Integer = 32

        intSpace = Len(inString)
        If intSpace > 0 Then
            intSpaceTmp = 1
            Do While ASC(Mid(inString, intSpaceTmp, 1)) <= SPACEASC
                intSpaceTmp = intSpaceTmp + 1
                If intSpaceTmp > intSpace Then Exit Function
            Loop
            MyLTrim = Mid(inString, intSpaceTmp)
        End If

    End Function
    ''' <summary>
    ''' Builds month/day/year from the date parts without zero padding, so month 3 and day 5 give
    ''' "3/5/" followed by the year. The result does not depend on the current culture's date
    ''' format.
    ''' </summary>
    Public Function MakeUSDATE(ByVal inDate As Date) As String
        On Error Resume Next

        MakeUSDATE = CStr(inDate.Month) + "/" + CStr(inDate.Day) + "/" + CStr(inDate.Year)
        If (Err.Number <> 0) Then MakeUSDATE = "01/01/1000"
    End Function

    ''' <summary>
    ''' Reference-counted open and close of cnGlobal. A True call opens it if it is closed, using
    ''' ConnectString or gs_ConnectString when that is empty, and adds one to Num_of_open_Cn. A
    ''' False call subtracts one and only really closes on the last release. Example: two nested
    ''' True calls leave the count at 2; the first False call brings it to 1 with the connection
    ''' still open, and the second closes it. The connection string is applied only while the
    ''' connection is closed.
    ''' </summary>
    Public Sub gp_cnGlobal(ByRef OpenCnFlag As Boolean, Optional ByVal ConnectString As String = "")

        Try

            If ConnectString = "" Then ConnectString = gs_ConnectString

            If OpenCnFlag = True Then

                If cnGlobal.State = ConnectionState.Closed Then
                    With cnGlobal
                        .ConnectionString = ConnectString
                        .Open()
                    End With
                End If
                ' Open throws before this increment, so a failed True call leaves the count
                ' unchanged. A later False call on the still-closed connection simply resets the
                ' count to 0.
                Num_of_open_Cn = CShort(Num_of_open_Cn + 1)

            Else

                ' If the connection was closed by some other path, the count is reset instead of
                ' decremented, so the next True call starts from a consistent state.
                If cnGlobal.State = ConnectionState.Closed Then
                    Num_of_open_Cn = 0
                ElseIf Num_of_open_Cn > 1 Then
                    Num_of_open_Cn = CShort(Num_of_open_Cn - 1)
                Else
                    cnGlobal.Close()
                    Num_of_open_Cn = 0
                End If

            End If

        Catch exp As Exception
            ' Known provider messages become friendly dialogs instead of going through
            ' gp_ExceptionHandler. Order matters here: the "(null)" trusted-login text also
            ' contains the generic "Login failed for user" text, so it must be tested first.
            If (InStr(exp.Message, "[DBNETLIB][ConnectionOpen (Connect()).]") <> 0) Then
                MessageBox.Show("Connect Error..." + vbCrLf + "Database connection failed.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ElseIf (InStr(exp.Message, "Login failed for user '(null)'.") <> 0) Then
                MessageBox.Show("Trusted Connection Failed! Please check your authentication settings.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ElseIf (InStr(exp.Message, "Login failed for user") <> 0) Then
                MessageBox.Show("It seems that you need to provide a password to logon to the SQL Server. ", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ElseIf (exp.Message.IndexOf("password") <> -1) Then
                MessageBox.Show("It seems that you need to provide a password to logon to the database. ", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ElseIf (InStr(exp.Message, "Cannot open database requested in login") <> 0) Then
                MessageBox.Show("Agent is not able to connect to the data file. Please check if the data file exists. ", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                gp_ExceptionHandler(exp)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Returns the plain database password for filename. The password is kept encrypted in a
    ''' sibling file whose name is filename with its last three characters replaced by PWD, so
    ''' Co.mdb maps to Co.PWD. If that file can't be read or is blank, the registry copy is used,
    ''' and failing that the user is prompted; the value used is written back to both the file and
    ''' the registry. Returns Nothing when the prompt is left empty. filename is ByRef and is
    ''' trimmed in place.
    ''' </summary>
    Public Function gf_GetPwd(ByRef filename As String) As String

        Dim pwdFile As String, oldPwd As String, newPwd As String
        Dim strPwdFileName As String
        Dim pwdFileReader As StreamReader
        Dim pwdFileStream As StreamWriter

        gf_GetPwd = Nothing

        filename = MyTrim(filename)

        ' With Resume Next in effect from here on, a missing or unreadable file does not throw;
        ' the checks below rely on Err.Number and on the file content instead.
        On Error Resume Next

        strPwdFileName = Left(filename, Len(filename) - 3) & "PWD"

        On Error Resume Next

        pwdFileReader = New StreamReader(strPwdFileName, System.Text.Encoding.Default)

        pwdFile = pwdFileReader.ReadToEnd()

        pwdFileReader.Close()

        ' Err 53 is the runtime's file-not-found number and 91 is an unset object reference, which
        ' covers a reader that never opened. A blank file takes the same fallback path.
        If (Err.Number = 91 Or Err.Number = 53 Or pwdFile.Trim() = "") Then


            ' The registry holds the same encrypted text that is stored in the PWD file.
            oldPwd = CStr(regDeclarations.gf_GetRegSetting("PWD", "7695A853FE3C"))

            If oldPwd = "" Then


                With New frmPrompt

                    .TopMost = True
                    .Text = "Invalid Password!"
                    .Label1.Text = "Please retype your database password:"
                    .ShowDialog()
                    oldPwd = .TextBox1.Text.Trim
                    .Dispose()

                    If oldPwd = "" Then
                        Exit Function
                    End If

                    ' The typed password is encrypted here so that oldPwd holds encrypted text at
                    ' this point whatever its source, before it is decrypted for the return value
                    ' and written to the file and registry.
                    oldPwd = DoEncrypt((oldPwd))
                End With

            End If

            gf_GetPwd = CStr(DoDecrypt(oldPwd))

            pwdFileStream = New StreamWriter(strPwdFileName, False, System.Text.Encoding.Default)

            pwdFileStream.WriteLine(oldPwd)
            pwdFileStream.Close()

            regDeclarations.gp_WritetoReg("PWD", CStr(oldPwd))

            Exit Function
        End If

        oldPwd = pwdFile.Trim

        ' The file holds the encrypted password on one line; Trim above has already removed the
        ' line break written by WriteLine.
        gf_GetPwd = CStr(DoDecrypt(oldPwd))

        ' An empty decryption is replaced by a built-in default password. Its encrypted form is
        ' then written to both the PWD file and the registry, so later calls read it directly.
        If gf_GetPwd.Trim = "" Then

            gf_GetPwd = "admin"


            oldPwd = CStr(DoEncrypt(gf_GetPwd))

            pwdFileStream = New StreamWriter(strPwdFileName, False, System.Text.Encoding.Default)

            pwdFileStream.WriteLine(oldPwd)
            pwdFileStream.Close()
            regDeclarations.gp_WritetoReg("PWD", CStr(oldPwd))

            Exit Function
        End If

        On Error Resume Next

        pwdFileStream.Close()

    End Function

    ''' <summary>
    ''' Choices outside 1 to 4 leave the filter and title at the dialog defaults, and Caption is
    ''' used only by choices 2 and 3. intPath is ByRef, so the default folder filled in here becomes
    ''' visible to the caller. A cancelled dialog returns an empty string, and a handled exception
    ''' returns Nothing.
    ''' </summary>
    Public Function gf_OpenFile(ByVal Choice As Short, Optional ByRef intPath As String = "", Optional ByVal Caption As String = "Open BillQuick Agent Database") As String
        'This function is used to open a file and return the path.
        'Call the function with the two parameters:
        '1 - Choice :
        '               1   The criteria searched for is BillQuick files.
        '               2   The criteria searched for is BillQuick Agent files.
        '               3   The criteria searched for is Agent dat files.
        '               4   The criteria searched for is BillQuick files in the application folder.
        '2 - Path

        Dim OpenFileName As System.Windows.Forms.OpenFileDialog
        Dim filename As String


        Try
            'create a dialog box object
            OpenFileName = New OpenFileDialog

            'Set Filter
            If Choice = 1 Then 'BQ

                OpenFileName.Filter = "BillQuick Files(*.mdb)|*.mdb"
                OpenFileName.Title = "Open BillQuick database"
                If intPath = "" Then intPath = "C:\Program Files\BillQuick2009"

            ElseIf Choice = 2 Then 'BQA

                OpenFileName.Filter = "BillQuick Agent Database Files(*.mdb)|*.mdb"
                OpenFileName.Title = Caption
                If intPath = "" Then intPath = AppPath

            ElseIf Choice = 3 Then 'BQA

                OpenFileName.Filter = "Agent Dat File(*.dat)|*.dat"
                OpenFileName.Title = Caption
                If intPath = "" Then intPath = AppPath

            ElseIf Choice = 4 Then 'BQA

                OpenFileName.Filter = "BillQuick database (*.mdb)|*.mdb"
                OpenFileName.Title = "Open BillQuick database"
                If intPath = "" Then intPath = AppPath

            End If

            OpenFileName.InitialDirectory = intPath
            OpenFileName.DefaultExt = ".mdb"

            'Opens the File Dialog box
            OpenFileName.ShowDialog()

            'gets the full path of the selected file
            filename = OpenFileName.FileName
            OpenFileName.Dispose()

            Return filename

        Catch exp As Exception

            gp_ExceptionHandler(exp)

        End Try
    End Function

    ''' <summary>
    ''' Trims the input and doubles single quotes for use inside a quoted SQL or DataTable.Select
    ''' literal; for example " it's " becomes "it''s". The "_Add New ..." placeholder text becomes
    ''' empty. strInput is ByRef, so the caller's variable changes too. The exception is Nothing or
    ''' all-space input: that returns "" and leaves the variable as it was.
    ''' </summary>
    Public Function gf_CleanString(ByRef strInput As String) As String
        ' this function removes dangerous characters from input string that may result in a SQL Injection. Else it will also break the query

        ' check if the string is equal to empty string

        If strInput Is Nothing Then Return ""
        If strInput.Trim = "" Then Return ""

        Try

            strInput = strInput.Trim

            If strInput = "_Add New ..." Then
                strInput = ""
            Else
                strInput = strInput.Replace("'", "''")
            End If

            gf_CleanString = strInput

        Catch exp As Exception

            Return strInput
        End Try

    End Function

    ''' <summary>
    ''' Reads one ParamValue from BQSTable. The lookup name is KeyName alone for the
    ''' database-password key or when AppName is empty; otherwise it is AppName &amp; "_" &amp;
    ''' KeyName, so ACTIVITY and VAC look up ACTIVITY_VAC. A closed connection is opened for this
    ''' call and closed again, while an already open one is left open.
    ''' </summary>
    Public Function gf_GetSettings(ByVal conn As OleDbConnection, ByRef AppName As String, ByRef KeyName As String) As String
        ' With Resume Next, a connection or query failure never throws to the caller. It shows up
        ' only as an empty result, or Nothing when the final Trim itself fails, and a connection
        ' opened here is still closed through ConnBounced.
        On Error Resume Next

        Dim strSQL As String
        Dim strSettings As String
        Dim strParamName As String
        Dim cmdSettings As OleDbCommand
        Dim ConnBounced As Boolean

        ConnBounced = False

        If conn.State = ConnectionState.Closed Then
            conn.Open()
            ConnBounced = True
        End If


        If KeyName = "BQDBPASSWORD" Or AppName = "" Then
            'special case for DB password
            strSQL = "SELECT ParamValue FROM BQSTable WHERE ParamName = ?"
            strParamName = KeyName
        Else
            strSQL = "SELECT ParamValue FROM BQSTable WHERE ParamName = ?"
            strParamName = AppName & "_" & KeyName
        End If

        cmdSettings = New OleDbCommand(strSQL, conn)
        ' OleDb binds ? placeholders by position, so the parameter name is only a label. Appending
        ' "" turns a Nothing name into an empty string.
        cmdSettings.Parameters.AddWithValue("@ParamName", strParamName & "")

        ' Appending "" turns a missing row (Nothing) or a DBNull value into an empty string before
        ' Trim.
        strSettings = cmdSettings.ExecuteScalar & ""

        cmdSettings.Dispose()

        If ConnBounced Then conn.Close()

        Return strSettings.Trim

    End Function

    ''' <summary>
    ''' Applies one shared look to an UltraGrid or UltraCombo passed as Object. Every member access
    ''' below is late-bound, so passing any other control type fails at run time. Bands 0 through
    ''' MaxBandNumber are styled, and the default of 0 styles only the root band. isEditable False
    ''' makes rows single-select and read-only, with a click selecting the whole row.
    ''' </summary>
    Public Sub gp_SetColorScheme(ByVal ctrl As Object, Optional ByVal AutoFitColumns As Boolean = False, Optional ByVal DoResize As Boolean = False, Optional ByVal ShowRowSelector As Boolean = True, Optional ByVal isEditable As Boolean = True, Optional ByVal CellHighlight As Short = 10, Optional ByVal MaxBandNumber As Short = 0)
        'takes a UltraGrid object and sets its appearance
        'an appropriate dropdown object may also be passed.
        'All rows, cells etc from different children bands will be affected
        'MaxBandNumber is the highest band number. i.e., 22 if your grid has 23 child bands with numbers between 0 and 22

        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
        Dim row As Integer
        Dim isUltraCombo As Boolean

        ctrl.UseFlatMode = Infragistics.Win.DefaultableBoolean.True

        ' NoRowBorders_DrawFilter (defined at the end of this module) replaces cell border drawing
        ' with a single right-hand line. It works together with the BorderStyleRow and
        ' BorderStyleCell None settings below.
        ctrl.DrawFilter = New NoRowBorders_DrawFilter

        ctrl.UseOsThemes = Infragistics.Win.DefaultableBoolean.True

        isUltraCombo = False
        ' An UltraCombo needs a few extra settings at the end of this method. Both control types
        ' expose DisplayLayout, which everything in between relies on.
        If TypeOf ctrl Is Infragistics.Win.UltraWinGrid.UltraCombo Then
            isUltraCombo = True
        End If

        With ctrl.DisplayLayout

            'Set all borders to invisible
            With .Override
                .BorderStyleRow = UIElementBorderStyle.None
                .BorderStyleCell = UIElementBorderStyle.None

                'Set New Rows in Template Color
                .TemplateAddRowAppearance.BackColor = Color.LightYellow

                If isEditable = False Then
                    .SelectTypeCell = SelectType.None
                    .SelectTypeRow = SelectType.Single
                    .SelectTypeCol = SelectType.None
                    .AllowAddNew = AllowAddNew.No
                    .AllowDelete = DefaultableBoolean.False
                    .AllowUpdate = DefaultableBoolean.False
                    .CellClickAction = CellClickAction.RowSelect
                End If

            End With 'Set the base appearance for the grid
            '------------------
            With .Appearance
                .BackColor = Color.White
                .BackColorDisabled = Color.WhiteSmoke
                .FontData.Name = "Verdana"
                .FontData.SizeInPoints = 8
            End With

            'OK now set the minimum size for row height
            With .Override
                .MinRowHeight = 16 'This can be different based on the font size
                .DefaultRowHeight = 18
            End With

            'Make all the column headers transparent
            Dim bandno As Short
            ' Each band number up to MaxBandNumber must exist; a higher number makes the Bands
            ' indexer throw here.
            For bandno = 0 To MaxBandNumber
                For Each col In .Bands(bandno).Columns
                    col.Header.Appearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
                Next 'col
            Next 'bandno

        End With ' Appearance

        'Set the band heading to some color and bands other than the first band to non bolded, small font and textalign left
        Dim i As Short
        For i = 0 To MaxBandNumber
            ctrl.DisplayLayout.Bands(i).Override.HeaderAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent

            With ctrl.DisplayLayout.Bands(i).Override.HeaderAppearance
                .BackColor = Color.White
                .BackColor2 = System.Drawing.Color.LightSteelBlue
                .BackGradientStyle = GradientStyle.Vertical
            End With

            With ctrl.DisplayLayout.Bands(i).Override
                .HeaderClickAction = HeaderClickAction.SortMulti
                With .HeaderAppearance.FontData
                    .Bold = DefaultableBoolean.False
                    .SizeInPoints = 8.5
                    .Name = "Arial"
                End With
                .HeaderAppearance.ForeColor = Color.Black
            End With

        Next i

        'set the bands
        With ctrl.DisplayLayout.Override.CellAppearance
            .BorderColor = Color.Gainsboro
        End With

        With ctrl.DisplayLayout.CaptionAppearance
            .ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
            .BackColor = System.Drawing.Color.White
            .BackColor2 = System.Drawing.Color.LightSteelBlue
            .BackGradientStyle = GradientStyle.Vertical
        End With

        ctrl.DisplayLayout.UseFixedHeaders = False

        ' Only editable grids get the light-yellow edit-cell background and the 10-point edit
        ' font; read-only grids keep the normal cell appearance.
        If isEditable = True Then
            'set the editable cell color
            ctrl.DisplayLayout.Override.EditCellAppearance.BackColor = Color.FromArgb(255, 255, 192)
            ctrl.DisplayLayout.Override.EditCellAppearance.FontData.SizeInPoints = 10
        End If

        For i = 0 To MaxBandNumber
            'set the alternate row color
            With ctrl.DisplayLayout.Bands(i)
                .Override.RowAlternateAppearance.BackColor = Color.White
                .Override.RowAlternateAppearance.BackColor2 = Color.GhostWhite
                .Override.RowAlternateAppearance.BackHatchStyle = CType(29, BackHatchStyle)
                .Override.RowAlternateAppearance.BorderColor = Color.Transparent

                'set the non editable row color
                .Override.RowAppearance.BackColor = Color.White
                .Override.RowAlternateAppearance.BackGradientStyle = GradientStyle.None
                .Override.RowAppearance.BorderColor = Color.Gainsboro
            End With
        Next i

        ' With row selectors turned off, the selector column is hidden entirely and the gradient
        ' settings are not applied.
        If ShowRowSelector Then
            With ctrl.DisplayLayout.Override
                .RowSelectors = Infragistics.Win.DefaultableBoolean.True
                .RowSelectorAppearance.BackColor = System.Drawing.Color.White
                .RowSelectorAppearance.BackColor2 = System.Drawing.Color.LightSteelBlue
                .RowSelectorAppearance.BackGradientStyle = CType(20, Infragistics.Win.GradientStyle)
            End With
        Else
            ctrl.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
        End If


        For i = 0 To MaxBandNumber
            'set the selected cell/row appearance
            With ctrl.DisplayLayout.Bands(i)
                .Override.SelectedRowAppearance.BackColor = Color.FromArgb(251, 230, 148)
                .Override.SelectedRowAppearance.BackColor2 = Color.FromArgb(238, 149, 21)
                .Override.SelectedRowAppearance.BackGradientStyle = GradientStyle.Vertical
                .Override.SelectedRowAppearance.ForeColor = Color.Navy
                .Override.SelectedRowAppearance.BackHatchStyle = BackHatchStyle.None
            End With
        Next i

        'set the autofit style 
        If AutoFitColumns Then
            ctrl.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        End If

        'If the control is an Ultracombo, change its border style and
        ' set white as its back color.
        If isUltraCombo Then
            ctrl.BorderStyle = UIElementBorderStyle.Default
            ctrl.CharacterCasing = CharacterCasing.Normal
            ctrl.DisplayStyle = CType(6, EmbeddableElementDisplayStyle)
            ctrl.Appearance.BackColor = Color.White

        End If

    End Sub

    ''' <summary>
    ''' Meant for a grid's InitializeLayout event. It sets whole-row selection on click,
    ''' left-aligned bold headers, single-column header sorting and no row selectors. For settings
    ''' that it shares with gp_SetColorScheme, such as HeaderClickAction and RowSelectors, whichever
    ''' of the two runs last wins.
    ''' </summary>
    Public Sub fp_SetGridlayout(ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs)
        With e.Layout.Override

            .CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            .HeaderAppearance.TextHAlign = Infragistics.Win.HAlign.Left
            .HeaderAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            .HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
            .RowSelectors = Infragistics.Win.DefaultableBoolean.False

        End With
    End Sub

    ''' <summary>
    ''' KeyUp helper for an UltraCombo. Once text is present and nothing is selected, it selects the
    ''' first row and replaces the text with that row's first cell. Enter, Esc and Tab close the
    ''' drop-down; any other key opens it. Errors go to the handler at the end, which only beeps.
    ''' </summary>
    Public Sub gp_ddkeyup(ByRef e As System.Windows.Forms.KeyEventArgs, ByRef ddControlName As Infragistics.Win.UltraWinGrid.UltraCombo)
        'doesnt look for ALT Key, Shift key and CAPS Keys
        On Error GoTo Err_State

        If e.KeyCode = Keys.Menu Or e.KeyCode = Keys.ShiftKey Or e.KeyCode = Keys.Capital Or e.KeyCode = Keys.ControlKey Then Exit Sub

        If ddControlName.Text.Trim() <> "" And ddControlName.Rows.Count > 0 Then
            If ddControlName.SelectedRow Is Nothing Then
                'skip all the keypresses and just select the 0 row
                e.Handled = True
                ddControlName.Rows(0).Selected = True
                ddControlName.Text = CStr(ddControlName.Rows(0).Cells(0).Text) & ""
            End If
        End If

        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Escape Or e.KeyCode = Keys.Tab Then
            ' checking for ENTER, ESC or TAB KEY
            If ddControlName.IsDroppedDown = True Then
                ddControlName.PerformAction(Infragistics.Win.UltraWinGrid.UltraComboAction.CloseDropdown)
            End If
        Else
            If ddControlName.IsDroppedDown = False Then
                ddControlName.PerformAction(Infragistics.Win.UltraWinGrid.UltraComboAction.Dropdown)
                ' DoEvents processes pending window messages so the drop-down is actually shown
                ' before the handler returns.
                System.Windows.Forms.Application.DoEvents()
            End If
        End If

        Exit Sub


' Resume Err_Resume clears the pending error and continues at the label, so the routine ends with
' a beep instead of raising the error.
Err_State:
        Resume Err_Resume
Err_Resume:
23233:
        Beep()
    End Sub
    ''' <summary>
    ''' Reads the master security string (module 0) for SUPERVISOR and returns True when the flag
    ''' right after the first "|" is 1. The string has the form "EMPID|flag|...", and the built-in
    ''' supervisor default has 0 there, which gives False. If the read fails, supervisor defaults
    ''' are stored through gf_setSecuritySettings on cnGlobal. If that store also fails, the error
    ''' text is shown and the function's default, False, is returned. A connection that cannot be
    ''' opened throws from gf_getSecuritySettings and is handled here.
    ''' </summary>
    Public Function isSecurityOn() As Boolean
        'to check if the Security is set to ON for the supervisor... if yes then 
        'we are not allowing the supervisor to delete.... 
        Dim strSettings As String, strResult As String
        Try

            Dim intResult As Integer
            Dim iPos As Integer
            Const EmpId As String = "SUPERVISOR"
            Const modId As String = "0"

            intResult = gf_getSecuritySettings(0, EmpId, strSettings, strResult)
            If intResult = 0 Then
                iPos = strSettings.IndexOf("|", 0)
                If iPos < 0 Then
                    Return False
                End If
                ' Substring(iPos + 1, 1) needs at least one character after the pipe, and CDbl
                ' needs that character to be numeric. Otherwise the exception reaches the Catch
                ' and False is returned.
                Dim tmpStr As String = strSettings.Substring(iPos + 1, 1)
                If CDbl(tmpStr) = 1 Then
                    Return True
                Else
                    Return False
                End If
            Else
                strResult = Space(255)
                Dim strDefaultSettings As String = gf_getDefaultSecuritySettings(EmpId, "S", 0)
                intResult = gf_setSecuritySettings(0, EmpId, strDefaultSettings, strResult)
                If intResult <> 0 Then
                    MessageBox.Show("Error Occurred! " & strResult, "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    Return False
                End If
            End If

        Catch ex As Exception
            gp_ExceptionHandler(ex)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Same check as isSecurityOn, but the read goes through conStr, or gs_ConnectString when
    ''' conStr is empty. The fallback write of defaults still uses cnGlobal, so the defaults land in
    ''' the database that cnGlobal points to.
    ''' </summary>
    Public Function isSecurityOnRepSel(ByRef conStr As String) As Boolean
        'to check if the Security is set to ON for the supervisor... if yes then 
        'we are not allowing the supervisor to delete.... 


        Dim strSettings As String, strResult As String
        Try

            Dim intResult As Integer
            Dim iPos As Integer
            Const EmpId As String = "SUPERVISOR" 'the supervisor is set to bullet proof
            Const modId As String = "0" 'check for master security
            intResult = gf_getSecuritySettings(0, EmpId, strSettings, strResult, conStr)
            '0 for the security function means that the security function has been 
            'called from Agent Code
            If intResult = 0 Then
                iPos = strSettings.IndexOf("|", 0)
                If iPos < 0 Then
                    Return False
                End If
                Dim tmpStr = strSettings.Substring(iPos + 1, 1)
                If CDbl(tmpStr) = 1 Then
                    Return True
                Else
                    Return False
                End If

            Else
                strResult = Space(255)
                Dim strDefaultSettings As String = gf_getDefaultSecuritySettings(EmpId, "S", 0)
                intResult = gf_setSecuritySettings(0, EmpId, strDefaultSettings, strResult)
                If intResult <> 0 Then
                    MessageBox.Show("Error Occurred! " & strResult, "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)

                Else
                    Return False
                End If
            End If

        Catch ex As Exception
            gp_ExceptionHandler(ex)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Fetches the Settings text for one module and employee from SecurityTable on a private
    ''' connection. It returns 0 on success, or 1 on failure with the message and stack trace in
    ''' strErrMsg. For module 0, the part before the first "|" is stored encrypted and is decrypted
    ''' here. With no row, the built-in defaults are returned, "S" for SUPERVISOR in any case and
    ''' "H" for everyone else, without writing them. The connection is opened before the Try, so an
    ''' open failure propagates to the caller.
    ''' </summary>
    Public Function gf_getSecuritySettings(ByVal moduleID As Integer, ByVal EmpID As String, ByRef strResult As String, ByRef strErrMsg As String, Optional ByVal ConnectString As String = "") _
    As Integer


        Dim intFirstBit As Integer
        Dim strSql As String
        Dim conTmp As System.Data.OleDb.OleDbConnection, cmdTmp As System.Data.OleDb.OleDbCommand

        strSql = "SELECT Settings FROM SecurityTable WHERE ModuleID="
        strSql = strSql & moduleID & " AND EmployeeID=?;"

        ' Set the connecting string


        If ConnectString = "" Then ConnectString = gs_ConnectString
        conTmp = New Oledb.OleDbConnection
        With conTmp
            .ConnectionString = ConnectString
            .Open()
        End With




        Try

            ' Create command
            cmdTmp = New Oledb.OleDbCommand(strSql, conTmp)
            cmdTmp.Parameters.AddWithValue("@EmployeeID", EmpID & "")

            strResult = CStr(cmdTmp.ExecuteScalar())

            If strResult Is Nothing Then
                strResult = ""
            End If

            '-------------------
            ' Check result
            '-------------------
            If strResult <> "" Then
                If moduleID = 0 Then
                    '--------------------------------------------
                    'The result has two parts for master security
                    '--------------------------------------------
                    strFirstBit = strResult.Substring(0, strResult.IndexOf("|"))
                    ' Remove keeps the pipe and everything after it. Joining the decrypted first
                    ' part onto it restores the "EMPID|flags" shape, e.g. "SUPERVISOR|0|1|...".
                    Dim strTemp As String = strResult.Remove(0, strResult.IndexOf("|"))
                    strFirstBit = DoDecrypt(strFirstBit)
                    strResult = strFirstBit.Trim() + strTemp.Trim()
                End If

            Else
                If EmpID.Trim().ToUpper() = "SUPERVISOR" Then
                    strResult = gf_getDefaultSecuritySettings(EmpID, "S", moduleID)
                Else
                    strResult = gf_getDefaultSecuritySettings(EmpID, "H", moduleID)
                End If
            End If

            cmdTmp = Nothing
            conTmp.Close()
            conTmp = Nothing
            gf_getSecuritySettings = 0

        Catch exp As Exception
            'case resultset is empty
            strErrMsg = exp.Message & vbCrLf & "(" & exp.StackTrace & ")" & vbCrLf

            strResult = String.Empty
            gf_getSecuritySettings = 1
        Finally
            If (cmdTmp IsNot Nothing) Then
                cmdTmp = Nothing
            End If
            If (conTmp IsNot Nothing) Then
                conTmp.Close()
            End If

        End Try


    End Function
    ''' <summary>
    ''' Built-in pipe-delimited flag strings for each module and level; only module 0 puts the
    ''' employee id in front. In "S", every flag is 1 except the master flag right after the
    ''' employee id, which is the flag isSecurityOn reads. "H" differs only in these places: that
    ''' master flag is 1, one flag each in modules 8, 10 and 28 is 0, and module 29 has a trailing
    ''' space. level is trimmed and matched without regard to case. Levels "M" and "L", unknown
    ''' levels and modules outside 0 to 31 return Nothing.
    ''' </summary>
    Public Function gf_getDefaultSecuritySettings(ByVal empID As String, ByVal level As String, ByVal moduleID As Integer) As String
        Dim str As String

        Select Case level.Trim().ToUpper()
            Case "S"
                'super
                Select Case moduleID
                    Case 0 'master security
                        gf_getDefaultSecuritySettings = empID & "|0|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|"
                    Case 1  'records
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|"
                    Case 2 'accounts
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|"
                    Case 3 'expense items
                        gf_getDefaultSecuritySettings = "1|1|1|"
                    Case 4 'Employees
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|"
                    Case 5 'Clients
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|"
                    Case 6 'Cases
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|1|1|1|"
                    Case 7 'timekeeper 
                        gf_getDefaultSecuritySettings = "1|1|"
                    Case 8 'Billing (main billing) 
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|"
                    Case 9 'Billing recalls 
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|"
                    Case 10 'Costing 
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|"
                    Case 11 'View Statements  (graph)
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|"
                    Case 12 'Print Statements 
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|"
                    Case 13 'Journal Entry   
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|"
                    Case 14 'Journal Entry Recalls 
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|"
                    Case 15 ' Miscellaneous  disk 
                        gf_getDefaultSecuritySettings = "1|1|"
                    Case 16 'Utilities 
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|1|"
                    Case 17 'Widgets  disk 
                        gf_getDefaultSecuritySettings = "1|1|1|1|"
                    Case 18 ' Online Backup disk 
                        gf_getDefaultSecuritySettings = "1|1|1|1|"
                    Case 19 ' Easy transfer/BQ Sync disk 
                        gf_getDefaultSecuritySettings = "1|1|1|1|"
                    Case 20 ' Export w/o time disk 
                        gf_getDefaultSecuritySettings = "1|1|1|1|"
                    Case 21 'Reports  disk 
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|"
                    Case 22 'I/O for Time disk 
                        gf_getDefaultSecuritySettings = "1|1|1|1|"
                    Case 23 'Download/Upload disk 
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|"
                    Case 24 'timer control
                        gf_getDefaultSecuritySettings = "1|"
                    Case 25 ' office diary control
                        gf_getDefaultSecuritySettings = "1|"
                    Case 26 ' Other Expense
                        gf_getDefaultSecuritySettings = "1|1|"
                    Case 27 ' marketing module
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|1|1|"
                    Case 28 ' task scheduler module
                        gf_getDefaultSecuritySettings = "1|1|1|1|1"
                    Case 29 ' rate authority module
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|"
                    Case 30 ' miscellaneous code module
                        gf_getDefaultSecuritySettings = "1|1|"
                    Case 31
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|"
                End Select

            Case "H"
                'half - access
                Select Case moduleID
                    Case 0 'master security
                        gf_getDefaultSecuritySettings = empID & "|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|"

                    Case 1  'records
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|"
                    Case 2 'accounts
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|"
                    Case 3 'expense items
                        gf_getDefaultSecuritySettings = "1|1|1|"
                    Case 4 'Employees
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|"
                    Case 5 'Clients
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|"
                    Case 6 'Cases
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|1|1|1|"
                    Case 7 'timekeeper 
                        gf_getDefaultSecuritySettings = "1|1|"
                    Case 8 'Billing (main billing) 
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|1|1|0|1|1|1|"
                    Case 9 'Billing recalls 
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|"
                    Case 10 'Costing 
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|1|1|1|0|1|1|"
                    Case 11 'View Statements  (graph)
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|"
                    Case 12 'Print Statements 
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|"
                    Case 13 'Journal Entry   
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|"
                    Case 14 'Journal Entry Recalls 
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|"
                    Case 15 ' Miscellaneous  disk 
                        gf_getDefaultSecuritySettings = "1|1|"
                    Case 16 'Utilities 
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|1|"
                    Case 17 'Widgets  disk 
                        gf_getDefaultSecuritySettings = "1|1|1|1|"
                    Case 18 ' Online Backup disk 
                        gf_getDefaultSecuritySettings = "1|1|1|1|"
                    Case 19 ' Easy transfer/BQ Sync disk 
                        gf_getDefaultSecuritySettings = "1|1|1|1|"
                    Case 20 ' Export w/o time disk 
                        gf_getDefaultSecuritySettings = "1|1|1|1|"
                    Case 21 'Reports  disk 
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|"
                    Case 22 'I/O for Time disk 
                        gf_getDefaultSecuritySettings = "1|1|1|1|"
                    Case 23 'Download/Upload disk 
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|"
                    Case 24 'timer control
                        gf_getDefaultSecuritySettings = "1|"
                    Case 25 ' office diary control
                        gf_getDefaultSecuritySettings = "1|"
                    Case 26 ' Other Expense
                        gf_getDefaultSecuritySettings = "1|1|"
                    Case 27 ' marketing module
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|1|1|"
                    Case 28 ' task scheduler module
                        gf_getDefaultSecuritySettings = "0|1|1|1|1"
                    Case 29 ' rate authority module
                        gf_getDefaultSecuritySettings = "1|1|1|1|1| "
                    Case 30 ' miscellaneous code module
                        gf_getDefaultSecuritySettings = "1|1|"
                    Case 31
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|"
                End Select
            Case "M"
                Select Case moduleID
                    Case 0
                    Case Else
                End Select
            Case "L"
                Select Case moduleID
                    Case Else
                End Select
        End Select

    End Function

    ''' <summary>
    ''' Upserts one SecurityTable row on cnGlobal, which this method never opens; if cnGlobal is
    ''' closed, the first command fails and 1 is returned. An existing row for the module and
    ''' employee gets its Settings replaced, otherwise a new row is inserted. It returns 0 on
    ''' success and 1 on failure, with the message and stack trace in strErrMsg.
    ''' </summary>
    Public Function gf_setSecuritySettings(ByVal moduleID As Integer, ByVal EmpId As String, ByVal strSettings As String, ByRef strErrMsg As String) As Integer

        ' Set Security setting for a given module for the module and employee id
        ' returns failure if the update fails

        Dim strSql1 As String, strSql2 As String, strSql3 As String
        Dim cmd As System.Data.OleDb.OleDbCommand, rs As System.Data.OleDb.OleDbDataReader
        strSql1 = "Select * from SecurityTable where ModuleID="
        strSql1 = strSql1 & moduleID
        strSql1 = strSql1 & " and EmployeeId=?"

        strSql2 = "Insert into SecurityTable(ModuleID,EmployeeID,Settings) values("
        strSql2 = strSql2 & moduleID & ",?,?)"

        strSql3 = "Update SecurityTable set Settings=? where EmployeeId=? and ModuleID="
        strSql3 = strSql3 & moduleID & ""

        Try

            cmd = New Oledb.OleDbCommand(strSql1, cnGlobal)
            cmd.Parameters.AddWithValue("@EmployeeId", EmpId & "")

            rs = cmd.ExecuteReader()
            'verify whether the row is present
            If rs.Read() Then
                rs.Close()
                'if present then execute update Query
                cmd.CommandText = strSql3
                cmd.Parameters.Clear()
                ' OleDb binds ? by position. The update text has Settings first and EmployeeId
                ' second, so the parameters are added in that order; the @ names play no part in
                ' the matching.
                cmd.Parameters.AddWithValue("@Settings", strSettings & "")
                cmd.Parameters.AddWithValue("@EmployeeId", EmpId & "")

                Try

                    cmd.ExecuteNonQuery()
                    gf_setSecuritySettings = 0

                Catch exp As Exception

                    gf_setSecuritySettings = 1
                    strErrMsg = exp.Message & vbCrLf & "(" & exp.StackTrace & ")" & vbCrLf

                End Try

            Else
                'execute the insert query
                rs.Close()
                cmd.CommandText = strSql2
                cmd.Parameters.Clear()
                ' The insert's values list is (moduleID, ?, ?) with EmployeeID before Settings,
                ' which is the reverse of the update, so the parameter order is reversed to match.
                cmd.Parameters.AddWithValue("@EmployeeID", EmpId & "")
                cmd.Parameters.AddWithValue("@Settings", strSettings & "")

                Try

                    cmd.ExecuteNonQuery()
                    gf_setSecuritySettings = 0

                Catch exp As Exception

                    gf_setSecuritySettings = 1
                    strErrMsg = exp.Message & vbCrLf & "(" & exp.StackTrace & ")" & vbCrLf

                End Try

            End If
            cmd = Nothing


        Catch exp As Exception

            strErrMsg = exp.Message & vbCrLf & "(" & exp.StackTrace & ")" & vbCrLf
            gf_setSecuritySettings = 1

        Finally

            If (rs IsNot Nothing) Then
                rs.Close()
            End If

            If (cmd IsNot Nothing) Then
                cmd.Dispose()
            End If

        End Try

        Return gf_setSecuritySettings

    End Function

    ''' <summary>
    ''' Maintains BQUsers rows that count logged-on users of this product: Misc1 holds gs_ProdCode
    ''' and Misc2 the computer name. LOGON clears stale rows for this computer and refuses when the
    ''' product's row count has reached gvi_NumOfPaidUsers; otherwise it adds a row and updates the
    ''' last-login display and registry. LOGOFF removes the employee's rows, and RESET removes every
    ''' row for the product. Returns -1 when the action completed, and 0 for an empty EmpID, the
    ''' license limit, an unknown action or a handled error.
    ''' </summary>
    Public Function gf_UserLog(ByVal EmpID As String, ByVal fAction As String) As Integer

        'This function establishes user log information in the database for the login and logoff actions

        Try

            Dim intUsers As Integer, MessageShown As String
            Dim mSQL, mSQL2, mTestSQL As String
            Dim tmpComputerName As String
            Dim cmdUser, cmdCheckUsers, cmdLoggedUser As System.Data.OleDb.OleDbCommand
            Dim readerUser, readerUserCount As System.Data.OleDb.OleDbDataReader
            Dim intCount As Integer

            ' Passing cnGlobal.ConnectionString reuses the string the connection last had, and
            ' gp_cnGlobal falls back to gs_ConnectString when that is empty. The matching release
            ' is in Finally, which also runs for the early Return just below.
            gp_cnGlobal(True, cnGlobal.ConnectionString)

            If Trim(EmpID) = "" Then
                Return 0
            End If

            Select Case fAction.ToUpper
                Case "LOGON"

                    cmdUser = New Oledb.OleDbCommand
                    cmdCheckUsers = New Oledb.OleDbCommand

                    tmpComputerName = SYSGetComputerName()

                    If tmpComputerName <> "" Then
                        ' Delete all user records for the current computer
                        ' Its possible to get entries for the same computer if the program crashed previously

                        tmpComputerName = gf_CleanString(tmpComputerName)

                        With cmdUser
                            .Connection = cnGlobal
                            .CommandType = CommandType.Text
                            .CommandText = "DELETE FROM BQUsers WHERE (BQUsers.Misc1='" & gs_ProdCode & "') AND " & _
                                            "(BQUsers.Misc2='" & tmpComputerName & "');"


                            ' ExecuteReader runs the DELETE; the reader it returns carries no rows
                            ' and is closed right away.
                            readerUser = .ExecuteReader

                        End With
                        readerUser.Close()

                        cmdUser.Dispose()

                    End If

                    ' check current logged on BQAgent users.

                    mTestSQL = "SELECT BQUsers.* FROM BQUsers WHERE Misc1 = '" & gs_ProdCode & "';"

                    With cmdCheckUsers
                        .Connection = cnGlobal
                        .CommandType = CommandType.Text
                        .CommandText = mTestSQL

                        'set the reader
                        readerUserCount = .ExecuteReader
                    End With

                    ' Rows are counted by reading through all of them. intCount starts at 0
                    ' because Integer locals default to 0.
                    While readerUserCount.Read()

                        intCount = intCount + 1

                    End While
                    readerUserCount.Close()
                    cmdCheckUsers.Dispose()

                    If intCount > 0 Then

                        intUsers = intCount

                        ' The check runs before this user's row is added. With 5 paid users and 5
                        ' rows present, 5 >= 5 blocks the logon; with 4 rows present, the logon
                        ' proceeds and becomes the fifth. The early exit returns 0, and Finally
                        ' still releases cnGlobal.
                        If intUsers >= gvi_NumOfPaidUsers Then

                            MessageShown = " Number of purchased licenses = " & CInt(gvi_NumOfPaidUsers) & vbLf
                            MessageShown = MessageShown & " Number of users currently logged = " & CStr(intUsers) & vbLf
                            MessageShown = MessageShown & " If you like to purchase additional licenses, please call " & vbLf
                            MessageShown = MessageShown & " Example Corp at 555-0100.  " & vbLf

                            MessageBox.Show(MessageShown, "Maximum licenses in use", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Function

                        End If

                    End If
                    Dim userAdapter As New Oledb.OleDbDataAdapter
                    Dim BqExDataset As DataSet, BqExTable As DataTable, BqExRow As DataRow, CmdBuilder As Oledb.OleDbCommandBuilder

                    mSQL = "SELECT BQUsers.* FROM BQUsers"

                    ' The command builder derives the INSERT used by Update from this SELECT. Fill
                    ' gives the table its columns, so NewRow has the fields that are set below.
                    userAdapter = New OleDbDataAdapter(mSQL, cnGlobal)
                    CmdBuilder = New OleDbCommandBuilder(userAdapter)
                    BqExDataset = New DataSet
                    userAdapter.Fill(BqExDataset, "BQUser")

                    BqExRow = BqExDataset.Tables("BQUser").NewRow

                    With BqExRow
                        ' UserID gets a fresh Guid and EmployeeID is stored in upper case; the
                        ' LOGOFF delete also upper-cases the id, so the two match.
                        .Item("UserID") = System.Guid.NewGuid
                        .Item("EmployeeID") = EmpID.ToUpper
                        .Item("LoginTime") = Now() ' loginTime
                        .Item("Misc1") = gs_ProdCode
                        If tmpComputerName <> "" Then
                            .Item("Misc2") = tmpComputerName
                        End If

                    End With

                    BqExDataset.Tables("BQUser").Rows.Add(BqExRow)

                    If BqExDataset.HasChanges(DataRowState.Modified) = True Or _
                       BqExDataset.HasChanges(DataRowState.Added) = True Then


                        userAdapter.Update(BqExDataset.Tables("BQUser"))

                    End If
                    BqExRow = Nothing

                    userAdapter.Dispose()
                    BqExDataset.Dispose()
                    CmdBuilder.Dispose()
                    CmdBuilder = Nothing


                    ' -1 marks a completed logon. The lines below read and show the previous
                    ' last-login value before the registry is overwritten with this logon.
                    gf_UserLog = -1
                    ' Display Last Login by Agent User
                    Dim tmplogin As String
                    tmplogin = gf_GetRegSetting("AG100", "GENERAL", "LastLogin", "")
                    If tmplogin <> "" Then
                        ' frmOpenDataBase is used through its default instance, so this sets that
                        ' form's label whether or not the form is currently shown.
                        frmOpenDataBase.lblLastLogin.Text = "Last Login By : " & tmplogin
                        frmOpenDataBase.lblLastLogin.Visible = True
                    End If
                    ' saving Last Login
                    Call gf_SaveRegSetting("AG100", "GENERAL", "LastLogin", EmpID.ToUpper & " On " & Now())

                Case "LOGOFF"

                    Dim cmdLogUser As System.Data.OleDb.OleDbCommand
                    cmdLogUser = New Oledb.OleDbCommand
                    'Log user in Log Table
                    mSQL = "DELETE FROM BQUsers WHERE (EmployeeID=?) "
                    ' Removes this employee's rows for the product on every computer, not only the
                    ' current one.
                    mSQL = mSQL & "AND (Misc1 = '" & gs_ProdCode & "');"

                    With cmdLogUser
                        .Connection = cnGlobal
                        .CommandType = CommandType.Text
                        .CommandText = mSQL
                        .Parameters.AddWithValue("@EmployeeID", EmpID.ToUpper)

                        readerUser = .ExecuteReader
                        gf_UserLog = -1
                    End With
                    readerUser.Close()
                    cmdLogUser.Dispose()

                Case "RESET"

                    Dim cmdLogUser As System.Data.OleDb.OleDbCommand
                    cmdLogUser = New Oledb.OleDbCommand

                    ' Apart from the empty check at the top, RESET ignores EmpID and clears all
                    ' logged-on rows for the product, which frees every license slot.
                    mSQL = "DELETE FROM BQUsers WHERE Misc1 = '" & gs_ProdCode & "';"

                    With cmdLogUser
                        .Connection = cnGlobal
                        .CommandType = CommandType.Text
                        .CommandText = mSQL

                        readerUser = .ExecuteReader

                        gf_UserLog = -1
                    End With
                    readerUser.Close()
                    cmdLogUser.Dispose()

            End Select

        Catch exp As Exception
            gp_ExceptionHandler(exp)
            Exit Function
        Finally
            gp_cnGlobal(False)
        End Try

    End Function

    ''' <summary>
    ''' Returns Environment.MachineName. A null character is appended and the text is cut at the
    ''' first null, which is the appended one, so the name comes back unchanged.
    ''' </summary>
    Public Function SYSGetComputerName() As String
        Dim tmpName As String
        Dim tmpLen As Integer
        Dim tmpRes As Integer
        Dim tmpPos As Integer

        ' Get PC name
        tmpName = Space(80)
        tmpLen = Len(tmpName)

        tmpName = Environment.MachineName & vbNullChar

        tmpPos = InStr(tmpName, vbNullChar)
        If tmpPos > 0 Then
            tmpName = Left(tmpName, CInt(tmpPos - 1))
        Else
            tmpName = ""
        End If

        SYSGetComputerName = CStr(tmpName)

    End Function

    ''' <summary>
    ''' Fills the four global default activity codes (vacation, sick, holiday, comp) from settings
    ''' ACTIVITY_VAC, ACTIVITY_SICK, ACTIVITY_HOL and ACTIVITY_COMP read through connRpt. A blank
    ''' setting takes the matching GEN: code. A Nothing result compares equal to "" in VB and takes
    ''' the fallback too. gf_GetSettings absorbs its own errors, so missing settings are handled by
    ''' the blank tests rather than the Catch.
    ''' </summary>
    Public Sub gp_GetActivityDefaults(ByVal connRpt As Oledb.OleDbConnection)
        Dim tmpResult As String

        Try

            'Get default vacation, sick, holiday and comp activities
            tmpResult = gf_GetSettings(connRpt, "ACTIVITY", "VAC")
            If tmpResult <> "" Then
                gs_DefaultGENVAC = tmpResult
            Else
                gs_DefaultGENVAC = "GEN:VAC"
            End If


            tmpResult = gf_GetSettings(connRpt, "ACTIVITY", "SICK")
            If tmpResult <> "" Then
                gs_DefaultGENSICK = tmpResult
            Else
                gs_DefaultGENSICK = "GEN:SICK"
            End If

            tmpResult = gf_GetSettings(connRpt, "ACTIVITY", "HOL")
            If tmpResult <> "" Then
                gs_DefaultGENHOL = tmpResult
            Else
                gs_DefaultGENHOL = "GEN:HOL"
            End If

            tmpResult = gf_GetSettings(connRpt, "ACTIVITY", "COMP")
            If tmpResult <> "" Then
                gs_DefaultGENCOMP = tmpResult
            Else
                gs_DefaultGENCOMP = "GEN:COMP"
            End If


        Catch exp As Exception
            ' If error, just continue
            gs_DefaultGENVAC = "GEN:VAC"
            gs_DefaultGENSICK = "GEN:SICK"
            gs_DefaultGENHOL = "GEN:HOL"
            gs_DefaultGENCOMP = "GEN:COMP"

            Exit Sub
        End Try


    End Sub


    ''' <summary>
    ''' Copies the name, address lines, city, state, fax and phone from the Company table into
    ''' globals, turning nulls into empty strings. Each row read overwrites the previous one, so
    ''' with several rows the last one wins, and with no rows the globals keep their earlier values.
    ''' connRpt is opened if needed and left open for the caller.
    ''' </summary>
    Public Sub gp_GetCompanyInfo(ByRef connRpt As Oledb.OleDbConnection)

        'Get company information from the company table and store in appropriate global variables.

        Dim cmdCompanyInfo As System.Data.OleDb.OleDbCommand = _
        New Oledb.OleDbCommand("SELECT * FROM Company;", connRpt)
        Dim readerCompanyInfo As System.Data.OleDb.OleDbDataReader

        Try

            If connRpt.State <> ConnectionState.Open Then
                connRpt.Open()
            End If

            readerCompanyInfo = cmdCompanyInfo.ExecuteReader()

            While readerCompanyInfo.Read()

                gs_CoName = CStr(readerCompanyInfo.Item("CoName") & "")
                gs_CoAddress = CStr(readerCompanyInfo.Item("CoAddress") & "")
                gs_CoAddress2 = CStr(readerCompanyInfo.Item("CoAddress2") & "")
                gs_CoCity = CStr(readerCompanyInfo.Item("CoCity") & "")
                gs_CoState = CStr(readerCompanyInfo.Item("CoState") & "")
                gs_CoFax = CStr(readerCompanyInfo.Item("CoFax") & "")
                gs_CoPhone = CStr(readerCompanyInfo.Item("CoPhone") & "")


            End While

        Catch exp As Exception
            ' Errors whose message mentions "password" are dropped silently. Others go to
            ' gp_ExceptionHandler with noMessage True, so they are reported and logged without a
            ' message box.
            If (exp.Message.IndexOf("password") = -1) Then gp_ExceptionHandler(exp, True)
        Finally

            If Not (readerCompanyInfo Is Nothing) Then
                If Not (readerCompanyInfo.IsClosed) Then
                    readerCompanyInfo.Close()
                    readerCompanyInfo = Nothing
                End If
            End If

        End Try

    End Sub

    ''' <summary>
    ''' SoundPlayer.Play loads and plays the file asynchronously, so this returns before the sound
    ''' ends; a missing or unplayable file is ignored by the empty Catch.
    ''' </summary>
    Public Sub gp_playSound(ByRef sndFile As String)

        Dim intSound As Short
        Dim intFlag As Short

        intFlag = 1
        ' sndPlaySound (winmm) is Windows-only; like it, a sound that cannot play is passed over.
        Try
            Call New System.Media.SoundPlayer(sndFile).Play()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Appends one tab-separated line (timestamp, entry type, text) to a monthly file in mPath. The
    ''' file name is mFileName &amp; "_Agent50" &amp; month &amp; year &amp; ".txt" with no zero
    ''' padding, so base Data in month 3 gives Data_Agent503 followed by the year and .txt. Write
    ''' errors are rethrown to the caller after the file has been closed.
    ''' </summary>
    Public Sub WriteToLogFile(ByVal OutStream As String, ByVal LogType As EventLogEntryType, ByVal mPath As String, ByVal mFileName As String)

        'This procedure writes logs only when the data provider is JET

        Dim logFile As StreamWriter

        If gs_DataProvider.ToUpper = "JET" Then

            ' Create one per month

            'This procedure writes logs for the error/exception handler to a LOG file Each month will get a new file.
            mFileName = mFileName & "_Agent50" & Month(Today()) & Year(Today()) & ".txt"
            Try

                ' Append mode creates the month's file on first use and adds to it on every later
                ' call in the same month.
                logFile = New StreamWriter(mPath & "\" & mFileName, True, System.Text.Encoding.Default)

                logFile.WriteLine(Date.Now & vbTab & LogType.ToString & vbTab & OutStream)

            Catch exp As Exception

                Throw exp

            Finally

                If logFile IsNot Nothing Then logFile.Close()

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Shows the drop-down grid if it is hidden. When the list box has text, it selects the first
    ''' data row whose first cell equals, ignoring case, the part of that text after the first
    ''' backslash. Example: "ABC\XYZ" has length 7 with the backslash at index 3, so Right keeps 7 -
    ''' 4 = 3 characters, "XYZ". Text without a backslash is compared whole, because IndexOf gives
    ''' -1.
    ''' </summary>
    Public Sub gp_SearchFilterDropDown(ByVal txtSelected As ListBox, ByVal dropDown As UltraGrid)

        If dropDown.Visible = False Then

            dropDown.BringToFront()
            dropDown.Visible = True
            dropDown.Refresh()
        End If

        If txtSelected.Text = "" Then Exit Sub

        dropDown.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single

        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow


        For Each row In dropDown.Rows.GetRowEnumerator(Infragistics.Win.UltraWinGrid.GridRowType.DataRow, Nothing, Nothing)

            'searching for Exact Filtered Match Only
            If row.Cells(0).Text.ToUpper = Right(txtSelected.Text, txtSelected.Text.ToString().Length - (txtSelected.Text.ToString().IndexOf("\") + 1)).ToUpper Then
                row.Activated = True
                row.Selected = True
                Exit For
            End If

        Next

    End Sub

    ''' <summary>
    ''' Finds the first row matching objTextBox.Text and selects it in gridName. The match is tried
    ''' as a prefix and then as a substring on SearchField1, then SearchField2, then the optional
    ''' SearchField3 and SearchField4, stopping at the first hit. Rows come from the grid's
    ''' DataSource, which must then be a DataTable, or from pSQL run on cnGlobal. Returns True when
    ''' a key was found, even if no grid row could be selected.
    ''' </summary>
    Public Function gp_FindRow(ByRef gridName As Infragistics.Win.UltraWinGrid.UltraGrid, ByRef objTextBox As Object, ByVal SearchField1 As String, ByVal SearchField2 As String, Optional ByVal SearchField3 As String = "", Optional ByVal SearchField4 As String = "", Optional ByVal pSQL As String = "") As Boolean

        Dim searchStr As String, strSearchKey As String
        Dim Times As Integer, x As Integer
        Dim activeRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim tmpIndex As Integer, iCount As Integer
        Dim filterRows() As DataRow, myRow As DataRow, FilterFound As Boolean
        Dim dt As DataTable, daTmp As OleDbDataAdapter, i As Integer

        Try

            dt = New DataTable
            If pSQL = "" Then
                dt = CType(gridName.DataSource, DataTable)
            Else
                daTmp = New OleDbDataAdapter(pSQL, cnGlobal)
                daTmp.Fill(dt)
                daTmp.Dispose()
            End If

            If dt Is Nothing Then Return False
            ' 1. try to search starting on the search field with text
            filterRows = dt.Select(SearchField1 & " Like '" & gf_CleanString(objTextBox.Text) & "*'")

            For Each myRow In filterRows
                FilterFound = True
                ' Whichever field produced the match, the key is always read from SearchField1, so
                ' that the grid filter below works on that single column.
                strSearchKey = myRow(SearchField1)
                Exit For
            Next

            If FilterFound = False Then
                '2. ok try searching with the first field with * as the first char.
                filterRows = dt.Select(SearchField1 & " Like '*" & gf_CleanString(objTextBox.Text) & "*'")


                For Each myRow In filterRows
                    FilterFound = True
                    strSearchKey = myRow(SearchField1)
                    Exit For
                Next

                If FilterFound = False Then


                    ' ok that didn't work try with the same query on the second field.
                    ' 1. try to search starting on the search field with text
                    filterRows = dt.Select(SearchField2 & " Like '" & gf_CleanString(objTextBox.Text) & "*'")

                    For Each myRow In filterRows
                        FilterFound = True
                        strSearchKey = myRow(SearchField1)
                        Exit For
                    Next

                    If FilterFound = False Then
                        '2. ok try searching with the second field with * as the first char.
                        filterRows = dt.Select(SearchField2 & " Like '*" & gf_CleanString(objTextBox.Text) & "*'")


                        For Each myRow In filterRows
                            FilterFound = True
                            strSearchKey = myRow(SearchField1)
                            Exit For
                        Next

                        If FilterFound = False Then

                            If SearchField3 <> "" Then
                                ' Search in third field, if exists
                                If FilterFound = False Then

                                    filterRows = dt.Select(SearchField3 & " Like '" & gf_CleanString(objTextBox.Text) & "*'")

                                    For Each myRow In filterRows
                                        FilterFound = True
                                        strSearchKey = myRow(SearchField1)
                                        Exit For
                                    Next

                                    If FilterFound = False Then

                                        filterRows = dt.Select(SearchField3 & " Like '*" & gf_CleanString(objTextBox.Text) & "*'")


                                        For Each myRow In filterRows
                                            FilterFound = True
                                            strSearchKey = myRow(SearchField1)
                                            Exit For
                                        Next
                                    End If

                                End If
                            End If


                            If SearchField4 <> "" Then
                                ' Search in fourth field, if exists
                                If FilterFound = False Then

                                    filterRows = dt.Select(SearchField4 & " Like '" & gf_CleanString(objTextBox.Text) & "*'")

                                    For Each myRow In filterRows
                                        FilterFound = True
                                        strSearchKey = myRow(SearchField1)
                                        Exit For
                                    Next

                                    If FilterFound = False Then

                                        filterRows = dt.Select(SearchField4 & " Like '*" & gf_CleanString(objTextBox.Text) & "*'")


                                        For Each myRow In filterRows
                                            FilterFound = True
                                            strSearchKey = myRow(SearchField1)
                                            Exit For
                                        Next
                                    End If

                                End If
                            End If

                            ' Nothing matched in any field: the function leaves the grid untouched
                            ' and returns its default value, False.
                            If FilterFound = False Then
                                FilterFound = False
                                dt = Nothing
                                filterRows = Nothing
                                myRow = Nothing
                                Exit Function
                            End If
                        End If
                    End If
                End If

            End If

            ' Filtering on the key narrows the visible rows, so visible index 0 is the first
            ' matching top-level row. The filters are cleared right after, which leaves the grid
            ' unfiltered.
            gridName.Rows.ColumnFilters(SearchField1).FilterConditions.Add(FilterComparisionOperator.Equals, strSearchKey)

            ' Now that the grid contains only the matching rows, let's just grab the first row.
            'set the active row
            activeRow = gridName.Rows.GetRowAtVisibleIndex(0)

            gridName.Rows.ColumnFilters.ClearAllFilters()


            If activeRow Is Nothing = False Then

                gridName.DisplayLayout.RowScrollRegions(0).ScrollRowIntoView(activeRow)
                gridName.Select()
                gridName.ActiveRow = activeRow

                gridName.Selected.Rows.Clear()

                gridName.Rows(gridName.Rows.IndexOf(activeRow)).Selected = True

            Else
                'if the record does not exist in the first grid then search in the child band
                If pSQL <> "" Then
                    For iCount = 0 To gridName.Rows.Count() - 1

                        tmpIndex = gridName.Rows(iCount).Index

                        If gridName.Rows(iCount).HasChild() Then
                            For x = 0 To gridName.Rows(iCount).ChildBands(0).Rows.Count() - 1

                                If (strSearchKey).ToUpper = gridName.Rows(iCount).ChildBands(0).Rows(x).Cells(SearchField1).Value.ToUpper Then
                                    activeRow = gridName.Rows(iCount).ChildBands(0).Rows.GetRowAtVisibleIndex(x)
                                    gridName.DisplayLayout.RowScrollRegions(0).ScrollRowIntoView(activeRow)
                                    gridName.ActiveRow = activeRow
                                    gridName.Select()

                                    gridName.Rows(tmpIndex).ChildBands(0).Rows(activeRow.Index).Selected = True

                                    ' These active-row colours are set on the whole layout and
                                    ' stay in effect after this call returns.
                                    gridName.DisplayLayout.Override.ActiveRowAppearance.BackColor = SystemColors.Highlight
                                    gridName.DisplayLayout.Override.ActiveRowAppearance.ForeColor = SystemColors.HighlightText

                                    Exit For
                                End If
                            Next
                        End If
                    Next

                End If
            End If

            dt = Nothing
            filterRows = Nothing
            myRow = Nothing

            gp_FindRow = FilterFound

        Catch exp As Exception
            gp_ExceptionHandler(exp)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Central error sink. It builds a support message from the exception's message, source and
    ''' stack trace and shows it unless noMessage is True. Unless the reporting flag is False, it
    ''' sends the exception through frmSendMessage. It then writes a one-line entry through
    ''' WriteToLogFile, which writes only for the JET provider, and beeps. Nothing here catches
    ''' errors, so a failure in reporting or logging propagates to the caller.
    ''' </summary>
    Public Sub gp_ExceptionHandler(ByRef ex As System.Exception, _
                                   Optional ByVal noMessage As Boolean = False, _
                                   Optional ByVal Caption As String = "BillQuick Agent 2009", _
                                   Optional ByVal ReportToBRINOMEX As Boolean = True)


        Dim ResponseStr As String
        Dim formatString As String
        Dim RepErr As BQInstrument100.frmSendMessage

        ' This procedure handles the errors and raises the appropriate error message to the user.
        Dim message As String = "BillQuick Agent has detected an error in the application. Please contact BillQuick" & vbCrLf
        message = message & "technical support for assistance. You can do so by sending an email" & vbCrLf
        message = message & "to ""Support@vendor.example"" or by calling 555-0101. The error details are:" & vbCrLf & vbCrLf

        ' formatString starts as Nothing, and string concatenation treats Nothing as empty, so the
        ' first append simply starts the text.
        formatString = formatString & "Error Message: " & ex.Message & vbCrLf
        formatString = formatString & "Error Source: " & ex.Source & vbCrLf & vbCrLf
        formatString = formatString & ex.StackTrace & vbCrLf & vbCrLf

        message = message & formatString & "Thank You." & vbCrLf

        If noMessage = False Then
            MessageBox.Show(message, Caption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        If ReportToBRINOMEX = True Then
            RepErr = New BQInstrument100.frmSendMessage
            RepErr.SetBRINOMEXServerAddress = "http://www.vendor.example/ExceptionData/SendBQExceptionData.asp"
            RepErr.SendErrorsToBRINOMEX("", "", ex.TargetSite.DeclaringType.FullName, gs_ProdCode, ex)
            RepErr = Nothing
        End If

        ' The log file is named after gs_DBName inside gs_Directory, so each database gets its own
        ' monthly log.
        WriteToLogFile("Date = " & FormatDateTime(Now, DateFormat.GeneralDate) & " - User " & gs_UserID & " Error = " & ex.Message & " ", EventLogEntryType.Information, gs_Directory, gs_DBName)

        Application.DoEvents()
        Beep()
    End Sub

    'Function name  : CheckPassword to provide the Password protection in Agent Code
    'parameters     : ByRef filetocheck As String to hold the database being accessed
    '               : ByRef ConnectString As String to hold the connection string
    'Return value   : an object
    '-----------------------------------------------------------------------------
    Function CheckPassword(ByRef filetocheck As String, ByRef ConnectString As String)


        ' Tries the connection string once. If opening fails with runtime error 5, it prompts for
        ' the password, stores its encrypted form in the sibling PWD file and the registry, and
        ' rebuilds gs_ConnectString as a Jet 4.0 string for gs_TempDBDir with that password. A
        ' successful open or any other error ends without changes, and the return value is Nothing
        ' on every path.
        Dim db As System.Data.OleDb.OleDbConnection
        Dim pwdFile As String, pwd As String
        Dim pwdFileStream As StreamWriter
        Dim strPwdFileName As String

        db = New Oledb.OleDbConnection

        On Error GoTo Err_Check

        With db
            .ConnectionString = ConnectString
            .Open()
        End With

        db.Close()

' A successful open also falls through to this label, but Err.Number is then 0, so the password
' block is skipped.
Err_Check:
        If Err.Number = 5 Then
            strPwdFileName = Left(filetocheck, Len(filetocheck) - 3) & "PWD"

            With New frmPrompt

                .TopMost = True
                .Text = "Invalid Password!"
                .Label1.Text = "Please retype your database password:"
                .ShowDialog()
                pwd = .TextBox1.Text.Trim
                .Dispose()

                ' The password is encrypted before the empty check. An empty entry leaves the
                ' file, the registry and gs_ConnectString untouched.
                pwdFile = DoEncrypt((pwd))

                If pwd = "" Then
                    CheckPassword = Nothing
                    Exit Function
                End If

            End With

            ' Both branches leave a file holding only the new line: an existing file is
            ' overwritten, and append mode creates the file when it is missing.
            If System.IO.File.Exists(strPwdFileName) Then
                pwdFileStream = New StreamWriter(strPwdFileName, False, System.Text.Encoding.Default)
            Else
                pwdFileStream = New StreamWriter(strPwdFileName, True, System.Text.Encoding.Default)
            End If

            pwdFileStream.WriteLine(pwdFile)
            pwdFileStream.Close()
            regDeclarations.gp_WritetoReg("PWD", CStr(pwdFile))

            gs_ConnectString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gs_TempDBDir & ";Jet OLEDB:Database Password=" & pwd

        End If

        db.Close()

    End Function
    ''' <summary>
    ''' Same keystroke handling as gp_ddkeyup, except the text is filled from the first row's
    ''' QueryName cell. The combo's data must therefore have a QueryName column; without it the
    ''' lookup raises an error and the handler only beeps.
    ''' </summary>
    Public Sub gp_ddkeyup_New(ByRef e As System.Windows.Forms.KeyEventArgs, ByRef ddControlName As Infragistics.Win.UltraWinGrid.UltraCombo)
        'doesnt look for ALT Key, Shift key and CAPS Keys
        On Error GoTo Err_State

        If e.KeyCode = Keys.Menu Or e.KeyCode = Keys.ShiftKey Or e.KeyCode = Keys.Capital Or e.KeyCode = Keys.ControlKey Then Exit Sub

        If ddControlName.Text.Trim() <> "" And ddControlName.Rows.Count > 0 Then
            If ddControlName.SelectedRow Is Nothing Then
                'skip all the keypresses and just select the 0 row
                e.Handled = True
                ddControlName.Rows(0).Selected = True
                ddControlName.Text = CStr(ddControlName.Rows(0).Cells("QueryName").Text) & ""
            End If
        End If

        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Escape Or e.KeyCode = Keys.Tab Then
            ' checking for ENTER, ESC or TAB KEY
            If ddControlName.IsDroppedDown = True Then
                ddControlName.PerformAction(Infragistics.Win.UltraWinGrid.UltraComboAction.CloseDropdown)
            End If
        Else
            If ddControlName.IsDroppedDown = False Then
                ddControlName.PerformAction(Infragistics.Win.UltraWinGrid.UltraComboAction.Dropdown)
                System.Windows.Forms.Application.DoEvents()
            End If
        End If

        Exit Sub


Err_State:
        Resume Err_Resume
Err_Resume:
23233:
        Beep()
    End Sub
    ''' <summary>
    ''' Gives an UltraTabControl the shared look: the NoFocusRect draw filter, hot tracking with a
    ''' gold-to-lemon highlight, and the same orange gradient on the active tab that
    ''' gp_SetColorScheme uses for selected rows.
    ''' </summary>
    Public Sub gp_SetTabs(ByVal ctrl As Infragistics.Win.UltraWinTabControl.UltraTabControl)

        ctrl.DrawFilter = New NoFocusRect

        With ctrl
            .UseHotTracking = Infragistics.Win.DefaultableBoolean.True
            .Style = CType(13, Infragistics.Win.UltraWinTabControl.UltraTabControlStyle)
            .UseOsThemes = Infragistics.Win.DefaultableBoolean.True
            .ViewStyle = CType(4, Infragistics.Win.UltraWinTabControl.ViewStyle)
            .ActiveTabAppearance.BackColor = Color.FromArgb(251, 230, 148)
            .ActiveTabAppearance.BackColor2 = Color.FromArgb(238, 149, 21)
            .HotTrackAppearance.BackColor = Color.Gold
            .HotTrackAppearance.BackColor2 = Color.LemonChiffon
            .TabHeaderAreaAppearance.BackColor = Color.WhiteSmoke
        End With
    End Sub

    ''' <summary>
    ''' Draw filter attached by gp_SetColorScheme. For grid cells only, it suppresses the normal
    ''' borders and draws a soft inset line on the right edge instead, which gives column separators
    ''' without row lines.
    ''' </summary>
    Public Class NoRowBorders_DrawFilter

        Implements Infragistics.Win.IUIElementDrawFilter
        Public Function DrawElement(ByVal drawPhase As Infragistics.Win.DrawPhase, _
       ByRef drawParams As Infragistics.Win.UIElementDrawParams) _
       As Boolean Implements Infragistics.Win.IUIElementDrawFilter.DrawElement

            ' Use SELECT statement to sort by phase 
            Select Case drawPhase

                ' The mere act of filtering this drawphase will  
                ' prevent the element from drawing its borders
                ' 
                Case Infragistics.Win.DrawPhase.BeforeDrawBorders
                    ' Returning true for this drawphase tells the
                    ' element that no further border drawing is necessary
                    ' 
                    Return True

                Case Infragistics.Win.DrawPhase.AfterDrawElement
                    ' Draw a right border for the cell only 
                    ' 

                    Dim uiEl As Infragistics.Win.UltraWinGrid.CellUIElement
                    ' The element is a CellUIElement here because GetPhasesToFilter requests these
                    ' phases only for cell elements.
                    uiEl = drawParams.Element

                    ' Inflating the rectangle by one pixel above and below extends the line past
                    ' the cell edges, so the lines of vertically stacked cells meet.
                    drawParams.DrawBorders(Infragistics.Win.UIElementBorderStyle.InsetSoft, Border3DSide.Right, Rectangle.Inflate(uiEl.Rect, 0, 1))


                    Return True

            End Select

        End Function

        ' This method returns the drawphase(s) we want to intercept 
        ' for our custom drawing 
        ' 
        Public Function GetPhasesToFilter(ByRef drawParams As Infragistics.Win.UIElementDrawParams) As Infragistics.Win.DrawPhase Implements Infragistics.Win.IUIElementDrawFilter.GetPhasesToFilter
            ' Any other element gets the function's default value, DrawPhase.None, so it is drawn
            ' normally.
            If TypeOf (drawParams.Element) Is Infragistics.Win.UltraWinGrid.CellUIElement Then
                Return Infragistics.Win.DrawPhase.BeforeDrawBorders Or Infragistics.Win.DrawPhase.AfterDrawElement
            End If
        End Function

    End Class

End Module
