' Answers lookup questions for location and award checks by reading plain-text support files in
' datapath line by line, with a fresh reader for each call. Files hold one value or
' comma-separated fields per line, and the first matching line decides the result. Option Compare
' Text makes plain string comparisons case-insensitive, and most checks also lower-case both
' sides. A missing file makes the county, 10-10, capital, presidential and IOTA checks return True
' so the check passes, while getDXCC gives 0, getCountry gives an empty string and
' hrnCheckSummerOlympics gives False.
Option Compare Text
Imports System.Data.SQLite
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Windows.Forms.ListView


Partial Module modMain
    ''' <summary>
    ''' Maps a country name to its number from countries.txt, whose lines are "name",number with the
    ''' quotes stripped before comparing. For example, a line "Name",12 and the country name give
    ''' 12. With no return type, the result is an Object that holds either the string "0" or an
    ''' Integer.
    ''' </summary>
    Function getDXCC(country As String)
        writeDebug("modMain : getDXCC -> Started", True)
        Dim dxcc As Integer
        writeDebug("modMain : getDXCC : country -> " & country, True)
        Dim splitline() As String
        Dim returned As String
        'fix country names
        If country.ToLower = "united states" Or country.ToLower = "united states of america" Or country.ToLower = "us" Or country.ToLower = "us of a" Then
            country = "USA"
        End If

        ' In VB a string compared with Nothing equals the empty string, so a blank or
        ' whitespace-only country takes this branch along with a missing file.
        If country.Trim = Nothing Or File.Exists(datapath & "\countries.txt") = False Then
            returned = "0"
        Else
            Try
                'get the dxcc number of this country
                Using sr As StreamReader = New StreamReader(datapath & "\countries.txt")
                ' If no line matches, dxcc keeps its default of 0, so the Return below yields 0.
                Do While sr.Peek() <> -1
                    'split at commas
                    splitline = Split(sr.ReadLine(), ",")
                    If Replace(splitline(0), Chr(34), "").ToLower = country.ToLower Then
                        ' The second field is converted to Integer implicitly, so a non-numeric
                        ' field throws and is caught below.
                        dxcc = splitline(1)
                        Exit Do
                    End If
                Loop
                End Using
                Return dxcc
            Catch ex As Exception
                writeDebug("modMain : getDXCC : Error -> " & ex.Message, True)
            End Try
            ' Reached only after an exception, such as a line without a comma, which makes
            ' splitline(1) out of range.
            Return 0
        End If
        Return returned
    End Function
    ''' <summary>
    ''' Does the reverse lookup on countries.txt, from number to name, comparing the number as text
    ''' against the second field.
    ''' </summary>
    Function getCountry(dxcc As String)
        Dim splitline() As String
        Dim returned As String
        If Not File.Exists(datapath & "\countries.txt") Then
            returned = ""
        Else
            Try
                'get the country name of this dxcc number
                Using sr As StreamReader = New StreamReader(datapath & "\countries.txt")
                Do While sr.Peek() <> -1
                    'split at commas
                    splitline = Split(sr.ReadLine(), ",")

                    ' dxcc is reused to hold the answer, so on no match or on an error the
                    ' function gives back the number it was passed.
                    If dxcc = splitline(1) Then
                        dxcc = Replace(splitline(0), Chr(34), Nothing)
                        ' Exit Try leaves the Using block, so the reader is still disposed.
                        Exit Try
                    End If
                Loop
                End Using
            Catch ex As Exception
                writeDebug("modMain : getCountry : Error -> " & ex.Message, True)
            End Try
            returned = dxcc
        End If
        Return returned
    End Function
    ''' <summary>
    ''' Matches whole lines of counties.txt written as "state, county", including the comma and
    ''' single space.
    ''' </summary>
    Function checkCounty(state As String, county As String)
        Dim chkCounty As String = state & ", " & county
        If File.Exists(datapath & "\counties.txt") = False Then Return True
        Dim sr As StreamReader = Nothing
        Try
            sr = New StreamReader(datapath & "\counties.txt")

            Do While sr.Peek() <> -1
                If LCase(sr.ReadLine) = LCase(chkCounty) Then
                    Return True
                End If
            Loop
        Catch ex As Exception
            writeDebug("modMain : checkCounty : Error -> " & ex.Message, True)
        Finally
            ' The Finally closes the reader on every path, including the Return True inside the
            ' loop.
            If sr IsNot Nothing Then sr.Close()
        End Try

        'if we get this far then no match found
        Return False
    End Function
    ''' <summary>
    ''' Returns the value of the first numeric line in 1010volunteers.txt, 9999 when the file is
    ''' missing, or 0 when no line is numeric.
    ''' </summary>
    Function get1010VolunteerYear() As Integer
        writeDebug("modMain : get1010VolunteerYear -> Started", True)
        Dim year As String = Nothing
        If Not File.Exists(datapath & "\1010volunteers.txt") Then
            Return 9999
        Else
            Using sr As StreamReader = New StreamReader(datapath & "\1010volunteers.txt")

            Do While sr.Peek() <> -1
                year = sr.ReadLine().Trim
                If IsNumeric(year) Then
                    writeDebug("modMain : get1010VolunteerYear : Found year -> " & year, True)
                    Return Val(year)
                End If

            Loop
            End Using

            writeDebug("modMain : get1010VolunteerYear : Found year -> NO", True)
            Return 0
        End If

    End Function
    ''' <summary>
    ''' Reads the same file as the year lookup and compares every trimmed line, including the year
    ''' line, with the callsign.
    ''' </summary>
    Function check1010Volunteer(callsign As String) As Boolean
        writeDebug("modMain : check1010Volunteer -> Started", True)
        writeDebug("modMain : check1010Volunteer : callsign -> " & callsign, True)
        If Not File.Exists(datapath & "\1010volunteers.txt") Then
            Return True
        Else

            Using sr As StreamReader = New StreamReader(datapath & "\1010volunteers.txt")

            Do While sr.Peek() <> -1
                If LCase(sr.ReadLine()).Trim = LCase(callsign).Trim Then
                    writeDebug("modMain : check1010Volunteer : Found callsign -> YES", True)
                    Return True
                End If
            Loop
            End Using

            writeDebug("modMain : check1010Volunteer : Found callsign -> NO", True)
            Return False
        End If
    End Function
    ''' <summary>
    ''' Lines are dxcc,capital. A contact matches when the dxcc equals the first field and the qth
    ''' contains the capital anywhere as a substring.
    ''' </summary>
    Function checkAfricanCapital(dxcc As String, qth As String)
        writeDebug("modMain : checkAfricanCapital -> Started", True)
        If Not File.Exists(datapath & "\hrnafcapital.txt") Then
            writeDebug("modMain : checkAfricanCapital : Error -> hrnafcapital.txt does not exist!", True)
            Return True
        End If
        Dim splitaf() As String

        Using acsr As StreamReader = New StreamReader(datapath & "\hrnafcapital.txt")

        Do While acsr.Peek() <> -1
            splitaf = acsr.ReadLine().Split(",")
            ' This log reads splitaf(1) before the test, and there is no Try here, so a line
            ' without a comma throws to the caller.
            writeDebug("modMain : checkAfricanCapital : This Line -> " & splitaf(0) & " - " & splitaf(1), True)
            If splitaf(0).ToLower = dxcc.ToLower And InStr(qth.ToLower, splitaf(1).ToLower) > 0 Then
                writeDebug("modMain : checkAfricanCapital : Match Found Return 'true'", True)
                Return True
            End If

        Loop
        End Using

        Return False
    End Function
    ''' <summary>
    ''' Uses the same dxcc,place format and substring test. state is only logged, and errors are
    ''' caught and give False.
    ''' </summary>
    Function hrnCheckSummerOlympics(dxcc As String, qth As String, Optional state As String = Nothing)
        writeDebug("modMain : hrnCheckSummerOlympics : DXCC -> " & dxcc & " , QTH -> " & qth & " , STATE -> " & state, True)
        Try
            If Not File.Exists(datapath & "\hrnsolympics.txt") Then
                Return False
            End If
            Dim splitol() As String

            Using acsr As StreamReader = New StreamReader(datapath & "\hrnsolympics.txt")

            Do While acsr.Peek() <> -1
                splitol = acsr.ReadLine().Split(",")
                If splitol(0).ToLower = dxcc.ToLower And InStr(qth.ToLower, splitol(1).ToLower) > 0 Then
                    Return True
                End If

            Loop
            End Using
        Catch ex As Exception
            writeDebug("modMain : hrnCheckSummerOlympics : Error -> " & ex.Message, True)
        End Try
        Return False
    End Function
    ''' <summary>
    ''' The field order here is capital,state, the reverse of the African file, so the state is
    ''' compared with the second field.
    ''' </summary>
    Function checkUSCaptial(state As String, qth As String)
        If Not File.Exists(datapath & "\hrnuscapital.txt") Then
            Return True
        End If
        Dim splitline() As String

        Using uscr As StreamReader = New StreamReader(datapath & "\hrnuscapital.txt")

        Do While uscr.Peek() <> -1
            splitline = uscr.ReadLine().Split(",")
            If splitline(1).ToLower = state.ToLower And InStr(qth.ToLower, splitline(0).ToLower) > 0 Then
                Return True
            End If

        Loop
        End Using

        Return False
    End Function
    ''' <summary>
    ''' Gives the capital from the first field for a matching state, or falls back to returning the
    ''' state text itself.
    ''' </summary>
    Function hrnFetchUSCapital(state As String) As String
        If Not File.Exists(datapath & "\hrnuscapital.txt") Then
            Return state
        End If

        Dim splitline() As String
        Using uscr As StreamReader = New StreamReader(datapath & "\hrnuscapital.txt")

        Do While uscr.Peek() <> -1
            splitline = uscr.ReadLine().Split(",")
            If splitline(1).ToLower = state.ToLower Then
                Return splitline(0)
            End If
        Loop
        End Using

        Return state
    End Function
    ''' <summary>
    ''' Each non-blank line of hrnpresidential.txt is a name. It matches a whole space-separated
    ''' word of the address or qth, the state's name from stateName, or the county.
    ''' </summary>
    Function checkPresidential(address As String, state As String, county As String, qth As String)
        Dim presidential As String = Nothing
        If Not File.Exists(datapath & "\hrnpresidential.txt") Then
            Return True
        Else
            Using presidsr As StreamReader = New StreamReader(datapath & "\hrnpresidential.txt")

            Do While presidsr.Peek() <> -1
                presidential = presidsr.ReadLine()
                ' Blank lines are skipped because splitting on single spaces turns double spaces
                ' into empty words, which a blank name would match.
                If Not presidential.Trim = Nothing Then
                    Dim splitline() As String = address.Split(" ")
                    ' Splitting makes the match whole-word, so "12 Lincoln Rd" matches a line
                    ' "lincoln", but "Lincolnshire" does not.
                    For i As Integer = 0 To splitline.Length - 1
                        If splitline(i).ToLower.Trim = presidential.ToLower.Trim Then
                            'president ahoy
                            Return True
                        End If
                    Next

                    splitline = qth.Split(" ")
                    For i As Integer = 0 To splitline.Length - 1
                        If splitline(i).ToLower.Trim = presidential.ToLower.Trim Then
                            'president ahoy
                            Return True
                        End If
                    Next
                    ' stateName(state) is compared rather than the raw state value, so the file
                    ' can list full state names.
                    If stateName(state).ToLower.Trim = presidential.ToLower.Trim Then
                        Return True
                    End If
                    If county.ToLower.Trim = presidential.ToLower.Trim Then
                        Return True
                    End If

                End If
            Loop
            End Using

        End If

        Return False
    End Function
    ''' <summary>
    ''' Matches the IOTA group against the first field of each line in iotabritishisles.txt.
    ''' </summary>
    Function checkIOTABritishIsles(iotaGroup As String)
        writeDebug("modMain : checkIOTABritishIsles : iotaGroup -> " & iotaGroup, True)
        If Not File.Exists(datapath & "\iotabritishisles.txt") Then
            writeDebug("modMain : checkIOTABritishIsles : Eror -> iotabritishisles.txt does not exist", True)
            Return True
        End If
        Dim splitline() As String
        ' There is no Using here, so the reader is closed and disposed by hand on both return
        ' paths below.
        Dim acsr As StreamReader = New StreamReader(datapath & "\iotabritishisles.txt")

        Do While acsr.Peek() <> -1
            splitline = acsr.ReadLine().Split(",")
            If splitline(0).ToLower = iotaGroup.ToLower Then
                writeDebug("modMain : checkIOTABritishIsles : Found iotaGroup -> YES", True)
                acsr.Close()
                acsr.Dispose()
                Return True
            End If

        Loop
        writeDebug("modMain : checkIOTABritishIsles : Found iotaGroup -> NO", True)
        acsr.Close()
        acsr.Dispose()
        Return False
    End Function
    ''' <summary>
    ''' Follows the same first-field lookup and manual close pattern as the British Isles check,
    ''' using iotaarcticisles.txt.
    ''' </summary>
    Function checkIOTAArcticIsles(iotaGroup As String)
        writeDebug("modMain : checkIOTAArticIsles : iotaGroup -> " & iotaGroup, True)
        If Not File.Exists(datapath & "\iotaarcticisles.txt") Then
            writeDebug("modMain : checkIOTAArticIsles : Eror -> iotaarcticisles.txt does not exist", True)
            Return True
        End If
        Dim splitline() As String
        Dim acsr As StreamReader = New StreamReader(datapath & "\iotaarcticisles.txt")

        Do While acsr.Peek() <> -1
            splitline = acsr.ReadLine().Split(",")
            If splitline(0).ToLower = iotaGroup.ToLower Then
                writeDebug("modMain : checkIOTAArticIsles : Found iotaGroup -> YES", True)
                acsr.Close()
                acsr.Dispose()
                Return True
            End If
        Loop
        writeDebug("modMain : checkIOTAArticIsles : Found iotaGroup -> NO", True)
        acsr.Close()
        acsr.Dispose()
        Return False
    End Function
    ''' <summary>
    ''' Follows the same pattern again with iotawestindies.txt, and a missing file also returns
    ''' True.
    ''' </summary>
    Function checkIOTAWestIndies(iotaGroup As String)
        writeDebug("modMain : checkIOTAWestIndies : iotaGroup -> " & iotaGroup, True)
        If Not File.Exists(datapath & "\iotawestindies.txt") Then
            writeDebug("modMain : checkIOTAWestIndies : Eror -> iotawestindies.txt does not exist", True)
            Return True
        End If
        Dim splitline() As String
        Dim acsr As StreamReader = New StreamReader(datapath & "\iotawestindies.txt")

        Do While acsr.Peek() <> -1
            splitline = acsr.ReadLine().Split(",")
            If splitline(0).ToLower = iotaGroup.ToLower Then
                writeDebug("modMain : checkIOTAWestIndies : Found iotaGroup -> YES", True)
                acsr.Close()
                acsr.Dispose()
                Return True
            End If
        Loop
        writeDebug("modMain : checkIOTAWestIndies : Found iotaGroup -> NO", True)
        acsr.Close()
        acsr.Dispose()
        Return False
    End Function

End Module
