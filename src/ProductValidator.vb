' Fetches a per-key XML record from a remote server, checks it against the entered email and key,
' and can save it as a local license file. The constructor normalizes the input and fetches at
' once, so accessGranted and the getters reflect server data as soon as the object exists, and
' writeLicense only copies those fields out. Any exception during the fetch is caught and ignored,
' leaving fields not yet read unset.
Imports System.Xml
Imports System.IO

Public Class ProductValidator

    ' ****************
    ' ***** Vars *****

    Dim MyDocuments As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments
    ''' <summary>
    ''' The trailing backslash matters because writeLicense appends the file name with &amp; rather
    ''' than Path.Combine.
    ''' </summary>
    Dim ProgramFolder As String = Path.Combine(MyDocuments, "Northwind Addons\PSTC for GRL3 + GR2A\")

    Dim ProgramServer As String

    Dim enteredUser As String = "NULL_EU"
    Dim enteredKey As String = "NULL_EK"

    Dim database As String
    Dim table As String

    Dim id As Integer
    Dim name As String
    Dim emailAddress As String
    Dim accountType As String
    Dim productKey As String

    ' ********************************
    ' ***** CONSTRUCTOR OVERLOAD *****

    Public Sub New(program As String, username As String, key As String)
        table = program
        enteredUser = username.ToLower.Replace(" ", "")
        enteredKey = key.ToUpper.Replace(" ", "")
        ProgramServer = "https://vendor.example/data/license_data/" + table + "/"
        validateLicense()
    End Sub

    ' ***************************
    ' ***** VALIDATE ******
    Private Function validateLicense()
        Try
            Dim xmlFile As XmlReader
            ' Escaping puts characters such as / or ? inside the file name instead of the URL
            ' structure.
            xmlFile = New XmlTextReader(ProgramServer + Uri.EscapeDataString(enteredKey) + ".xml") With {.DtdProcessing = DtdProcessing.Prohibit}
            Do While (xmlFile.Read())
                Select Case xmlFile.NodeType
                    Case XmlNodeType.Element
                        ' A repeated tag overwrites the earlier value; OrderID is converted to
                        ' Integer implicitly, so non-numeric text throws and ends the parse.
                        If xmlFile.Name = "OrderID" Then id = xmlFile.ReadInnerXml.ToString
                        If xmlFile.Name = "Name" Then name = xmlFile.ReadInnerXml.ToString
                        If xmlFile.Name = "EmailAddress" Then emailAddress = xmlFile.ReadInnerXml.ToString
                        If xmlFile.Name = "AccountType" Then accountType = xmlFile.ReadInnerXml.ToString
                        If xmlFile.Name = "ProductKey" Then productKey = xmlFile.ReadInnerXml.ToString
                End Select
            Loop
            xmlFile.Close()
        Catch e As Exception
        End Try
    End Function

    ' *****************************
    ' ***** WRITE LICENSE *****
    Public Function writeLicense()
        If Not Directory.Exists(ProgramFolder) Then
            Directory.CreateDirectory(ProgramFolder)
        End If

        Dim xmlSettings As New XmlWriterSettings()
        xmlSettings.Indent = True

        Dim xmlFile As XmlWriter
        ' Overwrites any existing license.xml.
        xmlFile = XmlWriter.Create(ProgramFolder & "license.xml", xmlSettings)

        With xmlFile
            .WriteStartDocument()
            .WriteComment("License Data")
            .WriteStartElement("SoftwareLicense")

            .WriteStartElement("OrderID")
            .WriteString(id)
            .WriteEndElement()

            .WriteStartElement("Name")
            .WriteString(name)
            .WriteEndElement()

            .WriteStartElement("EmailAddress")
            .WriteString(emailAddress)
            .WriteEndElement()

            .WriteStartElement("AccountType")
            .WriteString(accountType)
            .WriteEndElement()

            .WriteStartElement("ProductKey")
            .WriteString(productKey)
            .WriteEndElement()

            .WriteEndDocument()
            .Close()
        End With

    End Function

    Public Function getID() As Integer
        Return id
    End Function

    Public Function getName() As String
        Return name
    End Function

    Public Function getEmailAddress() As String
        Return emailAddress
    End Function

    Public Function getAccountType() As String
        Return accountType
    End Function

    Public Function accessGranted() As Boolean
        ' Denies unless both server fields were read; the key must match exactly, since only the
        ' entry was uppercased, while the server email gets the same lowercasing and space removal
        ' as the entry.
        If productKey IsNot Nothing AndAlso enteredKey = productKey AndAlso
           emailAddress IsNot Nothing AndAlso enteredUser = emailAddress.ToLower.Replace(" ", "") Then
            Return True
        Else
            Return False
        End If
    End Function
End Class
