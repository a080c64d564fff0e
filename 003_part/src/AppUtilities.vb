' Groups the program's shared helpers for per-user and per-machine registry settings, a text log
' file, file-type icon lookup, size and version formatting, and DPI scaling. Every registry reader
' and writer uses one key path built from the application's company and product names, and most
' helpers catch their own exceptions and pass them to LogException. That in turn goes through
' WriteLogEntry, so failures end up as log lines rather than reaching callers. GetFileIconInfo
' drives the Windows shell and registry through the native declarations at the end, trying three
' icon sources in turn. CurrentDpi computes a DPI value on first read, caches it, and the cache is
' cleared whenever a new DpiContext is assigned.
Imports Microsoft.Win32
Imports System.IO

Partial Module AppUtilities
#Region "Variables"
    ''' <summary>
    ''' Relative path "Software\&lt;CompanyName&gt;\&lt;ProductName&gt;", opened under
    ''' HKEY_CURRENT_USER or HKEY_LOCAL_MACHINE depending on the helper, so all settings of this
    ''' program share one key.
    ''' </summary>
    Private ReadOnly _registryKeyPath As String = "Software\" & My.Application.Info.CompanyName & "\" & My.Application.Info.ProductName
#Region "DPI scaling"
    ''' <summary>
    ''' Zero means "not computed yet"; CurrentDpi fills it on demand and the CurrentDpiContext
    ''' setter resets it to zero.
    ''' </summary>
    Private _cachedDpi As Single
    Private _monitorDpiRatio As Single
    ''' <summary>
    ''' Source passed to GetDpi; while it is Nothing, CurrentDpi falls back to 96 without caching
    ''' anything.
    ''' </summary>
    Private _activeDpiContext As DpiContext
#End Region
#Region "Log"
    ''' <summary>
    ''' Serializes appends to the log file between threads of this process, so lines from concurrent
    ''' writers do not interleave.
    ''' </summary>
    Private ReadOnly _logLock As New Object
    ' Set to True to record texts that have no translation yet.
    Public LogUntranslatedTexts As Boolean = False
#End Region
#End Region
#Region "Types"
    ''' <summary>
    ''' A button set (low values 0 to 4) is meant to be Or-ed with one icon value, e.g. YesNo Or
    ''' Question = 4 Or &amp;H20 = &amp;H24; icon values should not be combined with each other
    ''' because Exclamation (&amp;H30) has the same bits as Critical Or Question, and Critical and
    ''' Error share &amp;H10.
    ''' </summary>
    <Flags()>
    Public Enum DialogButtons
        OkOnly = 0
        OkCancel = 1
        YesNoCancel = 3
        YesNo = 4
        Critical = &H10
        [Error] = &H10
        Question = &H20
        Exclamation = &H30
        Information = &H40
    End Enum

    ' The values of the printer status that the system's printer list reports.
    Public Enum PrinterStatus
        Other = 1
        Unknown = 2
        Idle = 3
        Printing = 4
        Warmup = 5
        Stopped = 6
        Offline = 7
    End Enum

    Public Structure PrinterInfo
        Public Status As PrinterStatus
        Public PortName As String
        Public Value As String
    End Structure

    ''' <summary>
    ''' Filled by GetFileIconInfo; any field can stay Nothing when its lookup fails, and all of them
    ''' stay Nothing for an empty extension.
    ''' </summary>
    Public Structure FileIconInfo
        Public AppName As String
        Public ExecutablePath As String
        Public Icon As Image
        Public Extension As String
    End Structure

    ''' <summary>
    ''' The member name, not its number, is written as the prefix of LogCode entries.
    ''' </summary>
    Public Enum LogCategory
        None = 0
        Printing = 1
    End Enum
