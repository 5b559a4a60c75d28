Option Compare Text

Imports System.IO
Imports System.IO.Compression
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' Stand-in for the web sites Award Tracker talks to (its own site with the support files, award
''' URL list, version file, installer, manual and debug-log upload; the country-file, IOTA, SOTA,
''' FCC, ISED and Ham Radio Deluxe sites). Serves a folder on 127.0.0.1 with the sites' paths kept,
''' so pointing a setting here means swapping its scheme and host for http://127.0.0.1:PORT.
'''   mono WebServer.exe PORT [FOLDER]      (FOLDER defaults to www beside this exe)
''' GET sends the file ({site} in a .txt file becomes this server's address); a .zip that is not
''' there is made from the folder of the same name.
''' POST takes a multipart upload (the debug log), stores each file under FOLDER/uploads and
''' replies with a line of text, as the site's upload script does.
''' </summary>
Module WebServer
    Private root As String

    Sub Main(args As String())
        root = Path.GetFullPath(If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "www")))
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://127.0.0.1:" & args(0) & "/")
        listener.Start()
        Console.WriteLine("Serving " & root & " on http://127.0.0.1:" & args(0) & "/")
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Try
                Answer(context)
            Catch ex As Exception
                Console.WriteLine(ex.Message)
                context.Response.StatusCode = 500
            End Try
            context.Response.Close()
        Loop
    End Sub

    Private Sub Answer(context As HttpListenerContext)
        Dim request As HttpListenerRequest = context.Request
        Dim local As String = Path.GetFullPath(Path.Combine(root, Uri.UnescapeDataString(request.Url.AbsolutePath).TrimStart("/"c)))
        Console.WriteLine(request.HttpMethod & " " & request.Url.AbsolutePath)
        Dim body As Byte() = Nothing
        If Not local.StartsWith(root & Path.DirectorySeparatorChar) Then
            body = Nothing
        ElseIf request.HttpMethod = "POST" Then
            body = Encoding.ASCII.GetBytes(StoreUpload(request))
        ElseIf File.Exists(local) AndAlso local.EndsWith(".txt") Then
            ' {site} in a text file (the award URL list) stands for this server's own address.
            body = Encoding.UTF8.GetBytes(File.ReadAllText(local).Replace("{site}", "http://" & request.Url.Authority))
        ElseIf File.Exists(local) Then
            body = File.ReadAllBytes(local)
        ElseIf local.EndsWith(".zip") AndAlso Directory.Exists(local.Substring(0, local.Length - 4)) Then
            body = ZipFolder(local.Substring(0, local.Length - 4))
        End If
        If body Is Nothing Then
            context.Response.StatusCode = 404
            Return
        End If
        context.Response.ContentLength64 = body.Length
        context.Response.OutputStream.Write(body, 0, body.Length)
    End Sub

    ''' <summary>Saves the file parts of a multipart/form-data body and names them in the reply.</summary>
    Private Function StoreUpload(request As HttpListenerRequest) As String
        Dim boundary As String = "--" & request.ContentType.Substring(request.ContentType.IndexOf("boundary=") + 9)
        Dim text As String
        Using reader As New StreamReader(request.InputStream, Encoding.GetEncoding(28591))
            text = reader.ReadToEnd()
        End Using
        Dim reply As String = ""
        For Each part As String In text.Split({boundary}, StringSplitOptions.None)
            ' The part's headers end at the first empty line; its lines may end in LF alone (the
            ' upload code builds them with AppendLine, which gives LF under Mono).
            Dim headerEnd As Match = Regex.Match(part, "\r?\n\r?\n")
            Dim nameAt As Integer = part.IndexOf("filename=""")
            If Not headerEnd.Success OrElse nameAt < 0 OrElse nameAt > headerEnd.Index Then Continue For
            Dim fileName As String = Path.GetFileName(part.Substring(nameAt + 10, part.IndexOf("""", nameAt + 10) - nameAt - 10))
            Dim content As String = part.Substring(headerEnd.Index + headerEnd.Length)
            If content.EndsWith(vbCrLf) Then content = content.Substring(0, content.Length - 2)
            Directory.CreateDirectory(Path.Combine(root, "uploads"))
            File.WriteAllBytes(Path.Combine(root, "uploads", fileName), Encoding.GetEncoding(28591).GetBytes(content))
            reply &= "The file " & fileName & " has been uploaded" & vbCrLf
        Next
        Return If(reply = "", "No file was uploaded", reply)
    End Function

    Private Function ZipFolder(folder As String) As Byte()
        Using memory As New MemoryStream()
            Using archive As New ZipArchive(memory, ZipArchiveMode.Create)
                For Each name As String In Directory.GetFiles(folder)
                    Using entry As Stream = archive.CreateEntry(Path.GetFileName(name)).Open()
                        Dim bytes As Byte() = File.ReadAllBytes(name)
                        entry.Write(bytes, 0, bytes.Length)
                    End Using
                Next
            End Using
            Return memory.ToArray()
        End Using
    End Function
End Module
