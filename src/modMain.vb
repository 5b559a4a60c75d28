' Holds the program-wide settings, paths, service addresses and fixed-size lookup arrays that
' other modules read and set, plus a matching pair of registry helpers. WriteToRegistry and
' ReadRegValue each map a RegistryHive to its root key and strip a trailing backslash from the
' subkey path, so a value written by one is read back by the other under the same key. With Option
' Compare Text, string comparisons in this file ignore case.
Option Compare Text

Imports System.Data.SqlClient
Imports System.IO
Imports System.Security.AccessControl
Imports System.Web
Imports System.Windows.Forms.Design.AxImporter
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Data.DataTable
Imports System.Data.SQLite

Partial Module modMain
  Friend updateToExecute As String

#Region "Global Variable"
  Friend awardTrackerUrl As String
  Friend supportVersion As String
  Friend tempConn As OdbcConnection
  Friend printDataGridView As DataGridView
  Friend WASSummaryList As String()
  Friend operatorList As String
  Friend ADIFRecords As String
  Friend ADIFTitle As String
  Friend exportFields As String
  Friend odbcConn As OdbcConnection
  Friend usedConn As OleDbConnection
  ''' <summary>
  ''' Arrays are declared by upper bound, so dbFields and tempFields each hold 126 slots, indexes 0
  ''' through 125.
  ''' </summary>
  Friend dbFields(125) As String
  Friend tempFields(125) As String
  Friend debugMode As Boolean = False
  Friend sErr As String = Nothing
  Friend appVersion As String = Nothing
  Friend appData As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
  Friend appPath As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().GetName().CodeBase)
  Friend appDebugCall As String = Nothing
  Friend appDebugEmail As String = Nothing
  Friend appAssumePower As Boolean = True
  Friend appAssumePowerAmt As Short = 100
  Friend appBandtoFreq As Boolean = True
  Friend appBrowser As String = "award tracker"
  Friend appShowSummary As Boolean = False
  Friend appOpAddress1 As String = Nothing
  Friend appOpCity As String = Nothing
  Friend appOpState As String = Nothing
  Friend appOpZp As String = Nothing
  Friend appOpCountry As String = Nothing
  Friend exportCSVHeaders As Boolean = False
  Friend csvExportDelimiter As String = Nothing
  Friend csvExportQuotes As Boolean = True
  Friend firstRun As Boolean = False
  Friend fileToDownload As String = Nothing
  Friend fileToSave As String = Nothing
  Friend awardTrackerVerUrl As String = "https://www.tracker-updates.example/awdtrk/atversion"
  Friend checkUpdates As Boolean = True
  Friend atLatest(10) As String
  Friend urlInternetCheck As String = "https://www.tracker-home.example"
  ''' <summary>
  ''' dbField and dbFieldType have the same bounds, 201 slots each, indexes 0 through 200.
  ''' </summary>
  Friend dbField(200) As String
  Friend dbFieldType(200) As String
  Friend urlToOpen As String = Nothing
  Friend showIconPrint As Boolean = True
  Friend showIconARRL As Boolean = True
  Friend showIconTenTen As Boolean = True
  Friend showIconCQ As Boolean = True
  Friend showIconUSACA As Boolean = True
  Friend showIcon070 As Boolean = True
  Friend showIconHRN As Boolean = True
  Friend showIconOMISS As Boolean = True
  Friend showIconEPC As Boolean = True
  Friend showIconRAC As Boolean = True
  Friend showIconIOTA As Boolean = True
  Friend showIconAAC As Boolean = True
  Friend showIconGeneral As Boolean = True
  Friend showIconSearch As Boolean = True
  Friend showIconSOTA As Boolean = True
  Friend showIconYb6dx As Boolean = False
  Friend arrlQslDefault As String = Nothing
  Friend tentenDate As String = Nothing
  Friend tentenvpDate As String = Nothing
  Friend tentenImportMenu As Boolean = False
  Friend tentenvpField As String = Nothing
  Friend tentenNumber As String = Nothing
  Friend tentenVPNumber As String = Nothing
  Friend omissField As String = Nothing
  ''' <summary>
  ''' Each band list is a pipe-separated set of meter bands; the three sets hold 5, 6 and 7 entries,
  ''' and the 6-band set is the 5-band set plus 160.
  ''' </summary>
  Friend omissWAS5Band As String = "10|15|20|40|80"
  Friend omissWAS6Band As String = "10|15|20|40|80|160"
  Friend omissWAS7Band As String = "10|15|17|20|40|80|160"
  Friend aclogPath As String = Nothing
  Friend aclogLastDB As String = Nothing
  Friend aclogArrlpre2 As String = Nothing
  Friend aclogADIFCnt As String = Nothing
  Friend aclog31Arrlpre2 As String = Nothing
  Friend aclog31ADIFCnt As String = Nothing
  Friend dataSync As String = Nothing
  Friend aclogFCCUrl As String = Nothing
  Friend aclogRACUrl As String = Nothing
  Friend aclogComentAddress As Boolean = False
  Friend aclogQTHField As String = Nothing
  Friend hrdCountryUrl As String = Nothing
  Friend hrdUCDBUrl As String = Nothing
  Friend hrdDataPath As String = Nothing
  Friend cqlogPath As String = Nothing
  Friend l32Path As String = Nothing
  Friend l32Lat As String = Nothing
  Friend l32Lon As String = Nothing
  Friend l32IniPath As String = "C:\logger32\logger32.ini"
  Friend l32AdifAudit As Boolean = False
  Friend l32AuditFile As String = "C:\logger32\ADIF audit trail.txt"
  ''' <summary>
  ''' The IniFile instance is created once when the module is initialised and is shared by every
  ''' user of l32Ini.
  ''' </summary>
  Friend l32Ini As IniFile = New IniFile()
  Friend netlogClubMemberId As String = Nothing
  Friend podxsPSKGolfURL As String = Nothing
  Friend logpath As String = Nothing
  ''' <summary>
  ''' dbName, dbDSN, dbUID and dbPass share the same bounds, 101 slots each.
  ''' </summary>
  Friend dbName(100) As String
  Friend dbDSN(100) As String
  Friend dbUID(100) As String
  Friend dbPass(100) As String
  Friend usedField1(100000) As String
  Friend usedField2(100000) As String
  ''' <summary>
  ''' Reading My.Forms.frmGeneral creates that form's default instance if none exists yet, so
  ''' initialising the module also builds frmGeneral.
  ''' </summary>
  Friend printForm As Form = My.Forms.frmGeneral
  Friend SearchFieldList(100) As String
  Friend awdtrkDigitalModes(100) As String
  Friend showUsedList As Boolean = False
  Friend iotaUrl As String = Nothing
  Friend iotaBritishIslesUrl As String = Nothing
  Friend sotaField As String = "COL_USER_DEFINED_0"
  Friend sotaURL As String = Nothing
  Friend adifList(100000) As String
  Friend yb6dxField As String = "COL_USER_DEFINED_0"
  Friend pageHeader As String = Nothing
  Friend fixedWidthHeader As String = Nothing
  Friend fieldDXLab1010 As String = "COL_USER_DEFINED_0"