#End Region
#Region "Functions"
#Region "Registry functions"
    ''' <summary>
    ''' Returns defaultValue when the key or the value is missing, or when opening the key throws.
    ''' If the stored value is found but cannot be converted, the raw value already read is returned
    ''' and the error is logged.
    ''' </summary>
    Public Function ReadRegistryValue(valueName As String, Optional ByVal defaultValue As Object = Nothing) As Object
        Dim result As Object = defaultValue
        Dim key As RegistryKey = Nothing

        Try
            Dim openedKey As RegistryKey = Registry.CurrentUser.OpenSubKey(_registryKeyPath)
            key = openedKey

            If key IsNot Nothing Then
                ' DoNotExpandEnvironmentNames returns expandable strings with their %NAME%
                ' placeholders intact.
                result = key.GetValue(valueName, defaultValue, RegistryValueOptions.DoNotExpandEnvironmentNames)

                ' Conversion is chosen by the type of defaultValue, so callers must pass a default
                ' of the right type to get a converted result; WriteRegistryValue stores values of
                ' that same type name as DWord, which CBool turns back into a Boolean (0 gives
                ' False, any other number gives True).
                If defaultValue Is Nothing = False Then
                    'looking for boolean value
                    If defaultValue.GetType.ToString = StringPool.ResolveString("", 59498) Then result = CBool(result)
                End If
            End If
        Catch ex As Exception
            LogException(ex, StringPool.ResolveString("", 57649), "")
        Finally
            If key IsNot Nothing Then
                key.Close()
            End If
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Same as ReadRegistryValue, but can read the machine-wide copy of the key when localMachine
    ''' is True.
    ''' </summary>
    Public Function ReadMachineOrUserRegistryValue(valueName As String, Optional defaultValue As Object = Nothing, Optional ByVal localMachine As Boolean = False) As Object
        Dim result As Object = defaultValue
        Dim key As RegistryKey = Nothing

        Try

            If localMachine = True Then
                key = Registry.LocalMachine.OpenSubKey(_registryKeyPath)
            Else
                key = Registry.CurrentUser.OpenSubKey(_registryKeyPath)
            End If

            ' Unlike ReadRegistryValue, the conversion below also runs when the key is missing, in
            ' which case it applies to the default itself.
            If key IsNot Nothing Then result = key.GetValue(valueName, defaultValue, RegistryValueOptions.DoNotExpandEnvironmentNames)

            If defaultValue Is Nothing = False Then
                'looking for boolean value
                If defaultValue.GetType.ToString = StringPool.ResolveString("", 59498) Then result = CBool(result)
            End If
        Catch ex As Exception
            LogException(ex, StringPool.ResolveString("", 60151), "")
        Finally
            If key IsNot Nothing Then key.Close()
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Always writes to the current user's key, creating it on first use. A Nothing value throws on
    ''' GetType, and that error is logged, so nothing is written.
    ''' </summary>
    Public Sub WriteRegistryValue(valueName As String, value As Object)
        Dim key As RegistryKey = Nothing

        Try
            ' CreateSubKey opens the key when it already exists. Values whose type name matches
            ' the pooled name are stored as DWord so the readers can convert them back; all others
            ' use the registry kind SetValue infers.
            key = Registry.CurrentUser.CreateSubKey(_registryKeyPath)
            'expecting Boolean value
            If value.GetType.ToString = StringPool.ResolveString("", 59498) Then key.SetValue(valueName, value, RegistryValueKind.DWord) Else key.SetValue(valueName, value)
        Catch ex As Exception
            LogException(ex, StringPool.ResolveString("", 61649), "")
        Finally
            If Not key Is Nothing Then key.Close()
        End Try
    End Sub
    ''' <summary>
    ''' With localMachine True, creating the machine-wide key needs write rights there; if that
    ''' fails, the outer Catch logs the error and nothing is written.
    ''' </summary>
    Public Sub WriteRegistryValueElevated(valueName As String, value As Object, localMachine As Boolean)
        Dim key As RegistryKey = Nothing

        Try

            If localMachine = True Then
                key = Registry.LocalMachine.CreateSubKey(_registryKeyPath)
                Try
                    ' Grants full control on this key only (no inheritance or propagation) to the
                    ' identity named by the pooled string. A failure here is logged on its own and
                    ' the value is still written below.
                    Dim keySecurity As New System.Security.AccessControl.RegistrySecurity
                    Dim identity As String = StringPool.ResolveString("", 58265)
                    keySecurity.AddAccessRule(New System.Security.AccessControl.RegistryAccessRule(identity, System.Security.AccessControl.RegistryRights.FullControl, System.Security.AccessControl.InheritanceFlags.None, System.Security.AccessControl.PropagationFlags.None, System.Security.AccessControl.AccessControlType.Allow))
                    key.SetAccessControl(keySecurity)
                Catch ex As Exception
                    LogException(ex, StringPool.ResolveString("", 59957), "")
                End Try

            Else
                ' The current-user branch sets no access rule.
                key = Registry.CurrentUser.CreateSubKey(_registryKeyPath) 'currentUser
            End If

            'expecting Boolean value
            If value.GetType.ToString = StringPool.ResolveString("", 59498) Then key.SetValue(valueName, value, RegistryValueKind.DWord) Else key.SetValue(valueName, value)
        Catch ex As Exception
            LogException(ex, StringPool.ResolveString("", 63216), "")
        Finally
            If Not key Is Nothing Then key.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when the value is missing (default 0) and False when it holds any non-zero
    ''' number. If the key itself is missing, GetValue is called on Nothing, the exception is
    ''' logged, and the result is False.
    ''' </summary>
    Public Function AreFileExtensionsShown() As Boolean
        Try
            Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(StringPool.ResolveString("", 61851))
                ' The Object result is converted to Boolean implicitly, so 0 takes the Else branch
                ' and any other number the Then branch.
                If key.GetValue(StringPool.ResolveString("", 61201), 0, RegistryValueOptions.DoNotExpandEnvironmentNames) Then Return False Else Return True
            End Using
        Catch ex As Exception
            LogException(ex, StringPool.ResolveString("", 59392), "")
        End Try

        Return False
    End Function
    ''' <summary>
    ''' Acts only for the OsEdition members listed below; for any other edition it writes nothing.
    ''' </summary>
    Public Sub WriteRegistryLevel(valueName As String, keyName As String)
        Try
            Dim parentKey As RegistryKey

            ' The edition is read from OperatingSystemInfo on every call, not cached here.
            Select Case OperatingSystemInfo.Edition
                Case OperatingSystemInfo.OsEdition.msie7, OperatingSystemInfo.OsEdition.msie8, OperatingSystemInfo.OsEdition.msie9, OperatingSystemInfo.OsEdition.msie10, OperatingSystemInfo.OsEdition.msie11, OperatingSystemInfo.OsEdition.msie12
                    parentKey = Registry.CurrentUser.OpenSubKey(StringPool.ResolveString("", 58421), RegistryKeyPermissionCheck.ReadWriteSubTree, Security.AccessControl.RegistryRights.CreateSubKey)

                    If parentKey Is Nothing Then Throw New Exception(StringPool.ResolveString("", 63408))

                    ' Opens keyName for writing and creates it only when it is absent, so repeated
                    ' calls overwrite the same value instead of failing.
                    Dim featureKey As RegistryKey = parentKey.OpenSubKey(keyName, RegistryKeyPermissionCheck.ReadWriteSubTree, Security.AccessControl.RegistryRights.WriteKey)
                    If featureKey Is Nothing Then featureKey = parentKey.CreateSubKey(keyName)
                    ' Always stores the number 2, as a DWord because an Integer is passed,
                    ' regardless of what the value held before.
                    featureKey.SetValue(valueName, 2)
                    featureKey.Close()
                    parentKey.Close()
            End Select

        Catch ex As Exception
            LogException(ex, StringPool.ResolveString("", 61981), "")
        End Try
    End Sub
#End Region
#Region "Log functions"
    ''' <summary>
    ''' Entries go to "&lt;AssemblyName&gt;.log" in UserDataFolder as
    ''' "timestamp&lt;TAB&gt;eventType&lt;TAB&gt;message". Any I/O error is swallowed, so logging
    ''' never throws into its callers.
    ''' </summary>
    Public Sub WriteLogEntry(eventType As TraceEventType, message As String)
        Try
            ' AppendAllText opens and closes the file on each call, so the lock only has to cover
            ' this one statement.
            SyncLock _logLock
                ' A message containing line breaks spans several physical lines, and only the
                ' first one carries the timestamp and type.
                File.AppendAllText(Path.Combine(UserDataFolder, My.Application.Info.AssemblyName & ".log"), Now.ToString("yyyy-MM-dd HH:mm:ss") & vbTab & eventType.ToString & vbTab & message & Environment.NewLine)
            End SyncLock
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Trim drops the joining space when detail is empty, e.g. "Read failed" &amp; " " &amp; ""
    ''' becomes "Read failed"; the full exception text, including its stack trace, follows on the
    ''' next lines.
    ''' </summary>
    Public Sub LogException(ex As Exception, text As String, detail As String)
        WriteLogEntry(TraceEventType.Error, Trim(text & " " & detail) & Environment.NewLine & ex.ToString)
    End Sub
    ''' <summary>
    ''' Example: LogCode(LogCategory.Printing, "job sent") logs "Printing job sent" at Information
    ''' level.
    ''' </summary>
    Public Sub LogCode(code As LogCategory, text As String)
        WriteLogEntry(TraceEventType.Information, code.ToString & " " & text)
    End Sub
    ''' <summary>
    ''' All lines become one Verbose entry; an empty array gives an entry with an empty message.
    ''' </summary>
    Public Sub WriteLines(lines As String())
        WriteLogEntry(TraceEventType.Verbose, String.Join(Environment.NewLine, lines))
    End Sub
    Public Sub Echo(text As String)
        Console.WriteLine(text)
    End Sub
    ''' <summary>
    ''' ByRef so the caller's variable is set to Nothing after disposal; a Nothing argument is
    ''' ignored.
    ''' </summary>
    Public Sub ClearDataSet(ByRef data As DataSet)
        Try
            If data Is Nothing Then Exit Sub
            data.Clear()
            data.Dispose()
            data = Nothing
        Catch ex As Exception
            LogException(ex, "ClearDataSet", "")
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' If Dispose throws, the error is ignored and the assignment is skipped, so the caller's
    ''' variable keeps its reference.
    ''' </summary>
    Public Sub DisposeAndNull(ByRef item As IDisposable)
        Try
            If item Is Nothing Then Exit Sub
            item.Dispose()
            item = Nothing
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Hands the target to Process.Start; any failure is ignored, so the caller gets no indication
    ''' of whether something opened.
    ''' </summary>
    Public Sub OpenFileOrUrl(target As String)

        Try
            System.Diagnostics.Process.Start(target)
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Tries three icon sources in turn: the associated executable's first icon, then the registry
    ''' chain in FindAssociatedIcon, then the shell's icon for a placeholder file. Any exception is
    ''' logged and the partly filled result is returned without Extension set.
    ''' </summary>
    Public Function GetFileIconInfo(extension As String) As FileIconInfo
        Dim info As FileIconInfo
        Try
            ' An empty or blank extension returns the default structure with every field Nothing;
            ' a Nothing extension throws and ends up in the Catch.
            If extension.Trim.Length = 0 Then Exit Function
            ' Only the first character is checked, so the pooled prefix is added once and never
            ' doubled.
            If extension.Substring(0, 1) <> StringPool.ResolveString("", 60747) Then extension = StringPool.ResolveString("", 60747) + extension
            ' The placeholder file exists only so the shell association queries have a real path
            ' with this extension; it is reused across calls.
            Dim tempFile As String = Path.Combine(Path.GetTempPath, StringPool.ResolveString("", 57493) + extension)

            ' Passing the Hidden attribute makes Dir also find a hidden existing file, so a file
            ' is created only when none is there; AddTempFile records it for later removal.
            If Dir(tempFile, FileAttribute.Hidden) = "" Then
                File.Create(tempFile).Dispose()
                AddTempFile(tempFile)
            End If

            ' Two-call pattern: the first query passes no buffer and only reports the required
            ' length into the ByRef argument, and the second fills a buffer of that size.
            Dim length As UInt32 = 0
            AssocQueryString(64, 4, tempFile, Nothing, Nothing, length)
            ' A zero length means the query found nothing, and AppName stays Nothing.
            If length > 0 Then
                Dim nameBuilder As New System.Text.StringBuilder(CInt(length))
                AssocQueryString(64, 4, tempFile, Nothing, nameBuilder, length)
                info.AppName = "" + nameBuilder.ToString
            End If

            length = 0
            AssocQueryString(64, 2, tempFile, Nothing, Nothing, length)
            If length > 0 Then
                Dim pathBuilder As New System.Text.StringBuilder(CInt(length))
                AssocQueryString(64, 2, tempFile, Nothing, pathBuilder, length)
                info.ExecutablePath = "" + pathBuilder.ToString
            End If


            ' File.Exists returns False for a Nothing or empty path, so this step is skipped when
            ' no executable was found.
            If File.Exists(info.ExecutablePath) Then
                Dim iconHandles(0) As IntPtr
                Dim iconCount As Integer = ExtractIconEx(info.ExecutablePath, 0, iconHandles, Nothing, 1)

                If iconCount > 0 Then
                    ' Icon.FromHandle does not take ownership of the handle, so ToBitmap makes an
                    ' independent copy before DestroyIcon frees the native icon.
                    Using fileIcon As Icon = Icon.FromHandle(iconHandles(0))
                        If fileIcon Is Nothing = False Then info.Icon = fileIcon.ToBitmap()
                    End Using
                    DestroyIcon(iconHandles(0))
                End If
            End If

            ' Falls back to the registry lookup only when the executable gave no icon.
            If info.Icon Is Nothing Then
                Using fileIcon As Icon = FindAssociatedIcon(extension)
                    If fileIcon Is Nothing = False Then info.Icon = fileIcon.ToBitmap()
                End Using
            End If

            ' Last resort: the icon the shell shows for the placeholder file itself.
            If info.Icon Is Nothing Then
                Using fileIcon As Icon = Icon.ExtractAssociatedIcon(tempFile)
                    If fileIcon Is Nothing = False Then info.Icon = fileIcon.ToBitmap()
                End Using
            End If

            ' Stored with the prefix added above, so the value may differ from the argument.
            info.Extension = extension

        Catch ex As Exception
            LogException(ex, StringPool.ResolveString("", 62310), "")
        End Try

        ' As a structure, info is returned by value, and the caller gets default fields for
        ' anything not found.
        Return info
    End Function
    ''' <summary>
    ''' Follows ClassesRoot from the extension to its type name, then to an icon subkey, or through
    ''' an indirect subkey to another key path built from pooled strings. Returns Nothing when any
    ''' key in the chain is missing, and lets parse or registry exceptions reach the caller's Catch.
    ''' </summary>
    Private Function FindAssociatedIcon(extension As String) As Icon
        Dim result As Icon = Nothing
        Dim extensionKey As RegistryKey = Registry.ClassesRoot.OpenSubKey(extension)

        If extensionKey Is Nothing = False Then
            Dim typeKey As RegistryKey

            ' The key's default (unnamed) value holds the type name; Convert.ToString gives ""
            ' when it is absent.
            Dim typeName As String = Convert.ToString(extensionKey.GetValue(Nothing))
            extensionKey.Close()
            typeKey = Registry.ClassesRoot.OpenSubKey(typeName)

            If typeKey Is Nothing = False Then
                Using typeKey
                    Dim iconKey As RegistryKey = typeKey.OpenSubKey(StringPool.ResolveString("", 59957))
                    If iconKey Is Nothing = True Then
                        'Indirect
                        Dim linkedKey As RegistryKey = typeKey.OpenSubKey(StringPool.ResolveString("", 59940))

                        If linkedKey Is Nothing = False Then
                            ' The indirect key's default value is placed between two pooled
                            ' fragments to form the path of the key that holds the icon source.
                            Dim linkedPath As String = StringPool.ResolveString("", 59547) + Convert.ToString(linkedKey.GetValue(Nothing)) + StringPool.ResolveString("", 58891)
                            linkedKey.Close()
                            iconKey = Registry.ClassesRoot.OpenSubKey(linkedPath)

                            If iconKey Is Nothing Then Return Nothing
                        Else
                            Return Nothing
                        End If
                    End If

                    Dim iconSource As String = Convert.ToString(iconKey.GetValue(Nothing))
                    iconKey.Close()
                    ' The icon source has the form "file,index"; e.g. "shell.dll,3" gives file
                    ' "shell.dll" and index 3, and a value without a comma gives index 0.
                    Dim parts() As String = iconSource.Split(","c)
                    ' Integer.Parse throws on a non-numeric index, and the exception propagates to
                    ' GetFileIconInfo.
                    Dim iconIndex As Integer = If(parts.Length > 1, Integer.Parse(parts(1)), 0)
                    Dim iconHandles(0) As IntPtr
                    Dim iconCount As Integer = ExtractIconEx(parts(0), iconIndex, iconHandles, Nothing, 1)

                    If iconCount > 0 Then
                        ' Clone produces an Icon that owns its own copy, so the native handle can
                        ' be destroyed right after.
                        result = CType(Icon.FromHandle(iconHandles(0)).Clone(), Icon)
                        DestroyIcon(iconHandles(0))
                    End If
                End Using
            End If
        End If

        Return result
    End Function
    ''' <summary>
    ''' Both Nothing gives True and exactly one Nothing gives False. Different lengths give False
    ''' without calling memcmp. Two empty arrays compare zero bytes and give True; {1,2} against
    ''' {1,3} gives a non-zero memcmp and False.
    ''' </summary>
    Public Function AreBytesEqual(first As Byte(), second As Byte()) As Boolean
        Return If(first Is Nothing, second Is Nothing, If(second Is Nothing, False, If(first.Length = second.Length, memcmp(first, second, first.Length) = 0, False)))
    End Function
    ''' <summary>
    ''' Returns milliseconds since system start, or 0 if both sources fail.
    ''' </summary>
    Public Function GetUptimeMilliseconds() As ULong
        Dim uptime As ULong = 0UL

        Try
            Try
                ' If GetTickCount64 cannot be called, the exception is swallowed and uptime stays
                ' 0, which selects the fallback below.
                uptime = GetTickCount64()
            Catch : End Try

            ' Environment.TickCount is a 32-bit counter that turns negative after about 24.9 days
            ' of uptime.
            If CDec(uptime) = 0D Then
                Dim ticks As Integer = Environment.TickCount

                ' A negative count is not converted numerically; its hex digits are appended to a
                ' pooled prefix and the text is converted with CUInt. A non-negative count is
                ' widened directly.
                If ticks < 0 Then uptime = CUInt(StringPool.ResolveString("", 61896) + Hex(ticks)) Else uptime = CULng(ticks)
            End If
        Catch ex As Exception
            LogException(ex, StringPool.ResolveString("", 58320), "")
        End Try

        Return uptime
    End Function
    ''' <summary>
    ''' Divides by the largest power of 1024 that fits and formats two decimals, e.g. 1536 falls in
    ''' 1024 To 1048575 and gives 1536 / 1024 = "1.50" plus that range's pooled suffix. Any
    ''' formatting error returns an empty string.
    ''' </summary>
    Public Function FormatByteSize(size As ULong) As String
        Try
            Select Case size
                ' 1099511627776 is 1024^4; the ranges below step down by factors of 1024 and
                ' together cover every ULong value.
                Case Is >= 1099511627776
                    Return FormatNumber(size / 1099511627776, 2) + StringPool.ResolveString("", 61773)
                Case 1073741824 To 1099511627775
                    Return FormatNumber(size / 1073741824, 2) + StringPool.ResolveString("", 60492)
                Case 1048576 To 1073741823
                    Return FormatNumber(size / 1048576, 2) + StringPool.ResolveString("", 60740)
                Case 1024 To 1048575
                    Return FormatNumber(size / 1024, 2) + StringPool.ResolveString("", 61755)
                Case 0 To 1023
                    ' Sizes below 1024 are not divided but still get two decimals, e.g. 512 gives
                    ' "512.00" plus the suffix.
                    Return FormatNumber(size, 2) + StringPool.ResolveString("", 62004)
                Case Else
                    Return String.Empty
            End Select
        Catch
            Return String.Empty
        End Try
    End Function
    ''' <summary>
    ''' Shifts bind tighter than And, and And tighter than Or, so this is (high &lt;&lt; 16) Or (low
    ''' And &amp;HFFFF); masking stops a negative low from filling the high half, e.g. low = -1,
    ''' high = 1 gives &amp;H1FFFF = 131071.
    ''' </summary>
    Public Function MakeLong(low As Int16, high As Int16) As Int32
        Return CInt(high) << 16 Or low And &HFFFF
    End Function
    ''' <summary>
    ''' Shifting left then right sign-extends bit 15, e.g. &amp;H1FFFF becomes &amp;HFFFF0000 and
    ''' then -1, which fits CShort.
    ''' </summary>
    Public Function LowWord(value As Int32) As Int16
        Return CShort(value << 16 >> 16)
    End Function
    ''' <summary>
    ''' Arithmetic shift keeps the sign, so the result always lies in the Int16 range, e.g.
    ''' &amp;H1FFFF gives 1; the Integer result is narrowed to Int16 implicitly.
    ''' </summary>
    Public Function HighWord(value As Int32) As Int16
        Return value >> 16
    End Function
    ''' <summary>
    ''' Returns an empty string if building the text throws.
    ''' </summary>
    Public Function GetAppVersion() As String
        'App Version
        Dim result As String = String.Empty

        Try
            Dim appVersion As Version = My.Application.Info.Version
            ' Major, Minor and Build are each formatted with pooled format strings and joined by a
            ' pooled separator, followed by further pooled pieces and Revision in its own format.
            result = appVersion.Major.ToString(StringPool.ResolveString("", 63700)) + StringPool.ResolveString("", 60747) + appVersion.Minor.ToString(StringPool.ResolveString("", 60988)) + StringPool.ResolveString("", 60747) + appVersion.Build.ToString(StringPool.ResolveString("", 60988)) + StringPool.ResolveString("", 60710) + StringPool.ResolveString("", 58028).ToString + StringPool.ResolveString("", 60710) + appVersion.Revision.ToString(StringPool.ResolveString("", 62971))
            appVersion = Nothing
        Catch ex As Exception
            LogException(ex, StringPool.ResolveString("", 63380), "")
        End Try

        Return result
    End Function
    ''' <summary>
    ''' Control.FromHandle returns Nothing for windows that are not controls of this process, so the
    ''' result is Nothing over other applications or the desktop.
    ''' </summary>
    Public Function GetControlUnderMouse(mouseCursor As System.Windows.Forms.Cursor) As System.Windows.Forms.Control
        Dim found As Control = Nothing
        Dim handle As IntPtr = WindowFromPoint(Control.MousePosition)

        ' A zero handle means no window under that point.
        If handle <> IntPtr.Zero Then found = Control.FromHandle(handle)

        Return found
    End Function
    Friend ReadOnly Property MonitorDpiRatio() As Single
        Get
            Return _monitorDpiRatio
        End Get
    End Property
    ''' <summary>
    ''' Treats 96 as the unscaled DPI, e.g. 10 at a CurrentDpi of 144 gives 10 / 96 * 144 = 15.
    ''' </summary>
    Public Function ScaleToCurrentDpi(value As Single) As Single
        Return (value / 96) * CurrentDpi
    End Function
    ''' <summary>
    ''' Clearing the cache and then reading CurrentDpi right away computes the new DPI now rather
    ''' than on the next use.
    ''' </summary>
    Public WriteOnly Property CurrentDpiContext() As DpiContext
        Set(ByVal value As DpiContext)
            _activeDpiContext = value
            _cachedDpi = 0
            Dim scale As Single = CurrentDpi
        End Set
    End Property
    ''' <summary>
    ''' Any zero in the cache triggers a recompute, including a GetDpi result of 0, which is then
    ''' returned as is.
    ''' </summary>
    Public ReadOnly Property CurrentDpi() As Single
        Get
            Dim scale As Single = _cachedDpi
            Dim zero As New Single

            ' New Single is 0, so this tests for an empty cache.
            If scale = zero Then
                Dim context As DpiContext = _activeDpiContext
                scale = 96

                ' Without a context, 96 is returned and nothing is cached, so a context assigned
                ' later takes effect on the next read.
                If Not context Is Nothing Then
                    _cachedDpi = GetDpi(_activeDpiContext)
                    scale = _cachedDpi
                End If
            End If

            Return scale
        End Get
    End Property
