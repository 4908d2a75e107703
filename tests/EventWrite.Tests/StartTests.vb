''' <summary>The window as the program starts it, and its type filter boxes.</summary>
Public Class StartTests
    <Fact>
    Public Sub OpensWithThreeTabsAndRunsTheLicenceCheckOnceActivated()
        Dim f As EventWrite.Form1 = Nothing
        ' The licence box may open while the window is being shown and activated, so both run
        ' inside the action whose prompts are answered.
        Dim prompts = AnswerPrompts(Sub()
                                        f = ShowForm()
                                        ' What a window manager does when the window gets the focus.
                                        Raise(f, "OnActivated", EventArgs.Empty)
                                    End Sub)
        Assert.Equal(3, f.TabControl1.TabPages.Count)
        Assert.Equal(New String() {"EventLog EZ-Viewer V1.0  ACTIVATION REQUIRED!"}, prompts)
        ' After the refusal the title ends in "Activation Required" and InitTimer is off, so the
        ' check doesn't run again.
        Assert.EndsWith("Activation Required", f.Text)
        Assert.False(f.InitTimer.Enabled)
        f.Close()
    End Sub

    <Fact>
    Public Sub AllAndTheSingleTypesExcludeEachOther()
        Dim f = ShowForm()
        ' OnClick toggles a check box as a user's click does; checking two single types clears
        ' All.
        Raise(f.errCB, "OnClick", EventArgs.Empty)
        Raise(f.warnCB, "OnClick", EventArgs.Empty)
        Assert.True(f.errCB.Checked And f.warnCB.Checked)
        Assert.False(f.allCB.Checked)
        ' Checking All clears all five single types.
        Raise(f.allCB, "OnClick", EventArgs.Empty)
        Assert.True(f.allCB.Checked)
        Assert.False(f.errCB.Checked Or f.warnCB.Checked Or f.infoCB.Checked Or f.aokCB.Checked Or f.afailCB.Checked)
        f.Close()
    End Sub
End Class
