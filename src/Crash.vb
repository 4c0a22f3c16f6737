' Shows an exception's message and trimmed stack trace in a form with a blinking header, and lets
' the user save or email the report. Callers set ExceptionMessage and SetTraceData before the form
' loads, because Load builds crashdata.Text from both fields. Load starts a low-priority
' background thread that toggles header every 250 ms through the UI thread, and FormClosing aborts
' that thread and exits the application. Saving goes through sfd: the button only opens the
' dialog, and the FileOk handler writes the file.
Imports System.Threading
Imports System.Threading.Thread
Imports System.ComponentModel

Public Class Crash
    Dim BlinkThread As Thread
    Dim StackTraceData As String

    Private Sub WriteToFile()
        sfd.Reset()
        sfd.Title = "Save Debug Data to Text File"
        sfd.ShowDialog()

        ' Reset clears FileName, so a cancelled dialog leaves it empty, which a VB string
        ' comparison treats as equal to Nothing.
        If sfd.FileName = Nothing Then
            MsgBox("You haven't selected a file to save the data to.", MsgBoxStyle.Exclamation, "Program Crash Detected!")
        Else
            Dim swWriteStream As New System.IO.StreamWriter(sfd.FileName)
            swWriteStream.WriteLine("=================================================")
            swWriteStream.WriteLine("Please email this file to support@crashreports.example.")
            swWriteStream.WriteLine("=================================================")
            swWriteStream.WriteLine(crashdata.Text)
            swWriteStream.WriteLine("=================================================")
            swWriteStream.WriteLine("Please email this file to support@crashreports.example.")
            swWriteStream.WriteLine("=================================================")
            swWriteStream.Close()
            swWriteStream = Nothing
            Process.Start("notepad.exe", sfd.FileName)
            MsgBox("Done.", MsgBoxStyle.Information, "Program Crash Detected!")
        End If
    End Sub

    Dim Message As String

    WriteOnly Property SetTraceData() As String
        Set(ByVal value As String)
            ' Whitespace at either end of the trace is removed before Load appends it to the
            ' report text.
            StackTraceData = value.Trim
        End Set
    End Property

    WriteOnly Property ExceptionMessage() As String
        Set(ByVal value As String)
            Message = value
        End Set
    End Property

    Private Sub Crash_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Abort raises ThreadAbortException inside blink, whose empty Catch lets the thread end
        ' without an error.
        BlinkThread.Abort()
        Me.Close()
        ' Exiting the application here means closing the crash form ends the whole program.
        Application.Exit()
    End Sub

    Private Sub Crash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' For a message "Index out of range", the text is that message, a blank line, then
        ' "Exception occured " followed by the trace.
        crashdata.Text = Message & vbCrLf & vbCrLf & "Exception occured " & StackTraceData
        BlinkThread = New Thread(AddressOf blink)
        BlinkThread.Priority = ThreadPriority.Lowest
        BlinkThread.Start()
    End Sub

    Sub blink()
        Try
            While True
                ' The toggle runs on the UI thread, which owns header.
                Me.Invoke(New MethodInvoker(Sub()
                                                If header.Visible = True Then
                                                    header.Visible = False
                                                Else
                                                    If header.Visible = False Then
                                                        header.Visible = True
                                                    End If
                                                End If
                                            End Sub))
                ' Sleep runs on the background thread between Invoke calls, so each visibility
                ' state lasts about 250 ms and a full on/off cycle takes about 500 ms.
                Thread.Sleep(250)
            End While
        Catch BlinkThreadAbortException As ThreadAbortException

        End Try
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Process.Start("mailto:support@crashreports.example?subject=Bug Report - Network Toolset")
    End Sub

    Private Sub WriteDebugDataToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WriteDebugDataToFile.Click
        sfd.Reset()
        sfd.Title = "Save Debug Data to Text File"
        sfd.Filter = "Text File|*.txt"
        ' The file is written in sfd_FileOk, which fires only when the user confirms a name, so
        ' cancelling writes nothing.
        sfd.ShowDialog()
    End Sub

    Private Sub sfd_FileOk(ByVal sender As Object, ByVal e As CancelEventArgs) Handles sfd.FileOk
        ' Opening a StreamWriter on a path overwrites any existing file there.
        Dim sfdFile As New System.IO.StreamWriter(sfd.FileName)
        sfdFile.WriteLine(crashdata.Text)
        sfdFile.WriteLine()
        sfdFile.WriteLine("Please email this file to support@crashreports.example.")
        sfdFile.Close()
        sfdFile = Nothing
        MsgBox("Debug Data Written to File.  Please email this information to support@crashreports.example.", MsgBoxStyle.Information, "Program Crash Detected!")
    End Sub
End Class
