' Stand-ins for mmvLibrary's small helpers (the maker's library is served by no registry): the sound device,
' memory trimming and the ListView column sorter. Written from the calls in the monitor; not the maker's code.
Imports System.IO
Imports System.Media

Namespace mmvLibrary.HelperClasses

    ' Plain stand-in for the DirectX sound device: plays a wave file through the framework's SoundPlayer,
    ' its PCM samples scaled to the volume.
    Public Class DXSound
        Private Level As Integer = 100

        Public Sub New(ByVal Owner As Control)
        End Sub

        ' Value is a percent of the file's own loudness (1 to 100).
        Public Sub Volume(ByVal Value As Integer)
            Level = Value
        End Sub

        ' True when the file could be played.
        Public Function Play(ByVal FileName As String, ByVal [Loop] As Boolean) As Boolean
            Try
                Dim Data() As Byte = File.ReadAllBytes(FileName.Replace("\"c, Path.DirectorySeparatorChar))
                ScaleSamples(Data)
                Dim Player As New SoundPlayer(New MemoryStream(Data))
                Player.Load()
                If [Loop] Then Player.PlayLooping() Else Player.Play()
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ' Scales the 8- or 16-bit PCM samples of the RIFF "data" chunk by Level; other formats stay as they are.
        Private Sub ScaleSamples(ByVal Data() As Byte)
            Dim Bits As Integer, Pos As Integer = 12
            Do While Pos + 8 <= Data.Length
                Dim Id As String = Text.Encoding.ASCII.GetString(Data, Pos, 4)
                Dim Size As Integer = BitConverter.ToInt32(Data, Pos + 4)
                If Id = "fmt " AndAlso BitConverter.ToInt16(Data, Pos + 8) = 1 Then Bits = BitConverter.ToInt16(Data, Pos + 22)
                If Id = "data" AndAlso (Bits = 8 OrElse Bits = 16) Then
                    Dim Last As Integer = Math.Min(Data.Length, Pos + 8 + Size) - Bits \ 8
                    For I As Integer = Pos + 8 To Last Step Bits \ 8
                        If Bits = 8 Then
                            Data(I) = CByte((Data(I) - 128) * Level \ 100 + 128)
                        Else
                            BitConverter.GetBytes(CShort(BitConverter.ToInt16(Data, I) * Level \ 100)).CopyTo(Data, I)
                        End If
                    Next
                End If
                Pos += 8 + Math.Max(0, Size) + (Size And 1)
            Loop
        End Sub
    End Class

    Public NotInheritable Class Helper
        ' Gives memory back after big objects are released.
        Public Shared Sub FreeMemory()
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Sub
    End Class

    ' Sorts a ListView by one column: sizes written with the four unit names compare by size, dates and numbers by
    ' value, the rest as text. Each new sorter turns the direction kept in the ListView's Sorting.
    Public Class ListViewSort
        Implements IComparer

        Private ReadOnly Column As Integer
        Private ReadOnly Units() As String
        Private ReadOnly Sign As Integer

        Public Sub New(ByVal Column As Integer, ByVal LV As ListView, ByVal UnitB As String, ByVal UnitKB As String, ByVal UnitMB As String, ByVal UnitGB As String)
            Me.Column = Column
            Units = New String() {UnitB, UnitKB, UnitMB, UnitGB}
            If LV.Sorting = SortOrder.Ascending Then LV.Sorting = SortOrder.Descending Else LV.Sorting = SortOrder.Ascending
            Sign = If(LV.Sorting = SortOrder.Ascending, 1, -1)
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim A As String = CellText(x), B As String = CellText(y)
            Dim ValueA, ValueB As Double
            Dim DateA, DateB As Date
            If ToSize(A, ValueA) AndAlso ToSize(B, ValueB) Then Return Sign * ValueA.CompareTo(ValueB)
            If Date.TryParse(A, DateA) AndAlso Date.TryParse(B, DateB) Then Return Sign * DateA.CompareTo(DateB)
            Return Sign * String.Compare(A, B, StringComparison.CurrentCultureIgnoreCase)
        End Function

        Private Function CellText(ByVal Item As Object) As String
            Dim LVI As ListViewItem = CType(Item, ListViewItem)
            If Column < LVI.SubItems.Count Then Return LVI.SubItems(Column).Text
            Return String.Empty
        End Function

        ' "1,5 MB" → bytes; a plain number counts as it is.
        Private Function ToSize(ByVal Text As String, ByRef Value As Double) As Boolean
            Dim Parts() As String = Text.Trim().Split(" "c)
            If Not Double.TryParse(Parts(0), Value) Then Return False
            If Parts.Length = 1 Then Return True
            Dim Unit As Integer = Array.IndexOf(Units, Parts(Parts.Length - 1))
            If Unit < 0 Then Return False
            Value *= Math.Pow(1024, Unit)
            Return True
        End Function
    End Class

End Namespace
