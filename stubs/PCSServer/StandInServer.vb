' A plain stand-in for the product's web service: SOAP 1.1 over HttpListener on 127.0.0.1, with a folder as its store.
''' <summary>
''' Usage: PCSServer.exe port storeFolder. Shared patterns are the files directly in the store folder;
''' users, owners and messages live in its "users" subfolder.
''' </summary>
Public Module StandInServer

    Private Const NS As String = "http://tempuri.org/"
    Private Const SoapNS As String = "http://schemas.xmlsoap.org/soap/envelope/"

    Sub Main(ByVal args As String())
        Start(CInt(args(0)), args(1))
        Console.WriteLine("PCSServer listening on http://localhost:" & args(0) & "/PCSService.asmx, store " & args(1))
        System.Threading.Thread.Sleep(System.Threading.Timeout.Infinite)
    End Sub

    ''' <summary>
    ''' Starts answering on a background thread; Stop/Close the returned listener to end it.
    ''' </summary>
    Public Function Start(ByVal port As Integer, ByVal store As String) As System.Net.HttpListener
        System.IO.Directory.CreateDirectory(System.IO.Path.Combine(store, "users"))
        Dim l As New System.Net.HttpListener
        l.Prefixes.Add("http://127.0.0.1:" & port & "/")
        l.Prefixes.Add("http://localhost:" & port & "/")
        l.Start()
        Dim t As New System.Threading.Thread(Sub() Serve(l, store))
        t.IsBackground = True
        t.Start()
        Return l
    End Function

    Private Sub Serve(ByVal l As System.Net.HttpListener, ByVal store As String)
        Do While l.IsListening
            Dim c As System.Net.HttpListenerContext
            Try
                c = l.GetContext()
            Catch
                Exit Do
            End Try
            Try
                Reply(c, store)
            Catch ex As Exception
                Console.WriteLine(ex.Message) ' e.g. the client hung up (a cancel)
            End Try
        Loop
    End Sub

    Private Sub Reply(ByVal c As System.Net.HttpListenerContext, ByVal store As String)
        Dim lBody As String
        Dim lOp As System.Xml.XmlElement = Nothing
        c.Response.ContentType = "text/xml; charset=utf-8"
        Try
            Dim lDoc As New System.Xml.XmlDocument
            lDoc.Load(c.Request.InputStream)
            lOp = lDoc.DocumentElement("Body", SoapNS).ChildNodes.OfType(Of System.Xml.XmlElement)().First()
            Dim lResult As Object = Answer(lOp, store)
            If TypeOf lResult Is Byte() Then lResult = Convert.ToBase64String(CType(lResult, Byte()))
            lBody = "<" & lOp.LocalName & "Response xmlns=""" & NS & """><" & lOp.LocalName & "Result>" &
                System.Security.SecurityElement.Escape(CStr(lResult)) & "</" & lOp.LocalName & "Result></" & lOp.LocalName & "Response>"
        Catch ex As Exception
            c.Response.StatusCode = 500
            lBody = "<soap:Fault><faultcode>soap:Server</faultcode><faultstring>" & System.Security.SecurityElement.Escape(ex.Message) & "</faultstring><detail /></soap:Fault>"
        End Try
        Dim lBytes As Byte() = System.Text.Encoding.UTF8.GetBytes("<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""" & SoapNS & """><soap:Body>" & lBody & "</soap:Body></soap:Envelope>")
        c.Response.ContentLength64 = lBytes.Length
        c.Response.OutputStream.Write(lBytes, 0, lBytes.Length)
        c.Response.Close()
    End Sub

    ''' <summary>
    ''' The reply to one operation; an exception becomes a SOAP fault.
    ''' </summary>
    Private Function Answer(ByVal op As System.Xml.XmlElement, ByVal store As String) As Object
        Dim p = Function(name As String) If(op(name, NS) Is Nothing, "", op(name, NS).InnerText)
        Dim lUsers As String = System.IO.Path.Combine(store, "users", "users.txt")
        Dim lOwners As String = System.IO.Path.Combine(store, "users", "owners.txt")
        Select Case op.LocalName
            Case "GetPatternList"
                Return String.Join(vbLf, Patterns(store))
            Case "GetPatternDetails"
                Return Details(PatternPath(store, p("fileName"), True), lOwners)
            Case "GetFile"
                Return System.IO.File.ReadAllBytes(PatternPath(store, p("fileName"), True))
            Case "ProcessFileRequest"
                PatternPath(store, p("fileName"), True)
                Return "OK"
            Case "PCSPatternShare", "UploadFile"
                Dim lPath As String = PatternPath(store, p("fileName"), False)
                System.IO.File.WriteAllBytes(lPath, Convert.FromBase64String(p("data")))
                System.IO.File.AppendAllText(lOwners, System.IO.Path.GetFileName(lPath) & vbTab & p("userID") & vbLf)
                Return "Shared " & System.IO.Path.GetFileName(lPath)
            Case "PCSRemoveShare"
                System.IO.File.Delete(PatternPath(store, p("fileName"), True))
                Return "Removed " & p("fileName")
            Case "GetMyPatterns"
                Return String.Join(vbLf, Patterns(store).Where(Function(f) Owner(f, lOwners) = p("userID")))
            Case "PostUser"
                If UserID(lUsers, p("userName"), Nothing) <> "0" Then Throw New Exception("User exists: " & p("userName"))
                Dim lID As Integer = Lines(lUsers).Count + 1
                System.IO.File.AppendAllText(lUsers, lID & vbTab & p("userName") & vbTab & p("password") & vbLf)
                Return CStr(lID)
            Case "VerifyUser"
                Return UserID(lUsers, p("userName"), p("password"))
            Case "GetFieldList"
                Return "Name" & vbLf & "Title" & vbLf & "Author" & vbLf & "Size" & vbLf & "Owner"
            Case "GetDesignerList"
                Return String.Join(vbLf, Patterns(store).Select(Function(f) Field(System.IO.Path.Combine(store, f), "Author")).Where(Function(a) a <> "").Distinct())
            Case "GetCategoryList"
                Return "User Group"
            Case "GetShoppingCart"
                Return "Items: 0" & vbLf & "Total: 0.00" & vbLf & "Paid: No"
            Case "GetCartTax"
                Return "0.00"
            Case "SoftwareUnlock", "SoftwareRegister"
                Return "Refused"
            Case "SoftwareUpdate"
                Return "No update"
            Case "MessageSend"
                System.IO.File.AppendAllText(System.IO.Path.Combine(store, "users", "messages.txt"), p("userID") & vbTab & p("message") & vbLf)
                Return "Sent"
        End Select
        Throw New Exception("Unknown operation " & op.LocalName)
    End Function

    Private Function Patterns(ByVal store As String) As IEnumerable(Of String)
        Return System.IO.Directory.GetFiles(store).Select(Function(f) System.IO.Path.GetFileName(f)).OrderBy(Function(f) f)
    End Function

    Private Function PatternPath(ByVal store As String, ByVal fileName As String, ByVal mustExist As Boolean) As String
        Dim lPath As String = System.IO.Path.Combine(store, System.IO.Path.GetFileName(fileName))
        If fileName = "" OrElse (mustExist AndAlso Not System.IO.File.Exists(lPath)) Then Throw New Exception("No such pattern: " & fileName)
        Return lPath
    End Function

    Private Function Lines(ByVal fileName As String) As String()
        If Not System.IO.File.Exists(fileName) Then Return New String() {}
        Return System.IO.File.ReadAllLines(fileName)
    End Function

    ''' <summary>
    ''' The user's ID, "0" for none; a Nothing password matches any.
    ''' </summary>
    Private Function UserID(ByVal users As String, ByVal name As String, ByVal password As String) As String
        For Each lLine As String In Lines(users)
            Dim f As String() = lLine.Split(vbTab(0))
            If f(1) = name AndAlso (password Is Nothing OrElse f(2) = password) Then Return f(0)
        Next
        Return "0"
    End Function

    Private Function Owner(ByVal fileName As String, ByVal owners As String) As String
        Dim lOwner As String = ""
        For Each lLine As String In Lines(owners)
            If lLine.StartsWith(fileName & vbTab) Then lOwner = lLine.Substring(fileName.Length + 1)
        Next
        Return lOwner
    End Function

    ''' <summary>
    ''' A top-level element of the pattern's XML ("" when it is not there or the file is no XML).
    ''' </summary>
    Private Function Field(ByVal path As String, ByVal name As String) As String
        Try
            Dim e As XElement = XDocument.Load(path).Root.Element(name)
            Return If(e Is Nothing, "", e.Value)
        Catch
            Return ""
        End Try
    End Function

    Private Function Details(ByVal path As String, ByVal owners As String) As String
        Dim lName As String = System.IO.Path.GetFileName(path)
        Return "Name: " & lName & vbLf & "Title: " & Field(path, "Title") & vbLf & "Author: " & Field(path, "Author") & vbLf &
            "Size: " & Field(path, "Width") & " x " & Field(path, "Height") & vbLf & "Owner: " & Owner(lName, owners)
    End Function

End Module
