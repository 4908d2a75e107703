''' <summary>Searches, summary, double-clicks, sorting and closing, behind the licence check, on rows listed as a load lists them.</summary>
Public Class SearchTests
    <Fact>
    Public Sub ChoosingASourceListsItsRowsWithTheirColours()
        Dim f = ShowForm()
        LoadRows(f)
        f.CBox2.SelectedIndex = 0
        ' Each row is cut at its first "~2", which is where the date begins, so only type, code
        ' and source are compared; the three Disk rows keep EvtList order, including the duplicate
        ' of the first row.
        Assert.Equal(New String() {"Error~1001~Disk", "Warn~1002~Disk", "Error~1001~Disk"}, Array.ConvertAll(Rows(f.ResultList), Function(r) r.Substring(0, r.IndexOf("~2"))))
        Assert.Equal("Yellow", f.ResultList.get_ItemBackColor(0).Name)
        Assert.Equal("Red", f.ResultList.get_ItemForeColor(0).Name)
        ' The Warn row keeps its yellow text, so colours are copied per row and not taken from the
        ' first row.
        Assert.Equal("Yellow", f.ResultList.get_ItemForeColor(1).Name)
        f.ListBox.SelectedIndex = 1
        ' Raise calls the protected OnDoubleClick, which is what a real double-click on the
        ' control does; index 1 is "Service".
        Raise(f.ListBox, "OnDoubleClick", EventArgs.Empty)
        Assert.Equal("Service", f.CBox2.Text)
        Assert.Equal(2, f.ResultList.ListCount)
        ' Two Service rows: the 7036 row and the A-Ok row, whose cyan text reports its colour name
        ' as "Aqua".
        Assert.Equal("Aqua", f.ResultList.get_ItemForeColor(1).Name)
        ' A row whose source has spaces around it is still that source's row.
        f.EvtList.AddItem("Info~7040~ Service ~2023/11/16 10:00:00~HOST1 start type changed~2023/11/16 10:00:00")
        ' The source is matched after the spaces around it are ignored, so the row added after
        ' loading makes three.
        Raise(f.ListBox, "OnDoubleClick", EventArgs.Empty)
        Assert.Equal(3, f.ResultList.ListCount)
        ' A double-click with no source selected leaves the rows as they are.
        f.ListBox.SelectedIndex = -1
        ' With no selection nothing is relisted, so the count stays at three.
        Raise(f.ListBox, "OnDoubleClick", EventArgs.Empty)
        Assert.Equal(3, f.ResultList.ListCount)
        f.Close()
    End Sub

    <Fact>
    Public Sub SearchMatchesANumberOnTheCodeAndTextInTheDescription()
        Dim f = ShowForm()
        LoadRows(f)
        f.TabControl1.SelectedIndex = 1
        f.SelTXT.Text = "1001"
        f.Button1.PerformClick()
        ' The number matches the code field of three rows: rows 0, 3 and 4.
        Assert.Equal(3, f.ResultList.ListCount)
        f.SelTXT.Text = "SECTOR"
        f.Button1.PerformClick()
        ' The upper-case text still finds both "bad sector" rows, so the match ignores case; the
        ' caption reports that count.
        Assert.Equal(2, f.ResultList.ListCount)
        Assert.Equal("count = 2", f.ResultList.Caption)
        f.Close()
    End Sub

    <Fact>
    Public Sub SelectingASourceListsItsCodesAndOneDescriptionEach()
        Dim f = ShowForm()
        LoadRows(f)
        f.ListBox.SelectedIndex = 0
        ' Source 0 is Disk, and its codes come from row 0 of ntypes; each code gets one
        ' description, the first one listed for it, so the "again" row adds nothing.
        Assert.Equal(New Object() {1001, 1002}, f.ListBox2.Items.Cast(Of Object).ToArray())
        Assert.Equal(New Object() {"HOST1 bad sector", "HOST1 disk nearly full"}, f.ListBox3.Items.Cast(Of Object).ToArray())
        f.Close()
    End Sub

    <Fact>
    Public Sub DoubleClickingACodeListsThatSourcesRowsWithThatCode()
        Dim f = ShowForm()
        LoadRows(f)
        f.ListBox.SelectedIndex = 1
        ' A double-click with no code selected does nothing.
        Raise(f.ListBox2, "OnDoubleClick", EventArgs.Empty)
        Assert.Equal("", f.SelTXT.Text)
        f.ListBox2.SelectedIndex = 1
        ' Service's codes are 7036 and 1001; index 1 gives 1001, and only EvtList row 3 is both
        ' Service and 1001, because rows 0 and 4 have 1001 under Disk.
        Raise(f.ListBox2, "OnDoubleClick", EventArgs.Empty)
        Assert.Equal("1001", f.SelTXT.Text)
        Assert.Equal(New String() {f.EvtList.get_List(3)}, Rows(f.ResultList))
        f.Close()
    End Sub

    <Fact>
    Public Sub DoubleClickingARowCopiesItIntoTheSearchBox()
        Dim f = ShowForm()
        LoadRows(f)
        f.EvtList.ListIndex = 2
        Raise(ListViewOf(f.EvtList), "OnDoubleClick", EventArgs.Empty)
        Assert.Equal(f.EvtList.get_List(2), f.SelTXT.Text)
        f.CBox2.SelectedIndex = 1
        f.ResultList.ListIndex = 1
        ' Source 1 is Service, so ResultList row 1 is the A-Ok row; the double-click goes to the
        ' inner ListView, which receives the mouse input.
        Raise(ListViewOf(f.ResultList), "OnDoubleClick", EventArgs.Empty)
        Assert.Equal(f.ResultList.get_List(1), f.SelTXT.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub TheSortOrderButtonsResortBothLists()
        Dim f = ShowForm()
        LoadRows(f)
        f.CBox2.SelectedIndex = 0
        ' Newest first: A-Ok (11/15 09:30) leads EvtList and Warn (11/15 08:00) leads the Disk
        ' results, and each row keeps its colours.
        f.DescendRB.PerformClick()
        Assert.StartsWith("A-Ok~1001", f.EvtList.get_List(0))
        Assert.StartsWith("Warn~1002", f.ResultList.get_List(0))
        Assert.Equal("Aqua", f.EvtList.get_ItemForeColor(0).Name)
        f.AscendRB.PerformClick()
        ' Oldest first: the 11/13 row leads both lists.
        Assert.Contains("bad sector again", f.EvtList.get_List(0))
        Assert.Contains("bad sector again", f.ResultList.get_List(0))
        f.Close()
    End Sub

    <Fact>
    Public Sub ClosingStopsTheLoops()
        Dim f = ShowForm()
        LoadRows(f)
        ' The handler cancels the close, so the form stays open, yet choosing a source afterwards
        ' lists nothing; Dispose then removes the form.
        AddHandler f.FormClosing, Sub(s, e) e.Cancel = True
        f.Close()
        f.CBox2.SelectedIndex = 0
        Assert.Equal(0, f.ResultList.ListCount)
        f.Dispose()
    End Sub
End Class
