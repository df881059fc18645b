Imports System.IO
Imports NUnit.Framework
Imports Traffic_Monitor

' The hourly report in Report.dat, the CurrentTrafficValues.dat snapshot and the erasing of old records.
<TestFixture(), NonParallelizable()> Public Class ReportTests

    Private ReadOnly DatPath As String = Path.Combine(Folder, "Report.dat")

    <SetUp()> Public Sub CleanStart()
        CleanFolder()
    End Sub

    ' Appends one record through the monitor's SaveReport, as an hour change does.
    Private Shared Sub Save(ByVal M As Monitor, ByVal Hour As Date, ByVal DL As Long, ByVal UL As Long)
        M.ReportValue.Date = Hour : M.ReportValue.DL = DL : M.ReportValue.UL = UL
        Invoke(M, "SaveReport")
    End Sub

    ' Back to the running hour with nothing counted, so that the next tick saves no record.
    Private Shared Sub Reset(ByVal M As Monitor)
        M.ReportValue.Date = Now : M.ReportValue.DL = 0 : M.ReportValue.UL = 0
    End Sub

    Private Shared Function Hours(ByVal Records As ArrayList) As Date()
        Return Records.Cast(Of Monitor.ReportValueStructure).Select(Function(R) R.Date).ToArray()
    End Function

    Private Shared Function HourOf(ByVal D As Date) As Date
        Return New Date(D.Year, D.Month, D.Day, D.Hour, 0, 0)
    End Function

    ' When the hour changes, the tick appends the past hour's totals to Report.dat; Exit keeps the running hour's
    ' totals in CurrentTrafficValues.dat and the next start carries on from them.
    <Test()> Public Sub HourChangeAddsARecordAndTheSnapshotComesBack()
        Dim PastHour As Date = Date.Today.AddHours(Now.Hour - 1)
        Dim M As Monitor = Start()
        Dim Records As ArrayList = OnUI(M, Function()
                                               M.ReportValue.Date = PastHour : M.ReportValue.DL = 1000 : M.ReportValue.UL = 200
                                               Invoke(M, "SetRVs")
                                               Dim List As ArrayList = Nothing
                                               M.LoadReport(List)
                                               M.ReportValue.DL = 5000 : M.ReportValue.UL = 600
                                               Return List
                                           End Function)
        Quit(M)
        M = Start()
        Dim Restored As Long() = OnUI(M, Function() New Long() {M.ReportValue.DL, M.ReportValue.UL})
        Quit(M)
        Dim Record As Monitor.ReportValueStructure = CType(Records(0), Monitor.ReportValueStructure)
        Assert.That(Records.Count, [Is].EqualTo(1))
        Assert.That(New Object() {Record.Date, Record.DL, Record.UL}, [Is].EqualTo(New Object() {PastHour, 1000L, 200L}))
        Assert.That(Restored(0), [Is].GreaterThanOrEqualTo(5000))
        Assert.That(Restored(1), [Is].GreaterThanOrEqualTo(600))
    End Sub

    ' Records are 29 bytes (Int16 year, month, day, hour, Int64 DL, UL, DU_UP_TIME) and read back in order, also
    ' where the bytes do not decode as text (2026 is EA 07); a cut last record fails the read but keeps the ones before.
    <Test()> Public Sub RecordsReadBackAsWritten()
        Dim M As Monitor = Start()
        Dim Back As Object() = OnUI(M, Function()
                                           Save(M, New Date(2026, 12, 15, 19, 0, 0), 2233, 2234)
                                           Save(M, New Date(2008, 3, 1, 0, 0, 0), 5L << 33, 7)
                                           Reset(M)
                                           Dim Bytes As Byte() = File.ReadAllBytes(DatPath)
                                           Dim Whole As ArrayList = Nothing
                                           Dim WholeRead As Boolean = M.LoadReport(Whole)
                                           File.WriteAllBytes(DatPath, Bytes.Concat(Bytes.Take(10)).ToArray())
                                           Dim Cut As ArrayList = Nothing
                                           Dim CutRead As Boolean = M.LoadReport(Cut)
                                           Return New Object() {Bytes, WholeRead, Whole, CutRead, Cut}
                                       End Function)
        Quit(M)
        Dim Written As Byte() = CType(Back(0), Byte())
        Assert.That(Written.Length, [Is].EqualTo(58))
        Assert.That(Written.Take(5), [Is].EqualTo(New Byte() {&HEA, 7, 12, 15, 19}))
        Assert.That(Back(1), [Is].True)
        Dim Read As Monitor.ReportValueStructure() = CType(Back(2), ArrayList).Cast(Of Monitor.ReportValueStructure).ToArray()
        Assert.That(Read.Select(Function(R) R.Date), [Is].EqualTo(New Date() {New Date(2026, 12, 15, 19, 0, 0), New Date(2008, 3, 1)}))
        Assert.That(Read.Select(Function(R) R.DL), [Is].EqualTo(New Long() {2233, 5L << 33}))
        Assert.That(Read.Select(Function(R) R.UL), [Is].EqualTo(New Long() {2234, 7}))
        Assert.That(Back(3), [Is].False)
        Assert.That(CType(Back(4), ArrayList).Count, [Is].EqualTo(2))
    End Sub

    ' Records older than the set days go at start (AutoEraseReport) and on request (the options' erase button):
    ' also when one record stays, and all of them when none is recent.
    <Test()> Public Sub OldRecordsAreErasedAtStartAndOnRequest()
        Dim Recent As Date() = {Now.AddDays(-2), Now.AddHours(-1)}
        Dim M As Monitor = Start()
        OnUI(M, Sub()
                    Save(M, Now.AddDays(-40), 1, 1) : Save(M, Now.AddDays(-31), 2, 2)
                    Save(M, Recent(0), 3, 3) : Save(M, Recent(1), 4, 4)
                    Reset(M)
                    M.Opt.AutoEraseReport = True : M.Opt.NUD16 = 30
                End Sub)
        Quit(M)
        M = Start()
        Dim Back As Object() = OnUI(M, Function()
                                           Dim AtStart As ArrayList = Nothing
                                           M.LoadReport(AtStart)
                                           File.Delete(DatPath)
                                           Save(M, Now.AddDays(-40), 1, 1) : Save(M, Recent(1), 4, 4)
                                           Reset(M)
                                           M.EraseReport()
                                           Dim OneLeft As ArrayList = Nothing
                                           M.LoadReport(OneLeft)
                                           File.Delete(DatPath)
                                           Save(M, Now.AddDays(-40), 1, 1)
                                           Reset(M)
                                           M.EraseReport()
                                           Return New Object() {AtStart, OneLeft, New FileInfo(DatPath).Length}
                                       End Function)
        Quit(M)
        Assert.That(Hours(CType(Back(0), ArrayList)), [Is].EqualTo(Recent.Select(AddressOf HourOf)))
        Assert.That(Hours(CType(Back(1), ArrayList)), [Is].EqualTo(New Date() {HourOf(Recent(1))}))
        Assert.That(Back(2), [Is].EqualTo(0))
    End Sub

End Class