#End Region

  ''' <summary>
  ''' Stores Value under SubKeyName in the given hive and reports the outcome as True or False
  ''' instead of throwing. A hive with no matching Case leaves ParentKey as Nothing, so the call
  ''' inside the Try fails and False is returned. For example, hive CurrentUser, "Software\App\",
  ''' "Path" and "C:\x" writes Path under CurrentUser\Software\App.
  ''' </summary>
  Public Function WriteToRegistry(ByVal ParentKeyHive As RegistryHive, ByVal SubKeyName As String, ByVal ValueName As String, ByVal Value As Object) As Boolean
    writeDebug("modMain : WriteToRegistry -> Started", True)
    writeDebug("modMain : WriteToRegistry : ParentKeyHive -> " & ParentKeyHive.ToString, True)
    ' These ToString calls run before the Try, so a Nothing SubKeyName or ValueName raises to the
    ' caller rather than returning False.
    writeDebug("modMain : WriteToRegistry : SubKeyName -> " & SubKeyName.ToString, True)
    writeDebug("modMain : WriteToRegistry : ValueName -> " & ValueName.ToString, True)
    writeDebug("modMain : WriteToRegistry : Value -> " & Value, True)

    Dim SubKey As RegistryKey = Nothing
    Dim ParentKey As RegistryKey = Nothing

    Try
      Select Case ParentKeyHive
        Case RegistryHive.ClassesRoot
          ParentKey = Registry.ClassesRoot
          Exit Select
        Case RegistryHive.CurrentConfig
          ParentKey = Registry.CurrentConfig
          Exit Select
        Case RegistryHive.CurrentUser
          ParentKey = Registry.CurrentUser
          Exit Select
        Case RegistryHive.LocalMachine
          ParentKey = Registry.LocalMachine
          Exit Select
        Case RegistryHive.PerformanceData
          ParentKey = Registry.PerformanceData
          Exit Select
        Case RegistryHive.Users
          ParentKey = Registry.Users
          Exit Select
      End Select

      ' The subkey is opened writable. If it does not exist, it is created at the same path. A
      ' trailing separator is dropped so that the key is the one ReadRegValue opens.
      SubKeyName = SubKeyName.TrimEnd("\"c)
      SubKey = ParentKey.OpenSubKey(SubKeyName, True)

      If SubKey Is Nothing Then
        ' CreateSubKey also creates any missing intermediate keys and returns the key open for
        ' writing, so SetValue below works on both branches.
        SubKey = ParentKey.CreateSubKey(SubKeyName)
      End If

      ' The registry kind follows the .NET type of Value; for example, an Integer is stored as a
      ' DWORD and a String as a string value.
      SubKey.SetValue(ValueName, Value)
    Catch ex As Exception
      Return False
    Finally
      ' Only the subkey is closed; ParentKey is one of the shared root keys from Registry.
      If SubKey IsNot Nothing Then SubKey.Close()
    End Try

    ' This is reached only when the write succeeded, because any exception above returns False.
    Return True
  End Function

  ''' <summary>
  ''' Returns the named value as a String, or Nothing when the key or value is missing or the read
  ''' fails, with the reason left in ErrInfo. Unlike WriteToRegistry, it opens the key read-only and
  ''' never creates it.
  ''' </summary>
  Public Function ReadRegValue(Hive As RegistryHive, Key As String, ValueName As String,
                               Optional ByRef ErrInfo As String = "") As String
    Dim newKey As RegistryKey = Nothing, didKey As RegistryKey = Nothing, message As String = Nothing

    Select Case Hive
      Case RegistryHive.ClassesRoot : newKey = Registry.ClassesRoot
      Case RegistryHive.CurrentConfig : newKey = Registry.CurrentConfig
      Case RegistryHive.CurrentUser : newKey = Registry.CurrentUser
      Case RegistryHive.LocalMachine : newKey = Registry.LocalMachine
      Case RegistryHive.PerformanceData : newKey = Registry.PerformanceData
      Case RegistryHive.Users : newKey = Registry.Users
    End Select

    ' If the hive had no Case, newKey stays Nothing and OpenSubKey throws inside the Try, so the
    ' failure is reported through ErrInfo and the function returns Nothing.
    Try
      ' Callers name the key with and without a trailing backslash; Mono's registry opens only
      ' the name without it.
      didKey = newKey.OpenSubKey(Key.TrimEnd("\"c))
      ' GetValue returns an Object that is converted to String on assignment, so a DWORD holding 5
      ' comes back as "5". A value that cannot convert throws, and its message lands in ErrInfo.
      If didKey IsNot Nothing Then message = didKey.GetValue(ValueName)
    Catch ex As Exception
      ErrInfo = ex.Message
    Finally
      ' In VB a Nothing string compares equal to "", so this fires when the key or value is absent
      ' and nothing was caught. It also fires when an existing value holds an empty string. A
      ' non-empty ErrInfo from the caller, or an exception message, is kept as is.
      If ErrInfo = "" And message = "" Then ErrInfo = "No value found for requested registry key"
      If didKey IsNot Nothing Then didKey.Close()
    End Try

    Return message
  End Function
End Module
