' Formats stored lengths as metric or inch text, builds localized info strings, moves printer
' DEVMODE data in and out of byte arrays, and queries printers through WMI and DeviceCapabilities.
' Each info property joins a pooled string with the code of the current language, and the system
' info text also carries an install id kept in the registry. FindPrinterInfo caches one WMI result
' set, and the capability checks rely on it to learn the port of the selected printer. The helper
' classes snapshot a form's bounds, turn an Image into an IPictureDisp, and subclass a window
' handle to forward chosen messages and arm mouse-leave tracking.
Imports System.Drawing.Printing
Imports System.Globalization
Imports System.Management
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports stdole

Partial Module AppUtilities

#Region "Info Text Properties"

    ''' <summary>
    ''' The language code is read on every get, so a change of CurrentLanguage shows up at the next
    ''' read without any refresh.
    ''' </summary>
    Public ReadOnly Property ProductTag() As String
        Get
            Return StringPool.ResolveString("", 61702) & LocalizationStore.GetCode(LocalizationStore.CurrentLanguage)
        End Get
    End Property

#End Region

#Region "FormatLength Function"

    ''' <summary>
    ''' The value is treated as millimetres: the metric branch divides by 10 and the inch branch by
    ''' 25.4. If anything throws, the error is logged and the text built so far is returned, which
    ''' may be empty.
    ''' </summary>
    Public Function FormatLength(ByVal value As Single, ByVal unit As RecordHelpers.LengthUnit, ByVal culture As CultureInfo, Optional ByVal appendUnit As Boolean = False) As String

        Dim result As String = String.Empty

        Try

            ' Every unit other than Inches takes the metric branch.
            If unit <> RecordHelpers.LengthUnit.Inches Then

                ' Display in Metric.
                result = (value / 10).ToString(StringPool.ResolveString("", 59983), culture)

                If appendUnit Then result &= StringPool.ResolveString("", 62043)
            Else

                ' Display in either decimal inches or integer inches and common fractions.
                Const mmPerInch As Single = 25.4F

                ' For example, 63.5 gives 2.5 inches and 50.8 gives exactly 2.0.
                Dim inches As Single = value / mmPerInch
                ' This decimal text is the fallback and is kept whenever the fraction is not a
                ' multiple of one sixteenth.
                result = inches.ToString(StringPool.ResolveString("", 58650), culture)

                ' Check for exact inches.
                Dim wholeInches As Integer = CInt(Int(inches))
                ' Rounding to four places absorbs float error from the division, so that 0.49999
                ' becomes 0.5 and matches a case. Every sixteenth is exact in binary, so the
                ' Single comparisons below are exact.
                Dim fraction As Single = CSng(Math.Round(CDbl(inches - wholeInches), 4))

                ' For 2.5 inches, wholeInches is 2 and fraction is 0.5, so the result is the
                ' formatted 2, the separator string, and the half text.
                Select Case fraction

                    ' A whole number of inches drops the decimal text and prints only the integer.
                    Case 0.0F
                        result = CStr(Int(inches))

                    Case 0.0625F
                        ' When wholeInches is 0, for example 0.0625 inches, the whole part and
                        ' separator are left out and only the fraction text remains. The same
                        ' pattern repeats for each sixteenth below.
                        result = CStr(IIf(wholeInches <> 0, wholeInches.ToString(StringPool.ResolveString("", 60299), culture) & StringPool.ResolveString("", 60710), String.Empty)) & StringPool.ResolveString("", 62721)

                    Case 0.125F
                        result = CStr(IIf(wholeInches <> 0, wholeInches.ToString(StringPool.ResolveString("", 60299), culture) & StringPool.ResolveString("", 60710), String.Empty)) & StringPool.ResolveString("", 57730)

                    Case 0.1875F
                        result = CStr(IIf(wholeInches <> 0, wholeInches.ToString(StringPool.ResolveString("", 60299), culture) & StringPool.ResolveString("", 60710), String.Empty)) & StringPool.ResolveString("", 58970)

                    Case 0.25F
                        result = CStr(IIf(wholeInches <> 0, wholeInches.ToString(StringPool.ResolveString("", 60299), culture) & StringPool.ResolveString("", 60710), String.Empty)) & StringPool.ResolveString("", 61666)

                    Case 0.3125F
                        result = CStr(IIf(wholeInches <> 0, wholeInches.ToString(StringPool.ResolveString("", 60299), culture) & StringPool.ResolveString("", 60710), String.Empty)) & StringPool.ResolveString("", 59352)

                    Case 0.375F
                        result = CStr(IIf(wholeInches <> 0, wholeInches.ToString(StringPool.ResolveString("", 60299), culture) & StringPool.ResolveString("", 60710), String.Empty)) & StringPool.ResolveString("", 61338)

                    Case 0.4375F
                        result = CStr(IIf(wholeInches <> 0, wholeInches.ToString(StringPool.ResolveString("", 60299), culture) & StringPool.ResolveString("", 60710), String.Empty)) & StringPool.ResolveString("", 58131)

                    Case 0.5F
                        result = CStr(IIf(wholeInches <> 0, wholeInches.ToString(StringPool.ResolveString("", 60299), culture) & StringPool.ResolveString("", 60710), String.Empty)) & StringPool.ResolveString("", 63669)

                    Case 0.5625F
                        result = CStr(IIf(wholeInches <> 0, wholeInches.ToString(StringPool.ResolveString("", 60299), culture) & StringPool.ResolveString("", 60710), String.Empty)) & StringPool.ResolveString("", 60663)

                    Case 0.625F
                        result = CStr(IIf(wholeInches <> 0, wholeInches.ToString(StringPool.ResolveString("", 60299), culture) & StringPool.ResolveString("", 60710), String.Empty)) & StringPool.ResolveString("", 59485)

                    Case 0.6875F
                        result = CStr(IIf(wholeInches <> 0, wholeInches.ToString(StringPool.ResolveString("", 60299), culture) & StringPool.ResolveString("", 60710), String.Empty)) & StringPool.ResolveString("", 63438)

                    Case 0.75F
                        result = CStr(IIf(wholeInches <> 0, wholeInches.ToString(StringPool.ResolveString("", 60299), culture) & StringPool.ResolveString("", 60710), String.Empty)) & StringPool.ResolveString("", 57884)

                    Case 0.8125F
                        result = CStr(IIf(wholeInches <> 0, wholeInches.ToString(StringPool.ResolveString("", 60299), culture) & StringPool.ResolveString("", 60710), String.Empty)) & StringPool.ResolveString("", 62733)

                    Case 0.875F
                        result = CStr(IIf(wholeInches <> 0, wholeInches.ToString(StringPool.ResolveString("", 60299), culture) & StringPool.ResolveString("", 60710), String.Empty)) & StringPool.ResolveString("", 59167)

                    Case 0.9375F
                        result = CStr(IIf(wholeInches <> 0, wholeInches.ToString(StringPool.ResolveString("", 60299), culture) & StringPool.ResolveString("", 60710), String.Empty)) & StringPool.ResolveString("", 57919)

                End Select

                ' The inch suffix is appended to decimal, whole and fractional results alike.
                If appendUnit Then result &= StringPool.ResolveString("", 57621)
            End If

        Catch ex As Exception
            LogException(ex, StringPool.ResolveString("", 62438), "")
        End Try

        Return result

    End Function

#End Region

#Region "Info Text Properties"

    ''' <summary>
    ''' Built the same way as ProductTag, with its own pooled prefix.
    ''' </summary>
    Public ReadOnly Property HelpLinkText() As String
        Get
            Return StringPool.ResolveString("", 60025) & LocalizationStore.GetCode(LocalizationStore.CurrentLanguage)
        End Get
    End Property

    Public ReadOnly Property ContactText() As String
        Get
            Return StringPool.ResolveString("", 58870) & LocalizationStore.GetCode(LocalizationStore.CurrentLanguage)
        End Get
    End Property

    Public ReadOnly Property SystemInfoText() As String
        Get
            ' Reading this property can write to the registry, because GetOrCreateInstallId
            ' creates the id on first use.
            Return StringPool.ResolveString("", 61031) & LocalizationStore.GetCode(LocalizationStore.CurrentLanguage) & StringPool.ResolveString("", 58578) & GetOrCreateInstallId()
        End Get
    End Property

    ''' <summary>
    ''' Returns the same id on every call once one has been stored, so it stays stable across runs
    ''' for as long as the registry value survives.
    ''' </summary>
    Public Function GetOrCreateInstallId() As String
        Dim installId As String = CStr(ReadRegistryValue("InstallId", String.Empty))
        If installId = String.Empty Then
            ' The "N" format gives 32 hex digits with no hyphens.
            installId = System.Guid.NewGuid().ToString("N")
            WriteRegistryValue("InstallId", installId)
        End If
        Return installId
    End Function

    Public ReadOnly Property LicenseText() As String
        Get
            Return StringPool.ResolveString("", 63596) & LocalizationStore.GetCode(LocalizationStore.CurrentLanguage)
        End Get
    End Property

    Public ReadOnly Property WebsiteText() As String
        Get
            Return StringPool.ResolveString("", 58032) & LocalizationStore.GetCode(LocalizationStore.CurrentLanguage)
        End Get
    End Property

    Public ReadOnly Property CopyrightText() As String
        Get
            Return StringPool.ResolveString("", 57740) & LocalizationStore.GetCode(LocalizationStore.CurrentLanguage)
        End Get
    End Property

    Public ReadOnly Property VersionText() As String
        Get
            Return StringPool.ResolveString("", 61907) & LocalizationStore.GetCode(LocalizationStore.CurrentLanguage)
        End Get
    End Property

