' Stand-in for Report.exe, the maker's report viewer, which is not in the project: a window listing the hourly
' records of the Report.dat beside it. Written from the monitor's SaveReport/LoadReport; not the maker's code.
Imports System.IO

Module Report

    Sub Main()
        Dim List As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True}
        List.Columns.Add("Hour", 150)
        List.Columns.Add("Received", 110)
        List.Columns.Add("Sent", 110)
        Dim FilePath As String = Path.Combine(Application.StartupPath, "Report.dat")
        If File.Exists(FilePath) Then
            Using R As New BinaryReader(File.OpenRead(FilePath))
                ' A record is Int16 year, bytes month, day and hour, then Int64 DL, UL and DU_UP_TIME: 29 bytes.
                While R.BaseStream.Length - R.BaseStream.Position >= 29
                    Dim Hour As New Date(R.ReadInt16(), R.ReadByte(), R.ReadByte(), R.ReadByte(), 0, 0)
                    Dim DL As Long = R.ReadInt64()
                    Dim UL As Long = R.ReadInt64()
                    R.ReadInt64()
                    List.Items.Add(Hour.ToString("g")).SubItems.AddRange(New String() {DL.ToString("N0"), UL.ToString("N0")})
                End While
            End Using
        End If
        Dim Window As New Form With {.Text = "Report", .ClientSize = New Size(390, 300)}
        Window.Controls.Add(List)
        Application.Run(Window)
    End Sub

End Module
