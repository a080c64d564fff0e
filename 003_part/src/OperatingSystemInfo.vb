' Works out the running Windows edition, a display name, the build number and the bitness, plus
' the version of kernel32.dll in the system folder. Edition and Name each call GetVersionEx to
' fill OsVersionInfoEx. Both take major and minor numbers from Environment.OSVersion, and only the
' CSD string and product type from the native structure. Results are cached in shared fields on
' first use, so later reads skip the native calls. BuildNumber relies on Edition setting
' _buildNumber as a side effect. Architecture binds IsWow64Process at run time through LoadLibrary
' and GetProcAddress.
Imports System.Runtime.InteropServices

Friend NotInheritable Class OperatingSystemInfo

    ''' <summary>
    ''' Result of Architecture; Unknown is returned only when the pointer width is neither 32 nor 64
    ''' bits.
    ''' </summary>
    Public Enum ProcessorArchitecture
        Unknown = 0
        X86 = 1
        X64 = 2
    End Enum

    Public Enum ServicePackLevel
        Zero = 0
        One = 1
        Two = 2
        Three = 3
    End Enum

    ''' <summary>
    ''' Result of Edition; Unknown (0) also serves as the not-yet-cached marker, because Edition
    ''' trusts a cached value only when it is above zero.
    ''' </summary>
    Public Enum OsEdition
        Unknown = 0
        Win32s = 1
        WinCE = 2
        Windows95 = 3
        Windows95Other = 4
        Windows98 = 5
        Windows98SE = 6
        WindowsMe = 7
        WindowsNT351 = 8
        WindowsNT40 = 9
        WindowsNT4 = 10
        Windows2000 = 11
        WindowsXP = 12
        WindowsServer2003 = 13
        WindowsVista = 14
        WindowsServer2008 = 15
        Windows7 = 16
        WindowsServer2008R2 = 17
        Windows8 = 18
        WindowsServer2012 = 19
        Windows81 = 20
        WindowsServer2012R2 = 21
        Windows10 = 22
        WindowsServer2016 = 23
        ''' <summary>
        ''' These members reuse earlier values, so msie7 and WindowsVista compare equal, and
        ''' Enum.ToString on such a value may give either name.
        ''' </summary>
        msie7 = WindowsVista
        msie8 = Windows7
        msie9 = WindowsServer2008R2
        msie10 = Windows8
        msie11 = Windows81
        msie12 = Windows10
    End Enum

    ''' <summary>
    ''' Managed mirror of the structure GetVersionEx fills. A VB Structure is laid out sequentially
    ''' by default, so field order and sizes must match the native layout or later fields such as
    ''' ProductType read the wrong bytes.
    ''' </summary>
    Private Structure OsVersionInfoEx
        Public Size As Integer
        Public MajorVersion As Integer
        Public MinorVersion As Integer
        Public BuildNumber As Integer
        Public PlatformId As Integer
        ''' <summary>
        ''' Marshalled inline as a fixed 128-character buffer rather than a pointer, which is why
        ''' Marshal.SizeOf counts those characters in Size.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=128)>
        Public CsdVersion As String
        Public ServicePackMajor As Short
        Public ServicePackMinor As Short
        Public SuiteMask As Short
        Public ProductType As Byte
        Public Reserved As Byte
    End Structure

    ''' <summary>
    ''' Sequential mirror of a native system-information structure whose first member is the
    ''' OemIdUnion below.
    ''' </summary>
    Private Structure SystemInfo
        Friend OemId As OemIdUnion
        Public PageSize As UInteger
        Public MinimumApplicationAddress As IntPtr
        Public MaximumApplicationAddress As IntPtr
        Public ActiveProcessorMask As IntPtr
        Public NumberOfProcessors As UInteger
        Public ProcessorType As UInteger
        Public AllocationGranularity As UInteger
        Public ProcessorLevel As UShort
        Public ProcessorRevision As UShort
    End Structure

    ''' <summary>
    ''' Explicit layout makes this a union: ProcessorArchitecture covers the first two bytes of
    ''' OemId and Reserved the next two, so writing one field changes the others.
    ''' </summary>
    <StructLayout(LayoutKind.Explicit)>
    Private Structure OemIdUnion
        <FieldOffset(0)>
        Friend OemId As UInteger
        <FieldOffset(0)>
        Friend ProcessorArchitecture As UShort
        <FieldOffset(2)>
        Friend Reserved As UShort
    End Structure

    ''' <summary>
    ''' Signature for the IsWow64Process export, bound by GetIsWow64Method; the ByRef out argument
    ''' receives the WOW64 flag, while the return value tells whether the call itself succeeded.
    ''' </summary>
    Private Delegate Function IsWow64ProcessDelegate(<[In]> ByVal hProcess As IntPtr, <Out> ByRef wow64Process As Boolean) As Boolean