#End Region
#Region "Native functions"
    ''' <summary>
    ''' The "A" aliases are the ANSI entry points, matching the LPStr marshalling of their string
    ''' parameters.
    ''' </summary>
    Private Declare Function AssocQueryString Lib "shlwapi.dll" Alias "AssocQueryStringA" (ByVal flags As Integer, ByVal str As Integer, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal pszAssoc As String, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal pszExtra As String, ByVal pszOut As System.Text.StringBuilder, ByRef pcchOut As UInteger) As Integer
    Private Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean
    Private Declare Function ExtractIconEx Lib "shell32.dll" Alias "ExtractIconExA" (<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpszFile As String, ByVal nIconIndex As Integer, ByVal phiconLarge As IntPtr(), ByVal phiconSmall As IntPtr(), ByVal nIcons As Integer) As Integer
    Private Declare Function memcmp Lib "msvcrt.dll" (ByVal b1 As Byte(), ByVal b2 As Byte(), ByVal count As IntPtr) As Integer
    Private Declare Function GetTickCount64 Lib "Kernel32.dll" () As ULong
    Private Declare Function GlobalLock Lib "Kernel32.dll" (ByVal hMem As IntPtr) As IntPtr
    Private Declare Function GlobalUnlock Lib "Kernel32.dll" (ByVal hMem As IntPtr) As Integer
    Private Declare Function GlobalFree Lib "Kernel32.dll" (ByVal hMem As IntPtr) As IntPtr
    Private Declare Function GetTokenInformation Lib "advapi32.dll" (ByVal TokenHandle As IntPtr, ByVal TokenInformationClass As Integer, ByVal TokenInformation As IntPtr, ByVal TokenInformationLength As Integer, ByRef ReturnLength As Integer) As Boolean
    Private Declare Function WindowFromPoint Lib "user32.dll" (ByVal point As Point) As IntPtr
    Private Declare Function GetWindowLong Lib "user32.dll" Alias "GetWindowLongW" (ByVal hWnd As IntPtr, ByVal nIndex As Integer) As Integer
    Private Declare Function GetWindow Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal uCmd As Integer) As IntPtr
    Private Declare Function GetClassName Lib "user32.dll" Alias "GetClassNameA" (ByVal hWnd As IntPtr, ByVal lpClassName As System.Text.StringBuilder, ByVal nMaxCount As Integer) As Integer
    Private Declare Function MonitorFromPoint Lib "user32.dll" (ByVal pt As NativePoint, ByVal dwFlags As Integer) As IntPtr
    Private Declare Function GetDpiForMonitor Lib "shcore.dll" (ByVal hmonitor As IntPtr, ByVal dpiType As Integer, ByRef dpiX As UInteger, ByRef dpiY As UInteger) As Integer
    Private Declare Function GetWindowDC Lib "user32.dll" (ByVal hWnd As IntPtr) As IntPtr
    Private Declare Function GetWindowRect Lib "user32.dll" (ByVal hWnd As IntPtr, ByRef lpRect As NativeRect) As Integer
    Private Declare Function ReleaseDC Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal hDC As IntPtr) As Integer
    Private Declare Function CreateCompatibleDC Lib "gdi32.dll" (ByVal hdc As IntPtr) As IntPtr
    Private Declare Function CreateCompatibleBitmap Lib "gdi32.dll" (ByVal hdc As IntPtr, ByVal nWidth As Integer, ByVal nHeight As Integer) As IntPtr
    Private Declare Function SelectObject Lib "gdi32.dll" (ByVal hdc As IntPtr, ByVal hgdiobj As IntPtr) As IntPtr
    Private Declare Function BitBlt Lib "gdi32.dll" (ByVal hdc As IntPtr, ByVal nXDest As Integer, ByVal nYDest As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hdcSrc As IntPtr, ByVal nXSrc As Integer, ByVal nYSrc As Integer, ByVal dwRop As Integer) As Boolean
    Private Declare Function DeleteDC Lib "gdi32.dll" (ByVal hdc As IntPtr) As Boolean
    Private Declare Function DeleteObject Lib "gdi32.dll" (ByVal hObject As IntPtr) As Boolean
    Private Declare Function DeviceCapabilitiesA Lib "winspool.drv" (<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal pDevice As String, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal pPort As String, ByVal fwCapability As Short, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal pOutput As String, ByVal pDevMode As IntPtr) As Integer
#End Region
End Module
