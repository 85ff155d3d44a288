' Stand-in for Microsoft.WindowsMobile.PocketOutlook, the phone's contact store.
' The contacts are read from Contacts.xml beside the program, one element a contact:
'   <contacts><contact id="7" fileAs="Smith, Anna" lastName="Smith" mobile="07700 900123" picture="anna.png" /></contacts>
' A picture path is taken beside Contacts.xml unless it is a full path.
Imports System.ComponentModel
Imports System.IO
Imports System.Xml

Namespace Microsoft.WindowsMobile.PocketOutlook

    ''' <summary>
    ''' Imitates the phone's contact store by rereading Contacts.xml through ReadStore. Each access
    ''' to Items builds a new ContactCollection, and the Contact(ItemId) constructor reads the file
    ''' again and copies the fields of the entry whose id matches. A missing file gives an empty
    ''' list, and an id attribute that is not a number makes CInt throw while the file is read. Here
    ''' contacts are read-only, with no property setters and no Update, unlike the library's
    ''' Contact, which can be changed and saved.
    ''' </summary>
    Public Class ItemId
        Friend ReadOnly Value As Integer

        Public Sub New(ByVal id As Integer)
            Value = id
        End Sub
    End Class

    Public Class OutlookSession
        Public ReadOnly Property Contacts() As ContactFolder
            Get
                Return New ContactFolder()
            End Get
        End Property
    End Class

    Public Class ContactFolder
        Public ReadOnly Property Items() As ContactCollection
            Get
                Return New ContactCollection(Contact.ReadStore())
            End Get
        End Property
    End Class

    Public Class ContactCollection
        Private ReadOnly m_contacts As List(Of Contact)

        Friend Sub New(ByVal contacts As List(Of Contact))
            m_contacts = contacts
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As Contact
            Get
                Return m_contacts(index)
            End Get
        End Property

        ''' <summary>
        ''' The index of the first contact whose property equals value, else -1.
        ''' </summary>
        Public Function Find(ByVal propertyDescriptor As PropertyDescriptor, ByVal value As Object) As Integer
            Return m_contacts.FindIndex(Function(c) Object.Equals(propertyDescriptor.GetValue(c), value))
        End Function
    End Class

    Public Class Contact
        Private m_id As Integer
        Private m_fileAs As String = ""
        Private m_lastName As String = ""
        Private m_mobile As String = ""
        Private m_picturePath As String = ""

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Finds the stored contact with this id; ArgumentException when there is none.
        ''' </summary>
        Public Sub New(ByVal id As ItemId)
            Dim found As Contact = ReadStore().Find(Function(c) c.m_id = id.Value)
            If found Is Nothing Then Throw New ArgumentException("No contact with id " & id.Value)
            m_id = found.m_id
            m_fileAs = found.m_fileAs
            m_lastName = found.m_lastName
            m_mobile = found.m_mobile
            m_picturePath = found.m_picturePath
        End Sub

        Public ReadOnly Property FileAs() As String
            Get
                Return m_fileAs
            End Get
        End Property

        Public ReadOnly Property LastName() As String
            Get
                Return m_lastName
            End Get
        End Property

        Public ReadOnly Property MobileTelephoneNumber() As String
            Get
                Return m_mobile
            End Get
        End Property

        ''' <summary>
        ''' The contact's photo, or Nothing when it has none.
        ''' </summary>
        Public ReadOnly Property Picture() As Bitmap
            Get
                If m_picturePath = "" OrElse Not File.Exists(m_picturePath) Then Return Nothing
                Using ms As New MemoryStream(File.ReadAllBytes(m_picturePath))
                    Return New Bitmap(New Bitmap(ms))
                End Using
            End Get
        End Property

        ''' <summary>
        ''' The phone opens its contact card; here a small window shows the same details.
        ''' </summary>
        Public Function ShowDialog() As DialogResult
            Using card As New Form()
                card.Text = "Contact"
                card.ClientSize = New Size(240, 268)
                Dim photo As New PictureBox With {.Image = Picture, .Location = New Point(8, 8), .Size = New Size(73, 76), .SizeMode = PictureBoxSizeMode.Zoom}
                Dim details As New Label With {.Text = FileAs & vbCrLf & "Mobile: " & MobileTelephoneNumber, .Location = New Point(8, 92), .Size = New Size(224, 40)}
                Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(160, 236)}
                card.Controls.AddRange(New Control() {photo, details, ok})
                card.AcceptButton = ok
                Return card.ShowDialog()
            End Using
        End Function

        Friend Shared Function ReadStore() As List(Of Contact)
            Dim folder As String = Path.GetDirectoryName(GetType(Contact).Assembly.Location)
            Dim store As String = Path.Combine(folder, "Contacts.xml")
            Dim contacts As New List(Of Contact)
            If Not File.Exists(store) Then Return contacts
            Dim doc As New XmlDocument()
            doc.Load(store)
            For Each node As XmlElement In doc.SelectNodes("/contacts/contact")
                Dim c As New Contact()
                c.m_id = CInt(node.GetAttribute("id"))
                c.m_fileAs = node.GetAttribute("fileAs")
                c.m_lastName = node.GetAttribute("lastName")
                c.m_mobile = node.GetAttribute("mobile")
                If node.GetAttribute("picture") <> "" Then c.m_picturePath = Path.Combine(folder, node.GetAttribute("picture"))
                contacts.Add(c)
            Next
            Return contacts
        End Function
    End Class
End Namespace
