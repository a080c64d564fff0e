Imports System.IO
Imports Microsoft.Win32

Partial Module AppUtilities
    Private _startupFileExists As Boolean
    Private _startupFileChecked As Boolean
    Private ReadOnly _desIv As Byte()
    Private ReadOnly _desKey As String

    Public ReadOnly Property AppDataFolder As String
        Get
            Dim folderPath As String = String.Empty
            With My.Computer.FileSystem
                Dim appDataPath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
                folderPath = .CombinePath(appDataPath, My.Application.Info.CompanyName.Replace(".", String.Empty))
                If Not .DirectoryExists(folderPath) Then .CreateDirectory(folderPath)
                folderPath = .CombinePath(folderPath, My.Application.Info.ProductName)
                If Not .DirectoryExists(folderPath) Then .CreateDirectory(folderPath)
                folderPath = .CombinePath(folderPath, "")
                If Not .DirectoryExists(folderPath) Then .CreateDirectory(folderPath)
                Dim workFolder As New IO.DirectoryInfo(folderPath)
            End With
            Return folderPath
        End Get
    End Property
    Public ReadOnly Property HiddenDataFolder As String
        Get
            Dim folderPath As String = String.Empty
            With My.Computer.FileSystem
                Dim appDataPath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
                folderPath = .CombinePath(appDataPath, My.Application.Info.CompanyName.Replace(".", String.Empty))
                If Not .DirectoryExists(folderPath) Then .CreateDirectory(folderPath)
                folderPath = .CombinePath(folderPath, My.Application.Info.ProductName)
                If Not .DirectoryExists(folderPath) Then .CreateDirectory(folderPath)
                folderPath = .CombinePath(folderPath, "Temp")
                If Not .DirectoryExists(folderPath) Then .CreateDirectory(folderPath)
                Dim workFolder As New IO.DirectoryInfo(folderPath)
                workFolder.Attributes = FileAttributes.Hidden Or FileAttributes.Directory
            End With
            Return folderPath
        End Get
    End Property
    Public Function EllipsizeText(ByVal str As String, ByVal w As Integer, ByVal font As Drawing.Font, Optional ByVal wordEllipsis As Boolean = False) As String
        Dim s As String = String.Copy(str)
        Dim formatFlags As TextFormatFlags = TextFormatFlags.PathEllipsis
        If wordEllipsis Then formatFlags = TextFormatFlags.WordEllipsis
        TextRenderer.MeasureText(s, font, New Size(w, 0), formatFlags Or TextFormatFlags.ModifyString)
        Return s.Split(vbNullChar)(0)
    End Function
    Public Function IsValidFileName(ByVal fileName As String) As Boolean
        If fileName Is Nothing OrElse fileName.Trim() = String.Empty Then Return False
        For Each ch As Char In Path.GetInvalidFileNameChars()
            If InStr(fileName, CStr(ch)) > 0 Then Return False
        Next
        Return True
    End Function
    Public Function GetUniqueFilePath(ByVal extension As String) As String '存在しないのを確認した一時ファイル名を戻す 
        Dim tmpFile = My.Computer.FileSystem.GetTempFileName
        Dim fi As New System.IO.FileInfo(tmpFile)
        Dim f As String = fi.FullName.Substring(0, fi.FullName.Length - fi.Extension.Length) + "" + extension
        My.Computer.FileSystem.DeleteFile(tmpFile)
        Return f
    End Function
    Public Function ExtractExistingFilePaths(ByVal texts As IReadOnlyCollection(Of String)) As List(Of String)
        Dim filePaths As New List(Of String)
        Try
            If texts.Count <> 0 Then
                For Each s As String In texts
                    Dim parts = s.Split(""""c)
                    For Each part In parts
                        If part <> String.Empty Then
                            If IO.File.Exists(part) Then
                                If Not filePaths.Contains(part) Then filePaths.Add(part)
                            End If
                        End If
                    Next
                Next
            End If
        Catch ex As Exception
            LogException(ex, "", "")
        End Try
        Return filePaths
    End Function
    Public Sub ScaleFormToScreen(ByVal frm As Form, ByRef formDpi As Single, fitToScreen As Boolean) '#426 #545
        Dim scaleFactor = CurrentDpi / formDpi '#396
        formDpi = CurrentDpi
        ApplyControlFonts(frm, frm.Controls)
        frm.Font = CreateUiFont(9) '#396 基準をメイリオ 9pt にする。
        If scaleFactor = 0 OrElse scaleFactor = 1 Then Exit Sub
        Dim savedSize = frm.Size '#544
        frm.Scale(New SizeF(scaleFactor, scaleFactor))
        If Not fitToScreen Then Exit Sub
        Dim screenIndex = FindScreenIndex(New DpiContext(frm)) '#544
        If screenIndex >= 0 Then
            If savedSize.Width > Screen.AllScreens(screenIndex).WorkingArea.Width Then
                savedSize.Width = Screen.AllScreens(screenIndex).WorkingArea.Width
            End If
            If savedSize.Height > Screen.AllScreens(screenIndex).WorkingArea.Height Then
                savedSize.Height = Screen.AllScreens(screenIndex).WorkingArea.Height
            End If
        End If
        frm.Size = savedSize '#544
    End Sub
    Public Sub ScaleForm(ByVal frm As Form, ByRef formDpi As Single) '#426
        ScaleFormToScreen(frm, formDpi, False) '#557
    End Sub
    Private Sub ApplyControlFonts(ByVal frm As Form, ByVal controls As Control.ControlCollection)
        For Each ctrl As Control In controls
            If Not ctrl.Font.Equals(frm.Font) Then
                Using uiFont As Font = CreateUiFont(ctrl.Font.Size, ctrl.Font.Style)
                    ctrl.Font = New Font(uiFont.Name, ctrl.Font.Size, ctrl.Font.Style)
                End Using
            End If
            ApplyControlFonts(frm, ctrl.Controls)
        Next
    End Sub
    Public Function CreateUiFont(size As Single, Optional style As FontStyle = FontStyle.Regular) As Font
        Dim scale As Single = 1 'size 基準がメイリオ 9pt である。#396
        If _monitorDpiRatio <> 0 Then scale = _monitorDpiRatio
        size *= scale
        Dim fallbackFontName = SystemFonts.MessageBoxFont.Name
        Select Case LocalizationStore.CurrentLanguage '#310 #134
            Case LocalizationStore.LanguageId.JAJP, LocalizationStore.LanguageId.KOKR, LocalizationStore.LanguageId.ZHCN, LocalizationStore.LanguageId.ZHHK, LocalizationStore.LanguageId.ZHTW '#134
                Dim fontName = "メイリオ"
                Dim candidateFont = New Font(fontName, size, style) '#33
                If candidateFont.Name = fontName Then Return candidateFont
                candidateFont.Dispose()
                Return New Font(fallbackFontName, size, style)
            Case Else
                '日本語以外は Lucida Unicode font 
                Dim fontName = "Lucida Sans Unicode"
                Dim candidateFont = New Font(fontName, size, style) '#33
                If candidateFont.Name = fontName Then Return candidateFont
                candidateFont.Dispose()
                'alternate font if called font isn't found
                fontName = "メイリオ"
                candidateFont = New Font(fontName, size, style)
                If candidateFont.Name = fontName Then Return candidateFont
                candidateFont.Dispose()
                Return New Font(fallbackFontName, size, style)
        End Select
    End Function
    Public Function IsNavigationAllowed(ByVal frm As Form) As Boolean
        Dim result As Boolean = True
        Try
            If frm Is Nothing Then Exit Try
            If frm.ActiveControl Is Nothing Then Exit Try
            If TypeOf frm.ActiveControl Is NumericUpDown OrElse TypeOf frm.ActiveControl Is ToolStrip OrElse TypeOf frm.ActiveControl Is TextBox Then
                result = False
            ElseIf TypeOf frm.ActiveControl Is ComboBox Then
                Dim cmb As ComboBox = CType(frm.ActiveControl, ComboBox)
                If cmb.DroppedDown Then
                    result = False
                ElseIf cmb.DropDownStyle = ComboBoxStyle.DropDown Then
                    result = False
                End If
            End If
        Catch ex As Exception
            LogException(ex, "", "")
        End Try
        Return result
    End Function

    Friend Function HasVerticalScrollBar(ByVal control As Control) As Boolean
        Return CBool(GetWindowLong(control.Handle, -16) And &H200000)
    End Function

    Friend Function HasHorizontalScrollBar(ByVal control As Control) As Boolean
        Return CBool(GetWindowLong(control.Handle, -16) And &H100000)
    End Function

    Private Sub CheckStartupFile()
        _startupFileExists = File.Exists(My.Computer.FileSystem.CombinePath(Application.StartupPath, ""))
        _startupFileChecked = True
    End Sub
    Public ReadOnly Property StartupFileExists() As Boolean
        Get
            If Not _startupFileChecked Then CheckStartupFile()
            Return _startupFileExists
        End Get
    End Property

    Private Function TrimAtNullChar(ByVal SourceString As String) As String
        '文字列に \0 が含まれている場合、これまでの文字列しか返さない
        SourceString = SourceString.Trim()
        Dim nullIndex As Integer = SourceString.IndexOf(vbNullChar)
        If nullIndex >= 0 Then SourceString = SourceString.Substring(0, nullIndex)

        Return SourceString
    End Function
    Private Function FindInstalledProgramPaths(ByVal Parameter As String) As List(Of String)
        Dim Result As New List(Of String)

        Try
            Parameter = TrimAtNullChar(Parameter)
            Dim regPath As String = String.Empty
            If OperatingSystemInfo.Edition > OperatingSystemInfo.OsEdition.WindowsMe Then
                regPath = ""
            Else
                regPath = ""
            End If

            Dim fontRegs As New List(Of String)
            fontRegs.Add(String.Empty)
            fontRegs.Add("")
            fontRegs.Add("")

            Dim fontpathes As New List(Of String)
            For Each Reg As String In fontRegs
                fontpathes.Add(Parameter & Reg)
            Next

            For Each Reg As String In fontRegs
                fontpathes.Add(Parameter & "" & Reg)
                fontpathes.Add(Parameter & "" & Reg)
            Next

            For Each Reg As String In fontRegs
                fontpathes.Add(Parameter & "" & Reg)
                fontpathes.Add(Parameter & "" & Reg)
                fontpathes.Add(Parameter & "" & Reg)
                fontpathes.Add(Parameter & "" & Reg)
            Next

            For Each Reg As String In fontRegs
                fontpathes.Add(Parameter & "" & Reg)
                fontpathes.Add(Parameter & "" & Reg)
            Next

            For Each Reg As String In fontRegs
                fontpathes.Add(Parameter & "" & Reg)
                fontpathes.Add(Parameter & "" & Reg)
            Next

            For Each F As String In fontpathes
                Dim D As String = ReadLocalMachineRegistry(regPath, F)
                If D <> String.Empty Then Result.Add(D)
            Next
        Catch ex As Exception
            LogException(ex, "", "")
        End Try

        Return Result
    End Function
    Private Function ReadLocalMachineRegistry(ByVal root As String, ByVal valueName As String) As String
        Dim localMachine As RegistryKey = Registry.LocalMachine
        Dim Result As String = String.Empty

        Try
            Dim key As RegistryKey = localMachine.OpenSubKey(root)
            If (key IsNot Nothing) Then
                Result = CStr(key.GetValue(valueName))
                key.Close()
            End If
        Catch
        End Try

        Return Result
    End Function

    Public Sub DoNothing()
    End Sub

    Public Function ShowMessage(ByVal owner As Form, ByVal message As String, ByVal buttons As DialogButtons) As MsgBoxResult
        Dim result As MsgBoxResult
        Using dlg As New MessageDialog(message, buttons, String.Empty, False, String.Empty, String.Empty, String.Empty)
            dlg.ShowDialog(owner)
            result = CType(dlg.DialogResult, MsgBoxResult)
        End Using
        Return result
    End Function
    Public Function ShowMessageWithCheck(ByVal owner As Form, ByVal message As String, ByVal buttons As DialogButtons, ByVal checkText As String, ByRef isChecked As Boolean) As MsgBoxResult
        Dim result As MsgBoxResult
        Using dlg As New MessageDialog(message, buttons, checkText, isChecked, String.Empty, String.Empty, String.Empty)
            dlg.ShowDialog(owner)
            isChecked = dlg.DontAskAgainChecked
            result = CType(dlg.DialogResult, MsgBoxResult)
        End Using
        Return result
    End Function
    Public Function ShowMessageWithLink(ByVal owner As Form, ByVal message As String, ByVal buttons As DialogButtons, ByRef linkClicked As Boolean, ByVal linkText As String) As MsgBoxResult
        Dim result As MsgBoxResult
        Using dlg As New MessageDialog(message, buttons, String.Empty, False, String.Empty, linkText, String.Empty)
            dlg.ShowDialog(owner)
            linkClicked = dlg.IsLinkClicked
            result = CType(dlg.DialogResult, MsgBoxResult)
        End Using
        Return result
    End Function
    Public Function ShowMessageWithCheckAndLink(ByVal owner As Form, ByVal message As String, ByVal buttons As DialogButtons, ByVal checkText As String, ByRef isChecked As Boolean, ByVal linkText As String, ByRef linkClicked As Boolean) As MsgBoxResult
        Dim result As MsgBoxResult
        Using dlg As New MessageDialog(message, buttons, checkText, isChecked, String.Empty, linkText, String.Empty)
            dlg.ShowDialog(owner)
            isChecked = dlg.DontAskAgainChecked
            linkClicked = dlg.IsLinkClicked
            result = CType(dlg.DialogResult, MsgBoxResult)
        End Using
        Return result
    End Function
    Public Function ShowMessageWithText(ByVal owner As Form, ByVal message As String, ByVal buttons As DialogButtons, ByVal checkText As String, ByRef isChecked As Boolean, ByRef linkText As String, ByVal linkAddress As String) As MsgBoxResult
        Dim result As MsgBoxResult
        Using dlg As New MessageDialog(message, buttons, checkText, isChecked, "", linkText, linkAddress)
            dlg.ShowDialog(owner)
            isChecked = dlg.DontAskAgainChecked
            result = CType(dlg.DialogResult, MsgBoxResult)
        End Using
        Return result
    End Function

    Public Function GenerateRandomDigits(ByRef length As Integer) As String
        Dim generator = New Random()
        Dim digits As Char() = "0123456789".ToCharArray()
        Dim result As String = ""
        For index As Integer = 0 To length - 1
            result &= digits(generator.Next(digits.Length))
        Next
        Return result
    End Function
    Public Function DecryptToString(ByVal buf() As Byte) As String
        Try
            If buf IsNot Nothing AndAlso buf.Length > 0 Then
                Dim getByteKey() As Byte
                getByteKey = System.Text.Encoding.UTF8.GetBytes(_desKey.Substring(0, 8))
                Dim dec As System.Security.Cryptography.DESCryptoServiceProvider = New System.Security.Cryptography.DESCryptoServiceProvider
                Dim base As System.IO.MemoryStream = New System.IO.MemoryStream
                Dim encStream As System.Security.Cryptography.CryptoStream =
                                       New System.Security.Cryptography.CryptoStream(base,
                                                                                      dec.CreateDecryptor(getByteKey, _desIv),
                                                                                      System.Security.Cryptography.CryptoStreamMode.Write)
                encStream.Write(buf, 0, buf.Length)
                encStream.FlushFinalBlock()
                Return System.Text.Encoding.UTF8.GetString(base.ToArray)
            Else
                Return String.Empty
            End If
        Catch ex As Exception
            LogException(ex, "", "")
            DecryptToString = String.Empty
        End Try
    End Function
    Public Function DecryptBytes(ByVal buf() As Byte) As Byte()
        Try
            Dim getByteKey() As Byte
            getByteKey = System.Text.Encoding.UTF8.GetBytes(_desKey.Substring(0, 8))
            Dim dec As System.Security.Cryptography.DESCryptoServiceProvider = New System.Security.Cryptography.DESCryptoServiceProvider
            Dim base As System.IO.MemoryStream = New System.IO.MemoryStream
            Dim encStream As System.Security.Cryptography.CryptoStream =
                                   New System.Security.Cryptography.CryptoStream(base,
                                                                                  dec.CreateDecryptor(getByteKey, _desIv),
                                                                                  System.Security.Cryptography.CryptoStreamMode.Write)
            encStream.Write(buf, 0, buf.Length)
            encStream.FlushFinalBlock()
            Return base.ToArray
        Catch ex As Exception
            LogException(ex, "", "")
            DecryptBytes = Nothing
        End Try
    End Function
    Public Function EncryptString(ByVal str As String) As Byte()
        Try
            Dim getByteKey() As Byte
            getByteKey = System.Text.Encoding.UTF8.GetBytes(_desKey.Substring(0, 8))
            Dim des As System.Security.Cryptography.DESCryptoServiceProvider = New System.Security.Cryptography.DESCryptoServiceProvider
            Dim b() As Byte = System.Text.Encoding.UTF8.GetBytes(str)
            Dim mStream As System.IO.MemoryStream = New System.IO.MemoryStream
            Dim encStream As System.Security.Cryptography.CryptoStream =
                            New System.Security.Cryptography.CryptoStream(mStream, des.CreateEncryptor(getByteKey, _desIv),
                                                                          System.Security.Cryptography.CryptoStreamMode.Write)
            encStream.Write(b, 0, b.Length)
            encStream.FlushFinalBlock()
            Return mStream.ToArray
        Catch ex As Exception
            LogException(ex, "", "")
            EncryptString = Nothing
        End Try
    End Function
    Public Function ComputeMd5Hex(ByVal str As String) As String
        Using md5 As System.Security.Cryptography.MD5 = System.Security.Cryptography.MD5.Create()
            Dim hash() As Byte = md5.ComputeHash(System.Text.Encoding.UTF8.GetBytes(str))
            Return BitConverter.ToString(hash).Replace("-", String.Empty).ToLower
        End Using
    End Function
End Module
