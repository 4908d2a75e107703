Imports System.Collections.Generic
Imports System.Reflection

''' <summary>
''' Drives Form1 as a person does: shows it, clicks its controls and answers its message boxes.
''' </summary>
Module FormDriver
    Function ShowForm() As EventWrite.Form1
        Dim f As New EventWrite.Form1
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' Lists rows in EvtList as loadevtfile lists them, with its colours, and the summary tables and
    ''' source lists that the load handlers build from them; the licence refuses every real load.
    ''' </summary>
    Sub LoadRows(ByVal f As EventWrite.Form1)
        Dim rows = New String() {
            "Error~1001~Disk~2023/11/14 22:13:20~HOST1 bad sector~2023/11/14 22:13:20",
            "Info~7036~Service~2023/11/14 21:00:00~HOST1 service started~2023/11/14 21:00:00",
            "Warn~1002~Disk~2023/11/15 08:00:00~HOST1 disk nearly full~2023/11/15 08:00:00",
            "A-Ok~1001~Service~2023/11/15 09:30:00~HOST2 logon~2023/11/15 09:30:00",
            "Error~1001~Disk~2023/11/13 07:00:00~HOST2 bad sector again~2023/11/13 07:00:00"}
        Dim back = New UInteger() {f.cYEL, f.cBLK, f.cBLK, f.cBLK, f.cYEL}
        Dim fore = New UInteger() {f.cRED, f.cWHT, f.cYEL, f.cCYN, f.cRED}
        For i = 0 To rows.Length - 1
            f.EvtList.AddItem(rows(i))
            f.EvtList.set_ItemBackColor(f.EvtList.ListCount - 1, back(i))
            f.EvtList.set_ItemForeColor(f.EvtList.ListCount - 1, fore(i))
        Next
        f.stypes = New ArrayList From {"Disk", "Service"}
        f.ntypes = New Integer(,) {{1001, 1002}, {7036, 1001}}
        f.nchks = New Integer(,) {{1, 1}, {1, 1}}
        f.ntext = New String() {"HOST1 bad sector", "HOST1 service started", "HOST1 disk nearly full", "HOST2 logon"}
        For Each s In f.stypes
            f.CBox2.Items.Add(s)
            f.ListBox.Items.Add(s)
        Next
    End Sub

    ''' <summary>Rows of a list, as the program reads them.</summary>
    Function Rows(ByVal list As AxQuadetro.AxMList) As String()
        Dim r(list.ListCount - 1) As String
        For i = 0 To list.ListCount - 1
            r(i) = list.get_List(i)
        Next
        Return r
    End Function

    ''' <summary>The ListView inside a list, which takes the mouse and the keys.</summary>
    Function ListViewOf(ByVal c As Control) As ListView
        If TypeOf c Is ListView Then Return c
        For Each child As Control In c.Controls
            Dim found = ListViewOf(child)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>Raises a control's protected On... event method, as the control does for input.</summary>
    Sub Raise(ByVal c As Control, ByVal name As String, ByVal e As EventArgs)
        c.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {e.GetType()}, Nothing).Invoke(c, New Object() {e})
    End Sub

    ''' <summary>
    ''' Runs the action while pumping messages; each message box that opens is answered by closing
    ''' it. Returns the captions of the boxes seen, once at least min of them were seen or time ran out.
    ''' </summary>
    Function AnswerPrompts(ByVal action As Action, Optional ByVal min As Integer = 1) As List(Of String)
        Dim seen As New List(Of String)
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If f.GetType().Name.Contains("MessageBox") Then
                                       seen.Add(f.Text)
                                       f.Close()
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
        action()
        Dim until As Date = Now.AddSeconds(10)
        Do While seen.Count < min And Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        t.Stop()
        Return seen
    End Function
End Module
