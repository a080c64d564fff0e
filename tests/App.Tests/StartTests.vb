Public Class StartTests

    ' Presses and releases the left mouse button on the ribbon's view of a control, as a user's click does.
    Friend Shared Sub ClickRibbonControl(form As MainForm, id As Integer)
        Dim target As Object = form._cmbRibbon.FindControl(Nothing, id, Nothing, Nothing)
        Dim view As Control = FindView(form, target)
        For Each handler As String In {"OnMouseDown", "OnMouseUp"}
            view.GetType().GetMethod(handler, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(view, {New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0)})
        Next
    End Sub

    ' The control that the ribbon shows for a ribbon control.
    Private Shared Function FindView(parent As Control, target As Object) As Control
        For Each child As Control In parent.Controls
            Dim field As Reflection.FieldInfo = child.GetType().GetField("item", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            If field IsNot Nothing AndAlso field.GetValue(child) Is target Then Return child
            Dim found As Control = FindView(child, target)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ' Runs action while a timer closes the first dialog of type T that opens with the answer; returns that dialog.
    Friend Shared Function CloseDialogDuring(Of T As Form)(action As Action, Optional answer As DialogResult = DialogResult.Cancel) As T
        Dim seen As T = Nothing
        Using timer As New Timer With {.Interval = 200}
            AddHandler timer.Tick, Sub()
                                       For Each open As Form In Application.OpenForms
                                           If TypeOf open Is T Then
                                               seen = CType(open, T)
                                               open.DialogResult = answer
                                               Exit For
                                           End If
                                       Next
                                   End Sub
            timer.Start()
            action()
        End Using
        Return seen
    End Function

    <Fact>
    Public Sub RibbonHoldsTheBuiltCommandsAndAboutOpensTheAboutDialog()
        Using form As New MainForm()
            form.Show()
            Application.DoEvents()
            For Each id As Integer In {31100, 31200, 31400, 32200, 32201, 32202, 32203, 33100, 33101, 33102, 33103, 33104, 33105, 34100, 34200, 34300, 34400, 34500, 34600, 35100}
                Assert.NotNull(form._cmbRibbon.FindControl(Nothing, id, Nothing, Nothing))
            Next

            Assert.NotNull(CloseDialogDuring(Of AboutForm)(Sub() ClickRibbonControl(form, 34600)))
            form.Close()
        End Using
    End Sub

    ' The screen of a window is the one that holds its top left corner: none for a window left of or above every screen.
    <Fact>
    Public Sub AWindowOutsideEveryScreenHasNoScreenIndex()
        Using form As New Form With {.StartPosition = FormStartPosition.Manual}
            form.Bounds = New Rectangle(10, 10, 400, 300)
            Assert.Equal(0, AppUtilities.FindScreenIndex(New AppUtilities.DpiContext(form)))
            For Each corner As Point In {New Point(-900, 10), New Point(10, -700)}
                form.Bounds = New Rectangle(corner, form.Size)
                Assert.Equal(-1, AppUtilities.FindScreenIndex(New AppUtilities.DpiContext(form)))
            Next
        End Using
    End Sub

End Class
