Imports System.IO
Imports NUnit.Framework
Imports Traffic_Monitor

<TestFixture(), NonParallelizable()> Public Class MonitorTests

    <SetUp()> Public Sub CleanStart()
        CleanFolder()
    End Sub

    ' M1, M2, M18: a first start with no Config.xml shows the four labels with live values of the selected
    ' interface; Exit saves Config.xml, clears IsDamaged, and the next start restores the window's place.
    <Test()> Public Sub StartsCountsExitsAndRestores()
        Dim M As Monitor = Start()
        Threading.Thread.Sleep(2500)
        Dim Texts As String() = OnUI(M, Function() M.Label.Select(Function(L) L.Text).ToArray())
        Assert.That(M.SaveSelectedInterfaceName, [Is].Not.Empty.And.Not.EqualTo("-1"))
        Assert.That(Texts, Has.Some.Contains(":"))
        OnUI(M, Sub() M.Location = New Point(123, 77))
        Quit(M)

        Dim Config As String = File.ReadAllText(Path.Combine(Folder, "Config.xml"))
        StringAssert.Contains("IsDamaged", Config)
        Dim XML As New mmvLibrary.HelperClasses.XMLResource(Folder)
        XML.Create("Config", "Traffic_Monitor_ConfigFile", "", False)
        Assert.That(XML.MainNode.GetValue("ProgramWork", "IsDamaged", True), [Is].False)

        M = Start()
        Assert.That(OnUI(M, Function() M.Location), [Is].EqualTo(New Point(123, 77)))
        Quit(M)
    End Sub

End Class
