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
