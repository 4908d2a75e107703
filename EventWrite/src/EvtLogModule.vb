''' <summary>
''' Shared by Form1: the folder for Temp.evt.txt and ActivationWizard.exe, and the native converter
''' that turns an event log into lines of "~"-separated fields (0 on success).
''' </summary>
Module EvtLogModule
    Public currentappldir As String = ""

    Public Declare Function EvtLogCvt Lib "EvtLogCvt.dll" (ByVal evtFileType As Integer, ByVal evtFileNameLength As Integer, ByVal evtFileName As String, ByVal outFileNameLength As Integer, ByVal outFileName As String) As Integer
End Module
