Imports System.IO
Imports System
Imports System.Net.Mail
Imports System.Text
Module UpdateCheck


    ''' <summary>
    ''' Sends data as a form-urlencoded body. On any failure it returns "Verbindungsfehler" instead
    ''' of throwing, so callers must check for this text.
    ''' </summary>
    Public Function MySQL_Zugriff(url As String, method As String, data As String)

        MainForm.WriteLog("MySQL_Zugriff: ->", True, "")
        Try
            ' WebRequest.Create picks the request type from the URL scheme. A malformed URL or an
            ' unsupported scheme throws here, and the Catch below turns that into
            ' "Verbindungsfehler".
            Dim request As System.Net.WebRequest = System.Net.WebRequest.Create(url)
            request.Method = method

            Dim bytes() As Byte = System.Text.Encoding.UTF8.GetBytes(data)

            request.ContentType = "application/x-www-form-urlencoded"
            ' This is the UTF-8 byte count, not the character count: "ä" counts as 2.
            request.ContentLength = bytes.Length
            ' ContentLength and ContentType must be set before the request stream is opened,
            ' because the headers are fixed once the body starts.
            Dim stream As System.IO.Stream = request.GetRequestStream()
            stream.Write(bytes, 0, bytes.Length)
            ' Closing the request stream finishes the body. This has to happen before GetResponse,
            ' which sends the request and waits for the server.
            stream.Close()
            ' A non-success HTTP status makes GetResponse throw a WebException. It is caught
            ' below, so a server error looks the same to the caller as a network failure.
            Dim response As System.Net.WebResponse = request.GetResponse()
            stream = response.GetResponseStream()
            Dim reader As New System.IO.StreamReader(stream)
            Dim tmp As String = reader.ReadToEnd()

            reader.Close()
            stream.Close()
            response.Close()
            ' The whole response body is logged, so large or sensitive replies end up in the log
            ' as they are.
            MainForm.WriteLog("MySQL_Zugriff: Return '" & tmp & "'", True, "")

            MainForm.WriteLog("MySQL_Zugriff: <-", True, "")

            Return tmp
        Catch exp As Exception
            MainForm.WriteLog("MySQL_Zugriff: " & exp.Message, True, "Error")
            MainForm.WriteLog("MySQL_Zugriff: Return Verbindungsfehler'", True, "")
            MainForm.WriteLog("MySQL_Zugriff: <-", True, "")
            Return "Verbindungsfehler"
        End Try
    End Function

    ''' <summary>
    ''' Rows are split by "?S?" and columns by "???". Column index -1 skips a field, and the results
    ''' go into the gvsql_* variables. An index past the last column throws an
    ''' IndexOutOfRangeException. The function returns Nothing.
    ''' </summary>
    Public Function SplittenUpdateCheck(Source As String, Optional ByVal Spalte_tool As Integer = -1, Optional ByVal Spalte_version As Integer = -1, Optional ByVal Spalte_download_dropbox As Integer = -1, Optional ByVal Spalte_download_dentalvision As Integer = -1)

        MainForm.WriteLog("SplittenUpdateCheck: ->", True, "")
        ' VB's Split treats "?S?" as one whole delimiter, not as a set of characters. An empty
        ' Source gives one empty row, so only column 0 can be read without throwing.
        Dim Zeilen() As String = Split(Source, "?S?")
        MainForm.WriteLog("SplittenUpdateCheck: Source = " & Source, True, "")

        ' Only the first row is read; further rows are ignored.
        For i = 0 To 0
            Dim Spalten() As String = Split(Zeilen(i), "???")
            If Not Spalte_tool = -1 Then
                gvsql_tool = Spalten(Spalte_tool)
                MainForm.WriteLog("SplittenUpdateCheck: Tool = " & Spalten(Spalte_tool), True, "")
            End If
            If Not Spalte_version = -1 Then
                gvsql_version = Spalten(Spalte_version)
                MainForm.WriteLog("SplittenUpdateCheck: Version = " & Spalten(Spalte_version), True, "")
            End If
            If Not Spalte_download_dropbox = -1 Then
                gvsql_dl_dropbox = Spalten(Spalte_download_dropbox)
                MainForm.WriteLog("SplittenUpdateCheck: Download Dropbox = " & Spalten(Spalte_download_dropbox), True, "")
            End If
            If Not Spalte_download_dentalvision = -1 Then
                gvsql_dl_dv = Spalten(Spalte_download_dentalvision)
                MainForm.WriteLog("SplittenUpdateCheck: Download Dentalvision = " & Spalten(Spalte_download_dentalvision), True, "")
            End If
        Next
        MainForm.WriteLog("SplittenUpdateCheck: <-", True, "")
    End Function

    ''' <summary>
    ''' Returns True only when SQLVers is strictly newer than ProgVers. It compares up to four
    ''' dot-separated parts as integers, from left to right.
    ''' </summary>
    Public Function Compare_Version(SQLVers As String, ProgVers As String) As Boolean
        MainForm.WriteLog("Compare_Version: ->", True, "")
        Dim SQLVerss() As String = Split(SQLVers, ".")
        Dim ProgVerss() As String = Split(ProgVers, ".")
        If Convert.ToInt32(SQLVerss(0)) > Convert.ToInt32(ProgVerss(0)) Then
            Return True
        ElseIf Convert.ToInt32(SQLVerss(0)) < Convert.ToInt32(ProgVerss(0)) Then
            Return False
        ElseIf Convert.ToInt32(SQLVerss(1)) > Convert.ToInt32(ProgVerss(1)) Then
            Return True
        ElseIf Convert.ToInt32(SQLVerss(1)) < Convert.ToInt32(ProgVerss(1)) Then
            Return False
        ElseIf Convert.ToInt32(SQLVerss(2)) > Convert.ToInt32(ProgVerss(2)) Then
            Return True
        ElseIf Convert.ToInt32(SQLVerss(2)) < Convert.ToInt32(ProgVerss(2)) Then
            Return False
        ElseIf Convert.ToInt32(SQLVerss(3)) > Convert.ToInt32(ProgVerss(3)) Then
            Return True
        ElseIf Convert.ToInt32(SQLVerss(3)) < Convert.ToInt32(ProgVerss(3)) Then
            Return False
        Else
            MainForm.WriteLog("Compare_Version: <-", True, "")
            Return False
        End If
    End Function

End Module
