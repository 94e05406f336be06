Imports System.Runtime.InteropServices
Imports System.Environment

''' <summary>
''' Despite the name, GetReg, SetReg and DeleteReg use INI-format files. The X variants use
''' HKEY_CURRENT_USER.
''' </summary>
Module RegAccess7

    ''' <summary>
    ''' These are the ANSI entry points, so non-ANSI characters do not survive a round trip.
    ''' </summary>
    Public Declare Function WritePrivateProfileString Lib "KERNEL32.DLL" Alias _
        "WritePrivateProfileStringA" (ByVal lpAppName As String, _
        ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

    Public Declare Function GetPrivateProfileString Lib "KERNEL32.DLL" Alias _
        "GetPrivateProfileStringA" ( _
        ByVal lpAppName As String, _
        ByVal lpKeyName As String, _
        ByVal lpDefault As String, _
        ByVal lpReturnedString As String, _
        ByVal nSize As Int32, _
        ByVal lpFileName As String _
    ) As Int32

    Private Function GetIni(ByVal ApName As String, ByVal KeyName As String, _
                    ByVal Defaults As String, ByVal Filename As String) As String
        Dim Result As String = ""

        Try
            Dim Buffer As String

            ' Declare passes a ByVal String as a buffer the API can fill. With 255 characters,
            ' values are limited to 254 characters.
            Buffer = Space(255)
            GetPrivateProfileString(ApName, KeyName, Defaults, Buffer, Len(Buffer), Filename)
            ' The value ends at the first NUL. If no NUL is found, Left throws, and the result
            ' stays "".
            Result = Left(Buffer, InStr(Buffer, Chr(0)) - 1)
        Catch ex As Exception

        End Try

        GetIni = Result
    End Function

    Private Sub PutIni(ByVal ApName As String, ByVal KeyName As String, ByVal Param As String, _
            ByVal Filename As String, ByRef Rslt As Boolean)

        Rslt = True
        Try
            ' The API returns 0 when it could not write, and Rslt is then False, as when the call throws.
            If WritePrivateProfileString(ApName, KeyName, Param, Filename) = 0 Then Rslt = False
        Catch ex As Exception
            Rslt = False
        End Try

    End Sub

    ''' <summary>
    ''' Reads value nm from section REG of the file CommonApplicationData\&lt;key&gt;.sreg. For
    ''' example, key "Software\FileCreateChecker\Server" maps to
    ''' ...\Software\FileCreateChecker\Server.sreg. A missing file, section or value all give "".
    ''' </summary>
    Public Function GetReg(ByRef key As String, ByRef nm As String) As String
        Dim FilePath As String

        FilePath = System.Environment.GetFolderPath _
            (System.Environment.SpecialFolder.CommonApplicationData) & "\" & key & ".sreg"

        GetReg = ""

        If Not System.IO.File.Exists(FilePath) Then      ' When file not exist Return ""
            Exit Function
        End If

        GetReg = GetIni("REG", nm, "", FilePath)

    End Function

    Public Function GetRegX(ByRef key As String, ByRef nm As String) As String
        Dim ky As Microsoft.Win32.RegistryKey
        Dim dt As String

        ky = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(key, False)
        GetRegX = ""

        If ky Is Nothing Then Exit Function

        dt = ky.GetValue(nm)

        If dt <> Nothing Then GetRegX = dt

        ky.Close()


    End Function

    ''' <summary>
    ''' Creates the folder and an empty file on first use, then writes nm=data under section REG.
    ''' </summary>
    Public Function SetReg(ByRef key As String, ByRef nm As String, ByRef data As String) As Boolean
        Dim FilePath As String

        FilePath = System.Environment.GetFolderPath _
            (System.Environment.SpecialFolder.CommonApplicationData) & "\" & key & ".sreg"

        ' If file not exist, then create and open the file.
        If Not System.IO.File.Exists(FilePath) Then

            If Not System.IO.Directory.Exists _
                (System.IO.Directory.GetParent(FilePath).ToString()) Then

                System.IO.Directory.CreateDirectory _
                    (System.IO.Directory.GetParent(FilePath).ToString())
            End If

            ' Grants Everyone full control so processes running under other accounts can read and
            ' write the same flag file.
            Using fs As System.IO.FileStream = System.IO.File.Create(FilePath)
                ' give permission their to everyone
                AccessRightChange(FilePath)
            End Using

            System.Windows.Forms.Application.DoEvents()
        End If

        Dim Rslt As Boolean
        PutIni("REG", nm, data, FilePath, Rslt)
        Return Rslt
    End Function

    ''' <summary>
    ''' On failure it shows a message box, which waits for the user before the write continues.
    ''' </summary>
    Public Sub AccessRightChange(ByVal Path As String)

        Dim fInfo As System.IO.FileInfo

        fInfo = New System.IO.FileInfo(Path)
        Try
            Dim ss As System.Security.AccessControl.FileSecurity
            ss = fInfo.GetAccessControl()
            '全てのユーザーのフルコントロールを許可するFileSystemAccessRuleオブジェクトを作成
            '( "Everyone":ユーザー名)
            Dim r As New System.Security.AccessControl.FileSystemAccessRule _
                ("Everyone", _
                System.Security.AccessControl.FileSystemRights.FullControl, _
                System.Security.AccessControl.AccessControlType.Allow)
            '規制に追加
            ss.AddAccessRule(r)
            '新しい規制をセット
            fInfo.SetAccessControl(ss)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try

        fInfo = Nothing
    End Sub

    Public Function SetRegX(ByRef key As String, ByRef nm As String, ByRef data As String) As Boolean
        Dim ky As Microsoft.Win32.RegistryKey

        ky = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(key)
        ky.SetValue(nm, data)
        SetRegX = True

        ky.Close()
    End Function

    Public Function DeleteReg(ByRef key As String, ByRef nm As String) As Boolean

        DeleteReg = True

        ' A value that is absent and a value that is empty read the same, so nothing is written
        ' for an absent one.
        If GetReg(key, nm) = "" Then        ' Value is not exist
            Exit Function
        End If

        ' The entry is "deleted" by writing an empty value. It stays in the file but reads as "".
        DeleteReg = SetReg(key, nm, "")     ' Delete

    End Function

    Public Function DeleteRegX(ByRef key As String, ByRef nm As String) As Boolean
        Dim ky As Microsoft.Win32.RegistryKey

        ky = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(key, True)
        ' A missing key has nothing to delete.
        If ky Is Nothing Then Return True
        ' Removes both the value and a subkey with the same name. A missing value or subkey is not
        ' an error.
        ky.DeleteValue(nm, False)
        ky.DeleteSubKey(nm, False)
        DeleteRegX = True

        ky.Close()
    End Function


End Module
