' Stand-in for mmvLibrary's XMLResource and XMLResourceNode (the maker's library is served by no registry):
' a settings file <folder>\<name>.xml of nested namespaces, each holding sections of key/value pairs.
' Written from the calls in the two programs; not the maker's code. Names are kept as data (attributes),
' values as invariant text, read back as the type of the caller's default.
Imports System.IO
Imports System.Xml
Imports System.ComponentModel

Namespace mmvLibrary.HelperClasses

    Public Class XMLResource
        Private ReadOnly Folder As String
        Private ReadOnly Roots As New Dictionary(Of String, XMLResourceNode)
        Private ReadOnly RootNames As New Dictionary(Of String, String)
        Private ReadOnly Comments As New Dictionary(Of String, String)
        Private Active As String
        Public AutoSave As Boolean

        Public Sub New(ByVal DirPath As String)
            Folder = DirPath
        End Sub

        ' Opens <folder>\<Name>.xml, or starts an empty one when the file is missing. A damaged file is moved
        ' aside to <Name>.xml.bad and throws, so that the caller's next Create starts from the default values.
        Public Sub Create(ByVal Name As String, ByVal RootName As String, ByVal Comment As String, ByVal Flag As Boolean)
            Dim Node As New XMLResourceNode(Me)
            If File.Exists(FileOf(Name)) Then
                Dim Doc As New XmlDocument
                Try
                    Doc.Load(FileOf(Name))
                Catch ex As XmlException
                    File.Copy(FileOf(Name), FileOf(Name) & ".bad", True)
                    File.Delete(FileOf(Name))
                    Throw
                End Try
                Node.Read(Doc.DocumentElement)
            End If
            Roots(Name) = Node
            RootNames(Name) = RootName
            Comments(Name) = Comment
            If Active Is Nothing Then Active = Name
        End Sub

        Public WriteOnly Property ActiveResourceName() As String
            Set(ByVal Value As String)
                Active = Value
            End Set
        End Property

        Public ReadOnly Property MainNode() As XMLResourceNode
            Get
                Return Roots(Active)
            End Get
        End Property

        Public Sub Save()
            Dim Doc As New XmlDocument
            Doc.AppendChild(Doc.CreateXmlDeclaration("1.0", "utf-8", Nothing))
            Dim Root As XmlElement = Doc.CreateElement(RootNames(Active))
            Root.AppendChild(Doc.CreateComment(Comments(Active)))
            Doc.AppendChild(Root)
            Roots(Active).Write(Root)
            Doc.Save(FileOf(Active))
        End Sub

        Friend Sub Changed()
            If AutoSave Then Save()
        End Sub

        Private Function FileOf(ByVal Name As String) As String
            Return Path.Combine(Folder, Name & ".xml")
        End Function
    End Class

    Public Class XMLResourceNode
        Private ReadOnly Owner As XMLResource
        Private ReadOnly Sections As New Dictionary(Of String, Dictionary(Of String, String))
        Private ReadOnly Children As New Dictionary(Of String, XMLResourceNode)

        Friend Sub New(ByVal Owner As XMLResource)
            Me.Owner = Owner
        End Sub

        ' The child namespace of that name, made on demand.
        Public Function NamespaceNode(ByVal Name As String) As XMLResourceNode
            If Not Children.ContainsKey(Name) Then Children(Name) = New XMLResourceNode(Owner)
            Return Children(Name)
        End Function

        ' The names of the child namespaces that hold anything, or Nothing when there are none.
        Public ReadOnly Property GetAllNamespaceNames() As String()
            Get
                ClearNameSpace()
                If Children.Count = 0 Then Return Nothing
                Return New List(Of String)(Children.Keys).ToArray()
            End Get
        End Property

        Public Sub RemoveNamespace(ByVal Name As String)
            Children.Remove(Name)
            Owner.Changed()
        End Sub

        ' Drops the child namespaces that were only made by reading and hold no value; stored data stays.
        Public Sub ClearNameSpace()
            For Each Name As String In New List(Of String)(Children.Keys)
                Children(Name).ClearNameSpace()
                If Children(Name).Sections.Count = 0 AndAlso Children(Name).Children.Count = 0 Then Children.Remove(Name)
            Next
        End Sub

        ' The stored value as the type of Default, or Default when the key is missing.
        Public Function GetValue(ByVal Section As String, ByVal Key As String, ByVal [Default] As Object) As Object
            If Not Sections.ContainsKey(Section) OrElse Not Sections(Section).ContainsKey(Key) Then Return [Default]
            Dim Text As String = Sections(Section)(Key)
            If [Default] Is Nothing OrElse TypeOf [Default] Is String Then Return Text
            If TypeOf [Default] Is Byte() Then Return Convert.FromBase64String(Text)
            Return TypeDescriptor.GetConverter([Default].GetType()).ConvertFromInvariantString(Text)
        End Function

        ' Stores Value as invariant text; Nothing removes the key.
        Public Sub SetValue(ByVal Section As String, ByVal Key As String, ByVal Value As Object)
            If Not Sections.ContainsKey(Section) Then Sections(Section) = New Dictionary(Of String, String)
            If Value Is Nothing Then
                Sections(Section).Remove(Key)
            ElseIf TypeOf Value Is Byte() Then
                Sections(Section)(Key) = Convert.ToBase64String(CType(Value, Byte()))
            Else
                Sections(Section)(Key) = TypeDescriptor.GetConverter(Value.GetType()).ConvertToInvariantString(Value)
            End If
            Owner.Changed()
        End Sub

        Friend Sub Read(ByVal Element As XmlElement)
            For Each Child As XmlElement In Element.SelectNodes("Section")
                Dim Values As New Dictionary(Of String, String)
                For Each Value As XmlElement In Child.SelectNodes("Value")
                    Values(Value.GetAttribute("Key")) = Value.InnerText
                Next
                Sections(Child.GetAttribute("Name")) = Values
            Next
            For Each Child As XmlElement In Element.SelectNodes("Namespace")
                NamespaceNode(Child.GetAttribute("Name")).Read(Child)
            Next
        End Sub

        Friend Sub Write(ByVal Element As XmlElement)
            Dim Doc As XmlDocument = Element.OwnerDocument
            For Each Section As KeyValuePair(Of String, Dictionary(Of String, String)) In Sections
                Dim SectionElement As XmlElement = Doc.CreateElement("Section")
                SectionElement.SetAttribute("Name", Section.Key)
                For Each Value As KeyValuePair(Of String, String) In Section.Value
                    Dim ValueElement As XmlElement = Doc.CreateElement("Value")
                    ValueElement.SetAttribute("Key", Value.Key)
                    ValueElement.InnerText = Value.Value
                    SectionElement.AppendChild(ValueElement)
                Next
                Element.AppendChild(SectionElement)
            Next
            For Each Child As KeyValuePair(Of String, XMLResourceNode) In Children
                Dim ChildElement As XmlElement = Doc.CreateElement("Namespace")
                ChildElement.SetAttribute("Name", Child.Key)
                Child.Value.Write(ChildElement)
                Element.AppendChild(ChildElement)
            Next
        End Sub
    End Class

End Namespace