#End Region

#Region "Print Processing"

#Region "Get/SetHdevmode Function"

    ' The leading fields of DEVMODE (the system fills it with the wide characters).
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)>
    Public Structure DeviceModeHeader
        ''' <summary>
        ''' 32 wide characters take 64 bytes, which places the Short fields at the offsets the
        ''' DEVMODE layout expects.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=32)>
        Public DeviceName As String ' dmDeviceName
        Public SpecVersion As Short ' dmSpecVersion
        Public DriverVersion As Short ' dmDriverVersion
        ''' <summary>
        ''' dmSize plus dmDriverExtra gives the full length of the public and driver-private data,
        ''' which ReadDevModeBytes uses to size its copy.
        ''' </summary>
        Public Size As Short ' dmSize
        Public DriverExtra As Short ' dmDriverExtra
    End Structure

    ''' <summary>
    ''' Returns the settings' DEVMODE, public part followed by driver-private part, as a byte array
    ''' that ApplyDevModeBytes can restore later.
    ''' </summary>
    Public Function ReadDevModeBytes(ByVal settings As PrinterSettings) As Byte()

        Dim byData As Byte()
        Dim hHdevmode As IntPtr
        Dim pHdevmode As IntPtr

        RuntimeHelpers.PrepareConstrainedRegions()

        Try

            ' GetHdevmode hands back a new global handle, which this method disposes of in the
            ' Finally block.
            hHdevmode = settings.GetHdevmode()

            pHdevmode = GlobalLock(hHdevmode)

            Dim dm As DeviceModeHeader = CType(Marshal.PtrToStructure(pHdevmode, GetType(DeviceModeHeader)), DeviceModeHeader)

            ' For example, a dmSize of 220 and a dmDriverExtra of 1000 mean 1220 bytes are copied.
            Dim sizeDevmode As Int16 = dm.Size + dm.DriverExtra

            ReDim byData(0 To sizeDevmode - 1)

            Marshal.Copy(pHdevmode, byData, 0, sizeDevmode)

            GlobalUnlock(hHdevmode)

        Finally
            Marshal.FreeHGlobal(hHdevmode)
        End Try

        Return byData

    End Function

    ' Resets handle and object in printset pointing to the current default printer.
    Public Sub ApplyDevModeBytes(ByVal settings As PrinterSettings, ByVal data As Byte())

        ' The data must hold a full DEVMODE, such as one returned by ReadDevModeBytes, because its
        ' header and device name are read straight from the buffer.
        Dim devModeHandle As IntPtr
        Dim devMode As DeviceModeHeader

        RuntimeHelpers.PrepareConstrainedRegions()

        ' All the work sits in the Finally block, which after PrepareConstrainedRegions runs as a
        ' constrained region that a thread abort cannot interrupt halfway.
        Try
        Finally

            devModeHandle = Marshal.AllocHGlobal(data.Length)

            Try

                Marshal.Copy(data, 0, devModeHandle, data.Length)

                devMode = CType(Marshal.PtrToStructure(devModeHandle, GetType(DeviceModeHeader)), DeviceModeHeader)
                ' The printer name is taken from the saved data and assigned before SetHdevmode,
                ' so the devmode is applied to the printer it was captured from.
                settings.PrinterName = devMode.DeviceName

                settings.SetHdevmode(devModeHandle)

            Finally
                ' The unmanaged copy is released whether or not SetHdevmode succeeds.
                Marshal.FreeHGlobal(devModeHandle)
            End Try

        End Try

    End Sub

#End Region

#Region "Get Printer Settings and Capabilities Function"

    ''' <summary>
    ''' WMI printer objects loaded on the first FindPrinterInfo call and reused by later calls, so
    ''' printers added afterwards do not appear while it stays set.
    ''' </summary>
    Private _printerObjects As ManagementObjectCollection

    ''' <summary>
    ''' Returns a default PrinterInfo when settings is Nothing, no printer matches, or the query
    ''' fails. Otherwise it fills Status, PortName and Value from the first printer whose name
    ''' matches.
    ''' </summary>
    Public Function FindPrinterInfo(ByVal settings As PrinterSettings) As PrinterInfo

        Dim eResult As New PrinterInfo

        Try

            If settings IsNot Nothing Then

                If _printerObjects Is Nothing Then
                    Using s As New ManagementObjectSearcher(StringPool.ResolveString("", 59051))
                        _printerObjects = s.Get
                    End Using
                End If

                If _printerObjects IsNot Nothing Then

                    Dim iCount As Integer = 0

                    For Each ps As ManagementObject In _printerObjects

                        ' The name comparison ignores case on both sides.
                        If ps(StringPool.ResolveString("", 61453)).ToString.ToLower = settings.PrinterName.ToLower Then
                            For Each y As PropertyData In ps.Properties
                                If y.Name.ToLower = StringPool.ResolveString("", 62162) Then
                                    eResult.Status = CType(y.Value, PrinterStatus)
                                    iCount += 1
                                End If
                                If y.Name.ToLower = StringPool.ResolveString("", 57466) Then
                                    eResult.PortName = y.Value.ToString
                                    iCount += 1
                                End If
                                If y.Name.ToLower = StringPool.ResolveString("", 57684) Then
                                    eResult.Value = y.Value.ToString
                                    iCount += 1
                                End If
                                ' The property scan stops once all three wanted properties have
                                ' been found.
                                If iCount = 3 Then Exit For
                            Next
                            ' Only the first printer with a matching name is used.
                            Exit For
                        End If

                    Next

                End If

            End If

        Catch ex As Exception
            LogException(ex, StringPool.ResolveString("", 60583), "")
        End Try

        Return eResult

    End Function

    ''' <summary>
    ''' Looks up the port through FindPrinterInfo, then asks DeviceCapabilitiesA about the printer's
    ''' own devmode, and returns True only for a positive answer. Any failure is logged and gives
    ''' False.
    ''' </summary>
    Public Function SupportsCollate(ByVal settings As PrinterSettings) As Boolean

        Dim bResult As Boolean = False

        Try

            If settings IsNot Nothing Then

                Dim ps As PrinterInfo = FindPrinterInfo(settings)

                ' Get the devmode for the specified printer.
                Dim h As IntPtr = settings.GetHdevmode()
                Dim d As IntPtr = GlobalLock(h)

                ' Verify if collating is supported
                bResult = DeviceCapabilitiesA(settings.PrinterName, ps.PortName, 22, String.Empty, d) > 0

                GlobalUnlock(h)
                ' The handle comes from GetHdevmode and belongs to the caller, so it is freed
                ' here.
                GlobalFree(h)

            End If

        Catch ex As Exception
            LogException(ex, StringPool.ResolveString("", 60336), "")
        End Try

        Return bResult

    End Function

    ''' <summary>
    ''' Follows the same steps as SupportsCollate and differs only in the capability index it
    ''' passes.
    ''' </summary>
    Public Function SupportsColor(ByVal settings As PrinterSettings) As Boolean

        Dim bResult As Boolean = False

        Try

            If settings IsNot Nothing Then

                Dim ps As PrinterInfo = FindPrinterInfo(settings)

                ' Get the devmode for the specified printer.
                Dim h As IntPtr = settings.GetHdevmode()
                Dim d As IntPtr = GlobalLock(h)

                ' Verify if color printing is supported
                bResult = DeviceCapabilitiesA(settings.PrinterName, ps.PortName, 32, String.Empty, d) > 0

                GlobalUnlock(h)
                GlobalFree(h)

            End If

        Catch ex As Exception
            LogException(ex, StringPool.ResolveString("", 61072), "")
        End Try

        Return bResult

    End Function

#End Region

#End Region

#Region "Helper Classes"

    ''' <summary>
    ''' Captures a form's bounds and window state once, at construction. Later changes to the form
    ''' are not reflected.
    ''' </summary>
    Public Class DpiContext

        Private _bounds As Rectangle = Rectangle.Empty
        Private ReadOnly _windowState As FormWindowState = FormWindowState.Normal

        Public ReadOnly Property Bounds() As Rectangle
            Get
                Return _bounds
            End Get
        End Property

        Public ReadOnly Property WindowState() As FormWindowState
            Get
                Return _windowState
            End Get
        End Property

        Public Sub New(ByVal targetForm As Form)
            _bounds = targetForm.Bounds
            _windowState = targetForm.WindowState
        End Sub

    End Class

    ''' <summary>
    ''' Derives from AxHost only to reach the protected shared GetIPictureDispFromPicture. The
    ''' private constructor means the class is used only through ToPictureDisp.
    ''' </summary>
    Public Class AxPictureHelper
        Inherits AxHost

        Private Sub New()
            MyBase.New(String.Empty)
        End Sub

        Public Shared Function ToPictureDisp(ByVal image As Image) As IPictureDisp
            Return CType(GetIPictureDispFromPicture(image), IPictureDisp)
        End Function

    End Class

    Partial Friend Class MouseHoverTracker
        Inherits NativeWindow

        ''' <summary>
        ''' Message ids to forward. It starts from the constructor's array and grows through
        ''' TryAddTrackedId.
        ''' </summary>
        Private _trackedIds As List(Of Integer)

        Private Const WmMouseMove As Integer = 512
        Private Const WmMouseLeave As Integer = 675
        Private Const TmeLeave As Integer = 2

        Private Declare Function TrackMouseEvent Lib "user32.dll" (ByRef p0 As TrackMouseEventData) As Integer
        Private Declare Function SetProp Lib "user32.dll" Alias "SetPropA" (ByVal p0 As IntPtr, ByVal p1 As String, ByVal p2 As Integer) As Integer
        Private Declare Function GetProp Lib "user32.dll" Alias "GetPropA" (ByVal p0 As IntPtr, ByVal p1 As String) As Integer

        Public Event HoverRequested As HoverEventHandler
        Public Event MessageReceived(sender As Object, e As WindowMessageEventArgs)

        Public Delegate Sub HoverEventHandler(sender As Object, e As EventArgs)

        Public Class WindowMessageEventArgs
            Inherits EventArgs
            ''' <summary>
            ''' Msg and LParam are copied out of the Message, which WndProc receives ByRef, so
            ''' handlers get a fixed snapshot.
            ''' </summary>
            Public ReadOnly Msg As Integer
            Public ReadOnly LParam As IntPtr
            Public Sub New(m As Message)
                Msg = m.Msg
                LParam = m.LParam
            End Sub
        End Class

        Private Structure TrackMouseEventData
            Public cbSize As Integer
            Public dwFlags As Integer
            Public hwndTrack As IntPtr
            Public dwHoverTime As Integer
        End Structure

        ''' <summary>
        ''' AssignHandle subclasses the existing window, so its messages pass through WndProc from
        ''' this point on.
        ''' </summary>
        Public Sub New(handle As IntPtr, messageIds As Integer())
            _trackedIds = New List(Of Integer)(messageIds)
            AssignHandle(handle)
        End Sub

        Protected Overrides Sub WndProc(ByRef m As Message)
            If _trackedIds.Contains(m.Msg) Then
                ' Win32 ends leave tracking after one leave message, so tracking is re-armed on
                ' every tracked mouse move. Leave messages reach handlers only if 675 is among the
                ' tracked ids.
                If m.Msg = WmMouseMove Then
                    Dim tme As New TrackMouseEventData With {.dwFlags = TmeLeave, .hwndTrack = m.HWnd}
                    ' TrackMouseEvent requires cbSize to equal the structure's size.
                    tme.cbSize = Marshal.SizeOf(tme)
                    TrackMouseEvent(tme)
                End If
                RaiseEvent MessageReceived(Me, New WindowMessageEventArgs(m))
            End If
            ' Every message, tracked or not, is passed on, so the window keeps its normal
            ' behaviour.
            MyBase.WndProc(m)
        End Sub

        ''' <summary>
        ''' Returns True only when the id was not already tracked. A duplicate, or a logged
        ''' exception, gives False.
        ''' </summary>
        Public Function TryAddTrackedId(ByVal id As Integer) As Boolean

            Dim added As Boolean = False

            Try

                If Not _trackedIds.Contains(id) Then
                    _trackedIds.Add(id)
                    added = True
                End If

            Catch ex As Exception
                LogException(ex, StringPool.ResolveString("", 58721), "")
            End Try

            Return added

        End Function

    End Class

#End Region

End Module
