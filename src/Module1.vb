' Starts the program from its command-line switch. "/c" opens the frmcnfg dialog. "/s" opens
' frmscr modally unless another process with the same name is already running. Any other switch,
' or no switch, ends without showing a form. The module also declares SystemParametersInfo and
' provides the width helper that frmscr uses to place its label.
Imports Microsoft.Win32

Module Module1
    Public nMouseMoves As Long
    Declare Auto Function SystemParametersInfo Lib "user32" Alias "SystemParametersInfo" (ByVal uAction As Integer, ByVal uParam As Integer, ByRef pvParam As Integer, ByVal fuWinIni As Integer) As Boolean
    Public Const SPI_SCREENSAVERRUNNING As Long = 97
    Public Const frmedge As Integer = 4

Public sStartType As String
Sub Main(ByVal args() As String)
        Dim DoAbort As Boolean = False
        Dim frmsetup As frmcnfg
        Dim frmscreen As frmscr

        If args.Length > 0 Then
            ' Only the first two characters are compared, after lower-casing and trimming, so
            ' "/S:123" becomes "/s".
            sStartType = args(0).ToLower.Trim.Substring(0, 2)
            If sStartType = "" Then sStartType = "/c"

            If sStartType = "/c" Then
                frmsetup = New frmcnfg
                frmsetup.ShowDialog()
                Return
            End If

            If sStartType = "/s" Then
                DoAbort = PrevInstance()
                If DoAbort = False Then
                    frmscreen = New frmscr
                    frmscreen.ShowDialog()
                Else
                    Return
                End If
            End If
        End If
    End Sub
Function PrevInstance() As Boolean
        ' GetProcessesByName includes the current process, so an upper bound above 0 means at
        ' least two processes share this name.
        If UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
''' <summary>
''' Gives the usable width: the client width, minus each left- or right-docked control that the form
''' contains, minus frmedge. For example, 800 wide with a 100-pixel left-docked panel gives 800 -
''' 100 - 4 = 696.
''' </summary>
Function GetScaleWidth(ByVal frm As Form) As Integer
        GetScaleWidth = frm.ClientSize.Width
        Dim ctl As Control
        For Each ctl In frm.Controls
            If ctl.GetContainerControl Is frm Then
                If (ctl.Dock = DockStyle.Left) Or (ctl.Dock = DockStyle.Right) Then
                    GetScaleWidth -= ctl.Size.Width
                End If
            End If
        Next
        GetScaleWidth -= frmedge
    End Function


End Module
