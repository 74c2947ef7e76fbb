' Stand-in for the update server behind https://updates.example. It listens on 127.0.0.1:443
' with the certificate server.pfx of the folder it is given (argument 1) and answers
'   POST /Abfrage_AR_Tools_POST.php  var=NAME  with the line of updates.txt whose first column
'        is NAME ("NAME???version???download???download"), else "Keine passenden Einträge
'        vorhanden."
'   GET /download/FILE               with the file FILE of that folder
' updates.txt is read at each request, so it can be changed while the server runs.
Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Authentication
Imports System.Security.Cryptography.X509Certificates
Imports System.Text

Module UpdateServer
    Sub Main(args As String())
        Dim lFolder = args(0)
        Dim lCertificate As New X509Certificate2(Path.Combine(lFolder, "server.pfx"), "")
        Dim lListener As New TcpListener(IPAddress.Loopback, 443)
        lListener.Server.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
        lListener.Start()
        Do
            Using lClient = lListener.AcceptTcpClient(), lStream As New SslStream(lClient.GetStream())
                Try
                    lStream.AuthenticateAsServer(lCertificate, False, SslProtocols.Tls12, False)
                    Answer(lStream, lFolder)
                Catch ex As Exception
                    Console.Error.WriteLine("update server (stand-in): " & ex.Message)
                End Try
            End Using
        Loop
    End Sub

    Private Sub Answer(pStream As Stream, pFolder As String)
        Dim lHead As New StringBuilder
        Do Until lHead.ToString().EndsWith(vbCrLf & vbCrLf)
            Dim lByte = pStream.ReadByte()
            If lByte < 0 Then Return
            lHead.Append(ChrW(lByte))
        Loop
        Dim lLines = lHead.ToString().Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
        Dim lRequest = lLines(0).Split(" "c)
        Dim lLength = lLines.Where(Function(l) l.StartsWith("Content-Length:", StringComparison.OrdinalIgnoreCase)).Select(Function(l) CInt(l.Substring(15).Trim())).FirstOrDefault()
        Dim lBody(lLength - 1) As Byte
        Dim lRead = 0
        Do While lRead < lLength
            lRead += pStream.Read(lBody, lRead, lLength - lRead)
        Loop

        Dim lStatus = "200 OK"
        Dim lAnswer As Byte()
        If lRequest(0) = "POST" AndAlso lRequest(1) = "/Abfrage_AR_Tools_POST.php" Then
            Dim lVar = Encoding.UTF8.GetString(lBody).Split("&"c).Where(Function(p) p.StartsWith("var=")).Select(Function(p) WebUtility.UrlDecode(p.Substring(4))).FirstOrDefault()
            Dim lRow = File.ReadAllLines(Path.Combine(pFolder, "updates.txt")).FirstOrDefault(Function(l) l.Split({"???"}, StringSplitOptions.None)(0) = lVar)
            lAnswer = Encoding.UTF8.GetBytes(If(lRow, "Keine passenden Einträge vorhanden."))
        ElseIf lRequest(0) = "GET" AndAlso lRequest(1).StartsWith("/download/") AndAlso File.Exists(Path.Combine(pFolder, Path.GetFileName(lRequest(1)))) Then
            lAnswer = File.ReadAllBytes(Path.Combine(pFolder, Path.GetFileName(lRequest(1))))
        Else
            lStatus = "404 Not Found"
            lAnswer = {}
        End If
        Dim lResponseHead = Encoding.ASCII.GetBytes("HTTP/1.1 " & lStatus & vbCrLf & "Content-Length: " & lAnswer.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
        pStream.Write(lResponseHead, 0, lResponseHead.Length)
        pStream.Write(lAnswer, 0, lAnswer.Length)
    End Sub
End Module
