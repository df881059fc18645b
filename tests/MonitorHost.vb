Imports System.IO
Imports System.Reflection
Imports Traffic_Monitor

' Runs the monitor in the test process as its exe runs it: Monitor.Main on an STA thread of its own, with the
' program folder (bin/, Application.StartupPath) as its folder. Work on the window goes through its UI thread.
Friend Module MonitorHost

    Friend ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory

    ' Starts Monitor.Main and answers the monitor window once Monitor_Load has run and it is shown.
    Friend Function Start() As Monitor
        Dim UI As New Threading.Thread(AddressOf Monitor.Main)
        UI.SetApartmentState(Threading.ApartmentState.STA)
        UI.IsBackground = True
        UI.Start()
        Dim Watch As Stopwatch = Stopwatch.StartNew()
        While Watch.Elapsed.TotalSeconds < 30
            For Each F As Form In Application.OpenForms.Cast(Of Form).ToArray()
                ' The window shows before Monitor_Load has run; the first tick of the scan timer, which sets MyIP,
                ' comes after it.
                If TypeOf F Is Monitor AndAlso F.IsHandleCreated AndAlso F.Visible AndAlso OnUI(F, Function() CType(F, Monitor).MyIP) IsNot Nothing Then Return CType(F, Monitor)
            Next
            Threading.Thread.Sleep(100)
        End While
        Throw New TimeoutException("The monitor window did not show: " & String.Join(", ", Application.OpenForms.Cast(Of Form).Select(Function(F) F.GetType().Name & " " & F.IsHandleCreated & " " & F.Visible)) & " alive " & UI.IsAlive)
    End Function

    ' Closes the monitor as its Exit item does, and waits until it has gone.
    Friend Sub Quit(ByVal M As Monitor)
        OnUI(M, Sub() M.Close())
        Dim Watch As Stopwatch = Stopwatch.StartNew()
        While Not M.IsDisposed AndAlso Watch.Elapsed.TotalSeconds < 10
            Threading.Thread.Sleep(100)
        End While
        ' The next start in this process needs the single-copy mutex's name free: wait until it is.
        Dim CreatedNew As Boolean
        Do
            GC.Collect()
            GC.WaitForPendingFinalizers()
            Dim Probe As New Threading.Mutex(False, "Traffic_Monitor_Started", CreatedNew)
            Probe.Close()
        Loop Until CreatedNew OrElse Watch.Elapsed.TotalSeconds > 20
    End Sub

    Friend Sub OnUI(ByVal M As Form, ByVal Work As Action)
        M.Invoke(Work)
    End Sub

    Friend Function OnUI(Of T)(ByVal M As Form, ByVal Work As Func(Of T)) As T
        Return CType(M.Invoke(Work), T)
    End Function

    ' Removes what earlier runs wrote beside the program, so it starts as on a new machine.
    Friend Sub CleanFolder()
        For Each Name As String In New String() {"Config.xml", "Config.xml.bad", "ColorSchemes.xml", "Error.log", "MSG.log", "Report.dat", "CurrentTrafficValues.dat"}
            File.Delete(Path.Combine(Folder, Name))
        Next
    End Sub

    ' A private member of the monitor, for what the user sees but the program does not expose.
    Friend Function Field(ByVal Target As Object, ByVal Name As String) As Object
        Dim Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public
        Return Target.GetType().GetField(Name, Flags).GetValue(Target)
    End Function

    Friend Function Invoke(ByVal Target As Object, ByVal Name As String, ByVal ParamArray Args() As Object) As Object
        Dim Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public
        Return Target.GetType().GetMethod(Name, Flags).Invoke(Target, Args)
    End Function

End Module
