Imports System.Net.Sockets
Imports System.Net

''' <summary>
''' Serves one browser connection. The reads up to the blank line after the headers are handled as one
''' HTTP request. After a GET is answered, the connection is closed.
''' </summary>
Public Class clsWebClient

    Event SocketDisconnected(ByVal Sender As Object)


    Public StatusCode As String
    Public AppendHeader As String


    Private mgID As Guid = Guid.NewGuid()

    Private mobjServer As Object


    Private mobjWebServer As clsWebServer
    Private mobjClient As TcpClient
    Private mobjText As New Text.StringBuilder
    ''' <summary>
    ''' Reads ask for at most 1024 bytes, so a longer request arrives in several reads.
    ''' </summary>
    Private marData(1024) As Byte
    Public mobjSocket As Socket
    Private nsSocket As NetworkStream

    Private bDisconnect As Boolean = False
    Public Index As String = ""


    Private HarddrivePaths As New Collections.Specialized.StringCollection
    Private ExposeFunctions As clsWebExposedProcedures

    Private Function AuthenticateUser(ByVal Username As String, ByVal Password As String) As Boolean


            If Username = mobjWebServer.ValidUsername And Password = mobjWebServer.ValidPassword Then
                Return True
            Else
                Return False
            End If

    End Function
    
    ''' <summary>
    ''' Each entry is "webname|folder". The part before | is compared with the segment after /hd, so
    ''' /hd/logs/a.txt is looked up under "/logs".
    ''' </summary>
    Private Function SetHarddriveExposedPaths()
        'Add wanted paths to the Harddrive to allow access on the web server 

        HarddrivePaths.Add("/logs|" & Application.StartupPath & "\logs\")

    End Function


    Public Sub New(ByVal ClientSocket As Socket, ByVal Server As Object, ByVal WebServer As clsWebServer)

        mobjSocket = ClientSocket
        mobjServer = Server
        mobjWebServer = WebServer

        ' Paths are registered before the first BeginRead so they exist when the first request is
        ' handled.
        SetHarddriveExposedPaths()
        ' create the NetworkStream with the socket and
        ' start reading client data into buffer

        nsSocket = New NetworkStream(mobjSocket)
        nsSocket.BeginRead(marData, 0, 1024, AddressOf DoStreamReceive, Nothing)

    End Sub

    ''' <summary>
    ''' Each byte is widened to one Char with no text decoding. At the last byte of the slice,
    ''' ProcessCommand runs once the text holds the blank line that ends the headers, and mobjText
    ''' is empty afterwards; until then the next read adds to it.
    ''' </summary>
    Private Sub BuildString(ByVal Bytes() As Byte, ByVal offset As Integer, ByVal count As Integer)
        Dim iCnt As Integer
        For iCnt = offset To offset + count - 1


            If iCnt = offset + count - 1 Then
                ' this is our last byte for this command line
                mobjText.Append(ChrW(Bytes(iCnt)))
                If mobjText.ToString.Contains(vbCrLf & vbCrLf) Then
                    ProcessCommand(mobjText.ToString)
                    mobjText = New Text.StringBuilder
                End If
            Else
                mobjText.Append(ChrW(Bytes(iCnt)))
            End If
        Next iCnt
    End Sub

    ''' <summary>
    ''' Read callback, run on a thread pool thread. It either starts the next read or, once
    ''' bDisconnect is set, closes the socket.
    ''' </summary>
    Private Sub DoStreamReceive(ByVal ar As IAsyncResult)
        Dim iCharCount As Integer

        Try
            ' read the byte array of client data into the buffer
            SyncLock nsSocket
                iCharCount = nsSocket.EndRead(ar)
            End SyncLock

            ' A zero-byte read means the peer closed the connection. No read is restarted. Exit
            ' Sub still runs the Finally, which closes the socket because bDisconnect is now True.
            If iCharCount < 1 Then

                bDisconnect = True
                RaiseEvent SocketDisconnected(Me)
                ' turned off the Beginread because
                ' if connection is closed, this loops hard 
                ' as an infinite loop
                Exit Sub
            End If
            ' append new data to existing data
            BuildString(marData, 0, iCharCount)

        Catch ex As Exception
            ' An error from EndRead or request handling ends the connection: the Finally closes it.
            Console.WriteLine("Error")
            CloseMe()
        Finally
            ' Request handling ends with CloseMe, which sets bDisconnect, so after a response this
            ' path closes the socket instead of reading again.
            If Not bDisconnect Then
                Try
                    If mobjSocket.Connected Then
                        SyncLock nsSocket
                            nsSocket = New NetworkStream(mobjSocket)
                            nsSocket.BeginRead(marData, 0, 1024, AddressOf DoStreamReceive, Nothing)

                        End SyncLock
                    End If
                Finally

                End Try
            Else
                If Not mobjSocket Is Nothing Then
                    mobjSocket.Close()
                    mobjSocket = Nothing
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Writes Data as UTF-8 text. The writer is flushed but not disposed, because disposing it
    ''' would also close nsSocket.
    ''' </summary>
    Public Sub SendData(ByVal Data As String)

        Dim stmOut As New IO.StreamWriter(nsSocket)
        stmOut.Write(Data)
        stmOut.Flush()

    End Sub

    ''' <summary>
    ''' Requires mobjSocket, which is set to Nothing once the connection has been closed.
    ''' </summary>
    Public ReadOnly Property RemoteHostIP() As String
        Get
            Dim Target As IPEndPoint
            Target = mobjSocket.RemoteEndPoint
            Return Target.Address.ToString

        End Get
    End Property

    ''' <summary>
    ''' Only flags the connection and raises the event. When called during request handling, the
    ''' socket is closed by the Finally in DoStreamReceive after the current request returns.
    ''' </summary>
    Public Sub CloseMe()
        bDisconnect = True

        RaiseEvent SocketDisconnected(Me)
    End Sub


    ''' <summary>
    ''' The first line must be "method URL version". Fewer than three space-separated parts throws,
    ''' is logged, and the connection is closed with no response. Methods other than GET get no
    ''' response at all.
    ''' </summary>
    Private Sub ProcessCommand(ByVal strCommand As String)

        Dim strMethod As String
        Dim strURL As String
        Dim strVersion As String
        Dim strHeader() As String
        Try

            Dim arCommands As String()
            arCommands = Split(strCommand, vbCrLf, -1, CompareMethod.Text)

            'strHeader(0) is method url version

            strHeader = Split(arCommands(0), Chr(32), -1, CompareMethod.Text)
            strMethod = strHeader(0)
            strURL = strHeader(1)
            strVersion = strHeader(2)

            Select Case UCase(strMethod)
                Case "GET"
                    strURL = UrlDecode(strURL)
                    Request_Get(strURL, arCommands)
                Case Else
                    'Not implemented
            End Select

        Catch ex As Exception
            Console.WriteLine(ex.ToString)
            CloseMe()
        End Try

    End Sub

    ''' <summary>
    ''' Turns + into a space and %XX into the character with that hex code. Empty input returns
    ''' Nothing. A % not followed by two hex digits makes CInt throw.
    ''' </summary>
    Private Function UrlDecode(ByVal sEncoded As String) As String
        If sEncoded = "" Then Exit Function

        Dim l As Long
        l = 0

        Do
            '' We look for the + sign in the encoded string and replace is with a space
            l = InStr(l + 1, sEncoded, "+", CompareMethod.Text)
            If l > 0 Then
                Mid$(sEncoded, l, 1) = " "
            Else
                Exit Do
            End If

        Loop

        l = 0
        '' We look for the % sign in the encoded string to find hex character escape/we use the
        '' MID$ method to pickup the next two characters, those are in hex so to convert them we
        '' cast them into a base 10 number(Integer), then into a character. When replacing the text in
        '' the string we cut out the first character in the original string/escape % and set the second
        '' to the new character. We now have cut out to left over hex number in the old string
        '' we cut them out by slicing the old string into a newstring and adding the last two bits.

        Do
            l = InStr(l + 1, sEncoded, "%", CompareMethod.Text)

            If l > 0 Then
                ' Example: "a%20b" first becomes "a 20b", then the two hex digits are cut out,
                ' giving "a b". The next search starts after the inserted character, so "%2541"
                ' gives "%41", not "A".
                Mid$(sEncoded, l, 1) = Chr(CInt("&H" & Mid$(sEncoded, l + 1, 2)))
                sEncoded = Left(sEncoded, l) & Mid(sEncoded, l + 3)
            Else
                Exit Do
            End If

        Loop

        UrlDecode = sEncoded

    End Function

    ''' <summary>
    ''' Requires a Basic Authorization header whose user and password match the server's values.
    ''' Routing uses the request line from strHeader(0) as received.
    ''' </summary>
    Private Function Request_Get(ByVal strURL As String, ByVal strHeader() As String)
        Dim bAuthenticated As Boolean = False
        Dim LinkBoolean As Boolean = False
        Dim LocalFile As Boolean
        Dim FullLocalFileName As String

        For i As Integer = strHeader.GetLowerBound(0) To strHeader.GetUpperBound(0)
            If strHeader(i).StartsWith("Authorization: Basic") Then
                'This is where we will process the Authorized header to decode and determine access

                Dim b64 As String = Mid(strHeader(i), 21) 'Grabs the base64 encoded username / password
                Dim output As String
                Dim stb As New Text.StringBuilder

                Dim cb64Bytes As Byte() = System.Convert.FromBase64String(b64)
                For Each bt As Byte In cb64Bytes
                    stb.Append(ChrW(bt))
                Next

                output = stb.ToString

                ' The split is at every colon, so the password is the text between the first and
                ' second colon, and a value with no colon throws.
                Dim arCredentials() As String = Split(output, ":", -1, CompareMethod.Binary)
                Dim Username As String = arCredentials(0)
                Dim Password As String = arCredentials(1)

                'Set bAuthenticated to true to allow the request to be handled
                If AuthenticateUser(Username, Password) = True Then
                    bAuthenticated = True
                    'Else It is set to false inside the beginning function
                End If

            End If
        Next

        ' The WWW-Authenticate header makes the browser ask for credentials and retry.
        If bAuthenticated = False Then
            'Not authorized

            Dim BuildString As String = ""
            Console.WriteLine("WebServer: Request Authentication")

            BuildString &= "HTTP/1.0 401 Unauthorized" & vbCrLf
            BuildString &= "WWW-Authenticate: Basic realm = ""BlazeRegulator.NET Web Admin""" & vbCrLf
            BuildString &= vbCrLf
            BuildString &= "401 Unauthorized"

            SendData(BuildString)
            CloseMe()
        Else
            If bAuthenticated = True Then
                Dim ExposeThis As String = "" 'The data we will send back 

                Dim strRequest() As String = Split(strHeader(0), " ", -1, CompareMethod.Text)
                Dim strMethod As String = strRequest(0)
                Dim strURL_Check As String = strRequest(1)

                Console.WriteLine("WebServer: " & strMethod & " " & strURL_Check)

                'Get mime type for content header
                Dim strMIME As String = DetermineMIME(strURL_Check)
                ' Only %20 is decoded for routing and file lookup; other escapes stay as sent.
                strURL_Check = strURL_Check.Replace("%20", " ")

                StatusCode = "HTTP/1.0 200 OK" 'Default

                Dim strPath As String = "/"

                ' Starting the search at index 2 skips the leading slash, so "/embed/x.png" gives
                ' strPath "/embed". The root and a one-segment path such as "/index.htm" keep "/"
                ' and get an empty 200 response.
                If strURL_Check.Length > 2 AndAlso strURL_Check.IndexOf("/", 2) > 0 Then
                    strPath = Microsoft.VisualBasic.Left(strURL_Check, strURL_Check.IndexOf("/", 2))
                End If

                Select Case strPath

                    Case "/"
                        'nothing for root

                    Case "/embed"
                        ' Embeded System.Reflection.Assembly files

                        If EmbeddedFileExists(strURL_Check.Remove(0, strURL_Check.LastIndexOf("/") + 1)) = False Then
                            StatusCode = "HTTP/1.0 404 Not Found"

                        End If

                        ' Embedded responses are streamed after the headers, so no Content-Length
                        ' is sent and closing the connection marks the end of the body.
                        LinkBoolean = True

                    ' Example: "/function/Foo?a=1&b=2" calls Foo("1", "2"). Parameter names are
                    ' ignored. Values are passed as strings in query order, and an item without
                    ' "=" is passed whole.
                    Case "/function" 'Call Procedure by name in this class, and send back the returned value (Data has to be string for this)

                        Dim Parameters() As String = New String() {}
                        Dim FunctionCall As String = strURL_Check

                        If strURL_Check.IndexOf("?") > 0 Then
                            Dim strParameters As String = Microsoft.VisualBasic.Right(strURL_Check, Len(strURL_Check) - (strURL_Check.IndexOf("?") + 1))
                            Parameters = Split(strParameters, "&")

                            For i As Integer = Parameters.GetLowerBound(0) To Parameters.GetUpperBound(0)
                                Parameters(i) = Parameters(i).Remove(0, Parameters(i).IndexOf("=") + 1)
                            Next

                            FunctionCall = Microsoft.VisualBasic.Left(strURL_Check, strURL_Check.IndexOf("?"))
                        End If

                        'Call the procedure by Name used this call to expose any function in any class/form defined as
                        'Public Function {Name}(ByVal Param1 as Type1, ByVal Param2 as type2 ...ect) As Type
                        ExposeFunctions = New clsWebExposedProcedures(Me, Nothing)
                        FunctionCall = FunctionCall.Remove(0, FunctionCall.LastIndexOf("/") + 1)

                        ' The String array fills the ParamArray, so each query value becomes one
                        ' argument.
                        ExposeThis = CallByNameProcedure(FunctionCall, Parameters)

                        ' A new instance is made for every call, so exposed procedures keep no
                        ' state between requests.
                        ExposeFunctions = Nothing

                    Case "/hd"


                        'Harddrive
                        Dim HardDrive As String = "" 'ex C:/Windows/System32/
                        Dim Name As String = "" 'AKA webPath ex /HD/
                        Dim RelativePath As String = "" 'What comes after it .. ex folder\test.htm

                        'Name is 2nd up to 1st / 
                        Name = Microsoft.VisualBasic.Right(strURL_Check, Len(strURL_Check) - strURL_Check.IndexOf("/", 2))

                        If Name.EndsWith("/") Then
                            Name.Remove(0, 1) 'ROOT
                        End If

                        ' Example: Name "/logs/a.txt" splits into Name "/logs" and RelativePath
                        ' "/a.txt". A bare "/" matches no entry.
                        If Name.Length > 2 AndAlso Name.IndexOf("/", 2) > 0 Then
                            RelativePath = Name.Remove(0, Name.IndexOf("/", 2))
                            Name = Microsoft.VisualBasic.Left(Name, Name.IndexOf("/", 2))
                        End If

                        Dim HarddriveSearch As String

                        Dim HE As Collections.Specialized.StringEnumerator = HarddrivePaths.GetEnumerator
                        While HE.MoveNext
                            Dim HardDriveEntry As String = HE.Current
                            HarddriveSearch = Split(HardDriveEntry, "|")(0)
                            ' An unmatched name leaves HardDrive empty, which leads to 404. If two
                            ' entries share a name, the last one wins.
                            If HarddriveSearch = Name Then
                                'We found it. 
                                HardDrive = Split(HardDriveEntry, "|")(1)
                            End If
                        End While

                        'Replace the / with \ for dos browsing 
                        RelativePath = RelativePath.Replace("/", "\")

                        'This is will convert the rest of the path to the dos path to match the folder, 

                        If HardDrive <> "" AndAlso IsInsideFolder(HardDrive, HardDrive & RelativePath) Then
                            'Browse for it on the Harddrive
                            Dim ftproot As IO.FileSystemInfo = New IO.DirectoryInfo(HardDrive & RelativePath)
                            If ftproot.Exists = True Then
                                'Check if we have access to the directory and only just check that by trying to list a file or folder. If we cant 
                                'Send 403 Error
                                Dim FinalPath As String
                                FinalPath = strURL_Check

                                ' Listing links are FinalPath plus the entry name, so FinalPath
                                ' must end with "/".
                                If strURL_Check.EndsWith("/") = False Then FinalPath &= "/"

                                Try
                                    ' Creating a DirectoryInfo does not touch the disk. Access
                                    ' errors come from GetDirectories and GetFiles inside
                                    ' HTMLDirList and become 403 here.
                                    Dim testAccess As New IO.DirectoryInfo(HardDrive & RelativePath)
                                    testAccess = Nothing

                                    ExposeThis = HTMLDirList(HardDrive & RelativePath, FinalPath)

                                Catch ex As System.UnauthorizedAccessException
                                    StatusCode = "HTTP/1.0 403 Forbidden"
                                    ExposeThis = "Error 403 Forbidden"

                                Catch ex As Exception
                                    StatusCode = "HTTP/1.0 404 Not Found"
                                    ExposeThis = "Error 404 Not Found"

                                End Try

                            Else
                                'Check if its directly a file and exists, then server it
                                ftproot = New IO.FileInfo(HardDrive & RelativePath)
                                If ftproot.Exists = True Then
                                    ' The file is streamed after the headers, without
                                    ' Content-Length.
                                    FullLocalFileName = HardDrive & RelativePath
                                    LocalFile = True
                                Else
                                    StatusCode = "HTTP/1.0 404 Not Found"
                                    ExposeThis = "Error 404 Not Found"
                                End If
                            End If

                            ftproot = Nothing
                        Else
                            StatusCode = "HTTP/1.0 404 Not Found"
                            ExposeThis = "Error 404 Not Found"
                        End If

                    ' Unknown first segments get 501 with an empty body.
                    Case Else

                        'Send 501 Error would be done because it is not implemented at this location
                        StatusCode = "HTTP/1.0 501 Not Implemented"
                End Select


                Dim BuildString As String = ""
                BuildString &= StatusCode & vbCrLf
                If LinkBoolean = False And LocalFile = False Then
                    ' Len counts characters and the body is written with ASCII, one byte per
                    ' character, so the length matches. Characters outside ASCII are sent as "?".
                    BuildString &= "Content-Length: " & Len(ExposeThis) & vbCrLf
                End If
                BuildString &= "Content-Type: " & strMIME & vbCrLf
                ' Must be empty or end with vbCrLf itself, since the next header is appended
                ' directly.
                BuildString &= AppendHeader
                BuildString &= "Server: BRNET/1.2" & vbCrLf
                BuildString &= vbCrLf

                If LocalFile = True Then
                    SendData(BuildString)
                    SendLocalFile(FullLocalFileName)
                    CloseMe()
                ElseIf LinkBoolean = False Then
                    SendData(BuildString)
                    nsSocket.Write(Text.Encoding.ASCII.GetBytes(ExposeThis), 0, ExposeThis.Length)
                    nsSocket.Flush()
                    CloseMe() 'Will close up the connection and allow other clients to connect!
                Else
                    'Data with Embedded files will be sent
                    SendData(BuildString)
                    SendEmbeddedFile(strURL_Check.Remove(0, strURL_Check.LastIndexOf("/") + 1))
                    CloseMe()
                End If

            End If
        End If

    End Function

    ''' <summary>
    ''' Both full paths get a trailing separator before comparing, so "...\logs2\" does not count as
    ''' inside "...\logs\", while the base folder itself does. GetFullPath resolves ".." first, so
    ''' such segments cannot leave BaseFolder. Case is ignored.
    ''' </summary>
    Private Function IsInsideFolder(ByVal BaseFolder As String, ByVal FullName As String) As Boolean
        Dim BasePath As String = IO.Path.GetFullPath(BaseFolder)
        If Not BasePath.EndsWith(IO.Path.DirectorySeparatorChar) Then BasePath &= IO.Path.DirectorySeparatorChar
        Dim TargetPath As String = IO.Path.GetFullPath(FullName)
        If Not TargetPath.EndsWith(IO.Path.DirectorySeparatorChar) Then TargetPath &= IO.Path.DirectorySeparatorChar
        Return TargetPath.StartsWith(BasePath, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Resource names are the assembly name, a dot, then the requested name. For example,
    ''' "logo.png" in assembly App becomes "App.logo.png".
    ''' </summary>
    Private Function GetEmbeddedFile(ByVal EmbeddedClass As String) As String
        Dim thisAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Setup As String

        Dim manifestName As String = thisAssembly.GetName.Name & "." & EmbeddedClass
        Dim stream As System.IO.Stream = thisAssembly.GetManifestResourceStream(manifestName)
        Dim reader As System.IO.StreamReader

        If stream Is Nothing = False Then

            reader = New System.IO.StreamReader(stream)
            Setup = reader.ReadToEnd()

            reader.Close()
            stream.Close()
        Else
            StatusCode = "HTTP/1.0 404 Not Found"
            Setup = "Error 404 Not Found"

        End If
        reader = Nothing
        stream = Nothing
        thisAssembly = Nothing

        Return Setup

    End Function

    Private Function EmbeddedFileExists(ByVal EmbeddedClass As String) As Boolean

        Dim thisAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()

        Dim manifestName As String = thisAssembly.GetName.Name & "." & EmbeddedClass

        Dim stream As System.IO.Stream = thisAssembly.GetManifestResourceStream(manifestName)

        If stream Is Nothing = True Then
            Return False
        End If
        Return True

    End Function

    ''' <summary>
    ''' Copies the resource to the socket in 1024-byte blocks, and the final zero-byte read ends the
    ''' loop.
    ''' </summary>
    Private Function SendEmbeddedFile(ByVal EmbeddedClass As String) As Boolean
        Dim thisAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()

        Dim manifestName As String = thisAssembly.GetName.Name & "." & EmbeddedClass

        Dim stream As System.IO.Stream = thisAssembly.GetManifestResourceStream(manifestName)
        Dim reader As System.IO.StreamReader

        If stream Is Nothing = False Then

            Dim buffer(1024) As Byte
            Dim br As Integer

            Do
                br = stream.Read(buffer, 0, 1024)

                nsSocket.Write(buffer, 0, br)
                nsSocket.Flush()
            Loop Until br = 0

            stream.Close()
        Else
            ' The headers have already been sent at this point, so only the body text reaches the
            ' client.
            StatusCode = "HTTP/1.0 404 Not Found"

            SendData("Error 404 Not Found")

        End If

        reader = Nothing
        stream = Nothing
        thisAssembly = Nothing

    End Function

    ''' <summary>
    ''' FileMode.Open throws if the file is missing. The exception reaches ProcessCommand after the
    ''' headers were sent. The file is only read, and may be open for writing elsewhere.
    ''' </summary>
    Private Function SendLocalFile(ByVal FileName As String) As Boolean

        Dim stream As System.IO.Stream = New System.IO.FileStream(FileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
        Dim reader As System.IO.StreamReader

        If stream Is Nothing = False Then

            Dim buffer(1024) As Byte
            Dim br As Integer

            Try
                Do
                    br = stream.Read(buffer, 0, 1024)

                    nsSocket.Write(buffer, 0, br)
                    nsSocket.Flush()
                Loop Until br = 0
            Finally
                stream.Close()
            End Try
        Else
            StatusCode = "HTTP/1.0 404 Not Found"
            SendData("Error 404 Not Found")

        End If

        reader = Nothing
        stream = Nothing

    End Function

    ''' <summary>
    ''' Any failure, such as an unknown name or a wrong argument count, becomes a 400 whose body
    ''' holds the exception message.
    ''' </summary>
    Private Function CallByNameProcedure(ByVal ProcName As String, ByVal ParamArray Args() As Object) As Object
        'For the web server we expose a class instead of the application directly
        Try
            CallByNameProcedure = CallByName(ExposeFunctions, ProcName, CallType.Method, Args)
        Catch ex As System.Exception
            StatusCode = "HTTP/1.0 400 Bad Request"

            CallByNameProcedure = "400 Bad Request" & vbCrLf & vbCrLf & ex.Message

        End Try
    End Function

    ''' <summary>
    ''' The query string is removed first. The match is case-sensitive, so ".HTM" falls back to
    ''' application/octet-stream.
    ''' </summary>
    Public Function DetermineMIME(ByVal FilenameExtention As String)
        ' Server MIME file types
        Dim Filename As String = FilenameExtention
        DetermineMIME = "application/octet-stream"

        If FilenameExtention.IndexOf("?") > 0 Then
            Filename = Microsoft.VisualBasic.Left(FilenameExtention, FilenameExtention.IndexOf("?"))
        End If

        If Filename.EndsWith(".html") = True Then
            DetermineMIME = "text/html"
        End If
        If Filename.EndsWith(".htm") = True Then
            DetermineMIME = "text/html"
        End If
        If Filename.EndsWith(".txt") = True Then
            DetermineMIME = "text/plain"
        End If
        If Filename.EndsWith(".log") = True Then
            DetermineMIME = "text/plain"
        End If
        If Filename.EndsWith(".ini") = True Then
            DetermineMIME = "text/plain"
        End If
        If Filename.EndsWith(".jpg") = True Then
            DetermineMIME = "image/jpeg"
        End If
        If Filename.EndsWith(".jpeg") = True Then
            DetermineMIME = "image/jpeg"
        End If
        If Filename.EndsWith(".jpe") = True Then
            DetermineMIME = "image/jpeg"
        End If
        If Filename.EndsWith(".gif") = True Then
            DetermineMIME = "image/gif"
        End If
        If Filename.EndsWith(".png") = True Then
            DetermineMIME = "image/x-png"
        End If
        If Filename.EndsWith(".bmp") = True Then
            DetermineMIME = "image/x-ms-bmp"
        End If
    End Function

    ''' <summary>
    ''' Lists subfolders first, then files. Folder links end in "/" so the browser resolves the next
    ''' request inside that folder. Errors from GetDirectories or GetFiles propagate to the caller.
    ''' </summary>
    Private Function HTMLDirList(ByVal Dir As String, ByVal URL As String) As String
        Dim InteralURL As String = URL

        If URL.EndsWith("/") = True Then
            InteralURL = Microsoft.VisualBasic.Left(URL, Len(URL) - 1)
        End If

        Dim Data As String = ""
        Data &= "<HTML><BODY>"
        Data &= "<FONT face=""Courier New"" size=""2"">"
        Data &= "<TABLE id=""Table1"" cellSpacing=""0"" cellPadding=""0"" width=""100%"" border=""0"">"
        Data &= "<TR>"
        Data &= "<TD style=""WIDTH: 50%""><STRONG><FONT size=""2"">Filename</FONT></STRONG></TD>"
        Data &= "<TD style=""WIDTH: 25%""><STRONG><FONT size=""2"">Size (Bytes)</FONT></STRONG></TD>"
        Data &= "<TD><STRONG><FONT size=""2"">Date</FONT></STRONG></TD>"
        Data &= "</TR>"

        Dim dirs As IO.DirectoryInfo()
        Dim files As IO.FileInfo()
        Dim dir_ As IO.DirectoryInfo
        Dim di As New IO.DirectoryInfo(Dir)

        dirs = di.GetDirectories
        files = di.GetFiles

        For Each dir_ In dirs
            Data &= "<TR>"
            Data &= "<TD style=""WIDTH: 50%""><FONT size=""2""><a href=""" & URL & dir_.Name & "/"">" & dir_.Name & "</a></FONT></TD>"
            Data &= "<TD style=""WIDTH: 25%""><FONT size=""2"">" & "Directory" & "</FONT></TD>"
            Data &= "<TD><FONT size=""2""></FONT></TD>"
            Data &= "</TR>"
        Next

        Dim file As IO.FileInfo
        For Each file In files
            Data &= "<TR>"
            Data &= "<TD style=""WIDTH: 50%""><FONT size=""2""><a href=""" & URL & file.Name & """>" & file.Name & "</a></FONT></TD>"
            Data &= "<TD style=""WIDTH: 25%""><FONT size=""2"">" & file.Length & "</FONT></TD>"
            Data &= "<TD><FONT size=""2"">" & file.LastWriteTime & "</FONT></TD>"
            Data &= "</TR>"
        Next

        Data &= "</TABLE>"
        Data &= "</FONT>"
        Data &= "</BODY></HTML>"
        HTMLDirList = Data
    End Function

End Class
