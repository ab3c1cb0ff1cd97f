Imports System.Reflection
Imports System.Management
''' 
''' <summary>
''' About Box form
''' </summary>
''' 
''' <remarks>
''' <para>
''' 5/3/07    Added code to show computer level information such as OS, CPU, RAM etc 
''' 6/6/07	  Added mouse wheel hook to scroll Text control
'''           Added Setup Data settings
''' </para><para>
''' <b>Supports:</b> Check Carbon
''' </para><para>
''' <b>Requires:</b> About.jpg (resource)
''' </para>
''' </remarks>
Partial Public Class AboutBox

#Region " Module-Level Variables and Properties "
    Private Const mcstrPICTURE_NAME As String = "PriraRia.About.jpg"
    Private mintMouseLocation As Integer = 0
#End Region

#Region " Form Events "

    ''' <summary>
    ''' Initialize form controls
    ''' </summary>
    Private Sub Form_Load(ByVal sender As System.Object, _
                ByVal e As System.EventArgs) Handles MyBase.Load
        'Hook the mouse to the control   
        AddHandler txtData.MouseHover, AddressOf Me.txtData_MouseHover
        AddHandler txtData.MouseLeave, AddressOf Me.txtData_MouseLeave

        'Hook to the mouse wheel
        AddHandler txtData.MouseWheel, AddressOf Me.txtData_MouseWheel

    End Sub

    ''' <summary>
    ''' Close this form.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, _
           ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()

    End Sub

    Private Sub AboutBox_Resize(ByVal sender As System.Object, _
                  ByVal e As System.EventArgs) Handles MyBase.Resize
        ' ----------------------------------------------------------
        ' Description: Align the controls when the Form is resized.
        ' Called by:   Form.Resize.
        ' ----------------------------------------------------------

        Dim lngOffset As Integer = 14
        Dim lngMid As Integer = Me.btnOK.Location.X + (Me.btnOK.Width \ 2)

        ' Align the OK button
        Me.btnOK.Location = New Point((Me.ClientSize.Width \ 2) - (Me.btnOK.Width \ 2), _
                                    Me.ClientSize.Height - Me.btnOK.Height - lngOffset)

        ' Align the Description text box
        Me.txtData.Width = Me.ClientSize.Width - txtData.Left - lngOffset
        Me.txtData.Height = Me.ClientSize.Height _
                             - Me.btnOK.Height _
                             - Me.labCopyright.Height _
                             - (lngOffset * 4)

        ' Align the Picture Panel
        Me.panPicture.Height = Me.ClientSize.Height - (Me.btnOK.Height + (lngOffset * 2))

    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' Set up the dynamic labels based on the Assembly Info class that gets
    ''' the version number from the AssemblyInfo file.
    ''' </summary>
    ''' <history>
    ''' 8/25/07 Moved from CfgForm to AboutBox
    ''' </history>
    Public Sub SetUpDynamicLabels()

        Dim objAsmInfo As New AssemblyInfo
        Dim mysetup_data As String

        Me.labVersion.Text = objAsmInfo.Product_Version_Major_Minor
        Me.labCopyright.Text = objAsmInfo.Copyright

        ' Set up some setup data
        mysetup_data = Application.StartupPath & vbNewLine
        mysetup_data += "Startup: " & Application.ExecutablePath & vbNewLine
        ' This is the current working directory, which can differ from StartupPath above.
        mysetup_data += Microsoft.VisualBasic.FileSystem.CurDir & vbNewLine
        mysetup_data += "Computer: " & My.Computer.Name & vbNewLine
        ' This reports the architecture of the running process, so a 32-bit process on 64-bit
        ' Windows shows x86.
        mysetup_data += "Processor Architecture (32 or 64bit):" & System.Environment.GetEnvironmentVariable("PROCESSOR_ARCHITECTURE") & vbNewLine

        'PROCESSOR_ARCHITECT	x86 – 32 bit = 64-bit Windows OS
        'PROCESSOR_ARCHITEW6432	x86_64 – 64 bit - exists only on 64-bit Windows OS
        'NUMBER_OF_PROCESSORS	No of CPUs/cores


        mysetup_data += vbNewLine

        mysetup_data += "----------------------------------------" & vbNewLine
        ' Showing of Computer and OS version information
        mysetup_data += GetComputerInformation() + vbNewLine

        mysetup_data += "----------------------------------------" & vbNewLine


        objAsmInfo = Nothing

        ' frmMain.mobjInfoChecker must already be set when this is called. The reference table
        ' list is appended after the setup text.
        Me.txtData.Text = mysetup_data + frmMain.mobjInfoChecker.GetListOfReferenceTables()

    End Sub

    ''' <summary>
    ''' Relocate the controls based on the size of the Dialog.
    ''' </summary>
    Private Sub PositionControls()

        Const cLOFFSET As Integer = 6

        Me.txtData.Left = Me.labCopyright.Right + (cLOFFSET * 2)
        Me.txtData.Top = Me.labCopyright.Top
        Me.txtData.Width = Me.ClientSize.Width - Me.txtData.Left - cLOFFSET
        Me.txtData.Height = (Me.btnOK.Top - _
                    Me.labCopyright.Height) - (cLOFFSET * 5)

    End Sub

    Private Sub txtData_MouseHover(ByVal sender As Object, _
                ByVal e As System.EventArgs)
        ' Taking focus on hover lets the wheel events and the arrow keys reach this box.
        Me.txtData.Focus()
    End Sub
    Private Sub txtData_MouseLeave(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs)

        ' Focus goes back to OK so the text box no longer receives the wheel.
        Me.btnOK.Focus()
    End Sub
    ''' <summary>
    ''' SendKeys goes to the focused control, which is why hovering focuses txtData. Each wheel
    ''' event sends one arrow key, whatever the size of Delta.
    ''' </summary>
    Private Sub txtData_MouseWheel(ByVal sender As Object, _
                  ByVal e As System.Windows.Forms.MouseEventArgs)

        ' Scroll contents of text box as you scroll the wheel
        ' on the mouse like this:

        If e.Delta > 0 Then
            ' Mouse wheel is scrolling up, so move text up
            SendKeys.Send("{up}")
        Else
            ' Mouse wheel is scrolling down, so move text down
            SendKeys.Send("{down}")
        End If

    End Sub

    ''' <summary>
    ''' Get the OS, # of Processors, speed of processor(s) and amount of RAM
    ''' on the current system.
    ''' </summary>
    Private Function GetComputerInformation() As String

        Dim objMS As ManagementObjectSearcher
        Dim objMOC As ManagementObjectCollection
        Dim objMO As ManagementObject
        Dim mybuf As String = ""

        Dim myos As String = ""
        Dim mymachinename As String = ""

        ' Now get counts of CPU and LogicalDisks
        Dim dwSysCPUCount As Integer = 0
        Dim dwSysDriveCount As Integer = 0

        Dim dwSysMemPhysTotal As Long = 0

        Dim lvitm As ListViewItem

        ' If any WMI query throws, the counts and memory stay at 0 and mybuf may stay empty. The
        ' registry lines below still run.
        Try

            ' Physical Memory
            Dim objSearcherPhysicalMemory As ManagementObjectSearcher = _
                New ManagementObjectSearcher( _
                    "SELECT Capacity FROM " + _
                            "Win32_PhysicalMemory")
            objMOC = objSearcherPhysicalMemory.Get()
            For Each moPhysicalMemory As ManagementObject In _
                objMOC
                ' Capacity comes in bytes, so this holds kilobytes; for example, 4294967296 bytes
                ' gives 4194304 KB. VB "/" divides as Double and the result is rounded into the
                ' Long.
                dwSysMemPhysTotal += (Long.Parse( _
                    moPhysicalMemory("Capacity").ToString) / 1024)
            Next
            objMOC.Dispose()
            objSearcherPhysicalMemory.Dispose()

            ' Now add the items to the InfoList
            lvitm = New ListViewItem
            lvitm.Text = "Physical Memory (MB)"
            lvitm.SubItems.Add((dwSysMemPhysTotal / 1024).ToString)


            ' OS 
            objMS = New ManagementObjectSearcher("select * From Win32_OperatingSystem")
            objMOC = objMS.Get

            ' Only the last row's values are kept. Win32_OperatingSystem normally returns one row.
            For Each objMO In objMOC
                myos = CStr(objMO.Properties.Item("Caption").Value)
                mymachinename = CStr(objMO.Properties.Item("CSName").Value)
            Next objMO
            objMOC.Dispose()
            objMS.Dispose()

            ' This assignment starts the text, so it must come before the appends below. It uses
            ' the runtime's OS version string rather than the WMI caption.
            mybuf = Environment.OSVersion.VersionString + " - Computer:" + mymachinename + vbNewLine + vbNewLine

            '  Number of CPUS
            objMS = New ManagementObjectSearcher("select * From Win32_Processor")
            objMOC = objMS.Get()
            dwSysCPUCount = 0
            For Each objMO In objMOC
                dwSysCPUCount += 1
            Next
            objMOC.Dispose()
            objMS.Dispose()

            ' Now add the items to the InfoList
            lvitm = New ListViewItem
            lvitm.Text = "CPU Count"
            lvitm.SubItems.Add(dwSysCPUCount.ToString)

            ' Now do Logical Disks collection

            objMS = New ManagementObjectSearcher("select * From Win32_LogicalDisk")
            objMOC = objMS.Get()
            dwSysDriveCount = 0

            For Each objMO In objMOC
                dwSysDriveCount += 1
            Next
            objMOC.Dispose()
            objMS.Dispose()

            ' Now add the items to the InfoList
            lvitm = New ListViewItem
            lvitm.Text = "Logical Disks"
            lvitm.SubItems.Add(dwSysDriveCount.ToString)

        Catch
        End Try

        Dim processor_architecture As String = System.Environment.GetEnvironmentVariable("PROCESSOR_ARCHITECTURE")

        ' CPU info
        Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine _
            .OpenSubKey("HARDWARE\DESCRIPTION\SYSTEM\CentralProcessor\0")

        ' Only processor 0 is read, so the model and speed describe the first processor entry in
        ' the registry.
        Dim model As String = CStr(key.GetValue("ProcessorNameString"))
        ' MHz value	
        Dim mhzvalue As String = CType(key.GetValue("~Mhz"), Integer).ToString
        key.Close()

        mybuf += "Processor Info:" + vbNewLine
        mybuf += "- Processor:" + model + vbNewLine + "- Architecture:" + processor_architecture + vbNewLine
        ' This counts one per Win32_Processor instance returned by WMI, not per core.
        mybuf += "- NumberofCPU's:" + dwSysCPUCount.ToString()
        ' A second divide by 1024 turns kilobytes into megabytes as a Double, so 4194304 KB prints
        ' as 4096. An uneven total prints with decimals.
        mybuf += "  -[ Speed:" + mhzvalue + "Mhz" + _
            " Total HW RAM:" + CType((dwSysMemPhysTotal / 1024), String) + "MB]"

        Return mybuf

    End Function


#End Region

End Class
