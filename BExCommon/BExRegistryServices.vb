' Reads and writes settings in the Windows registry, the VB settings store, the application config
' file and environment variables; most failures are swallowed or traced, and the caller's default
' is returned instead. The per-user helpers build key paths from cKeyPrefix plus an optional
' subkey and store every value as a string. The typed getters and setters convert with Parse,
' ToString and enum names, so a value written by one reads back through the other. The combined
' GetRegApp lookups read the registry first and pass that result as the default to the config
' lookup, so a config entry wins. Each method opens and closes its own keys, and no state is
' shared between calls.
Imports Microsoft.Win32


Public Class BExRegistryServices

    Private Const HKEY_CURRENT_USER As Integer = -2147483647
    Private Const KEY_QUERY_VALUE As Short = 1
    Private Const KEY_SET_VALUE As Short = 2
    Private Const REG_SZ As Short = 1
    Const cKeyPrefix As String = "Software\SAP\BEx"
    Public Const cSAPBEXHKLM As String = "SOFTWARE\SAP\BEx"

#Region "HKCU"

    ''' <summary>
    ''' Returns iDefault in three cases: the key is missing, the value name is absent, or any
    ''' exception occurs, such as access being denied. The key is closed in Finally on every path.
    ''' </summary>
    Public Shared Function RegistryGet(ByVal iSubKeyName As String, ByVal iValueName As String, Optional ByVal iDefault As String = "") As String
        Dim lKey As RegistryKey
        Dim lKeyPath As String
        Dim lValue As String
        Dim bOk As Boolean = False

        lValue = ""
        ' An empty subkey adds no backslash, so the value is read directly under cKeyPrefix. For
        ' example, "Options" becomes cKeyPrefix & "\Options".
        lKeyPath = cKeyPrefix & HelperFunctions.IIfString(iSubKeyName <> String.Empty, "\" & iSubKeyName, "")
        Try
            lKey = Registry.CurrentUser.OpenSubKey(lKeyPath)
            If lKey Is Nothing Then
                Return iDefault
            End If

            ' The Object result is converted to String on assignment. If that conversion fails,
            ' control reaches the Catch, bOk stays False and iDefault is returned.
            lValue = lKey.GetValue(iValueName, iDefault)

            bOk = True
        Catch ex As Exception
        Finally
            If lKey IsNot Nothing Then
                lKey.Close()
            End If
        End Try
        ' bOk is still False only when an exception was thrown after the key was opened.
        If bOk = False Then
            lValue = iDefault
        End If
        Return lValue
    End Function

    ''' <summary>
    ''' The default is passed down as text, so a missing value parses back to iDefault. Text that is
    ''' not a valid Integer falls into the Catch and also yields iDefault. For example, "abc" or
    ''' "3000000000" (overflow) both give iDefault.
    ''' </summary>
    Public Shared Function RegistryGetInt(ByVal iSubKeyName As String, ByVal iValueName As String, Optional ByVal iDefault As Integer = 0) As Integer
        Dim bOk As Boolean = False
        Dim lValueString As String = ""
        Dim lValue As Integer

        Try
            lValueString = RegistryGet(iSubKeyName, iValueName, iDefault.ToString())
            lValue = Integer.Parse(lValueString)

        Catch ex As Exception
            lValue = iDefault
        End Try
        Return lValue
    End Function

    ''' <summary>
    ''' Boolean.Parse accepts "True" or "False" in any case, which matches what RegistrySetBool
    ''' writes. Text such as "1" or "yes" throws and yields iDefault. A missing value comes back as
    ''' Nothing, skips parsing and also yields iDefault.
    ''' </summary>
    Public Shared Function RegistryGetBool(ByVal iSubKeyName As String, ByVal iValueName As String, Optional ByVal iDefault As Boolean = False) As Boolean
        Dim lKey As RegistryKey
        Dim lKeyPath As String
        Dim lValue As Boolean
        Dim bOk As Boolean = False
        Dim lValueString As String = ""

        lKeyPath = cKeyPrefix & HelperFunctions.IIfString(iSubKeyName <> String.Empty, "\" & iSubKeyName, "")
        Try
            lKey = Registry.CurrentUser.OpenSubKey(lKeyPath)
            If lKey Is Nothing Then
                Return iDefault
            End If

            lValueString = lKey.GetValue(iValueName)
            If lValueString IsNot Nothing Then
                lValue = Boolean.Parse(lValueString)
                bOk = True
            End If

        Catch ex As Exception
        Finally
            If lKey IsNot Nothing Then
                lKey.Close()
            End If
        End Try
        If bOk = False Then
            lValue = iDefault
        End If
        Return lValue
    End Function

    ''' <summary>
    ''' iType must be an enum type. The stored text is parsed against it with Enum.Parse, which
    ''' accepts member names and numeric strings. An unknown name, or a missing key or value,
    ''' returns iDefault, which may itself be Nothing.
    ''' </summary>
    Public Shared Function RegistryGetEnum(ByVal iSubKeyName As String, ByVal iValueName As String, ByVal iType As Type, Optional ByVal iDefault As System.Enum = Nothing) As System.Enum
        Dim lKey As RegistryKey
        Dim lKeyPath As String
        Dim lValue As System.Enum
        Dim bOk As Boolean = False
        Dim lValueString As String = ""

        lKeyPath = cKeyPrefix & HelperFunctions.IIfString(iSubKeyName <> String.Empty, "\" & iSubKeyName, "")
        Try
            lKey = Registry.CurrentUser.OpenSubKey(lKeyPath)
            If lKey Is Nothing Then
                Return iDefault
            End If

            lValueString = lKey.GetValue(iValueName)
            If lValueString IsNot Nothing Then
                lValue = CType([Enum].Parse(iType, lValueString), System.Enum)
                bOk = True
            End If

        Catch ex As Exception
        Finally
            If lKey IsNot Nothing Then
                lKey.Close()
            End If
        End Try
        If bOk = False Then
            lValue = iDefault
        End If
        Return lValue
    End Function


    ''' <summary>
    ''' CreateSubKey opens the full path, creating any missing levels. The value is always written
    ''' as a string. Every exception is swallowed, so callers cannot tell whether the write
    ''' succeeded.
    ''' </summary>
    Public Shared Sub RegistrySet(ByVal iSubKeyName As String, ByVal iValueName As String, ByVal iValue As String)
        Dim lKey As RegistryKey
        Dim lKeyPath As String

        lKeyPath = cKeyPrefix & HelperFunctions.IIfString(iSubKeyName <> String.Empty, "\" & iSubKeyName, "")
        Try
            lKey = Registry.CurrentUser.CreateSubKey(lKeyPath)
            lKey.SetValue(iValueName, iValue)
            lKey.Close()
        Catch ex As Exception
        Finally
            If lKey IsNot Nothing Then
                lKey.Close()
            End If
        End Try
    End Sub

    Public Shared Sub RegistrySetInt(ByVal iSubKeyName As String, ByVal iValueName As String, ByVal iValue As Integer)
        RegistrySet(iSubKeyName, iValueName, iValue.ToString())
    End Sub

    Public Shared Sub RegistrySetBool(ByVal iSubKeyName As String, ByVal iValueName As String, ByVal iValue As Boolean)
        RegistrySet(iSubKeyName, iValueName, iValue.ToString())
    End Sub

    ''' <summary>
    ''' Stores the member name, which RegistryGetEnum parses back. If iValue matches no named
    ''' member, GetName returns Nothing and no value is stored.
    ''' </summary>
    Public Shared Sub RegistrySetEnum(ByVal iSubKeyName As String, ByVal iValueName As String, ByVal iValue As System.Enum)
        RegistrySet(iSubKeyName, iValueName, [Enum].GetName(iValue.GetType(), iValue))
    End Sub

    ''' <summary>
    ''' A non-empty iValueName deletes only that value, using a key opened for writing. An empty one
    ''' deletes the whole subkey tree at lKeyPath; with an empty iSubKeyName, that is everything
    ''' under cKeyPrefix. Errors, including a missing value, are traced and not rethrown.
    ''' </summary>
    Public Shared Sub RegistryDelete(ByVal iSubKeyName As String, Optional ByVal iValueName As String = "")
        Dim lKey As RegistryKey
        Dim lKeyPath As String
        lKeyPath = cKeyPrefix & HelperFunctions.IIfString(iSubKeyName <> String.Empty, "\" & iSubKeyName, "")
        Try
            lKey = Registry.CurrentUser.OpenSubKey(lKeyPath, True)
            If Len(iValueName) > 0 Then
                lKey.DeleteValue(iValueName)
            Else
                Registry.CurrentUser.DeleteSubKeyTree(lKeyPath)
            End If
        Catch ex As Exception
            BExTrace.WriteException("-", ex)
        Finally
            If lKey IsNot Nothing Then
                lKey.Close()
            End If
        End Try
    End Sub

#End Region

#Region "HkeyClassesRoot"

    ''' <summary>
    ''' Reads the value named ikey2 directly inside key ikey1, under HKEY_CLASSES_ROOT or, when
    ''' iLocalMachine is set, HKEY_LOCAL_MACHINE. It returns "" when the key is missing or an error
    ''' occurs, and Nothing when the key exists but the value does not.
    ''' </summary>
    Public Shared Function registryEntry(ByRef ikey1 As String, ByRef ikey2 As String, Optional ByVal iLocalMachine As Boolean = False) As String
        Dim reg As RegistryKey
        Dim result As String
        Dim bOk As Boolean = False
        result = ""

        If Not iLocalMachine Then

            Try
                reg = Registry.ClassesRoot.OpenSubKey(ikey1)
                If reg Is Nothing Then
                    Return result
                End If
                result = reg.GetValue(ikey2)
                bOk = True
            Catch ex As Exception
            Finally
                If reg IsNot Nothing Then
                    reg.Close()
                End If
            End Try
            Return result
        End If

        Try
            reg = Registry.LocalMachine.OpenSubKey(ikey1)
            If reg Is Nothing Then
                Return result
            End If
            result = reg.GetValue(ikey2)
            bOk = True
        Catch ex As Exception
        Finally
            If reg IsNot Nothing Then
                reg.Close()
            End If
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Unlike registryEntry, ikey2 is appended as a subkey and the unnamed default value is read. A
    ''' missing key or an exception gives iDefault. An existing key with no default value gives
    ''' Nothing.
    ''' </summary>
    Public Shared Function RegistryGetHKCR(ByRef ikey1 As String, ByRef ikey2 As String, Optional ByVal iDefault As String = "") As String
        Dim lKey As RegistryKey
        Dim lValue As String
        Dim bOk As Boolean = False
        lValue = ""

        Try
            lKey = Registry.ClassesRoot.OpenSubKey(ikey1 & "\" & ikey2)
            If lKey Is Nothing Then
                Return iDefault
            End If
            lValue = lKey.GetValue("")
            bOk = True
        Catch ex As Exception
        Finally
            If lKey IsNot Nothing Then
                lKey.Close()
            End If
        End Try
        If bOk = False Then
            lValue = iDefault
        End If
        Return lValue
    End Function

    ''' <summary>
    ''' Works the same way as RegistryGetHKCR, but under HKEY_LOCAL_MACHINE. It reads the unnamed
    ''' default value of ikey1\ikey2.
    ''' </summary>
    Public Shared Function RegistryGetHKLM(ByRef ikey1 As String, ByRef ikey2 As String, Optional ByVal iDefault As String = "") As String
        Dim lKey As RegistryKey
        Dim lValue As String
        Dim bOk As Boolean = False
        lValue = ""

        Try
            lKey = Registry.LocalMachine.OpenSubKey(ikey1 & "\" & ikey2)
            If lKey Is Nothing Then
                Return iDefault
            End If
            lValue = lKey.GetValue("")
            bOk = True
        Catch ex As Exception
        Finally
            If lKey IsNot Nothing Then
                lKey.Close()
            End If
        End Try
        If bOk = False Then
            lValue = iDefault
        End If
        Return lValue
    End Function

    ''' <summary>
    ''' Reads the value named iName from HKEY_LOCAL_MACHINE\ikey1\ikey2. It falls back to iDefault
    ''' only when the key is missing or an exception is thrown.
    ''' </summary>
    Public Shared Function RegistryGetHKLMNamed(ByRef ikey1 As String, ByRef ikey2 As String, ByRef iName As String, Optional ByVal iDefault As String = "") As String
        Dim lKey As RegistryKey
        Dim lValue As String
        Dim bOk As Boolean = False
        lValue = ""

        Try
            lKey = Registry.LocalMachine.OpenSubKey(ikey1 & "\" & ikey2)
            If lKey Is Nothing Then
                Return iDefault
            End If
            lValue = lKey.GetValue(iName)
            bOk = True
        Catch ex As Exception
        Finally
            If lKey IsNot Nothing Then
                lKey.Close()
            End If
        End Try
        If bOk = False Then
            lValue = iDefault
        End If
        Return lValue
    End Function

    ''' <summary>
    ''' Opens the key for writing and creates it if absent. Writing under HKEY_LOCAL_MACHINE
    ''' normally needs administrative rights. All failures are swallowed, so the caller gets no
    ''' signal either way.
    ''' </summary>
    Public Shared Sub RegistrySetHKLMNamed(ByRef ikey1 As String, ByRef ikey2 As String, ByVal iName As String, ByVal iValue As String)
        Dim lKey As RegistryKey
        Dim lValue As String
        Dim bOk As Boolean = False
        lValue = ""

        Try
            lKey = Registry.LocalMachine.OpenSubKey(ikey1 & "\" & ikey2, True)
            If lKey Is Nothing Then
                lKey = Registry.LocalMachine.CreateSubKey(ikey1 & "\" & ikey2)
            End If
            If lKey Is Nothing Then
                Exit Sub
            End If
            lKey.SetValue(iName, iValue)
        Catch ex As Exception
        Finally
            If lKey IsNot Nothing Then
                lKey.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opens key1 and then its subkey key2 in two steps, and returns the unnamed default value. If
    ''' either key is missing, it returns Nothing. Only SecurityException and ArgumentException are
    ''' caught; any other exception reaches the caller.
    ''' </summary>
    Public Shared Function xGetRegistryEntry(ByRef key1 As String, ByRef key2 As String, Optional ByRef local_machine As Boolean = False) As String
        Dim Reg As RegistryKey
        Dim reg2 As RegistryKey
        If Not local_machine Then
            Try
                Reg = Registry.ClassesRoot.OpenSubKey(key1)
                If Reg Is Nothing Then Exit Try
                reg2 = Reg.OpenSubKey(key2)
                If reg2 Is Nothing Then Exit Try
                Return reg2.GetValue("")
            Catch ex As System.Security.SecurityException
            Catch ex As System.ArgumentException
            Finally
                If reg2 IsNot Nothing Then reg2.Close()
                If Reg IsNot Nothing Then Reg.Close()
            End Try
            Return Nothing
        End If
        Try
            Reg = Registry.LocalMachine.OpenSubKey(key1)
            If Reg Is Nothing Then Exit Try
            reg2 = Reg.OpenSubKey(key2)
            If reg2 Is Nothing Then Exit Try
            Return reg2.GetValue("")
        Catch ex As System.Security.SecurityException
        Catch ex As System.ArgumentException
        Finally
            If reg2 IsNot Nothing Then reg2.Close()
            If Reg IsNot Nothing Then Reg.Close()
        End Try
    End Function

    ''' <summary>
    ''' Looks up HKEY_CLASSES_ROOT\iCompName\clsid, then falls back to the ".1" name. For example,
    ''' "Foo.Bar" is tried first, then "Foo.Bar.1". A missing default value comes back as Nothing,
    ''' which VB's = treats as equal to "", so the fallback still runs.
    ''' </summary>
    Private Shared Function GetClsID(ByVal iCompName As String) As String
        Dim retval As String
        Dim lKeyName, lSubKeyName As String
        lKeyName = iCompName
        lSubKeyName = "clsid"
        retval = RegistryGetHKCR(lKeyName, lSubKeyName, "")
        If retval = "" Then
            lKeyName = iCompName & ".1"
            lSubKeyName = "clsid"
            retval = RegistryGetHKCR(lKeyName, lSubKeyName, "")
        End If
        Return retval
    End Function

    ''' <summary>
    ''' Follows the CLSID to clsid\{id}\InProcServer32 and requires a non-empty default value there.
    ''' Len(...) acts as a Boolean, so any non-zero length counts as true. Only in-process
    ''' registrations are detected. eVersion is filled only when the caller passes a non-Nothing
    ''' value, because the Nothing default skips the version lookup.
    ''' </summary>
    Public Shared Function CheckComponentInstalled(ByVal iClassName As String, Optional ByRef eVersion As Object = Nothing) As Boolean
        Dim sID As String
        sID = GetClsID(iClassName)
        If Len(sID) Then
            Dim lKeyName, lSubKeyName As String
            Dim retval As String
            lKeyName = "clsid"
            lSubKeyName = sID & "\" & "InProcServer32"
            retval = RegistryGetHKCR(lKeyName, lSubKeyName, "")
            If Len(retval) Then
                If Not IsNothing(eVersion) Then
                    ' GetFileVersion is not guarded here. If the registered path cannot be read,
                    ' the exception propagates out of this method.
                    eVersion = GetFileVersion(retval)
                End If
                Return True
            End If
        End If
        Return False
    End Function

    Public Shared Function GetFileVersion(ByRef fileName As String) As String
        Dim vis As FileVersionInfo
        vis = FileVersionInfo.GetVersionInfo(fileName)
        Return vis.FileMajorPart & "." & vis.FileMinorPart & "." & vis.FileBuildPart & "." & vis.FilePrivatePart
    End Function

#End Region


    Structure SECURITY_ATTRIBUTES
        Dim nLength As Integer
        Dim lpSecurityDescriptor As Integer
        Dim bInheritHandle As Integer
    End Structure


#Region "VB Registry Functions"

    ''' <summary>
    ''' Returns Nothing after an admin-level trace when access fails. Interaction.GetAllSettings
    ''' also returns Nothing for a section with no entries, so callers must check for Nothing before
    ''' indexing.
    ''' </summary>
    Public Shared Function GetAllSettings(ByVal iAppName As String, ByVal iSection As String) As String(,)
        Dim lValue As String(,)

        Try
            lValue = Interaction.GetAllSettings(iAppName, iSection)
        Catch ex As Exception
            BExTrace.WriteExceptionADMIN("Lacking Registry Access for GetAllSettings() [HKEY_CURRENT_USER\Software\VB and VBA Program Settings ] AppKEy=" & iAppName & " SECTION=" & iSection, ex)
            lValue = Nothing
        End Try

        Return lValue
    End Function

    ''' <summary>
    ''' Failures are traced and swallowed. The trace message includes the setting value itself.
    ''' </summary>
    Public Shared Sub SaveSetting(ByVal AppName As String, _
                                  ByVal Section As String, _
                                  ByVal Key As String, _
                                  ByVal Setting As String)
        Try
            Interaction.SaveSetting(AppName, Section, Key, Setting)
        Catch ex As Exception
            BExTrace.WriteExceptionADMIN("Lacking Registry Access for SaveSetting() [HKEY_CURRENT_USER\Software\VB and VBA Program Settings ] AppKEy=" & AppName & " SECTION=" & Section & " KEY=" & Key & " Setting=" & Setting, ex)
        End Try
    End Sub


#End Region


#Region "Application config (bex.exe.config)"

    ''' <summary>
    ''' Reads appSettings through the older ConfigurationSettings API. VB's = treats Nothing and ""
    ''' as equal, so both a missing key and an empty entry fall back to iDefault.
    ''' </summary>
    Public Shared Function GetApplicationSetting(ByVal iKey As String, Optional ByVal iDefault As String = "") As String
        Dim lValue As String
        BExTrace.WriteLine("Obtaining Application Setting iKey=" & iKey)

        Try
            lValue = System.Configuration.ConfigurationSettings.AppSettings(iKey)
            If lValue = Nothing Then
                lValue = iDefault
            End If
        Catch ex As Exception
            BExTrace.WriteLine("not present, set to Default=" & iDefault)
            lValue = iDefault
        End Try

        BExTrace.WriteLine("Obtained Application Setting iKey=" & iKey & " iValue=" & lValue)
        Return lValue
    End Function

    ''' <summary>
    ''' The default goes down as text, so a missing key parses back to iDefault. Unparsable config
    ''' text is traced as a bad format and replaced by iDefault.
    ''' </summary>
    Public Shared Function GetApplicationSettingInt(ByVal iKey As String, Optional ByVal iDefault As Integer = 0) As Integer
        Dim lValue As Integer
        Try
            lValue = Integer.Parse(GetApplicationSetting(iKey, iDefault.ToString()))
        Catch ex As Exception
            BExTrace.WriteException("$ Bad Format ", ex)
            lValue = iDefault
        End Try
        Return lValue
    End Function

    ''' <summary>
    ''' Boolean.Parse accepts only "True" or "False", in any case. Anything else, such as "1", is
    ''' traced and replaced by iDefault.
    ''' </summary>
    Public Shared Function GetApplicationSettingBool(ByVal iKey As String, Optional ByVal iDefault As Boolean = False) As Boolean
        Dim lValue As Boolean
        Try
            lValue = Boolean.Parse(GetApplicationSetting(iKey, iDefault.ToString()))
        Catch ex As Exception
            BExTrace.WriteException("$ Bad Format ", ex)
            lValue = iDefault
        End Try
        Return lValue
    End Function

#End Region

#Region "Application config & Registry "

    ' return: AppSetting with combined key iKey & iValueName,
    '         or return firstly read Registry, or return iDefault
    Public Shared Function GetRegAppSetting(ByVal iKey As String, ByVal iValueName As String, Optional ByVal iDefault As String = "") As String
        ' The config key joins iKey and iValueName with no separator. For example, iKey "Trace"
        ' and iValueName "Level" check appSettings "TraceLevel" first, then registry
        ' cKeyPrefix\Trace value Level, then iDefault.
        Dim lValue As String
        lValue = GetApplicationSetting(iKey & iValueName, RegistryGet(iKey, iValueName, iDefault))
        BExTrace.WriteLine("Obtained RegAppSetting iKey=" & iKey & " iValueName=" & iValueName & " iValue=" & lValue)
        Return lValue
    End Function

    Public Shared Function GetRegAppSettingInt(ByVal iKey As String, ByVal iValueName As String, Optional ByVal iDefault As Integer = 0) As Integer
        Dim lValue As Integer
        ' The registry step has already reduced missing or bad values to iDefault. The config step
        ' then overrides the result only when "iKey & iValueName" holds a valid Integer.
        lValue = GetApplicationSettingInt(iKey & iValueName, RegistryGetInt(iKey, iValueName, iDefault))
        BExTrace.WriteLine("Obtained RegAppSetting iKey=" & iKey & " iValueName=" & iValueName & " iValue=" & lValue)
        Return lValue
    End Function

    Public Shared Function GetRegAppSettingBool(ByVal iKey As String, ByVal iValueName As String, Optional ByVal iDefault As Boolean = False) As Boolean
        Dim lValue As Boolean
        ' Same precedence as the string version. A config entry that is not "True" or "False" is
        ' traced and falls back to the registry result, not to iDefault directly.
        lValue = GetApplicationSettingBool(iKey & iValueName, RegistryGetBool(iKey, iValueName, iDefault))
        BExTrace.WriteLine("Obtained RegAppSetting iKey=" & iKey & " iValueName=" & iValueName & " iValue=" & lValue)
        Return lValue
    End Function

#End Region

    ''' <summary>
    ''' Reads the counter named iAppKey under cSAPBEXHKLM\FrontendUsage, treating a missing or
    ''' unparsable value as 0. It adds one and writes the result back. For example, a stored "4"
    ''' returns 5 and writes "5". The incremented count is returned even if the write fails, for
    ''' example without administrative rights.
    ''' </summary>
    Public Shared Function RegistryIncrementHKLM(ByVal iAppKey As String) As Integer
        Dim lIntString As String
        Dim lInt As Integer = 0
        Try
            lIntString = RegistryGetHKLMNamed(cSAPBEXHKLM, "FrontendUsage", iAppKey, "0")
            lInt = Integer.Parse(lIntString)
        Catch ex3 As Exception
            lInt = 0
        End Try
        lInt += 1
        Try
            RegistrySetHKLMNamed(cSAPBEXHKLM, "FrontendUsage", iAppKey, lInt.ToString())
        Catch ex3 As Exception
        End Try
        Return lInt
    End Function

#Region "System.Environment"

    ''' <summary>
    ''' A SecurityException is traced and mapped to String.Empty. A variable that is simply not set
    ''' returns Nothing.
    ''' </summary>
    Public Shared Function GetEnvironmentVariable(ByVal iString As String) As String
        Dim sRes As String
        Try
            sRes = System.Environment.GetEnvironmentVariable(iString)
        Catch ex As System.Security.SecurityException
            BExTrace.WriteExceptionADMIN("Unable to access System.Environment " & iString, ex)
            sRes = String.Empty
        End Try
        Return sRes
    End Function

    ''' <summary>
    ''' Traces the SecurityException the same way, then rethrows it so the caller decides how to
    ''' handle denied access.
    ''' </summary>
    Public Shared Function GetEnvironmentVariableThrowing(ByVal iString As String) As String
        Try
            Return System.Environment.GetEnvironmentVariable(iString)
        Catch ex As System.Security.SecurityException
            BExTrace.WriteExceptionADMIN("Unable to access System.Environment " & iString, ex)
            Throw ex
        End Try
    End Function


#End Region

End Class
