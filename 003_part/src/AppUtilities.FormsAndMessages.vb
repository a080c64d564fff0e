Imports System.IO
Imports Microsoft.Win32

Partial Module AppUtilities
    Private _isSuspended As Boolean
    Private _isRunning As Boolean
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
    Public Function EllipsizeText(ByVal str As String, ByVal w As Integer, ByVal font As Drawing.Font, Optional ByVal worldEllipsis As Boolean = False) As String
        Dim s As String = String.Copy(str)
        Dim flag As TextFormatFlags = TextFormatFlags.PathEllipsis
        If worldEllipsis Then flag = TextFormatFlags.WordEllipsis
        TextRenderer.MeasureText(s, font, New Size(w, 0), flag Or TextFormatFlags.ModifyString)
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
    Public Function ExtractExistingFilePaths(ByVal sss As IReadOnlyCollection(Of String)) As List(Of String)
        Dim fal As New List(Of String)
        Try
            If sss.Count <> 0 Then
                For Each s As String In sss
                    Dim ss = s.Split(""""c)
                    For Each sitem In ss
                        If sitem <> String.Empty Then
                            If IO.File.Exists(sitem) Then
                                If Not fal.Contains(sitem) Then fal.Add(sitem)
                            End If
                        End If
                    Next
                Next
            End If
        Catch ex As Exception
            LogException(ex, "", "")
        End Try
        Return fal
    End Function
    Public Sub ScaleFormToScreen(ByVal frm As Form, ByRef fontScale As Single, baseScreen As Boolean) '#426 #545
        Dim sc = DpiScale / fontScale '#396
        fontScale = DpiScale
        ApplyControlFonts(frm, frm.Controls)
        frm.Font = CreateUiFont(9) '#396 基準をメイリオ 9pt にする。
        If sc = 0 OrElse sc = 1 Then Exit Sub
        Dim sz_save = frm.Size '#544
        frm.Scale(New SizeF(sc, sc))
        If Not baseScreen Then Exit Sub
        Dim screenIndex = FindScreenIndex(New DpiContext(frm)) '#544
        If screenIndex >= 0 Then
            If sz_save.Width > Screen.AllScreens(screenIndex).WorkingArea.Width Then
                sz_save.Width = Screen.AllScreens(screenIndex).WorkingArea.Width
            End If
            If sz_save.Height > Screen.AllScreens(screenIndex).WorkingArea.Height Then
                sz_save.Height = Screen.AllScreens(screenIndex).WorkingArea.Height
            End If
        End If
        frm.Size = sz_save '#544
    End Sub
    Public Sub ScaleForm(ByVal frm As Form, ByRef fontScale As Single) '#426
        ScaleFormToScreen(frm, fontScale, False) '#557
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
        If _baseDpi <> 0 Then scale = _baseDpi
        size *= scale
        Dim s = SystemFonts.MessageBoxFont.Name
        Select Case LocalizationStore.CurrentLanguage '#310 #134
            Case LocalizationStore.LanguageId.JAJP, LocalizationStore.LanguageId.KOKR, LocalizationStore.LanguageId.ZHCN, LocalizationStore.LanguageId.ZHHK, LocalizationStore.LanguageId.ZHTW '#134
                Dim nn1 = "メイリオ"
                Dim fnt1 = New Font(nn1, size, style) '#33
                If fnt1.Name = nn1 Then Return fnt1
                fnt1.Dispose()
                Return New Font(s, size, style)
            Case Else
                '日本語以外は Lucida Unicode font 
                Dim nn1 = "Lucida Sans Unicode"
                Dim fnt1 = New Font(nn1, size, style) '#33
                If fnt1.Name = nn1 Then Return fnt1
                fnt1.Dispose()
                'alternate font if called font isn't found
                nn1 = "メイリオ"
                fnt1 = New Font(nn1, size, style)
                If fnt1.Name = nn1 Then Return fnt1
                fnt1.Dispose()
                Return New Font(s, size, style)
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

    Friend Function HasExStyleBit21(ByVal control As Control) As Boolean
        Return CBool(GetWindowLong(control.Handle, -16) And &H200000)
    End Function

    Friend Function HasExStyleBit20(ByVal control As Control) As Boolean
        Return CBool(GetWindowLong(control.Handle, -16) And &H100000)
    End Function

    Private Sub CheckStartupFile()
        _isSuspended = File.Exists(My.Computer.FileSystem.CombinePath(Application.StartupPath, ""))
        _isRunning = True
    End Sub
    Public ReadOnly Property StartupFileExists() As Boolean
        Get
            If Not _isRunning Then CheckStartupFile()
            Return _isSuspended
        End Get
    End Property

    Private Function TrimAtNullChar(ByVal SourceString As String) As String
        '文字列に \0 が含まれている場合、これまでの文字列しか返さない
        SourceString = SourceString.Trim()
        Dim C As Integer = SourceString.IndexOf(vbNullChar)
        If C >= 0 Then SourceString = SourceString.Substring(0, C)

        Return SourceString
    End Function
    Private Function FindInstalledProgramPaths(ByVal Parameter As String) As List(Of String)
        Dim Result As New List(Of String)

        Try
            Parameter = Parameter.Trim()
            Dim c As Integer = Parameter.IndexOf(vbNullChar)
            If c >= 0 Then Parameter = Parameter.Substring(0, c)
            Dim regPath As String = String.Empty
            If OperatingSystemInfo.Edition > 7 Then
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
        Dim mianHkey As RegistryKey = Registry.LocalMachine
        Dim Result As String = String.Empty

        Try
            Dim rkeys As RegistryKey = mianHkey.OpenSubKey(root)

            Dim rGotKey As RegistryKey = rkeys
            If (rGotKey IsNot Nothing) Then
                Result = CStr(rGotKey.GetValue(valueName))
                rGotKey.Close()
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
            isChecked = dlg.ShowAgainChecked
            result = CType(dlg.DialogResult, MsgBoxResult)
        End Using
        Return result
    End Function
    Public Function ShowMessageWithDetails(ByVal owner As Form, ByVal message As String, ByVal buttons As DialogButtons, ByRef helpRequested As Boolean, ByVal detailText As String) As MsgBoxResult
        Dim result As MsgBoxResult
        Using dlg As New MessageDialog(message, buttons, String.Empty, False, String.Empty, detailText, String.Empty)
            dlg.ShowDialog(owner)
            helpRequested = dlg.HelpRequested
            result = CType(dlg.DialogResult, MsgBoxResult)
        End Using
        Return result
    End Function
    Public Function ShowMessageWithTwoChecks(ByVal owner As Form, ByVal message As String, ByVal buttons As DialogButtons, ByVal checkText As String, ByRef isChecked As Boolean, ByVal detailText As String, ByRef helpRequested As Boolean) As MsgBoxResult
        Dim result As MsgBoxResult
        Using dlg As New MessageDialog(message, buttons, checkText, isChecked, String.Empty, detailText, String.Empty)
            dlg.ShowDialog(owner)
            isChecked = dlg.ShowAgainChecked
            helpRequested = dlg.HelpRequested
            result = CType(dlg.DialogResult, MsgBoxResult)
        End Using
        Return result
    End Function
    Public Function ShowMessageWithText(ByVal owner As Form, ByVal message As String, ByVal buttons As DialogButtons, ByVal checkText As String, ByRef isChecked As Boolean, ByRef detailText As String, ByVal extraText As String) As MsgBoxResult
        Dim result As MsgBoxResult
        Using dlg As New MessageDialog(message, buttons, checkText, isChecked, "", detailText, extraText)
            dlg.ShowDialog(owner)
            isChecked = dlg.ShowAgainChecked
            result = CType(dlg.DialogResult, MsgBoxResult)
        End Using
        Return result
    End Function

    Public Function GenerateRandomString(ByRef rnd As Integer) As String
        Dim rndo = New Random()
        Dim text As Char() = "0123456789".ToCharArray()
        Dim builder As String = ""
        For index As Integer = 0 To rnd - 1
            builder &= text(rndo.Next(text.Length))
        Next
        Return builder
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
