Imports System.Reflection

''' <summary>Both loads stop at the refused licence and list nothing.</summary>
Public Class LoadTests
    ''' <summary>
    ''' Caption of the single message box that a refused licence raises; the assertions compare the
    ''' whole list of captions seen, so a second box or a missing one fails the test.
    ''' </summary>
    Const Prompt = "EventLog EZ-Viewer V1.0  ACTIVATION REQUIRED!"

    <Fact>
    Public Sub LoadingASavedFileStopsAtTheLicence()
        Dim f = ShowForm()
        ' The dialog needs an existing file name to accept; the file is left empty because the
        ' load is expected to stop at the licence before reading it.
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "saved.evt")
        IO.File.WriteAllText(file, "")
        ' Types the file's name into the open dialog and presses its Open button.
        Dim dlg As FileDialog = f.SelectFileDLG
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               ' The dialog's private form field stays empty or hidden until the
                               ' dialog is open, so the tick returns and polls again 50 ms later.
                               Dim form As Form = GetType(FileDialog).GetField("form", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dlg)
                               If form Is Nothing OrElse Not form.Visible Then Exit Sub
                               ' Stopping first makes the fill-and-click run once, even though the
                               ' Open click may keep the message loop busy.
                               t.Stop()
                               CType(GetType(FileDialog).GetField("fileNameComboBox", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dlg), ComboBox).Text = file
                               CType(GetType(FileDialog).GetField("openSaveButton", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dlg), Button).PerformClick()
                           End Sub
        ' Started before the click so it is already polling while PerformClick waits on the open
        ' dialog.
        t.Start()
        Assert.Equal(New String() {Prompt}, AnswerPrompts(Sub() f.FileSelectBTN.PerformClick()))
        Assert.Equal(0, f.EvtList.ListCount)
        f.Close()
    End Sub

    <Fact>
    Public Sub LoadingACurrentLogStopsAtTheLicence()
        Dim f = ShowForm()
        f.CurrentEvtLogCBox.Text = "Application"
        Assert.Equal(New String() {Prompt}, AnswerPrompts(Sub() f.EvtSelectionBTN.PerformClick()))
        Assert.Equal(0, f.EvtList.ListCount)
        f.Close()
    End Sub
End Class
