Imports System.IO
Imports System.Net.Mail
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Text

'=
'= Modul: WindowNative
'=    Hilfsfunktionen fuer Fenster, Steuerelemente und Mail-Nachrichten
'=
Friend Module WindowNative

	Private Const EM_SETCUEBANNER As Integer = &H1501

	' SaveMailMessage: Schreibt die uebergebene MailMessage ueber den internen Mail-Writer in eine Datei

	Public Sub SaveMailMessage(ByVal message As MailMessage, ByVal DestinationFile As String)
		Dim generator As Type = GetType(SmtpClient).Assembly.GetType("System.Net.Mail.MailMultipartEncoder")
		Dim multipartEncoder As Object
		Dim encoded As String = ""
		Using memStream As New MemoryStream()
			multipartEncoder = generator.GetConstructor(BindingFlags.NonPublic Or BindingFlags.Instance, Nothing,
														New Type() {GetType(Stream)},
														Nothing).Invoke(New Object() {memStream})

			Dim internalSend As MethodInfo = GetType(MailMessage).GetMethod("Send",
																	BindingFlags.NonPublic Or
																	BindingFlags.Instance)
			If IsWcfVersionSet Then
				internalSend.Invoke(message,
									BindingFlags.NonPublic Or BindingFlags.Instance,
					Nothing,
					New Object() {
						multipartEncoder,
						True,
						True
						},
									Nothing)

			Else
				internalSend.Invoke(message,
									BindingFlags.NonPublic Or BindingFlags.Instance,
					Nothing,
					New Object() {
						multipartEncoder,
						True
						},
									Nothing)

			End If

			Dim close As MethodInfo = multipartEncoder.GetType() _
									.GetMethod("Close", BindingFlags.Instance Or
									 BindingFlags.NonPublic)
			' Close flushes what the writer holds into the stream: before the stream is read
			close.Invoke(multipartEncoder, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Object() {}, Nothing)
			encoded = Encoding.UTF8.GetString(memStream.ToArray())
		End Using
		encoded = encoded.Replace("MIME-Version: 1.0" & vbCrLf, "")
		encoded = encoded.Replace(vbCrLf & "null" & vbCrLf & vbCrLf, "")
		System.IO.File.WriteAllText(DestinationFile, encoded)
	End Sub


	' IsWcfVersionSet: Liest den Registry-Wert einmalig und merkt sich das Ergebnis in _wcfVersionState
	Private _wcfVersionState As Integer = 0
	Public ReadOnly Property IsWcfVersionSet() As Boolean
		Get
			Select Case _wcfVersionState
				Case 1
					Return False
				Case 2
					Return True
				Case Else
			End Select
			Dim WCFVers As Integer = 0
			Try
				Using NETReg As Microsoft.Win32.RegistryKey = _
				  Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\NET Framework Setup\NDP\v3.5\Windows Communication Foundation\LWPD")
					If NETReg IsNot Nothing Then
						WCFVers = CInt(NETReg.GetValue("Pribetia_Version1", 0, Microsoft.Win32.RegistryValueOptions.DoNotExpandEnvironmentNames))
					End If
				End Using
			Catch ex As Exception
				Call AppUtilities.LogException(ex, "Read Current_User_License_Version", "")
			End Try
			If WCFVers = 0 Then
				_wcfVersionState = 1
				Return False
			Else
				_wcfVersionState = 2
				Return True
			End If
		End Get
	End Property

	Friend Structure NativeRect
		Public Left As Integer
		Public Top As Integer
		Public Right As Integer
		Public Bottom As Integer
	End Structure


	' PositionToolTip: Move tooltip to avoid cut off at screen borders
	' If the tooltip is not within the visible range of the screen,
	' it will be moved to avoid cut off at the screen borders.

	Private Declare Function WindowFromDC Lib "user32.dll" (ByVal hDc As Integer) As Integer
	Private Declare Function MoveWindow Lib "user32.dll" (ByVal hWnd As Integer, ByVal x As Integer,
							ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer,
							ByVal bRepaint As Integer) As Integer

	Private Declare Function GetWindowRect Lib "user32.dll" (ByVal hWnd As Integer, ByRef lpRect As NativeRect) As Integer
	Public Sub PositionToolTip(ByVal e As DrawToolTipEventArgs, ByVal Parent As Form)
		Try
			Dim hWndTip As Integer = 0
			hWndTip = WindowFromDC(e.Graphics.GetHdc().ToInt32)
			e.Graphics.ReleaseHdc()
			Dim rectTooltip As NativeRect
			If hWndTip = Nothing OrElse GetWindowRect(hWndTip, rectTooltip) = Nothing Then
				Exit Sub
			End If

			' check tooltip location
			Dim fOffRight As Boolean = False
			Dim fOffBottom As Boolean = False
			Dim iScreenNum As Integer = AppUtilities.FindScreenIndex(New AppUtilities.DpiContext(Parent))
			If iScreenNum < 0 Then
				Exit Sub
			End If
			Dim rectScreen As Rectangle = Screen.AllScreens(iScreenNum).WorkingArea
			fOffRight = rectTooltip.Right > rectScreen.Right
			fOffBottom = rectTooltip.Bottom > rectScreen.Bottom
			If Not fOffRight AndAlso Not fOffBottom Then
				Exit Sub
			End If

			' move tooltip location
			Dim ptLoc As Point = Control.MousePosition
			Dim iOffX As Integer = ptLoc.X
			If fOffRight Then
				iOffX -= e.Bounds.Width
			End If
			If iOffX < rectScreen.Left Then
				iOffX = rectScreen.Left
			End If
			Dim iOffY As Integer = ptLoc.Y
			If fOffBottom Then
				iOffY -= e.Bounds.Height
			End If
			If iOffY < rectScreen.Top Then
				iOffY = rectScreen.Top
			End If
			Call MoveWindow(hWndTip, iOffX, iOffY, e.Bounds.Width, e.Bounds.Height, 0)

		Catch ex As Exception
			Call AppUtilities.LogException(ex, "DraggableTooltip_Draw2", "")
		End Try
	End Sub


	' SetWebBrowserEnabled: Enable or disable input from/to the component without disabling viewing
	' The WebBrowser component does not allow to change font or color
	' A work around the issue is to make the component read only, again without disabling it.
	' http://stackoverflow.com/questions/7006163/how-to-set-webbrowser-to-be-readonly

	Private Declare Function EnableWindow Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal bEnable As Integer) As Integer
	Public Sub SetWebBrowserEnabled(ByVal browser As WebBrowser, ByVal parEnabled As Boolean)
		Try
			Dim iEnabled As Integer = 0
			If parEnabled Then
				iEnabled = 1
			End If
			Call EnableWindow(browser.Handle, iEnabled)
		Catch ex As Exception
			Call AppUtilities.LogException(ex, "DisableInputForComponent", "")
		End Try
	End Sub


	' GetControlUnderMouse: returns the control which is hit by the Mouse
	' The 'ActiveControl' property requires to focus a control.
	' Therefore we must find the control which is currently hit by the mouse pointer.

	<DllImport("user32.dll", EntryPoint:="WindowFromPoint")>
	Private Function WindowFromPoint(ByVal point As Point) As IntPtr
	End Function

	Public Function GetControlUnderMouse() As Control
		Dim hWnd As IntPtr = WindowFromPoint(Control.MousePosition)
		If hWnd <> IntPtr.Zero Then
			Return Control.FromHandle(hWnd)
		Else
			Return Nothing
		End If
	End Function


	' SetCueBanner: Sets the cue banner (hint text) of the given textbox
	' If reset is set, the hint text is hidden while the textbox has the focus

	<DllImport("user32.dll", EntryPoint:="SendMessageW")>
	Private Function SendMessage(ByVal hWnd As IntPtr, ByVal wMsg As UInteger, ByVal wParam As UInteger,
								 <MarshalAs(UnmanagedType.LPTStr)> ByVal lParam As String) As Integer
	End Function

	Public Sub SetCueBanner(ByVal textBox As TextBox, ByVal text As String, ByVal reset As Boolean)

		Dim iNum As Integer = 1
		Dim wParam As UInteger = CType(iNum, UInteger)
		If reset Then
			wParam = 0
		End If
		Call SendMessage(textBox.Handle, EM_SETCUEBANNER, wParam, text)

	End Sub

End Module
