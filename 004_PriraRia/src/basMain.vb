Imports Microsoft.Win32

''' <summary>
''' Startup entry point, plus path-string, number-parsing and licence-copy helpers used elsewhere.
''' </summary>
Module basMain

#Region " Modul-Level Declarations "

''' <summary>
''' Selects which part of a path GetFileInfoString returns.
''' </summary>
Private Enum eGetFileInfoStringOption As Integer
   FileNameExtension = 0
   FileNameWithExtension = 1
   FileNameWithoutExtension = 2
   FullDirectoryPath = 3
   FullFilePath = 4
End Enum

#End Region

#Region " Public Declarations "

Public g_MainForm As frmMain
Public g_SplashScreen As frmSplash
Public g_cultureInfo As System.Globalization.CultureInfo
Public Const g_SaveAllowed As Boolean = True

#End Region

#Region " Program Entry Pont "

<STAThread()>
Public Sub Main()

   ' Captured once here, so a culture set on the thread later is not seen through g_cultureInfo.
   g_cultureInfo = System.Globalization.CultureInfo.CurrentCulture

   g_ZoneActivityInfo_SBEM_35a = New clsZoneActivityInfoForOldSBEMList(clsZoneActivityInfoForOldSBEMList.eSBEMVersion.v35a)
   g_ZoneActivityInfo_SBEM_40c = New clsZoneActivityInfoForOldSBEMList(clsZoneActivityInfoForOldSBEMList.eSBEMVersion.v40c)
   g_ZoneActivityMapTable_35a_to_40c = New clsZoneActivityMapTable(clsZoneActivityMapTable.eZoneActivityMapMode.v35a_to_v40c)

   clsSettings.IsDevelopment = True

   Try
      'Check, whether an instance of CarbonChecker is already running.
      'The performance counters of at least one CarbonChecker process have to be enabled, otherwise no valid result.
      Dim pCarbonCheckerPerformanceCountersEnabled As Boolean = False
      ' Never returns if another copy is running; False only means the process list could not be
      ' read.
      pCarbonCheckerPerformanceCountersEnabled = EnsureCarbonCheckerNotAlreadyRunning()

      'Ensure that AreSBEMLinkedLinkedTablesLinkedProperly is tested before startup of CarbonChecker.
      'If it is not linked properly (see valid SBEM database file as reference database)
      'then try to fix it here (before startup).
      'Otherwise might cause problems, when the SBEM linked tables refers to invalid SBEM databases.
      Dim bAreSBEMLinkedLinkedTablesLinkedProperly As Boolean = False

      ' The link check and repair run only while clsSettings.AlreadyRun is False.
      If Not clsSettings.AlreadyRun Then
         If pCarbonCheckerPerformanceCountersEnabled Then
            'pCarbonCheckerPerformanceCountersEnabled = true
            'Means also, that other instances of CarbonChecker are not running -> Fix the linked tables accordingly

            bAreSBEMLinkedLinkedTablesLinkedProperly = basDatabase.AreSBEMLinkedLinkedTablesLinkedProperly(basGlobal.SBEM_FOLDER & "\" & basGlobal.iSBEM_DATABASE_NAME & ".mdb", basGlobal.SBEM_FOLDER & "\iNCT")
            Try
               ' Relinking happens only when the check fails, so links that are already correct
               ' are left untouched.
               If bAreSBEMLinkedLinkedTablesLinkedProperly = False Then
                  basDatabase.RefreshSBEMLinkedTables(basGlobal.SBEM_FOLDER & "\" & basGlobal.iSBEM_DATABASE_NAME & ".mdb", basGlobal.SBEM_FOLDER & "\iNCT")
               End If
            Catch ex As System.Exception
               ' The End that follows stops the process at once, so the main form never opens
               ' after a failed relink.
               basDialogs.ReportError("Failed to refresh database connection. If this causes problems, please contact " & GlobalAssemblyInfo.Company & ". See http://www.prirerel.example for contact details.")
               End
            End Try
         Else
            'pCarbonCheckerPerformanceCountersEnabled = false
            'Means that there might possibly exist another instance of CarbonChecker, which is executed either by same or other user at the same time.
            'The performance counters are however disabled. 
            'Therefore it cannot be checked, whether also other instances of CarbonChecker process are running.
            'Therefore do not automatically refresh the SBEM linked tables

            bAreSBEMLinkedLinkedTablesLinkedProperly = basDatabase.AreSBEMLinkedLinkedTablesLinkedProperly(basGlobal.SBEM_FOLDER & "\" & basGlobal.iSBEM_DATABASE_NAME & ".mdb", basGlobal.SBEM_FOLDER & "\iNCT")
            ' Links that already check as correct let startup continue even without the process
            ' check; only broken links end the program here.
            If bAreSBEMLinkedLinkedTablesLinkedProperly = False Then
               Dim sMessage As String
               sMessage = "" &
                          "The performance counters are disabled. " & vbNewLine & vbNewLine &
                          "Therefore it cannot be checked, whether a previous instance of Carbon Checker is already running." & vbNewLine & vbNewLine &
                          "The database connection is not properly refreshed." & vbNewLine & vbNewLine &
                          "For refreshing the database connection please run therefore the external tool ""RefreshSBEMLinks.exe"", " &
                          "which is located in the installation directory of PrireRel Carbon Checker." & vbNewLine & vbNewLine &
                          "The installation directory is """ & GetAppPath() & """." & vbNewLine & vbNewLine &
                          "PrireRel Carbon Checker will now be closed."
               basDialogs.ReportError(sMessage)
               End
            End If
         End If
      End If

      'Copy LicenseKey from previous version of CarbonChecker to new version of CarbonChecker (registry), if new LicenseKey value is not available but old LicenseKey value exists in registry.
      CopyOldRegistryEntriesIfApplicable()

      ' A random key is generated only while CCKey is empty, so an existing key is never replaced
      ' here.
      If OptionSettings.CCKey = "" Then SetRandomKey()
      GlobalAssemblyInfo = New AssemblyInfo()
      InitPrireRelPasswords()
      InitGlobalSettings()

      g_SplashScreen = New frmSplash()
      ' Shown modally, so the main form is created only after the splash screen closes.
      g_SplashScreen.ShowDialog()

      g_MainForm = New frmMain()
      g_MainForm.ShowDialog()
      ' Forms shown with ShowDialog are not disposed when they close, so this is done explicitly.
      g_MainForm.Dispose()

   Catch ex As Exception
      ' Any startup exception is reported here, after which Main returns and the program ends.
      basDialogs.ReportError(ex)
   End Try

End Sub

#End Region

#Region " Private Helper Functions "

''' <summary>
''' Returns "" for Nothing, for empty input or on any exception. A path to an existing file is
''' described through FileInfo; any other string is split as text by the helpers below.
''' </summary>
Private Function GetFileInfoString(ByVal pString As String, ByVal pGetFileInfoStringOption As eGetFileInfoStringOption) As String
   Dim sReturner As String = ""
   Try
      If pString IsNot Nothing AndAlso Not pString = "" Then
         If IO.File.Exists(pString) Then
            'File path is valid, report information based on file info.
            Dim FileInfo As IO.FileInfo = New IO.FileInfo(pString)
            Select Case pGetFileInfoStringOption
               Case eGetFileInfoStringOption.FileNameExtension
                  sReturner = FileInfo.Extension
               Case eGetFileInfoStringOption.FileNameWithExtension
                  sReturner = FileInfo.Name
               Case eGetFileInfoStringOption.FileNameWithoutExtension
                  ' For "plan.mdb": 8 - 4 (".mdb") = 4, giving "plan".
                  Dim lReturnLength As Integer = Len(FileInfo.Name) - Len(FileInfo.Extension)
                  ' Clamping keeps Left from receiving a negative length, which it rejects with an
                  ' exception.
                  lReturnLength = IIf(lReturnLength >= 0, lReturnLength, 0)
                  sReturner = Left(FileInfo.Name, lReturnLength)
               Case eGetFileInfoStringOption.FullDirectoryPath
                  sReturner = FileInfo.DirectoryName
               Case eGetFileInfoStringOption.FullFilePath
                  sReturner = FileInfo.FullName
            End Select
         Else
            'File path is not valid. Report information based on string info.
            Select Case pGetFileInfoStringOption
               Case eGetFileInfoStringOption.FileNameExtension
                  sReturner = GetFileNameExtension(pString)
               Case eGetFileInfoStringOption.FileNameWithExtension
                  sReturner = GetFileName(pString)
               Case eGetFileInfoStringOption.FileNameWithoutExtension
                  ' Unlike the FileInfo route above, a name without a dot gives "" here rather
                  ' than the name itself.
                  sReturner = GetFileNameWithoutExtension(pString)
               Case eGetFileInfoStringOption.FullDirectoryPath
                  sReturner = GetFolderName(pString)
               Case eGetFileInfoStringOption.FullFilePath
                  sReturner = pString
               Case Else
               'Default. Do nothing
            End Select
         End If
      End If
   Catch ex As Exception
      sReturner = ""
   End Try
   GetFileInfoString = sReturner
End Function

''' <summary>
''' The five wrappers below share the rule of GetFileInfoString: they return "" instead of throwing.
''' </summary>
Public Function GetFileInfoFileNameExtension(ByVal pString As String) As String
   Dim sReturner As String = ""
   sReturner = GetFileInfoString(pString, eGetFileInfoStringOption.FileNameExtension)
   GetFileInfoFileNameExtension = sReturner
End Function

Public Function GetFileInfoFileNameWithExtension(ByVal pString As String) As String
   Dim sReturner As String = ""
   sReturner = GetFileInfoString(pString, eGetFileInfoStringOption.FileNameWithExtension)
   GetFileInfoFileNameWithExtension = sReturner
End Function

Public Function GetFileInfoFileNameWithoutExtension(ByVal pString As String) As String
   Dim sReturner As String = ""
   sReturner = GetFileInfoString(pString, eGetFileInfoStringOption.FileNameWithoutExtension)
   GetFileInfoFileNameWithoutExtension = sReturner
End Function

Public Function GetFileInfoFullDirectoryPath(ByVal pString As String) As String
   Dim sReturner As String = ""
   sReturner = GetFileInfoString(pString, eGetFileInfoStringOption.FullDirectoryPath)
   GetFileInfoFullDirectoryPath = sReturner
End Function

Public Function GetFileInfoFullFilePath(ByVal pString As String) As String
   Dim sReturner As String = ""
   sReturner = GetFileInfoString(pString, eGetFileInfoStringOption.FullFilePath)
   GetFileInfoFullFilePath = sReturner
End Function

''' <summary>
''' Returns the extension with its dot, taken only from the file-name part: "C:\v1.2\plan.mdb" gives
''' ".mdb", and "C:\v1.2\plan" gives "".
''' </summary>
Public Function GetFileNameExtension(ByVal pString As String) As String
   Dim sFileNameWithExtension As String = "", sReturner As String = "", lPos As Integer

   sFileNameWithExtension = GetFileName(pString)
   lPos = InStrRev(sFileNameWithExtension, ".")

   sReturner = ""
   If lPos > 0 Then
      ' Means, we had extension given
      sReturner = Mid(sFileNameWithExtension, lPos)
   Else
      ' Do nothing, sReturner = ""
      sReturner = ""
   End If
   GetFileNameExtension = sReturner
End Function

''' <summary>
''' Cuts at the last dot: "a\archive.tar.gz" gives "archive.tar"; a name without a dot gives "".
''' </summary>
Public Function GetFileNameWithoutExtension(ByVal pString As String) As String
   Dim sFileNameWithExtension As String = "", sReturner As String = "", lPos As Integer

   sFileNameWithExtension = GetFileName(pString)
   lPos = InStrRev(sFileNameWithExtension, ".")

   sReturner = ""
   If lPos > 0 Then
      ' Means, we had extension given
      sReturner = Left(sFileNameWithExtension, lPos - 1)
   Else
      ' Do nothing, sReturner = ""
      sReturner = ""
   End If
   GetFileNameWithoutExtension = sReturner
End Function

''' <summary>
''' Returns the 1-based position of the last "\" or "/", or 0 when there is none. For "C:\a\b.txt"
''' it returns 5.
''' </summary>
Private Function GetFileNamePathSeperatorPos(ByVal pFileName As String) As Integer
   Dim bFinished As Boolean = False, lPos As Integer, bSeperatorFound As Boolean = False
   lPos = Len(pFileName)

   bSeperatorFound = False
   Do While bFinished = False
      If lPos <= 0 Then
         bFinished = True
      End If

      If bFinished = False Then
         If Mid(pFileName, lPos, 1) = "\" Or _
            Mid(pFileName, lPos, 1) = "/" Then
            bFinished = True
            bSeperatorFound = True
         End If
         ' The position also moves back after a match, which the increment below undoes.
         lPos = lPos - 1
      End If
   Loop
   If bSeperatorFound Then
      'Means s.th. like an "\" or "/" was found. Increment position by 1
      lPos = lPos + 1
   End If
   GetFileNamePathSeperatorPos = lPos
End Function

''' <summary>
''' For "C:\a\b.txt": 10 - 5 = 5 characters, giving "b.txt". A trailing separator gives "", and a
''' string without any separator is returned whole.
''' </summary>
Public Function GetFileName(ByVal sString As String) As String
   Dim lLen As Long, lPos As Long, sReturn As String

   lLen = Len(sString)
   If lLen = 0 Then
      GetFileName = ""
      Exit Function
   End If

   lPos = GetFileNamePathSeperatorPos(sString)
   sReturn = ""
   If lPos > 0 Then
      sReturn = Right(sString, lLen - lPos)
   Else
      sReturn = sString
   End If
   GetFileName = sReturn
End Function

''' <summary>
''' Returns the part before the last separator, without the separator itself: "C:\a\b.txt" gives
''' "C:\a".
''' </summary>
Public Function GetFolderName(ByVal sString As String) As String
   Dim lLen As Long, lPos As Long, sReturn As String

   lLen = Len(sString)
   If lLen = 0 Then
      GetFolderName = ""
      Exit Function
   End If

   lPos = GetFileNamePathSeperatorPos(sString)
   sReturn = ""
   If lPos > 0 Then
      sReturn = Left(sString, lPos - 1)
   End If
   GetFolderName = sReturn
End Function

#End Region

#Region " Browser "

''' <summary>
''' Only paths that exist as files are opened, with the program associated with them; anything else,
''' web addresses included, is reported as missing.
''' </summary>
Public Sub InvokeBrowser(ByVal sURL As String)
   Try
      If Not IO.File.Exists(sURL) Then
         basDialogs.ReportError(String.Format("The file ""{0}"" does not exist.", sURL))
      Else
         ' Mono opens no document itself; on Linux the desktop's opener gets it, with "/" in its path.
         If IO.Path.DirectorySeparatorChar = "/"c Then System.Diagnostics.Process.Start("xdg-open", """" & sURL.Replace("\", "/") & """") Else System.Diagnostics.Process.Start(sURL)
      End If
   Catch ex As Exception
      basDialogs.ReportError(ex)
   End Try

End Sub

''' <summary>
''' Ampersands are removed from the description, so "&amp;Help File" is shown as "Help File".
''' </summary>
Public Sub InvokeBrowser(ByVal sURL As String, ByVal sURLDescription As String)
   Try
      If Not IO.File.Exists(sURL) Then
         If Not String.IsNullOrEmpty(sURLDescription) Then
            basDialogs.ReportError(String.Format("{0} does not exist." & vbNewLine & "File name: ""{1}""", sURLDescription.Replace("&", ""), sURL))
         Else
            basDialogs.ReportError(String.Format("The file ""{0}"" does not exist.", sURL))
         End If
      Else
         ' Mono opens no document itself; on Linux the desktop's opener gets it, with "/" in its path.
         If IO.Path.DirectorySeparatorChar = "/"c Then System.Diagnostics.Process.Start("xdg-open", """" & sURL.Replace("\", "/") & """") Else System.Diagnostics.Process.Start(sURL)
      End If
   Catch ex As Exception
      basDialogs.ReportError(ex)
   End Try

End Sub

#End Region

#Region " Ensure working with Decimal Seperator"

''' <summary>
''' Empty or non-numeric input never throws: it yields 0, or 999.9124 when bReturnHigh is set.
''' </summary>
Public Function SafeCSng(ByVal sValue As String, Optional ByVal bReturnHigh As Boolean = False) As Single
   'Just a small function to ensure that CSng is called with a numeric value

   'Correct scientific decimal separator which might exist in sValue
   Dim sCorrectedValue As String = CorrectDecimalSepInString(sValue)

   ' A Nothing sValue compares equal to "" in Visual Basic, so it also takes the fallback.
   If sValue = "" Or Not IsNumeric(sCorrectedValue) Then
      If bReturnHigh Then
         SafeCSng = 999.9124
      Else
         SafeCSng = 0
      End If
   Else
      SafeCSng = CSng(sCorrectedValue)
   End If
End Function

Public Function SafeCDbl(ByVal sValue As String, Optional ByVal bReturnHigh As Boolean = False) As Double
   'Just a small function to ensure that CDbl is called with a numeric value

   'Correct scientific decimal separator which might exist in sValue
   Dim sCorrectedValue As String = CorrectDecimalSepInString(sValue)

   If sValue = "" Or Not IsNumeric(sCorrectedValue) Then
      If bReturnHigh Then
         ' The F suffix makes this the Single value 999.9124 widened to Double, which differs
         ' slightly from the Double literal 999.9124; compare against the same form.
         SafeCDbl = 999.9124F
      Else
         SafeCDbl = 0
      End If
   Else
      SafeCDbl = CDbl(sCorrectedValue)
   End If
End Function

#End Region

#Region " License "

Private Function EnsureCarbonCheckerNotAlreadyRunning() As Boolean
   'This function checks, whether another process of CarbonChecker is already running.
   'It returns TRUE, if the processes of CarbonChecker could be checked (performance counters enabled), otherwise FALSE.
   'If CarbonChecker was already run, then terminates a new instance.

   Dim bCarbonCheckerPerformanceCountersEnabled As Boolean = False

   Try
      ' Processes are matched by name across the whole local machine, including other users'
      ' sessions.
      Dim procs As System.Diagnostics.Process() = _
       System.Diagnostics.Process.GetProcessesByName("CarbonChecker")

      ' UBound of an empty array is -1, so this equals the array length.
      Dim procsCount As Integer = UBound(procs) + 1
      ' The current process is itself in the list, so only a count above one means another copy.
      If procsCount > 1 Then
         basDialogs.ReportError("An Instance of Carbon Checker is already running")
         End
      End If

      bCarbonCheckerPerformanceCountersEnabled = True

   Catch ex As Exception
      bCarbonCheckerPerformanceCountersEnabled = False
   End Try

   Return bCarbonCheckerPerformanceCountersEnabled
End Function


''' <summary>
''' Counts as licensed when any of the four value names under HKEY_LOCAL_MACHINE reads as non-empty.
''' </summary>
Public Function IsCarbonCheckerLicensed(ByVal pSubKeyOptions As String) As Boolean
   'For example  pSubKeyOptions = "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options"
   Dim bIsLicensed As Boolean = False

   bIsLicensed = bIsLicensed Or GetRegistryValue(Registry.LocalMachine, pSubKeyOptions, "ActLicenseKey", "") <> ""
   bIsLicensed = bIsLicensed Or GetRegistryValue(Registry.LocalMachine, pSubKeyOptions, "NewLicenseKey", "") <> ""
   bIsLicensed = bIsLicensed Or GetRegistryValue(Registry.LocalMachine, pSubKeyOptions, "LicenseKey", "") <> ""
   bIsLicensed = bIsLicensed Or GetRegistryValue(Registry.LocalMachine, pSubKeyOptions, "CurrLicenseKey", "") <> ""

   IsCarbonCheckerLicensed = bIsLicensed
End Function

''' <summary>
''' Copies every value except the two listed below into the current version's Options key,
''' overwriting values of the same name. The target path must match the current-version key checked
''' in CopyOldRegistryEntriesIfApplicable.
''' </summary>
Public Sub CopyOptionsFrom(ByVal pSubKeyOptions As String)
   'pSubKeyOptions e.g. "Software\PrireRel\PrireRel Carbon Checker Version 1.8.0\Options"

   'This code copies the settings from the given previous version (e.g. 1.8.0) to the current version
   Dim pRegistryKey As RegistryKey = Registry.LocalMachine.OpenSubKey(pSubKeyOptions)

   Dim pValueNames() As String = pRegistryKey.GetValueNames()
   Dim sKey As String = ""

   'Read all previous settings, except some temp. ones like AlreadyRun & CarbonCheckerFileFolder
   'Copy these options
   For Each sKey In pValueNames
      Select Case sKey
         Case "AlreadyRun", "CarbonCheckerFileFolder"
            'Do not copy these settings
         Case Else
            'Copy these settings
            Dim sValue As String = GetRegistryValue(Registry.LocalMachine, pSubKeyOptions, sKey, "")
            SetRegistryValue(Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", sKey, sValue)
      End Select
   Next

End Sub

''' <summary>
''' Versions are tried newest first and the chain stops at the first licensed one, so settings from
''' at most one earlier version are copied. The two oldest versions use a different key path.
''' </summary>
Private Sub CopyOldRegistryEntriesIfApplicable()
   'Copy the settings (including the LicenseKey) from the most recent licensed previous version of CarbonChecker
   'to the current version of CarbonChecker (registry), if the current version is not licensed yet.

   'Only copy previous version, if Option for this version is not licensed.

   If IsCarbonCheckerLicensed("Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options") = False Then
      ' On a new release, the key checked above, the target in CopyOptionsFrom and the head of
      ' this chain must all change together.
      If IsCarbonCheckerLicensed("Software\PrireRel\PrireRel Carbon Checker Version 1.8.0\Options") = True Then
         CopyOptionsFrom("Software\PrireRel\PrireRel Carbon Checker Version 1.8.0\Options")
      ElseIf IsCarbonCheckerLicensed("Software\PrireRel\PrireRel Carbon Checker Version 1.7.3\Options") = True Then
         CopyOptionsFrom("Software\PrireRel\PrireRel Carbon Checker Version 1.7.3\Options")
      ElseIf IsCarbonCheckerLicensed("Software\PrireRel\PrireRel Carbon Checker Version 1.7.1\Options") = True Then
         CopyOptionsFrom("Software\PrireRel\PrireRel Carbon Checker Version 1.7.1\Options")
      ElseIf IsCarbonCheckerLicensed("Software\PrireRel\PrireRel Carbon Checker Version 1.7\Options") = True Then
         CopyOptionsFrom("Software\PrireRel\PrireRel Carbon Checker Version 1.7\Options")
      ElseIf IsCarbonCheckerLicensed("Software\PrireRel\PrireRel Carbon Checker Version 1.6\Options") = True Then
         CopyOptionsFrom("Software\PrireRel\PrireRel Carbon Checker Version 1.6\Options")
      ElseIf IsCarbonCheckerLicensed("Software\PrireRel\PrireRel Carbon Checker Version 1.5\Options") = True Then
         CopyOptionsFrom("Software\PrireRel\PrireRel Carbon Checker Version 1.5\Options")
      ElseIf IsCarbonCheckerLicensed("Software\PrireRel\PrireRel Carbon Checker Version 1.4\Options") = True Then
         CopyOptionsFrom("Software\PrireRel\PrireRel Carbon Checker Version 1.4\Options")
      ElseIf IsCarbonCheckerLicensed("Software\PrireRel\PrireRel Carbon Checker Version 1.3.3\Options") = True Then
         CopyOptionsFrom("Software\PrireRel\PrireRel Carbon Checker Version 1.3.3\Options")
      ElseIf IsCarbonCheckerLicensed("Software\PrireRel\PrireRel Carbon Checker Version 1.3.2\Options") = True Then
         CopyOptionsFrom("Software\PrireRel\PrireRel Carbon Checker Version 1.3.2\Options")
      ElseIf IsCarbonCheckerLicensed("Software\PrireRel\PrireRel Carbon Checker Version 1.3.1\Options") = True Then
         CopyOptionsFrom("Software\PrireRel\PrireRel Carbon Checker Version 1.3.1\Options")
      ElseIf IsCarbonCheckerLicensed("Software\PrireRel\PrireRel Carbon Checker Version 1.3\Options") = True Then
         CopyOptionsFrom("Software\PrireRel\PrireRel Carbon Checker Version 1.3\Options")
      ElseIf IsCarbonCheckerLicensed("Software\PrireRel\PrireRel Carbon Checker Version 1.2\Options") = True Then
         CopyOptionsFrom("Software\PrireRel\PrireRel Carbon Checker Version 1.2\Options")
      ElseIf IsCarbonCheckerLicensed("Software\Priraria\CarbonCheckerVersion1.1\Options") = True Then
         CopyOptionsFrom("Software\Priraria\CarbonCheckerVersion1.1\Options")
      ElseIf IsCarbonCheckerLicensed("Software\Priraria\CarbonCheckerVersion1.0\Options") = True Then
         CopyOptionsFrom("Software\Priraria\CarbonCheckerVersion1.0\Options")
      End If
   End If

   'Otherwise this version is licensed and setup. Use this version settings.
End Sub

#End Region

End Module
