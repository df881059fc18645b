' Stand-in for mmvLibrary's Resource (the maker's library is served by no registry): the language texts in
' <DirPath>\<Name><ExtensionFile>. Written from the calls in the monitor; not the maker's code.
' File format: "[SECTION]" lines open a section, "key=text" lines hold a text, ';' starts a comment;
' "\n" in a text is a line break and {0}, {1}, {2} are the values the caller inserts.
Imports System.IO

Namespace mmvLibrary.HelperClasses

    Public Class Resource
        Public ExtensionFile As String
        Private Folder As String
        Private ReadOnly Files As New SortedDictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly Texts As New Dictionary(Of String, Dictionary(Of String, String))(StringComparer.OrdinalIgnoreCase)
        Private Selected As String
        ' The section named last; a GetString that names none reads from it.
        Private Section As String

        Public WriteOnly Property DirPath() As String
            Set(ByVal Value As String)
                Folder = Value.Replace("\"c, Path.DirectorySeparatorChar)
            End Set
        End Property

        ' Finds the language files in DirPath.
        Public Sub Search()
            Files.Clear()
            If Not Directory.Exists(Folder) Then Exit Sub
            For Each FileName As String In Directory.GetFiles(Folder, "*" & ExtensionFile)
                Files(Path.GetFileNameWithoutExtension(FileName)) = FileName
            Next
        End Sub

        Public ReadOnly Property GetCountLanguage() As Integer
            Get
                Return Files.Count
            End Get
        End Property

        Public ReadOnly Property GetAllLanguageNames() As String()
            Get
                Return New List(Of String)(Files.Keys).ToArray()
            End Get
        End Property

        ' Reads the texts of the named language; a name with no file falls back to the first language found.
        Public WriteOnly Property LinkResourceFile() As String
            Set(ByVal Value As String)
                Selected = Nothing
                For Each Name As String In Files.Keys
                    If Selected Is Nothing OrElse String.Equals(Name, Value, StringComparison.OrdinalIgnoreCase) Then Selected = Name
                Next
                Texts.Clear()
                If Selected Is Nothing Then Exit Property
                Dim Current As Dictionary(Of String, String) = Nothing
                For Each Line As String In File.ReadAllLines(Files(Selected))
                    Line = Line.Trim()
                    If Line.StartsWith("[") AndAlso Line.EndsWith("]") Then
                        Current = New Dictionary(Of String, String)
                        Texts(Line.Substring(1, Line.Length - 2)) = Current
                    ElseIf Current IsNot Nothing AndAlso Not Line.StartsWith(";") AndAlso Line.Contains("=") Then
                        Current(Line.Substring(0, Line.IndexOf("="c))) = Line.Substring(Line.IndexOf("="c) + 1).Replace("\n", vbCrLf)
                    End If
                Next
            End Set
        End Property

        Public ReadOnly Property SelectedNameLanguage() As String
            Get
                Return Selected
            End Get
        End Property

        Public Function GetString(ByVal Key As String) As String
            If Section Is Nothing OrElse Not Texts.ContainsKey(Section) OrElse Not Texts(Section).ContainsKey(Key) Then Return String.Empty
            Return Texts(Section)(Key)
        End Function

        Public Function GetString(ByVal Key As String, ByVal Section As String) As String
            Me.Section = Section
            Return GetString(Key)
        End Function

        Public Function GetString(ByVal Key As String, ByVal Value As Integer) As String
            Return String.Format(GetString(Key), Value)
        End Function

        Public Function GetString(ByVal Key As String, ByVal Value1 As Object, ByVal Section As String) As String
            Return String.Format(GetString(Key, Section), Value1)
        End Function

        Public Function GetString(ByVal Key As String, ByVal Value1 As Object, ByVal Value2 As Object, ByVal Section As String) As String
            Return String.Format(GetString(Key, Section), Value1, Value2)
        End Function

        Public Function GetString(ByVal Key As String, ByVal Value1 As Object, ByVal Value2 As Object, ByVal Value3 As Object, ByVal Section As String) As String
            Return String.Format(GetString(Key, Section), Value1, Value2, Value3)
        End Function
    End Class

End Namespace
