''' <summary>
''' Waits a configured delay on a background thread, then starts TrafficMonitor.exe from this
''' program's folder, passing on its own command line. Main creates the log and loads the Config
''' resource before reading DelayStartUp, because a failed load writes to Log. The worker thread
''' counts one-second ticks in the shared Seconds field and ends itself by aborting once the target
''' is started or found missing. Errors from Main or the worker go to ThreadException, which logs
''' them and offers a bug dialog.
''' </summary>
Public Class main

    Private Shared Thread As System.Threading.Thread

    Private Shared XMLres As mmvLibrary.HelperClasses.XMLResource
    Private Shared Log As mmvLibrary.HelperClasses.EventLog

    Private Shared DelayTime As Integer

    Private Shared Seconds As Integer

    Private Shared PathToFile As String


#Region " Create xml res for get delay time "

    <STAThread()> Public Shared Sub Main()

        AddHandler Application.ThreadException, AddressOf ThreadException
        ' No message loop runs here, so errors of Main and of the worker thread reach the same handler
        ' through the application domain.
        AddHandler AppDomain.CurrentDomain.UnhandledException, Sub(sender, e) ThreadException(sender, New Threading.ThreadExceptionEventArgs(CType(e.ExceptionObject, Exception)))

        ' Must exist before CreateXMLres runs, since that method's failure path writes to Log.
        Log = New mmvLibrary.HelperClasses.EventLog(Application.StartupPath & "\Error.log")

        CreateXMLres()

        ' Read as seconds, because the worker adds one to Seconds per one-second sleep.
        DelayTime = Convert.ToInt32(XMLres.MainNode.NamespaceNode("Page0").GetValue("Page0", "DelayStartUp", 10))

        PathToFile = System.IO.Path.Combine(Application.StartupPath, "TrafficMonitor.exe")

        Thread = New System.Threading.Thread(AddressOf Main_Thread)
        Thread.Priority = System.Threading.ThreadPriority.Highest

        Thread.Name = "TrafficMonitor - StartUpServer"
        Thread.Start()

    End Sub

    Private Shared Sub Main_Thread()
        While True
            Seconds += 1
            ' With DelayTime 10, Seconds reaches 10 on the tenth pass, after nine sleeps, so the
            ' start comes about nine seconds in; zero or negative starts on the first pass.
            If Seconds >= DelayTime Then
                If System.IO.File.Exists(PathToFile) = False Then
                    MsgBox("The file for start on the specified way is not found" & vbCrLf & PathToFile, MsgBoxStyle.Exclamation)
                    Thread.Abort()
                    Exit Sub
                End If
                System.Diagnostics.Process.Start(PathToFile, Command.Trim())
                ' Ends the loop; otherwise the condition stays true and the program would be
                ' started again every second.
                Thread.Abort()
            End If
            System.Threading.Thread.Sleep(1000)
        End While
    End Sub

    Private Shared Sub CreateXMLres()

        Dim Retried As Boolean

1:
        ' A failed load is retried once. Retried marks the retry, and a second failure is logged and
        ' rethrown.
        Try
            XMLres = New mmvLibrary.HelperClasses.XMLResource(Application.StartupPath)
            XMLres.AutoSave = False
            XMLres.Create("Config", "Traffic_Monitor_ConfigFile", "This file is necessary for preservation of your options, do not delete it!", False)
            XMLres.ActiveResourceName = "Config"
        Catch ex As Exception
            MsgBox("Mistake of a format or file Config.xml it is damaged. All options will be established by default values.", MsgBoxStyle.Exclamation)
            If Retried = False Then
                Retried = True
                Log.WriteEntry(Application.ProductName, ex, EventLogEntryType.Error)
                GoTo 1
            Else
                Log.WriteEntry(Application.ProductName, ex, EventLogEntryType.Error)
                Throw
            End If
        End Try
    End Sub

#End Region

    Private Shared Sub ThreadException(ByVal sender As Object, ByVal e As Threading.ThreadExceptionEventArgs)

        Log.WriteErrorLogFile(e.Exception)

        Log.WriteEntry(Application.ProductName, e.Exception, EventLogEntryType.Error)

        ' Abort ends the whole process with End; any other result just returns.
        If mmvLibrary.Dialogs.BugDialog.ShowDialog(e.Exception, "Bug report from TrafficMonitorStartUpServer v" & Application.ProductVersion) = DialogResult.Abort Then End
    End Sub
End Class
