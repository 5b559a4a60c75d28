Option Compare Text
Imports System.Data.SQLite
Imports System.IO
Imports System.IO.Packaging

Module modBackup
    Public Function AddToArchive(ByVal zip As Package, ByVal fileToAdd As String)
        writeDebug("modBackup : AddToArchive -> Started")

        writeDebug("modBackup : AddToArchive : filetoAdd -> " & fileToAdd)

        Dim urlFileName As String = fileToAdd
        writeDebug("modBackup : AddToArchive : urlFileName -> " & urlFileName)

        ' Only the file name is kept, so two files with the same name from different folders map
        ' to one part URI, which CreatePart rejects as a duplicate.
        Dim zipFileName As String = "/" & System.IO.Path.GetFileName(urlFileName)
        Dim zipFileUri As Uri = New Uri(zipFileName, UriKind.Relative)
        Dim contentType As String = Net.Mime.MediaTypeNames.Application.Zip

        'The Package.CreatePart method creates the part inside the 
        'archive. It doesn't actually add it to the archive
        'The PackagePart.GetStream method actually adds it and allows 
        'data to be written into the packagePart and also to the archive
        Dim packagePart As PackagePart = zip.CreatePart(zipFileUri, contentType, CompressionOption.Normal)

        Dim fileContents As Byte() = File.ReadAllBytes(fileToAdd)

        Using partStream As Stream = packagePart.GetStream()
            partStream.Write(fileContents, 0, fileContents.Length)
        End Using
        Return True
    End Function

    Public Function writeRegBackup(ByVal strKey As String, ByVal strData As String, Optional ByVal append As Boolean = True) As Boolean
        writeDebug("modBackup : writeRegBackup -> Started")

        writeDebug("modBackup : writeRegBackup : datapath -> " & datapath)

        Dim wReg As Boolean = False
        Try
            ' Each call opens the file, writes one line and closes it. Any failure, such as a
            ' missing data folder, is logged and returns False.
            Dim MyReader As New StreamWriter(datapath & "\registry.bkp", append)
            writeDebug("modBackup : writeRegBackup : Writing Sring to file -> [" & strKey & "]=" & strData)
            MyReader.Write("[" & strKey & "]=" & strData & vbNewLine)
            MyReader.Close()

            wReg = True
        Catch ex As Exception
            writeDebug("modBackup : writeRegBackup : ERROR -> " & ex.Message)
        End Try
        Return wReg
    End Function

    Public Function ScrollRegistry(ByVal rkey As Microsoft.Win32.RegistryKey, Optional ByVal thisSubKey As String = Nothing)
        Dim sname As String
        Dim strValueNames(), subkeynames() As String
        Dim nCounter As Integer
        subkeynames = rkey.GetSubKeyNames()
        If rkey.ValueCount > 0 Then
            strValueNames = rkey.GetValueNames()
            For nCounter = 0 To rkey.ValueCount - 1
                ' A multi-string value is written as its strings joined by commas and a binary
                ' value as its bytes in hex, such as 01-FF, so their data is kept.
                Dim regValue As Object = rkey.GetValue(strValueNames(nCounter))
                If TypeOf regValue Is String() Then regValue = String.Join(",", CType(regValue, String()))
                If TypeOf regValue Is Byte() Then regValue = BitConverter.ToString(CType(regValue, Byte()))
                ' An empty or Nothing subkey name writes the value name alone. The literal "\\" is
                ' two backslashes in Visual Basic, so subkey Settings with value Theme gives
                ' "[Settings\\Theme]=...".
                If thisSubKey <> Nothing Then
                    writeRegBackup(thisSubKey & "\\" & strValueNames(nCounter), regValue.ToString, True)
                Else
                    writeRegBackup(strValueNames(nCounter), regValue.ToString, True)
                End If
            Next
        End If
        ' Subkeys are walked depth-first, and the full path of each subkey is passed down.
        For Each sname In subkeynames
            Dim NewK As Microsoft.Win32.RegistryKey
            NewK = rkey.OpenSubKey(sname)
            ScrollRegistry(NewK, If(thisSubKey <> Nothing, thisSubKey & "\\" & sname, sname))
            NewK.Close()
        Next
        Return True
    End Function
End Module
