Imports System.ComponentModel
Imports System.Net
Imports System.Reflection
Imports System.Security.Cryptography

' The update server's answer as MainForm.OnVersionCheckCompleted judges it: MainForm's UpdateWebClient raises its
' DownloadStringCompleted with the answer, as it does when the download ends, and the dialog shown (or none) is caught.
Public Class UpdateCheckTests

    Private Const Nonce As String = "k3j9x0q2m5b7v1c8z4n6"

    ' What the server answers: its echo of the nonce (the first 10 hex digits, upper case, of the MD5 of nonce & ".hash")
    ' after 8 characters, and the version.
    Private Shared Function Answer(echoOf As String, version As String) As String
        Using md5 As MD5 = MD5.Create()
            Dim hash As String = BitConverter.ToString(md5.ComputeHash(Text.Encoding.UTF8.GetBytes(echoOf & ".hash"))).Replace("-", "")
            Return "MD5HASH=" & hash.Substring(0, 10) & vbLf & "VERSION=" & version
        End Using
    End Function

    Private Shared Function VersionAt(Optional majorStep As Integer = 0, Optional revisionStep As Integer = 0) As String
        Dim current As Version = GetType(MainForm).Assembly.GetName().Version
        Return String.Join(".", current.Major + majorStep, current.Minor, current.Build, current.Revision + revisionStep)
    End Function

    ' Completes the check on a shown MainForm with a check that asked with Nonce; returns the MessageDialog it showed, if any.
    Private Shared Function Check(silent As Boolean, result As String, Optional failure As Exception = Nothing) As MessageDialog
        Using form As New MainForm()
            form.UpdateTimer.Enabled = False
            form.Show()
            Application.DoEvents()
            Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
            GetType(MainForm).GetField("_updateNonce", flags).SetValue(form, Nonce)
            GetType(MainForm).GetField("_isSilent", flags).SetValue(form, silent)
            Dim args As Object = GetType(DownloadStringCompletedEventArgs).GetConstructors(flags)(0).Invoke({result, failure, False, Nothing})
            Dim dialog As MessageDialog = StartTests.CloseDialogDuring(Of MessageDialog)(Sub() GetType(WebClient).GetMethod("OnDownloadStringCompleted", flags).Invoke(form.UpdateWebClient, {args}))
            form.Close()
            Return dialog
        End Using
    End Function

    Private Shared Function MessageOf(dialog As MessageDialog) As String
        Return CStr(GetType(MessageDialog).GetField("messageText", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(dialog))
    End Function

    Private Shared Function Buttons(dialog As MessageDialog) As AppUtilities.DialogButtons
        Return CType(GetType(MessageDialog).GetField("shownButtons", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(dialog), AppUtilities.DialogButtons)
    End Function

    <Fact>
    Public Sub NewerVersionWithTheRightEchoAsksToInstall()
        Dim dialog As MessageDialog = Check(False, Answer(Nonce, VersionAt(revisionStep:=1)))
        Assert.NotNull(dialog)
        Assert.Equal(AppUtilities.DialogButtons.Question Or AppUtilities.DialogButtons.YesNo, Buttons(dialog))
        Assert.EndsWith(StringCodec.Format("Do you want to install update now?"), MessageOf(dialog))
    End Sub

    <Fact>
    Public Sub AWrongEchoIsRefusedAndNoUpdateIsOffered()
        Dim dialog As MessageDialog = Check(False, Answer("another nonce", VersionAt(majorStep:=1)))
        Assert.Equal(AppUtilities.DialogButtons.Critical, Buttons(dialog))
        Assert.Equal(StringCodec.Format("Update is not available right now"), MessageOf(dialog))
    End Sub

    <Theory>
    <InlineData(0)>
    <InlineData(-1)>
    Public Sub TheSameOrAnOlderVersionIsUpToDate(majorStep As Integer)
        Dim dialog As MessageDialog = Check(False, Answer(Nonce, VersionAt(majorStep:=majorStep)))
        Assert.Equal(AppUtilities.DialogButtons.Information, Buttons(dialog))
        Assert.Equal(StringCodec.Format("You have the latest version"), MessageOf(dialog))
    End Sub

    <Fact>
    Public Sub TheSilentCheckSaysNothingWhenUpToDate()
        Assert.Null(Check(True, Answer(Nonce, VersionAt())))
    End Sub

    <Fact>
    Public Sub AnAnswerOfOneLineIsRefused()
        Dim dialog As MessageDialog = Check(False, "VERSION=" & VersionAt(majorStep:=1))
        Assert.Equal(AppUtilities.DialogButtons.Critical, Buttons(dialog))
        Assert.Equal(StringCodec.Format("Update is not available right now"), MessageOf(dialog))
    End Sub

    <Fact>
    Public Sub NoServerShowsTheErrorOnlyWhenAsked()
        Dim failure As New WebException("Error: ConnectFailure (Connection refused)")
        Dim dialog As MessageDialog = Check(False, Nothing, failure)
        Assert.Equal(AppUtilities.DialogButtons.Critical, Buttons(dialog))
        Assert.Equal(failure.Message, MessageOf(dialog))
        Assert.Null(Check(True, Nothing, failure))
    End Sub

End Class
