' Loads event logs, either from saved files or from a named live log, into a colored list. It then
' indexes the distinct event codes that each source uses, so a user can browse by source and code
' and search the records. Each record is one line of "~"-separated fields read from a converted
' text file: field 0 is the type, 1 the code, 2 the source and 4 the description. Both load
' buttons reset the shared state, call loadevtfile, and then build stypes, ntypes, nchks and
' ntext, which the source box, the code box and buildnamelist all index by the same source
' position. A license check gates loading, and Terminate_Flag, set by a failed check or by closing
' the form, ends the long loops at their next pass.
Imports System.Threading

Public Class Form1
    ''' <summary>
    ''' Set True by a failed license check or by FormClosing. loadevtfile and buildnamelist test it
    ''' on every pass, and the load buttons test it after loading to stop before the summary.
    ''' </summary>
    Private Terminate_Flag As Boolean = False
    Private counter As Integer = 0
    Private filename As String = ""
    ''' <summary>
    ''' Becomes True on the first Activated event, so InitTimer runs its license check only once the
    ''' form is showing.
    ''' </summary>
    Private StartApplication As Boolean = False

    ''' <summary>
    ''' Distinct source names in first-seen order, compared without regard to case. ListBox and
    ''' CBox2 are filled in this same order, so a ListBox index is also a row of ntypes.
    ''' </summary>
    Public stypes As ArrayList
    ''' <summary>
    ''' ntypes(source, slot) holds the distinct event codes seen for a source, packed from slot 0.
    ''' New columns fill with 0, so 0 marks the first unused slot and ends every scan of a row.
    ''' </summary>
    Public ntypes(,) As Integer
    ''' <summary>
    ''' Parallels ntypes and is set to 1 wherever a code is stored.
    ''' </summary>
    Public nchks(,) As Integer
    ''' <summary>
    ''' ntext(slot * stypes.Count + source) holds the first description seen for that code. For
    ''' example, with 5 sources, source 3, slot 7 uses index 38. It grows with ntypes.
    ''' </summary>
    Public ntext() As String
    Public Srvinx As Integer = -1
    ''' <summary>
    ''' When True, double-clicks on ListBox2 are ignored.
    ''' </summary>
    Public textedit As Boolean = False
    'colors for listboxs
    Private Const colorBLACK As Long = &H0&
    Private Const colorRED As Long = &HFF&
    Private Const colorGREEN As Long = &HFF00&
    Private Const colorYELLOW As Long = &HFFFF&
    Private Const colorBLUE As Long = &HFF0000
    Private Const colorMAGENTA As Long = &HFF00FF
    Private Const colorCYAN As Long = &HFFFF00
    Private Const colorWHITE As Long = &HFFFFFF
    Private Const colorGREY As Long = &HD3D3D3

    ''' <summary>
    ''' These values are what the lists receive as item colors. buildnamelist and Button1_Click map
    ''' colors read back from EvtList onto these same constants.
    ''' </summary>
    Public cBLK As UInteger = &H0&
    Public cRED As UInteger = &HFF&
    Public cGRN As UInteger = &HFF00&
    Public cYEL As UInteger = &HFFFF&
    Public cBLU As UInteger = &HFF0000
    Public cMAG As UInteger = &HFF00FF
    Public cCYN As UInteger = &HFFFF00
    Public cWHT As UInteger = &HFFFFFF
    Public cGRY As UInteger = &HD3D3D3


    ''' <summary>
    ''' Returns -1 when the license check fails and 0 when it passes, and reports the trial state in
    ''' the form title. Both callers pass False, so the End branch does not run from them.
    ''' </summary>
    Private Function LimitedUsage(ByVal terminate As Boolean) As Integer
        Dim ED As Integer
        Dim ErrMsg As String
        With New Licensor.Licensor
            .ServiceMode = True
            ED = .ValidateKey("EAS")
            ErrMsg = Trim(.ErrorMsg)
            ' A result of -6 means activation is needed. The user may launch the activation wizard
            ' from currentappldir, but the call still fails, so loading stops either way.
            If ED = -6 Then 'license error
                Me.Text = "EventLog EZ-Viewer V1.0  > Activation Required"
                If MsgBox("Please activate EventLog EZ-Viewer V1.0  by running EventLog EZ-Viewer V1.0  Web Activation in the program group" & vbNewLine & _
                    "Do you want to run it now?", MsgBoxStyle.YesNo, "EventLog EZ-Viewer V1.0  ACTIVATION REQUIRED!") = MsgBoxResult.Yes Then
                    Try
                        Shell(currentappldir & "\ActivationWizard.exe EAS", AppWinStyle.NormalFocus)
                    Catch ex As Exception
                        MsgBox("Please activate EventLog EZ-Viewer V1.0  by running EventLog EZ-Viewer V1.0  Web Activation in the program group", MsgBoxStyle.OkOnly, "EventLog EZ-Viewer V1.0  ACTIVATION REQUIRED!")
                    End Try
                End If
                Return -1
            ElseIf ED < 1 Then
                Me.Text = "EventLog EZ-Viewer V1.0  > Trial Days Left= 0"
                MsgBox(ErrMsg, MsgBoxStyle.Exclamation, "EventLog EZ-Viewer V1.0  Activation Expired")
                ' End stops the whole process at once, without FormClosing.
                If terminate = True Then
                    End
                End If
                Return -1
            Else
                ' Any result of 1 or more passes. The days are shown only below 999, so a result
                ' of 30 shows "Trial Days Left= 30" while 999 leaves the title as it was.
                If ED < 999 Then
                    Me.Text = "EventLog EZ-Viewer V1.0  > Trial Days Left= " & ED
                End If
                Return 0
            End If
        End With
    End Function

    ''' <summary>
    ''' Converts one log to a temp text file, then appends each record that passes the type
    ''' checkboxes to EvtList with colors by type. Every source seen goes into stypes, even when its
    ''' record is filtered out. The caller must set stypes to a new list and turn EvtList.Sorted off
    ''' first, because the coloring assumes the new item is the last one.
    ''' </summary>
    Private Sub loadevtfile(ByVal evtFileType As Integer, ByVal evtfilnam As String)
        'EvtFileType=1 file - EvtFileType=0 current Evt Log
        Dim no_itm As Integer
        Dim retval As Integer
        Dim Ctmp1 As Long
        Dim LFSplit1 As String
        Dim LFSplit() As String
        Dim itm_cnt As Integer
        Dim ctmptyp As Integer
        Dim addit As Boolean

        Dim iow As Integer
        Dim srinx As Integer

        Dim eBck As UInteger
        Dim eFor As UInteger

        srinx = 0
        'now read event log file if there is one


        If LimitedUsage(False) < 0 Then
            Me.Cursor = Cursors.Default
            Terminate_Flag = True
            Return
        End If
        Terminate_Flag = False
        itm_cnt = 0

        ResultList.Caption = "Preparing to Load: " & evtfilnam & " ...please wait"
        System.Windows.Forms.Application.DoEvents()

        Ctmp1 = 0
        Dim tmpevt As String = currentappldir & "\Temp.evt.txt"
        Dim evtfilnamln As Integer = evtfilnam.Length
        Dim FileInfoB As IO.FileInfo
        'Now Convert Event Log to a multi field text file
        retval = EvtLogCvt(evtFileType, evtfilnamln, evtfilnam, tmpevt.Length, tmpevt)
        If retval <> 0 Then
            MsgBox("Error Reading Event Log File " & evtfilnam, MsgBoxStyle.Exclamation, "ERROR")
            Exit Sub ' no event file present then exit and dont process
        End If
        FileInfoB = New IO.FileInfo(tmpevt)
        If FileInfoB.Exists() = False Then
            MsgBox("Could NOT find file: " & tmpevt, MsgBoxStyle.Exclamation, "ERROR")
            Exit Sub ' no event file present then exit and dont process
        End If
        ' File number 1 is fixed, so only one conversion file can be open at a time, and it is
        ' closed after the loop.
        FileOpen(1, tmpevt, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)

        no_itm = 0
        itm_cnt = 0
        addit = False


        eBck = cBLK
        eFor = cWHT
        srinx = 0

        Do While Not EOF(1)
            addit = False
            ' DoEvents in this loop lets FormClosing run during a long load, and its flag ends the
            ' loop here.
            If Terminate_Flag = True Then Exit Do
            LFSplit1 = LineInput(1)
            no_itm = no_itm + 1
            'now split line into parts
            LFSplit = Split(LFSplit1, "~")
            'first do a minimum test to ensure values is valid maybe more than 6 parts, not less than 6
            If LFSplit.Length >= 6 Then
                'first look for event type
                Select Case LFSplit(0)
                    ' The numeric type becomes a label, a filter code and a color pair: Error is
                    ' red on yellow, Warn yellow on black, Info white on black, A-Ok cyan on
                    ' black, A-Fail grey on red. Unknown types get "???", code 0 and white on
                    ' green, so they are added only when All is checked.
                    Case "1"
                        LFSplit(0) = "Error"
                        ctmptyp = 1

                        eBck = cYEL
                        eFor = cRED
                    Case "2"
                        LFSplit(0) = "Warn"
                        ctmptyp = 2
                        eBck = cBLK
                        eFor = cYEL
                    Case "4"
                        LFSplit(0) = "Info"
                        ctmptyp = 4
                        eBck = cBLK
                        eFor = cWHT
                    Case "8"
                        LFSplit(0) = "A-Ok"
                        ctmptyp = 8
                        eBck = cBLK
                        eFor = cCYN
                    Case "16"
                        LFSplit(0) = "A-Fail"
                        ctmptyp = 16
                        eBck = cRED
                        eFor = cGRY
                    Case Else
                        LFSplit(0) = "???"
                        ctmptyp = 0

                        eBck = cGRN
                        eFor = cWHT
                End Select
                'now check for new source type
                If stypes Is Nothing Then
                    Me.stypes.Add(Trim(LFSplit(2)))
                Else
                    ' A linear, case-insensitive search of stypes. When it runs off the end, srinx
                    ' equals Count and the trimmed source is appended.
                    srinx = 0
                    Do Until srinx >= stypes.Count
                        If StrComp(CType(stypes.Item(srinx), String), Trim(LFSplit(2)), CompareMethod.Text) = 0 Then
                            Exit Do
                        End If
                        srinx = srinx + 1
                    Loop
                    If srinx >= stypes.Count Then
                        stypes.Add(Trim(LFSplit(2)))
                    End If
                End If
                ' All wins over the single boxes. Otherwise a record is kept only when the box for
                ' its own type is checked.
                If allCB.Checked Then ' load every record
                    addit = True
                ElseIf errCB.Checked And ctmptyp = 1 Then 'error flag set
                    addit = True
                ElseIf warnCB.Checked And ctmptyp = 2 Then 'warning flag set
                    addit = True
                ElseIf infoCB.Checked And ctmptyp = 4 Then 'info flag set
                    addit = True
                ElseIf aokCB.Checked And ctmptyp = 8 Then 'Audit ok flag set
                    addit = True
                ElseIf afailCB.Checked And ctmptyp = 16 Then 'Audit fail flag set
                    addit = True
                End If
                If addit = True Then
                    itm_cnt = itm_cnt + 1
                    'now if in the catagory, then reconstruct and add the item
                    LFSplit(3) = Trim(LFSplit(3))
                    ' The text before the first space is dropped from field 3, so "x y" becomes
                    ' "y". Text with no space is kept whole.
                    Dim j As Integer = InStr(LFSplit(3), " ")
                    If j > 0 Then
                        LFSplit(3) = Trim(Mid$(LFSplit(3), j))
                    End If
                    ' The label is 24 characters long, so k + 24 is the first position after it.
                    ' For "Message Source Computer: PC1", k is 1, Mid starts at 25 and the trimmed
                    ' result is "PC1".
                    Dim k As Integer = InStr(LFSplit(4), "Message Source Computer:")
                    If k > 0 Then
                        k = k + 24
                        LFSplit(4) = Trim(Mid(LFSplit(4), k))
                    End If
                    ' Only fields 0 to 5 are rejoined, so any fields past 5 are dropped from the
                    ' listed item.
                    LFSplit1 = LFSplit(0) & "~" & LFSplit(1) & "~" & LFSplit(2) & "~" & LFSplit(3) & "~" & LFSplit(4) & "~" & LFSplit(5)
                    'now add the item to listbox
                    EvtList.AddItem(LFSplit1)
                    'now to add color highlights to listbox items and set corresponding back ground color
                    iow = EvtList.ListCount - 1
                    ' iow is the new item only because Sorted is off during loading. A sorted list
                    ' could place the item elsewhere and color the wrong row.
                    EvtList.set_ItemBackColor(iow, eBck)
                    EvtList.set_ItemForeColor(iow, eFor)
                End If
                ' Progress shows whenever ListCount is a multiple of 100. While no record has been
                ' added, ListCount stays 0, so the caption refreshes on every line.
                If EvtList.ListCount Mod 100 = 0 Then
                    EvtList.Caption = evtfilnam & "  (Items Read=" & CStr(no_itm) & " - Items Added=" & CStr(itm_cnt) & " - Items Listed=" & CStr(EvtList.ListCount) & ")"
                    System.Windows.Forms.Application.DoEvents()
                End If
            End If
        Loop
        FileClose(1)

        EvtList.Caption = evtfilnam & "  (Items=" & CStr(EvtList.ListCount) & ")"
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Loads one or more saved log files into an empty view, then builds the per-source code index
    ''' for the ListBox, ListBox2 and ListBox3 browser.
    ''' </summary>
    Private Sub FileSelectBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileSelectBTN.Click
        Dim i As Integer
        SelectFileDLG.Reset()
        SelectFileDLG.Multiselect = True
        SelectFileDLG.Title = "Select a saved event log file"
        SelectFileDLG.FileName = ""
        SelectFileDLG.Filter = "Evt files (*.evt)|*.evt|Evtx files (*.evtx)|*.evtx|Log files (*.log)|*.log|All files (*.*)|*.*"
        SelectFileDLG.RestoreDirectory = True
        Dim result As DialogResult = SelectFileDLG.ShowDialog()
        If result <> Windows.Forms.DialogResult.OK Then Exit Sub
        If SelectFileDLG.FileNames.Length <= 0 Then Exit Sub
        ' Every list and the index arrays are reset, so each load starts from nothing rather than
        ' merging with the last one.
        EvtList.Clear()
        CBox2.Items.Clear()
        ResultList.Clear()
        SelTXT.Text = ""
        CBox2.Text = ""
        ListBox.Items.Clear()
        ListBox2.Items.Clear()
        ListBox3.Items.Clear()
        CntLBL2.Text = "CNT="
        Dim ii As Integer = 0

        ntypes = Nothing
        nchks = Nothing
        ntext = Nothing
        ' ReDim gives indexes 0 to 10000, but the loop blanks only 0 to 9999, and the summary below
        ' resizes it with ntypes. A slot left Nothing shows in ListBox_SelectedIndexChanged as
        ' empty text.
        ReDim ntext(10000)
        For ii = 0 To 9999
            ntext(ii) = ""
        Next

        Srvinx = -1
        counter = 0
        stypes = New ArrayList
        Me.Cursor = Cursors.WaitCursor
        ' Sorting stays off while loading, because loadevtfile colors the last item by index. It
        ' is turned on again after the index is built.
        EvtList.Sorted = False
        ' Files load from the last selected name to the first, each appended to EvtList. A file
        ' that throws is skipped without a message.
        i = SelectFileDLG.FileNames.Length
        Do
            i = i - 1
            Try
                loadevtfile(1, SelectFileDLG.FileNames(i))
            Catch ex As Exception
                'skip bad file
            End Try
            ' A failed license check stops the whole batch and skips the summary.
            If Terminate_Flag = True Then Exit Sub
        Loop Until i = 0
        EvtList.Caption = "Gathering Source Name and Code Information ...please wait"
        System.Windows.Forms.Application.DoEvents()

        'now set up string array of sources to listbox
        ii = 0
        ' Sources are added in stypes order, so ListBox index n names stypes row n, which the code
        ' browser relies on.
        Do Until ii >= stypes.Count
            CBox2.Items.Add(stypes.Item(ii))
            ListBox.Items.Add(stypes.Item(ii))
            ii = ii + 1
        Loop
        CntLBL2.Text = "CNT=" & CBox2.Items.Count

        Dim itmlst As String
        Dim lstitem() As String
        Dim c As Integer
        Dim ii1 As Integer
        Dim ii2 As Integer
        Dim ii3 As Integer
        Dim ij As Integer
        Dim ser_actual As Integer
        Dim txt_inx As Integer

        ' Each listed record adds its code to its source's row of ntypes unless that code is
        ' already there.
        For c = 0 To EvtList.ListCount - 1
            itmlst = EvtList.get_List(c)
            lstitem = Split(itmlst, "~")

            ' ii1 is always found, because loadevtfile adds every record's source to stypes before
            ' filtering.
            ii1 = Array.FindIndex(stypes.ToArray(), Function(s) StrComp(s, Trim(lstitem(2)), CompareMethod.Text) = 0)
            ii2 = 0
            ser_actual = CType(lstitem(1), Integer)
            Try
                ' ii3 is the current number of slots per source. While ntypes is still Nothing,
                ' GetUpperBound throws and ii3 becomes 0.
                ii3 = ntypes.GetUpperBound(1) + 1
            Catch ex As Exception
                ii3 = 0
            End Try
            ij = 0
            Try
                ' The scan stops at an empty slot (ij = 0), at a matching code, or at the end of
                ' the row. An access to a Nothing array throws and leaves ii2 at 0 with ii3 at 0.
                Do
                    ij = ntypes(ii1, ii2)
                    If ij = 0 Then Exit Do
                    If ser_actual = ij Then Exit Do
                    ii2 = ii2 + 1
                Loop Until ii2 >= ii3
            Catch ex As Exception
                ii3 = 0
            End Try

            ' There are three outcomes: an empty slot inside the row is filled; a full row, or no
            ' array yet, grows by one column at ii2; a matching code changes nothing. Example with
            ' 2 sources: the first record sets up the 2 x 1 array and stores its code at (0,0). A
            ' new code for source 1 then fills (1,0). A second code for source 0 finds (0,0)
            ' taken, reaches ii2 = 1 = ii3, and grows the array to 2 x 2.
            If ij = 0 And ii3 > 0 Then
                ntypes(ii1, ii2) = CType(lstitem(1), Integer)
                nchks(ii1, ii2) = 1
                txt_inx = (ii2 * stypes.Count) + ii1
                ntext(txt_inx) = lstitem(4)
            ElseIf ii2 >= ii3 Then
                ' ReDim Preserve can only change the last dimension, which holds because
                ' stypes.Count does not change after loading. The slot-major layout keeps every
                ' earlier index of ntext valid when a column is added. With 5 sources and 2
                ' columns, ntext has 10 entries, numbered 0 to 9.
                ReDim Preserve ntypes(stypes.Count - 1, ii2), nchks(stypes.Count - 1, ii2), ntext(stypes.Count * (ii2 + 1) - 1)
                ntypes(ii1, ii2) = CType(lstitem(1), Integer)
                nchks(ii1, ii2) = 1
                txt_inx = (ii2 * stypes.Count) + ii1
                ntext(txt_inx) = lstitem(4)
            End If
        Next
        EvtList.Caption = "Event Log Items= " & EvtList.ListCount & "   ...Now Sorting" : Application.DoEvents()
        ' Sorting starts only after the index is built. The order string follows the Ascend or
        ' Descend radio button.
        EvtList.Sorted = True
        If AscendRB.Checked = True Then
            EvtList.SortOrder = "5a"
        Else
            EvtList.SortOrder = "5d"
        End If
        Me.Cursor = Cursors.Default
        EvtList.Caption = "Event Log Items= " & EvtList.ListCount
        Application.DoEvents()
        MsgBox("DONE Loading Saved EventLog File(s)", MsgBoxStyle.Information, "Finished")
    End Sub

    ''' <summary>
    ''' Repeats the saved-file load for the single log named in CurrentEvtLogCBox, passing type 0 so
    ''' that EvtLogCvt reads a live log. After that it builds the same source list and code index.
    ''' </summary>
    Private Sub EvtSelectionBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EvtSelectionBTN.Click
        CurrentEvtLogCBox.Text = Trim(CurrentEvtLogCBox.Text)
        If CurrentEvtLogCBox.Text.Length <= 0 Then Exit Sub
        EvtList.Clear()
        CBox2.Items.Clear()
        ResultList.Clear()
        SelTXT.Text = ""
        CBox2.Text = ""
        ListBox.Items.Clear()
        ListBox2.Items.Clear()
        ListBox3.Items.Clear()
        CntLBL2.Text = "CNT="
        Dim ii As Integer = 0

        ntypes = Nothing
        nchks = Nothing
        ntext = Nothing
        ReDim ntext(10000)
        For ii = 0 To 9999
            ntext(ii) = ""
        Next

        Srvinx = -1
        counter = 0
        stypes = New ArrayList
        Me.Cursor = Cursors.WaitCursor
        EvtList.Sorted = False
        Try
            loadevtfile(0, CurrentEvtLogCBox.Text)
        Catch ex As Exception
            'skip bad file
        End Try
        ' The check comes before the summary, so a failed license check leaves the lists empty.
        If Terminate_Flag = True Then Exit Sub
        EvtList.Caption = "Gathering Source Name and Code Information ...please wait"
        System.Windows.Forms.Application.DoEvents()

        'now set up string array of sources to listbox
        ii = 0
        Do Until ii >= stypes.Count
            CBox2.Items.Add(stypes.Item(ii))
            ListBox.Items.Add(stypes.Item(ii))
            ii = ii + 1
        Loop
        CntLBL2.Text = "CNT=" & CBox2.Items.Count

        Dim itmlst As String
        Dim lstitem() As String
        Dim c As Integer
        Dim ii1 As Integer
        Dim ii2 As Integer
        Dim ii3 As Integer
        Dim ij As Integer
        Dim ser_actual As Integer
        Dim txt_inx As Integer

        For c = 0 To EvtList.ListCount - 1
            itmlst = EvtList.get_List(c)
            lstitem = Split(itmlst, "~")

            ii1 = Array.FindIndex(stypes.ToArray(), Function(s) StrComp(s, Trim(lstitem(2)), CompareMethod.Text) = 0)
            ii2 = 0
            ser_actual = CType(lstitem(1), Integer)
            Try
                ii3 = ntypes.GetUpperBound(1) + 1
            Catch ex As Exception
                ii3 = 0
            End Try
            ij = 0
            Try
                Do
                    ij = ntypes(ii1, ii2)
                    If ij = 0 Then Exit Do 'if value is zero then exit
                    If ser_actual = ij Then Exit Do
                    ii2 = ii2 + 1
                Loop Until ii2 >= ii3
            Catch ex As Exception
                ii3 = 0
            End Try
            If ij = 0 And ii3 > 0 Then
                ntypes(ii1, ii2) = CType(lstitem(1), Integer)
                nchks(ii1, ii2) = 1
                txt_inx = (ii2 * stypes.Count) + ii1
                ntext(txt_inx) = lstitem(4)
            ElseIf ii2 >= ii3 Then
                ReDim Preserve ntypes(stypes.Count - 1, ii2), nchks(stypes.Count - 1, ii2), ntext(stypes.Count * (ii2 + 1) - 1)
                ntypes(ii1, ii2) = CType(lstitem(1), Integer)
                nchks(ii1, ii2) = 1
                txt_inx = (ii2 * stypes.Count) + ii1
                ntext(txt_inx) = lstitem(4)
            End If
        Next
        EvtList.Caption = "Event Log Items= " & EvtList.ListCount & "   ...Now Sorting" : Application.DoEvents()
        EvtList.Sorted = True
        If AscendRB.Checked = True Then
            EvtList.SortOrder = "5a"
        Else
            EvtList.SortOrder = "5d"
        End If
        Me.Cursor = Cursors.Default
        EvtList.Caption = "Event Log Items= " & EvtList.ListCount
        Application.DoEvents()
        MsgBox("DONE Loading Current EventLog File(s)", MsgBoxStyle.Information, "Finished")
    End Sub


    ''' <summary>
    ''' Fills ResultList with each EvtList record whose source matches fn and whose code matches
    ''' ctyp, and copies each row's colors. The match is case-insensitive and uses the trimmed
    ''' source field.
    ''' </summary>
    Private Sub buildnamelist(ByVal fn As String, ByVal ctyp As String, ByVal load_cbox As Boolean)
        Dim itmlst As String
        Dim lstitem() As String
        Dim c As Integer
        Dim ctype2 As String
        Dim myColor As Color

        ResultList.Clear()
        ResultList.Caption = "Searching for requested items ...please wait" : Application.DoEvents()
        Me.Cursor = Cursors.WaitCursor
        ResultList.Sorted = False
        c = 0
        Do Until c >= EvtList.ListCount
            If Terminate_Flag = True Then Exit Sub
            itmlst = EvtList.get_List(c)
            lstitem = Split(itmlst, "~")
            ' An empty ctyp compares each record's code with itself, so every code of the source
            ' matches.
            If ctyp.Length = 0 Then
                ctype2 = Trim(lstitem(1))
            Else
                ctype2 = ctyp
            End If
            If StrComp(Trim(lstitem(2)), fn, CompareMethod.Text) = 0 And StrComp(lstitem(1), ctype2, CompareMethod.Text) = 0 Then
                ResultList.AddItem(itmlst)
                myColor = EvtList.get_ItemBackColor(c)
                ' Colors are mapped back through Color.Name, so only colors whose name is one of
                ' these known color names keep their exact value.
                If StrComp(myColor.Name, "Aqua", CompareMethod.Text) = 0 Then
                    ResultList.set_ItemBackColor(ResultList.ListCount - 1, cCYN)
                ElseIf StrComp(myColor.Name, "Lime", CompareMethod.Text) = 0 Then
                    ResultList.set_ItemBackColor(ResultList.ListCount - 1, cGRN)
                ElseIf StrComp(myColor.Name, "Yellow", CompareMethod.Text) = 0 Then
                    ResultList.set_ItemBackColor(ResultList.ListCount - 1, cYEL)
                ElseIf StrComp(myColor.Name, "LightGray", CompareMethod.Text) = 0 Then
                    ResultList.set_ItemBackColor(ResultList.ListCount - 1, cGRY)
                ElseIf StrComp(myColor.Name, "Red", CompareMethod.Text) = 0 Then
                    ResultList.set_ItemBackColor(ResultList.ListCount - 1, cRED)
                ElseIf StrComp(myColor.Name, "Black", CompareMethod.Text) = 0 Then
                    ResultList.set_ItemBackColor(ResultList.ListCount - 1, cBLK)
                ElseIf StrComp(myColor.Name, "White", CompareMethod.Text) = 0 Then
                    ResultList.set_ItemBackColor(ResultList.ListCount - 1, cWHT)
                Else
                    ' An unmatched background becomes white.
                    ResultList.set_ItemBackColor(ResultList.ListCount - 1, cWHT)
                End If
                myColor = EvtList.get_ItemForeColor(c)
                If StrComp(myColor.Name, "Aqua", CompareMethod.Text) = 0 Then
                    ResultList.set_ItemForeColor(ResultList.ListCount - 1, cCYN)
                ElseIf StrComp(myColor.Name, "Lime", CompareMethod.Text) = 0 Then
                    ResultList.set_ItemForeColor(ResultList.ListCount - 1, cGRN)
                ElseIf StrComp(myColor.Name, "Yellow", CompareMethod.Text) = 0 Then
                    ResultList.set_ItemForeColor(ResultList.ListCount - 1, cYEL)
                ElseIf StrComp(myColor.Name, "LightGray", CompareMethod.Text) = 0 Then
                    ResultList.set_ItemForeColor(ResultList.ListCount - 1, cGRY)
                ElseIf StrComp(myColor.Name, "Red", CompareMethod.Text) = 0 Then
                    ResultList.set_ItemForeColor(ResultList.ListCount - 1, cRED)
                ElseIf StrComp(myColor.Name, "Black", CompareMethod.Text) = 0 Then
                    ResultList.set_ItemForeColor(ResultList.ListCount - 1, cBLK)
                ElseIf StrComp(myColor.Name, "White", CompareMethod.Text) = 0 Then
                    ResultList.set_ItemForeColor(ResultList.ListCount - 1, cWHT)
                Else
                    ' An unmatched foreground becomes black.
                    ResultList.set_ItemForeColor(ResultList.ListCount - 1, cBLK)
                End If
            End If
            c = c + 1
        Loop
        ResultList.Caption = "Event Log Items= " & ResultList.ListCount & "   ...Now Sorting" : Application.DoEvents()
        Me.Cursor = Cursors.Default
        ResultList.Caption = "Event Log Items= " & ResultList.ListCount

    End Sub
    ''' <summary>
    ''' Text before the first comma is taken as a source name. Numeric text is ignored, so picking
    ''' an entry lists every record of that source, whatever its code.
    ''' </summary>
    Private Sub CBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBox2.SelectedIndexChanged
        Dim lstitem() As String = Split(CBox2.Text, ",")
        Dim lstitem2 As String = Trim(lstitem(0))
        If IsNumeric(lstitem2) = True Then
        Else
            Try
                buildnamelist(lstitem(0), "", False)
            Catch ex As Exception
                'skip bad dates
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Shows every record of the double-clicked source, as CBox2 does, and also copies the name
    ''' into CBox2.
    ''' </summary>
    Private Sub ListBox_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox.DoubleClick
        If ListBox.SelectedIndex < 0 Then Exit Sub
        Dim lstitem() As String = Split(ListBox.Items(ListBox.SelectedIndex), ",")
        Dim lstitem2 As String = Trim(lstitem(0))
        If IsNumeric(lstitem2) = True Then
        Else
            CBox2.Text = ListBox.Items(ListBox.SelectedIndex)
            SelTXT.Text = ""
            Try
                buildnamelist(lstitem(0), "", False)
            Catch ex As Exception
                'skip bad dates
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Fills ListBox2 with the selected source's codes and ListBox3 with the first description
    ''' stored for each code, in matching order.
    ''' </summary>
    Private Sub ListBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox.SelectedIndexChanged
        Dim ctyp As Integer = 0
        Dim crec As Integer = 0
        Dim mSel As Integer
        Dim cmax As Integer
        Dim i As Integer
        Dim chk As Boolean

        ListBox2.Items.Clear()
        ListBox3.Items.Clear()
        i = 0
        crec = 0
        chk = False
        Try
            mSel = ListBox.SelectedIndex
            Srvinx = mSel
            cmax = 0
            Try
                ' cmax is 0 before any index exists, and the loop then adds nothing.
                cmax = ntypes.GetUpperBound(1) + 1
            Catch ex As Exception
                cmax = 0
            End Try
            ' With no selection mSel is -1, so the first array access throws, the catch swallows
            ' it, and both lists stay empty.
            Do Until i >= cmax
                ctyp = ntypes(mSel, i) 'field typing
                ' The first 0 ends the row, because ntypes fills each row from slot 0 and leaves
                ' no gaps.
                If ctyp = 0 Then Exit Sub 'if value is zero then exit
                crec = nchks(mSel, i) 'field indicator record checked
                If crec > 0 Then
                    chk = True
                Else
                    chk = False
                End If
                ListBox2.Items.Add(ctyp)
                ' This matches the slot * stypes.Count + source layout used when ntext was filled.
                Dim myinx As Integer = (i * stypes.Count) + mSel

                If ntext(myinx) Is Nothing Then
                    ListBox3.Items.Add("")
                ElseIf ntext(myinx).Length = 0 Then
                    ListBox3.Items.Add("")
                Else
                    ListBox3.Items.Add(ntext(myinx))
                End If
                i = i + 1
            Loop
        Catch ex As Exception
            'skip  error
        End Try
    End Sub
    ''' <summary>
    ''' Lists the records that have both the selected source and the double-clicked code, and places
    ''' the code in SelTXT, where the search button can use it.
    ''' </summary>
    Private Sub ListBox2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox2.DoubleClick
        If textedit = True Or ListBox2.SelectedIndex < 0 Then Exit Sub
        CBox2.Text = ListBox.Items(ListBox.SelectedIndex)
        SelTXT.Text = ListBox2.Items(ListBox2.SelectedIndex)
        Try
            buildnamelist(ListBox.Items(ListBox.SelectedIndex), ListBox2.Items(ListBox2.SelectedIndex), True)
        Catch ex As Exception
            'skip bad dates
        End Try
    End Sub
    ''' <summary>
    ''' The raw record text goes into SelTXT, the box that Button1_Click searches with.
    ''' </summary>
    Private Sub EvtList_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles EvtList.DblClick
        SelTXT.Text = EvtList.get_List(EvtList.ListIndex)
    End Sub
    Private Sub ResultList_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResultList.DblClick
        SelTXT.Text = ResultList.get_List(ResultList.ListIndex)
    End Sub
    ''' <summary>
    ''' Scans all of EvtList for the text in SelTXT and lists the matches in ResultList, with their
    ''' count in the caption.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim lstitem() As String
        Dim c As Integer = 0
        Dim cntr As Integer = 0
        Dim searchstr As String
        Dim itmlst As String
        Dim myColor As Color

        ResultList.Clear()
        ResultList.Caption = ""
        Application.DoEvents()
        searchstr = Trim(SelTXT.Text)

        If searchstr.Length <= 0 Then Exit Sub


        Me.Cursor = Cursors.WaitCursor
        Do Until c >= EvtList.ListCount
            itmlst = EvtList.get_List(c)
            lstitem = Split(itmlst, "~")

            ' A numeric search matches the event code field exactly. Any other text matches
            ' anywhere in the description, ignoring case. cntr counts the matches of either kind.
            If IsNumeric(searchstr) = True Then
                If StrComp(lstitem(1), searchstr, CompareMethod.Text) = 0 Then
                    ResultList.AddItem(itmlst)
                    cntr = cntr + 1
                End If
            ElseIf InStr(lstitem(4), searchstr, CompareMethod.Text) > 0 Then
                ResultList.AddItem(itmlst)
                ' For text matches, only aqua, lime and yellow backgrounds are copied, and they
                ' are applied through NewIndex.
                myColor = EvtList.get_ItemBackColor(c)
                If StrComp(myColor.Name, "Aqua", CompareMethod.Text) = 0 Then
                    ResultList.set_ItemBackColor(ResultList.NewIndex, cCYN)
                ElseIf StrComp(myColor.Name, "Lime", CompareMethod.Text) = 0 Then
                    ResultList.set_ItemBackColor(ResultList.NewIndex, cGRN)
                ElseIf StrComp(myColor.Name, "Yellow", CompareMethod.Text) = 0 Then
                    ResultList.set_ItemBackColor(ResultList.NewIndex, cYEL)
                End If
                cntr = cntr + 1
            End If
            c = c + 1
        Loop
        Me.Cursor = Cursors.Default
        ResultList.Caption = "count = " & cntr
    End Sub

    ''' <summary>
    ''' All and the single-type boxes exclude each other. Checking All clears the rest, and checking
    ''' any single type clears All in typeCB_Click.
    ''' </summary>
    Private Sub allCB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles allCB.Click
        If allCB.Checked = True Then
            errCB.Checked = False
            warnCB.Checked = False
            infoCB.Checked = False
            aokCB.Checked = False
            afailCB.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Handles all five type boxes, so sender is always one of those CheckBoxes.
    ''' </summary>
    Private Sub typeCB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles afailCB.Click, aokCB.Click, errCB.Click, infoCB.Click, warnCB.Click
        Dim cb_ctrl As CheckBox = CType(sender, CheckBox)
        If cb_ctrl.Checked = True Then
            allCB.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' InitTimer waits for this flag, which delays the first license check until the form has been
    ''' activated.
    ''' </summary>
    Private Sub Form1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        StartApplication = True
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' The flag stops loops that are still running through DoEvents when the close request
        ' arrives.
        Terminate_Flag = True
        Thread.Sleep(1)
    End Sub
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' This is the working directory, not necessarily the program's own folder. The temp
        ' conversion file and the activation wizard are both found under it.
        currentappldir = CurDir()
    End Sub

    ''' <summary>
    ''' Applies the selected direction to both lists, so the results follow the same order as the
    ''' main list.
    ''' </summary>
    Private Sub SortOrderRB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AscendRB.Click, DescendRB.Click
        Me.Cursor = Cursors.WaitCursor
        EvtList.Caption = "Event Log Items= " & EvtList.ListCount & "   ...Now Sorting"
        ResultList.Caption = "Event Log Items= " & ResultList.ListCount & "   ...Now Sorting"
        Application.DoEvents()
        EvtList.Sorted = False
        ResultList.Sorted = False
        EvtList.Sorted = True
        ResultList.Sorted = True
        If AscendRB.Checked = True Then
            EvtList.SortOrder = "5a"
            ResultList.SortOrder = "5a"
        Else
            EvtList.SortOrder = "5d"
            ResultList.SortOrder = "5d"
        End If
        EvtList.Caption = "Event Log Items= " & EvtList.ListCount
        ResultList.Caption = "Event Log Items= " & ResultList.ListCount
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub InitTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InitTimer.Tick
        ' Before the form is activated, ticks do nothing.
        If StartApplication = False Then Exit Sub
        ' The timer disables itself, so the check runs only once after activation. A failure sets
        ' Terminate_Flag until a later load passes the check again.
        InitTimer.Enabled = False
        If LimitedUsage(False) < 0 Then
            Me.Cursor = Cursors.Default
            Terminate_Flag = True
            Exit Sub
        End If
        Terminate_Flag = False
    End Sub


End Class
