' Helpers shared by the main window: turning US state codes into names, checking registry
' settings, choosing the last used QSO database, resetting the main window, converting between
' bands and frequencies, and checking a DXCC entity against a list file. The methods do not call
' each other; they read and write module-level state such as dbName, useDatabase, the showIcon
' flags, appBandtoFreq and datapath. Option Compare Text makes every string comparison with = or
' Select Case in this file case-insensitive. bandToFreq returns values that fall inside the ranges
' freqToBand tests, so a band run through both usually comes back as the same band.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Microsoft.Win32
Imports System.Data.SQLite
Imports System.IO
Imports System.Net.WebRequestMethods
Imports System.Reflection
Imports System.Security.Cryptography


Partial Module modMain

  'Show icons on main window

  Public Function stateName(strInput As String)
    ' Maps a two-letter abbreviation of one of the fifty states to its full name in capitals, and
    ' returns "ERROR" for anything else, including "DC" or input with spaces such as " AL", since
    ' nothing is trimmed. strInput must not be Nothing, because ToUpper is called on it before any
    ' check.
    writeDebug("modMain : stateName -> Started", True)
    writeDebug("modMain : stateName : Input String -> " & strInput, True)
    ' The chain checks each code in turn, so "tx" falls through 42 comparisons before matching;
    ' ToUpper plus Option Compare Text make "tx", "Tx" and "TX" all match.
    If strInput.ToUpper = "AL" Then
      strInput = "ALABAMA"
    ElseIf strInput.ToUpper = "AK" Then
      strInput = "ALASKA"
    ElseIf strInput.ToUpper = "AZ" Then
      strInput = "ARIZONA"
    ElseIf strInput.ToUpper = "AR" Then
      strInput = "ARKANSAS"
    ElseIf strInput.ToUpper = "CA" Then
      strInput = "CALIFORNIA"
    ElseIf strInput.ToUpper = "CO" Then
      strInput = "COLORADO"
    ElseIf strInput.ToUpper = "CT" Then
      strInput = "CONNECTICUT"
    ElseIf strInput.ToUpper = "DE" Then
      strInput = "DELAWARE"
    ElseIf strInput.ToUpper = "FL" Then
      strInput = "FLORIDA"
    ElseIf strInput.ToUpper = "GA" Then
      strInput = "GEORGIA"
    ElseIf strInput.ToUpper = "HI" Then
      strInput = "HAWAII"
    ElseIf strInput.ToUpper = "ID" Then
      strInput = "IDAHO"
    ElseIf strInput.ToUpper = "IL" Then
      strInput = "ILLINOIS"
    ElseIf strInput.ToUpper = "IN" Then
      strInput = "INDIANA"
    ElseIf strInput.ToUpper = "IA" Then
      strInput = "IOWA"
    ElseIf strInput.ToUpper = "KS" Then
      strInput = "KANSAS"
    ElseIf strInput.ToUpper = "KY" Then
      strInput = "KENTUCKY"
    ElseIf strInput.ToUpper = "LA" Then
      strInput = "LOUISIANA"
    ElseIf strInput.ToUpper = "ME" Then
      strInput = "MAINE"
    ElseIf strInput.ToUpper = "MD" Then
      strInput = "MARYLAND"
    ElseIf strInput.ToUpper = "MA" Then
      strInput = "MASSACHUSETTS"
    ElseIf strInput.ToUpper = "MI" Then
      strInput = "MICHIGAN"
    ElseIf strInput.ToUpper = "MN" Then
      strInput = "MINNESOTA"
    ElseIf strInput.ToUpper = "MS" Then
      strInput = "MISSISSIPPI"
    ElseIf strInput.ToUpper = "MO" Then
      strInput = "MISSOURI"
    ElseIf strInput.ToUpper = "MT" Then
      strInput = "MONTANA"
    ElseIf strInput.ToUpper = "NE" Then
      strInput = "NEBRASKA"
    ElseIf strInput.ToUpper = "NV" Then
      strInput = "NEVADA"
    ElseIf strInput.ToUpper = "NH" Then
      strInput = "NEW HAMPSHIRE"
    ElseIf strInput.ToUpper = "NJ" Then
      strInput = "NEW JERSEY"
    ElseIf strInput.ToUpper = "NM" Then
      strInput = "NEW MEXICO"
    ElseIf strInput.ToUpper = "NY" Then
      strInput = "NEW YORK"
    ElseIf strInput.ToUpper = "NC" Then
      strInput = "NORTH CAROLINA"
    ElseIf strInput.ToUpper = "ND" Then
      strInput = "NORTH DAKOTA"
    ElseIf strInput.ToUpper = "OH" Then
      strInput = "OHIO"
    ElseIf strInput.ToUpper = "OK" Then
      strInput = "OKLAHOMA"
    ElseIf strInput.ToUpper = "OR" Then
      strInput = "OREGON"
    ElseIf strInput.ToUpper = "PA" Then
      strInput = "PENNSYLVANIA"
    ElseIf strInput.ToUpper = "RI" Then
      strInput = "RHODE ISLAND"
    ElseIf strInput.ToUpper = "SC" Then
      strInput = "SOUTH CAROLINA"
    ElseIf strInput.ToUpper = "SD" Then
      strInput = "SOUTH DAKOTA"
    ElseIf strInput.ToUpper = "TN" Then
      strInput = "TENNESSEE"
    ElseIf strInput.ToUpper = "TX" Then
      strInput = "TEXAS"
    ElseIf strInput.ToUpper = "UT" Then
      strInput = "UTAH"
    ElseIf strInput.ToUpper = "VT" Then
      strInput = "VERMONT"
    ElseIf strInput.ToUpper = "VA" Then
      strInput = "VIRGINIA"
    ElseIf strInput.ToUpper = "WA" Then
      strInput = "WASHINGTON"
    ElseIf strInput.ToUpper = "WV" Then
      strInput = "WEST VIRGINIA"
    ElseIf strInput.ToUpper = "WI" Then
      strInput = "WISCONSIN"
    ElseIf strInput.ToUpper = "WY" Then
      strInput = "WYOMING"
    Else
      ' Callers must test for this sentinel string rather than for Nothing or an empty string.
      strInput = "ERROR"
    End If
    writeDebug("modMain : stateName : New string -> " & strInput, True)
    ' With no As clause and Option Strict Off, the function's return type is Object, so callers
    ' receive the string boxed as Object.
    Return strInput
  End Function

  ''' <summary>
  ''' Reports whether a "10-10 Date" value is stored under the user's Award Tracker registry key.
  ''' </summary>
  Public Function checkTenTenDate() As Boolean
    Dim test As String
    Dim bFlag As Boolean
    test = ReadRegValue(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "10-10 Date", sErr)
    ' When a String is compared with Nothing, VB treats Nothing as an empty string, so both a
    ' missing value and an empty one give False.
    If test <> Nothing Then
      bFlag = True
    Else
      bFlag = False
    End If

    Return bFlag
  End Function

  ''' <summary>
  ''' Same test as checkTenTenDate but for the "10-10 VP Date" value.
  ''' </summary>
  Public Function checkVPDate() As Boolean
    Dim test As String
    Dim bFlag As Boolean
    test = ReadRegValue(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "10-10 VP Date", sErr)
    If test <> Nothing Then
      bFlag = True
    Else
      bFlag = False
    End If
    Return bFlag
  End Function

  ''' <summary>
  ''' Points useDatabase at the entry of dbName whose name matches the "lastHamRadioDeluxe" registry
  ''' value, and leaves useDatabase unchanged when the value is empty or no entry matches.
  ''' </summary>
  Public Sub checkLastHrdDb()

    Dim i As Long

    Dim dbTest As Long
    Dim test As String

    i = 0
    ' The loop runs from 0 to UBound(dbName) - 1. For example, with UBound 5 it checks indexes 0
    ' through 4.
    dbTest = UBound(dbName) - 1

    test = ReadRegValue(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "lastHamRadioDeluxe", sErr)
    If test <> Nothing Then
      'Find out what number in the array belongs to the selected QSO database
      'Only change index if HRD database available
      For i = 0 To dbTest
        ' The comparison ignores case because of Option Compare Text, and the first matching index
        ' wins because the sub exits at once.
        If test = dbName(i) Then
          useDatabase = i
          Exit Sub
        End If
      Next
    End If

  End Sub

  ''' <summary>
  ''' Before closing the other forms, it clears the export titles and puts the main menu back to its
  ''' default state.
  ''' </summary>
  Public Sub hideAllForms()
    'Closes all forms except frmMain.

    writeDebug("modMain : hideAllForms -> Started", True)
    ' The export titles set by the award form being closed do not carry over to the next one.
    fixedWidthHeader = Nothing
    ADIFTitle = Nothing

    ' Help is shown again and saving a search query is disabled, since no search form stays open
    ' after this sub runs.
    frmMain.HelpToolStripMenuItem.Visible = True
    writeDebug("modMain : hideAllForms : Show HelpToolStripMenuItem -> OK", True)
    frmMain.SaveSearchQueryToolStripMenuItem.Enabled = False
    writeDebug("modMain : hideAllForms : Hide SaveSearchQueryToolStripMenuItem -> OK", True)

    writeDebug("modMain : hideAllForms -> Close aboutBox", True)
    ' Each Close is logged before it is called, so if one throws, the last debug line names the
    ' form being closed.
    aboutBox.Close()

    writeDebug("modMain : hideAllForms -> Close frmAAC", True)
    frmAAC.Close()

    writeDebug("modMain : hideAllForms -> Close frmARRL", True)
    frmARRL.Close()

    writeDebug("modMain : hideAllForms -> Close frmConfigure", True)
    frmConfigure.Close()

    writeDebug("modMain : hideAllForms -> Close frmCQ", True)
    frmCQ.Close()

    writeDebug("modMain : hideAllForms -> Close frm070", True)
    frm070.Close()

    writeDebug("modMain : hideAllForms -> Close frm1010", True)
    frm1010.Close()

    writeDebug("modMain : hideAllForms -> Close frmCountyHunter", True)
    frmCountyHunter.Close()

    writeDebug("modMain : hideAllForms -> Close frmLoadDatabase", True)
    frmLoadDatabase.Close()

    writeDebug("modMain : hideAllForms -> Close frmACLogTools", True)
    frmACLogTools.Close()

    writeDebug("modMain : hideAllForms -> Close frmDatabase", True)
    frmDatabase.Close()

    writeDebug("modMain : hideAllForms -> Close frmEPC", True)
    frmEPC.Close()

    writeDebug("modMain : hideAllForms -> Close frmGeneral", True)
    frmGeneral.Close()

    writeDebug("modMain : hideAllForms -> Close frmHRDTools", True)
    frmHRDTools.Close()

    writeDebug("modMain : hideAllForms -> Close frmImport", True)
    frmImport.Close()

    writeDebug("modMain : hideAllForms -> Close frmIOTA", True)
    frmIOTA.Close()

    writeDebug("modMain : hideAllForms -> Close frmOMISS", True)
    frmOMISS.Close()

    writeDebug("modMain : hideAllForms -> Close frmRAC", True)
    frmRAC.Close()

    writeDebug("modMain : hideAllForms -> Close frmSearch", True)
    frmSearch.Close()

    writeDebug("modMain : hideAllForms -> Close dialogSearchSave", True)
    dialogSearchSave.Close()

    writeDebug("modMain : hideAllForms -> Close frmSplash", True)
    frmSplash.Close()

    writeDebug("modMain : hideAllForms -> Close frmWais", True)
    frmWais.Close()

    writeDebug("modMain : hideAllForms -> Close frmCountyHunter", True)
    frmCountyHunter.Close()

    writeDebug("modMain : hideAllForms -> Close frmSOTA", True)
    frmSOTA.Close()

    writeDebug("modMain : hideAllForms -> Close frmSearchQueries", True)
    frmSearchQueries.Close()

    writeDebug("modMain : hideAllForms -> Close frmWAP", True)
    frmWAP.Close()

    writeDebug("modMain : hideAllForms -> Close frmYb6DxCom", True)
    frmYb6DxCom.Close()

  End Sub

  ''' <summary>
  ''' Copies each module-level showIcon flag onto the matching toolbar button of frmMain, so it must
  ''' run again after any flag changes for the toolbar to match.
  ''' </summary>
  Public Sub showHideMainIcons()
    writeDebug("modMain : showHideMainIcons -> Started", True)
    frmMain.ToolARRL.Visible = showIconARRL
    frmMain.Tool1010.Visible = showIconTenTen
    frmMain.ToolCQ.Visible = showIconCQ
    ' The county hunter button follows the showIconUSACA flag, not a flag named after the county
    ' hunter.
    frmMain.toolCountyHunter.Visible = showIconUSACA
    frmMain.tool070.Visible = showIcon070
    frmMain.toolOMISS.Visible = showIconOMISS
    frmMain.ToolEPC.Visible = showIconEPC
    frmMain.ToolRAC.Visible = showIconRAC
    frmMain.toolIOTA.Visible = showIconIOTA
    frmMain.toolSOTA.Visible = showIconSOTA
    frmMain.toolAAC.Visible = showIconAAC
    frmMain.toolGeneral.Visible = showIconGeneral
    frmMain.ToolSearch.Visible = showIconSearch
    frmMain.toolYb6DX.Visible = showIconYb6dx
    frmMain.ToolPrint.Visible = showIconPrint
    writeDebug("modMain : showHideMainIcons -> Complete", True)
  End Sub

  ''' <summary>
  ''' Fills in a representative frequency for a band only when that feature is on and no usable
  ''' frequency is present. Otherwise it returns freq unchanged, so the caller's value is never
  ''' replaced.
  ''' </summary>
  Public Function bandToFreq(freq As String, band As String) As String
    ' Takes input band (string) and freq (string) and outputs mid range
    ' freq (string) for the requested band.

    writeDebug("modMain : bandToFreq : Options -> Band " & band & " <> Freq " & freq, True)

    ' With the option off, the band is ignored completely.
    If appBandtoFreq = False Then
      writeDebug("modMain : bandToFreq : appBandtoFreq : False -> Return frequency " & freq.ToString, True)
      Return freq
    End If

    ' Val reads the leading number, so "14.074" is kept as is, while "", "0" or "abc" give 0 and
    ' go on to the band lookup.
    If Val(freq) > 0 Then
      writeDebug("modMain : bandToFreq : appBandtoFreq : Value of frequency > 0 : True -> Return frequency " & freq.ToString, True)
      Return freq
    End If

    ' band must not be Nothing, because Trim is called on it. An empty or all-blank band returns
    ' freq unchanged.
    If band.Trim = Nothing Then
      writeDebug("modMain : bandToFreq : appBandtoFreq : Band is not set -> Return frequency " & freq.ToString, True)
      Return freq
    End If

    ' After normalising, " 2m " becomes "2M" and returns "144.000", which freqToBand maps back to
    ' "2M".
    band = band.Trim.ToUpper

    Select Case (band)
      Case "1MM"
        writeDebug("modMain : bandToFreq : Band is 1MM -> Return 241000.000", True)
        Return "241000.000"
      Case "2MM"
        writeDebug("modMain : bandToFreq : Band is 2MM -> Return 142000.000", True)
        Return "142000.000"
      Case "2.5MM"
        writeDebug("modMain : bandToFreq : Band is 2.5MM -> Return 119980.000", True)
        Return "119980.000"
      Case "4MM"
        writeDebug("modMain : bandToFreq : Band is 4MM -> Return 75500.000", True)
        Return "75500.000"
      Case "6MM"
        Return "47000.000"
      Case "1.25CM"
        Return "24000.000"
      Case "3CM"
        Return "10000.000"
      Case "6CM"
        writeDebug("modMain : bandToFreq : Band is 6CM -> Return 5650.000", True)
        Return "5650.000"
      Case "9CM"
        writeDebug("modMain : bandToFreq : Band is 9CM -> Return 3300.000", True)
        Return "3300.000"
      Case "13CM"
        writeDebug("modMain : bandToFreq : Band is 13CM -> Return 2300.000", True)
        Return "2300.000"
      Case "23CM"
        writeDebug("modMain : bandToFreq : Band is 23CM -> Return 1240.000", True)
        Return "1240.000"
      Case "33CM"
        writeDebug("modMain : bandToFreq : Band is 33CM -> Return 902.000", True)
        Return "902.000"
      Case "70CM"
        writeDebug("modMain : bandToFreq : Band is 70CM -> Return 420.000", True)
        Return "420.000"
      Case "1.25M"
        writeDebug("modMain : bandToFreq : Band is 1.25M -> Return 222.000", True)
        Return "222.000"
      Case "2M"
        writeDebug("modMain : bandToFreq : Band is 2M -> Return 144.000", True)
        Return "144.000"
      Case "6M"
        writeDebug("modMain : bandToFreq : Band is 6M -> Return 54.000", True)
        Return "54.000"
      Case "10M"
        writeDebug("modMain : bandToFreq : Band is 10M -> Return 28.000", True)
        Return "28.000"
      Case "12M"
        writeDebug("modMain : bandToFreq : Band is 12M -> Return 24.890", True)
        Return "24.890"
      Case "15M"
        writeDebug("modMain : bandToFreq : Band is 15M -> Return 21.000", True)
        Return "21.000"
      Case "17M"
        writeDebug("modMain : bandToFreq : Band is 17M -> Return 18.068", True)
        Return "18.068"
      Case "20M"
        writeDebug("modMain : bandToFreq : Band is 20M -> Return 14.000", True)
        Return "14.000"
      Case "30M"
        writeDebug("modMain : bandToFreq : Band is 30M -> Return 10.100", True)
        Return "10.100"
      Case "40M"
        writeDebug("modMain : bandToFreq : Band is 40M -> Return 7.000", True)
        Return "7.000"
      Case "60M"
        writeDebug("modMain : bandToFreq : Band is 60M -> Return 5.102", True)
        Return "5.102"
      Case "80M"
        writeDebug("modMain : bandToFreq : Band is 80M -> Return 3.500", True)
        Return "3.500"
      ' 75M shares 80M's value, so converting it back with freqToBand gives "80M", not "75M".
      Case "75M"
        writeDebug("modMain : bandToFreq : Band is 75M -> Return 3.500", True)
        Return "3.500"
      Case "160M"
        writeDebug("modMain : bandToFreq : Band is 160M -> Return 1.800", True)
        Return "1.800"
      Case "560M"
        writeDebug("modMain : bandToFreq : Band is 560M -> Return .501", True)
        Return ".501"
      Case "630M"
        writeDebug("modMain : bandToFreq : Band is 630M -> Return .472", True)
        Return ".472"
      Case "2190M"
        writeDebug("modMain : bandToFreq : Band is 2190M -> Return .136", True)
        Return ".136"
      ' Bands not listed here, such as "4M", which freqToBand can produce, fall through and return
      ' the original freq.
      Case Else
        Return freq
    End Select

  End Function

  ''' <summary>
  ''' Returns Nothing when the frequency is zero, negative or not a number, returns "ERR" when it
  ''' lies outside every listed range, and otherwise returns the band name.
  ''' </summary>
  Public Function freqToBand(freqString As String) As String
    ' Converts frequency in string format (from ADIF log) and returns band
    ' in string format aligned with naming convention used by historical log
    ' databases (e.g., database table, HRD log).

    Dim freq As Double
    Dim band As String

    writeDebug("modMain : freqToBand : freq -> " & freqString, True)

    ' Val always uses a period as the decimal separator, whatever the culture, and ignores
    ' trailing text, so "7.074 MHz" gives 7.074.
    freq = Val(freqString) ' convert frequency to number

    If freq <= 0 Then
      band = Nothing
    ElseIf freq >= 0.136 And freq <= 0.137 Then
      writeDebug("modMain : freqToBand : Band -> 2190M", True)
      band = "2190M"
    ElseIf freq >= 0.472 And freq <= 0.479 Then
      writeDebug("modMain : freqToBand : Band -> 630M", True)
      band = "630M"
    ElseIf freq >= 0.501 And freq <= 0.504 Then
      writeDebug("modMain : freqToBand : Band -> 560M", True)
      band = "560M"
    ElseIf freq >= 1.8 And freq <= 2 Then
      writeDebug("modMain : freqToBand : Band -> 160M", True)
      band = "160M"
    ElseIf freq >= 3.5 And freq <= 4 Then
      writeDebug("modMain : freqToBand : Band -> 80M", True)
      band = "80M"
    ElseIf freq >= 5.102 And freq <= 5.4065 Then
      writeDebug("modMain : freqToBand : Band -> 60M", True)
      band = "60M"
    ElseIf freq >= 7 And freq <= 7.3 Then
      writeDebug("modMain : freqToBand : Band -> 40M", True)
      band = "40M"
    ElseIf freq >= 10 And freq <= 10.15 Then
      writeDebug("modMain : freqToBand : Band -> 30M", True)
      band = "30M"
    ElseIf freq >= 14 And freq <= 14.35 Then
      writeDebug("modMain : freqToBand : Band -> 20M", True)
      band = "20M"
    ElseIf freq >= 18.068 And freq <= 18.168 Then
      writeDebug("modMain : freqToBand : Band -> 17M", True)
      band = "17M"
    ElseIf freq >= 21 And freq <= 21.45 Then
      writeDebug("modMain : freqToBand : Band -> 15M", True)
      band = "15M"
    ElseIf freq >= 24.89 And freq <= 24.99 Then
      writeDebug("modMain : freqToBand : Band -> 12M", True)
      band = "12M"
    ElseIf freq >= 28 And freq <= 29.7 Then
      writeDebug("modMain : freqToBand : Band -> 10M", True)
      band = "10M"
    ElseIf freq >= 50 And freq <= 54 Then
      writeDebug("modMain : freqToBand : Band -> 6M", True)
      band = "6M"
    ElseIf freq >= 70 And freq <= 71 Then
      writeDebug("modMain : freqToBand : Band -> 4M", True)
      band = "4M"
    ElseIf freq >= 144 And freq <= 148 Then
      writeDebug("modMain : freqToBand : Band -> 2M", True)
      band = "2M"
    ElseIf freq >= 222 And freq <= 225 Then
      writeDebug("modMain : freqToBand : Band -> 1.25M", True)
      band = "1.25M"
    ElseIf freq >= 420 And freq <= 450 Then
      writeDebug("modMain : freqToBand : Band -> 70CM", True)
      band = "70CM"
    ElseIf freq >= 902 And freq <= 928 Then
      writeDebug("modMain : freqToBand : Band -> 33CM", True)
      band = "33CM"
    ElseIf freq >= 1240 And freq <= 1300 Then
      writeDebug("modMain : freqToBand : Band -> 23CM", True)
      band = "23CM"
    ElseIf freq >= 2300 And freq <= 2450 Then
      writeDebug("modMain : freqToBand : Band -> 13CM", True)
      band = "13CM"
    ElseIf freq >= 3300 And freq <= 3500 Then
      writeDebug("modMain : freqToBand : Band -> 9CM", True)
      band = "9CM"
    ElseIf freq >= 5650 And freq <= 5925 Then
      writeDebug("modMain : freqToBand : Band -> 6CM", True)
      band = "6CM"
    ElseIf freq >= 10000 And freq <= 10500 Then ' perhaps not sufficiently accurate and more a guess
      writeDebug("modMain : freqToBand : Band -> 3CM", True)
      band = "3CM"
    ElseIf freq >= 24000 And freq <= 24250 Then
      writeDebug("modMain : freqToBand : Band -> 1.25CM", True)
      band = "1.25CM"
    ElseIf freq >= 47000 And freq <= 47200 Then
      writeDebug("modMain : freqToBand : Band -> 6MM", True)
      band = "6MM"
    ElseIf freq >= 75500 And freq <= 81000 Then
      writeDebug("modMain : freqToBand : Band -> 4MM", True)
      band = "4MM"
    ElseIf freq >= 119980 And freq <= 120020 Then ' perhaps not sufficiently accurate and more a guess
      writeDebug("modMain : freqToBand : Band -> 2.5MM", True)
      band = "2.5MM"
    ElseIf freq >= 142000 And freq <= 149000 Then
      writeDebug("modMain : freqToBand : Band -> 2MM", True)
      band = "2MM"
    ElseIf freq >= 241000 And freq <= 250000 Then
      writeDebug("modMain : freqToBand : Band -> 1MM", True)
      band = "1MM"
    Else
      writeDebug("modMain : freqToBand : Error -> Unknown frequency " & freq.ToString, True)
      ' Any value between bands lands here. For example, 14.5 is above the 20M limit of 14.35 and
      ' below 18.068, so it returns "ERR".
      band = "ERR"
    End If

    Return band

  End Function 'freqToBand

  ''' <summary>
  ''' Searches countries.txt in datapath for a line whose second comma-separated field equals dxcc,
  ''' ignoring case.
  ''' </summary>
  Public Function checkDXCC(dxcc As String) As Boolean
    'Check if given worked DXCC is in DXCC list
    writeDebug("modMain : checkDXCC -> Started", True)
    writeDebug("modMain : checkDXCC : dxcc -> " & dxcc, True)

    Dim mArray(2) As Array
    ' Without the list file, every entity is treated as listed.
    If IO.File.Exists(datapath & "\countries.txt") = False Then
      Return True
    End If

    Try
      Using input As New StreamReader(datapath & "\countries.txt")
      Dim iLine() As String
      While input.Peek() <> -1
        ' Lines are split on every comma, so the entity must be the second field, and a comma
        ' inside the first field would move it.
        iLine = Split(input.ReadLine, ",")
        ' A line with no comma has no second field, so indexing throws. The Catch logs the error
        ' and the function returns False without reading the lines after it.
        If dxcc = iLine(1) Then
          writeDebug("modMain : checkDXCC : Found DXCC : " & dxcc & " = " & iLine(1), True)
          ' Returning from inside the Using block still closes the reader.
          Return True
        End If
      End While
      End Using
    Catch e As Exception
      writeDebug("modMain : checkDXCC : Error -> " & e.Message, True)
    End Try
    ' Reached when the whole file has been read without a match, or after an error while reading
    ' it.
    Return False

  End Function

End Module