#Region "Public Static Members - Operating System Info"

    ''' <summary>
    ''' Processor architecture of the operating system
    ''' </summary>
    Public Shared ReadOnly Property Architecture As ProcessorArchitecture
        Get
            ' Not cached, so it is recomputed on every read. A 64-bit process implies a 64-bit OS,
            ' while a 32-bit process may run under WOW64, which IsOS64Bit tests. For example,
            ' IntPtr.Size 4 gives 32, and X64 is returned only if IsOS64Bit is True.
            Select Case IntPtr.Size * 8
                Case 32
                    If IsOS64Bit() Then
                        Return ProcessorArchitecture.X64
                    Else
                        Return ProcessorArchitecture.X86
                    End If
                Case 64
                    Return ProcessorArchitecture.X64
                Case Else
                    Return ProcessorArchitecture.Unknown
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Cache for Edition; stays 0 (Unknown) until Edition matches a known edition.
    ''' </summary>
    Private Shared _winEdition As OsEdition

    ''' <summary>
    ''' Set only as a side effect of Edition, and only when GetVersionEx succeeds.
    ''' </summary>
    Private Shared _buildNumber As Integer

    ''' <summary>
    ''' Build number of Windows
    ''' </summary>
    Public Shared ReadOnly Property BuildNumber As Integer
        Get
            ' Edition is read only so that it sets _buildNumber; the local is discarded. If
            ' GetVersionEx fails, 0 is returned and the lookup runs again on the next read.
            If _buildNumber = 0 Then
                Dim currentEdition As OsEdition = Edition
            End If
            Return _buildNumber
        End Get
    End Property

    ''' <summary>
    ''' Edition of Windows
    ''' </summary>
    Public Shared ReadOnly Property Edition As OsEdition
        Get
            ' Only a nonzero value counts as cached, so an Unknown outcome reruns the whole
            ' detection on each read.
            If _winEdition > 0 Then
                Return _winEdition
            End If
            Dim result As OsEdition = OsEdition.Unknown
            Dim os As OperatingSystem = Environment.OSVersion
            Dim info As OsVersionInfoEx = New OsVersionInfoEx()
            ' GetVersionEx uses Size to tell which structure version it was given; without it the
            ' call fails and the result stays Unknown.
            info.Size = Marshal.SizeOf(GetType(OsVersionInfoEx))
            If GetVersionEx(info) Then
                ' Version numbers come from Environment.OSVersion, not from the native structure,
                ' which only supplies CsdVersion and ProductType here.
                Dim major As Integer = os.Version.Major
                Dim minor As Integer = os.Version.Minor
                _buildNumber = os.Version.Build
                Select Case os.Platform
                    Case PlatformID.Win32S
                        result = OsEdition.Win32s

                    Case PlatformID.WinCE
                        result = OsEdition.WinCE

                    Case PlatformID.Win32Windows 'Windows9+
                        ' Only major version 4 is mapped on this platform; any other major leaves
                        ' Unknown.
                        If major = 4 Then
                            Dim csdVersion As String = info.CsdVersion
                            Select Case minor
                                Case 0
                                    ' Minor 0 splits on the CSD string: "B" or "C" gives
                                    ' Windows95, and any other value gives Windows95Other.
                                    Select Case csdVersion
                                        Case "B", "C"
                                            result = OsEdition.Windows95
                                        Case Else
                                            result = OsEdition.Windows95Other
                                    End Select

                                Case 10
                                    ' Minor 10 with CSD "A" gives Windows98, and anything else
                                    ' gives Windows98SE; minors other than 0, 10 and 90 leave
                                    ' Unknown.
                                    If csdVersion = "A" Then
                                        result = OsEdition.Windows98
                                    Else
                                        result = OsEdition.Windows98SE
                                    End If

                                Case 90
                                    result = OsEdition.WindowsMe
                            End Select
                        End If

                    Case PlatformID.Win32NT
                        ' ProductType chooses between editions that share a version number in the
                        ' branches below.
                        Dim productType As Byte = info.ProductType
                        Select Case major
                            Case 3
                                result = OsEdition.WindowsNT351
                            Case 4
                                ' For major 4, product types other than 1 or 3 leave Unknown.
                                Select Case productType
                                    Case 1
                                        result = OsEdition.WindowsNT40
                                    Case 3
                                        result = OsEdition.WindowsNT4
                                End Select
                            Case 5
                                Select Case minor
                                    Case 0
                                        result = OsEdition.Windows2000
                                    Case 1
                                        result = OsEdition.WindowsXP
                                    Case 2
                                        result = OsEdition.WindowsServer2003
                                End Select
                            Case 6
                                Select Case minor
                                    Case 0
                                        ' For 6.0 through 6.3, product type 1 picks the first
                                        ' edition and any other value picks the second. For
                                        ' example, 6.1 with type 3 gives WindowsServer2008R2.
                                        ' Minors above 3 leave Unknown.
                                        If productType = 1 Then
                                            result = OsEdition.WindowsVista
                                        Else
                                            result = OsEdition.WindowsServer2008
                                        End If
                                    Case 1
                                        If productType = 1 Then
                                            result = OsEdition.Windows7
                                        Else
                                            result = OsEdition.WindowsServer2008R2
                                        End If
                                    Case 2
                                        If productType = 1 Then
                                            result = OsEdition.Windows8
                                        Else
                                            result = OsEdition.WindowsServer2012
                                        End If
                                    Case 3
                                        If productType = 1 Then
                                            result = OsEdition.Windows81
                                        Else
                                            result = OsEdition.WindowsServer2012R2
                                        End If
                                End Select
                            ' Only 10.0 is mapped; a nonzero minor keeps Unknown.
                            Case 10
                                If minor = 0 Then
                                    If productType = 1 Then
                                        result = OsEdition.Windows10
                                    Else
                                        result = OsEdition.WindowsServer2016
                                    End If
                                End If
                        End Select
                End Select
            End If
            ' Stored even when Unknown, but the zero check above means only a known edition stops
            ' later lookups.
            _winEdition = result
            Return _winEdition
        End Get
    End Property

    ''' <summary>
    ''' Cache for Name; Nothing means not yet computed.
    ''' </summary>
    Private Shared _winName As String

    ''' <summary>
    ''' Display name of Windows
    ''' </summary>
    Public Shared ReadOnly Property Name As String
        Get
            If _winName IsNot Nothing Then
                Return _winName
            End If
            ' Set before detection, so even a failed or unmatched lookup caches "Unknown". Later
            ' reads then return it without calling GetVersionEx again, unlike Edition.
            _winName = "Unknown"
            Dim os As OperatingSystem = Environment.OSVersion
            Dim info As OsVersionInfoEx = New OsVersionInfoEx()
            info.Size = Marshal.SizeOf(GetType(OsVersionInfoEx))
            ' Branches follow the same version tests as Edition but produce text, with version
            ' numbers from Environment.OSVersion and CsdVersion and ProductType from the native
            ' structure.
            If GetVersionEx(info) Then
                Dim major As Integer = os.Version.Major
                Dim minor As Integer = os.Version.Minor
                Select Case os.Platform
                    Case PlatformID.Win32S
                        _winName = "Win 32S"
                    Case PlatformID.WinCE
                        _winName = "Win CE"
                    Case PlatformID.Win32Windows
                        If major = 4 Then
                            Dim csdVersion As String = info.CsdVersion
                            Select Case minor
                                Case 0
                                    Select Case csdVersion
                                        Case "B", "C"
                                            _winName = "Win 95 OSR2"
                                        Case Else
                                            _winName = "Win 95"
                                    End Select
                                Case 10
                                    If csdVersion = "A" Then
                                        _winName = "Win 98 SE"
                                    Else
                                        _winName = "Win 98"
                                    End If
                                Case 90
                                    _winName = "Win ME"
                            End Select
                        End If
                    Case PlatformID.Win32NT
                        Dim productType As Byte = info.ProductType
                        Select Case major
                            Case 3
                                _winName = "Windows NT3.51"
                            Case 4
                                Select Case productType
                                    Case 1
                                        _winName = "Windows NT4"
                                    Case 3
                                        _winName = "Windows NT4 Server"
                                End Select
                            Case 5
                                Select Case minor
                                    Case 0
                                        _winName = "Windows2000"
                                    Case 1
                                        _winName = "windows Xp"
                                    Case 2
                                        _winName = "windows 2003"
                                End Select
                            Case 6
                                Select Case minor
                                    Case 0
                                        If productType = 1 Then
                                            _winName = "Windows Vista"
                                        Else
                                            _winName = "Server 2008"
                                        End If
                                    Case 1
                                        ' Unlike 6.0, minors 1 to 3 give a server name only for
                                        ' product types 2 or 3; any other type except 1 keeps
                                        ' "Unknown".
                                        Select Case productType
                                            Case 1
                                                _winName = "Windows 7"
                                            Case 2, 3
                                                _winName = "Server 2008 R2"
                                        End Select
                                    Case 2
                                        Select Case productType
                                            Case 1
                                                _winName = "Windows 8"
                                            Case 2, 3
                                                _winName = "Server 2012"
                                        End Select
                                    Case 3
                                        Select Case productType
                                            Case 1
                                                _winName = "Windows 8.1"
                                            Case 2, 3
                                                _winName = "Server 2012 R2"
                                        End Select
                                End Select
                            Case 10
                                If minor = 0 Then
                                    If productType = 1 Then
                                        _winName = "Windows 10"
                                    Else
                                        _winName = "Server 2016"
                                    End If
                                End If
                        End Select
                End Select
            End If
            Return _winName
        End Get
    End Property

    ''' <summary>
    ''' Major version of kernel32.dll
    ''' </summary>
    Public Shared ReadOnly Property MajorVersion As Integer
        Get
            ' Cached only once a positive number was parsed, so a failure or a zero result repeats
            ' the file lookup on each read.
            If _kernelMajorVersion > 0 Then
                Return _kernelMajorVersion
            End If

            Try
                Dim kernelPath As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.System)
                kernelPath = My.Computer.FileSystem.CombinePath(kernelPath, "kernel32.dll")
                ' Reads the version resource of kernel32.dll in the system folder, so the result
                ' reflects that file rather than Environment.OSVersion.
                Dim versionInfo As System.Diagnostics.FileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(kernelPath)
                Dim versionString As String = versionInfo.FileVersion
                ' FileVersion may carry text after the numbers, so only the part before the first
                ' dot is kept. Val then reads its leading digits: "10.0.19041.1" gives "10" and
                ' then 10, and non-numeric text gives 0.
                Dim number As String = versionString.Split("."c)(0)
                _kernelMajorVersion = CInt(Val(number))
            Catch ex As Exception
                ' Any failure, such as a missing file or a Nothing FileVersion making Split throw,
                ' is logged and 0 is returned.
                AppUtilities.LogException(ex, "GetWinPatch", "")
            End Try
            Return _kernelMajorVersion
        End Get
    End Property

    ''' <summary>
    ''' Zero means not yet read or unreadable.
    ''' </summary>
    Private Shared _kernelMajorVersion As Integer = 0

    ''' <summary>
    ''' Major and minor version of kernel32.dll
    ''' </summary>
    Public Shared ReadOnly Property Version As String
        Get
            ' An empty cache triggers the lookup, so a failed read is retried on the next call.
            If _kernelVersion = "" Then

                Try
                    Dim systemFolder As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.System)
                    Dim versionInfo As System.Diagnostics.FileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(My.Computer.FileSystem.CombinePath(systemFolder, "kernel32.dll"))
                    Dim versionString As String = versionInfo.FileVersion
                    ' Keeps the first two dot-separated parts, so "10.0.19041.1" gives "10.0"; a
                    ' FileVersion without a dot is returned whole.
                    Dim numbers As String() = versionString.Split("."c)
                    _kernelVersion = numbers(0)
                    If numbers.Length > 1 Then
                        _kernelVersion += "." & numbers(1)
                    End If
                Catch ex As Exception
                    ' The exception is logged and the cache stays empty, so an empty string is
                    ' returned.
                    AppUtilities.LogException(ex, "GetWinPatchName", "")
                End Try
            End If
            Return _kernelVersion
        End Get
    End Property

    ''' <summary>
    ''' Empty means not yet read; Version tests against that.
    ''' </summary>
    Private Shared _kernelVersion As String = ""

#End Region

#Region "Private Shared Methods"

    'Retrieves the delegate for the WOW64 test
    Private Shared Function GetIsWow64Method() As IsWow64ProcessDelegate
        ' Resolving the export by name means a kernel32 without IsWow64Process yields Nothing
        ' instead of an entry-point exception at call time. If either lookup returns zero, Nothing
        ' is returned.
        Dim handle As IntPtr = LoadLibrary("kernel32")
        If handle <> IntPtr.Zero Then
            Dim fnPtr As IntPtr = GetProcAddress(handle, "IsWow64Process")
            If (fnPtr <> IntPtr.Zero) Then
                Return CType(Marshal.GetDelegateForFunctionPointer(fnPtr, GetType(IsWow64ProcessDelegate)), IsWow64ProcessDelegate)
            End If
        End If
        Return Nothing
    End Function

    'Checks to see if the process is running in WOW64
    Private Shared Function IsOS64Bit() As Boolean
        Dim fnDelegate As IsWow64ProcessDelegate = GetIsWow64Method()
        ' With no export, False is returned, so Architecture reports X86 for a 32-bit process.
        If fnDelegate Is Nothing Then
            Return False
        End If

        Dim isWow64 As Boolean
        Dim retVal As Boolean
        ' The Process object is disposed right after Invoke, the only place its Handle is used.
        Using current As Diagnostics.Process = Diagnostics.Process.GetCurrentProcess()
            retVal = fnDelegate.Invoke(current.Handle, isWow64)
        End Using

        ' A failed call returns False whatever the out value holds; otherwise the WOW64 flag is
        ' the answer, True for a 32-bit process on a 64-bit OS.
        If retVal = False Then
            Return False
        Else
            Return isWow64
        End If

    End Function

#End Region

#Region "Interop - Windows Version Functions"

    ''' <summary>
    ''' The structure is passed ByRef so the native call fills it in place; Edition and Name read it
    ''' only when this returns True.
    ''' </summary>
    <DllImport("Kernel32.dll")> Private Shared Function GetVersionEx(ByRef p0 As OsVersionInfoEx) As Boolean
    End Function

    'IsOS64Bit DllImports
    <DllImport("Kernel32.dll", SetLastError:=True)> Private Shared Function LoadLibrary(ByVal p0 As String) As IntPtr
    End Function

    ''' <summary>
    ''' Returns IntPtr.Zero when the named export is absent, which GetIsWow64Method checks before
    ''' building a delegate.
    ''' </summary>
    <DllImport("Kernel32.dll", SetLastError:=True)> Private Shared Function GetProcAddress(ByVal p0 As IntPtr, ByVal p1 As String) As IntPtr
    End Function
#End Region

End Class
