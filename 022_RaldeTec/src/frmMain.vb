Imports SEQUEL.Data
Imports Microsoft.Win32
Imports System.Text.RegularExpressions
Imports System.Management
Imports System.ServiceProcess
Imports System.Security.Cryptography
Imports System.Text
Imports cwbx

Public Class frmMain
    Dim allConnections As SEQUELconnections = New SEQUELconnections()
    Dim regKeyPresent As Boolean = False
    Dim errorProcessingFlag As Boolean = False
    Dim winServiceNum As String = "01"
    Dim installPath As String
    Dim os64BitVersion As Boolean
    Dim g_galrinorListener As RegistryKey
    Private Const regKeyConst64 As String = "SOFTWARE\WOW6432Node\Sequel ViewPoint\VPTRMTCMD\"
    Private Const regKeyConst32 As String = "SOFTWARE\Sequel ViewPoint\VPTRMTCMD\"
    'Note: this value will be publicly avaliable therfore it is important that is recall the GALRINOR Server code
    'Anyone who has the code and sees this value will be able to decrypt the password
    Public Const hasloConst As String = "Sequel"


    'Upon start of this form, the Tabcontrol1.TabPages(0) will be displayed. Tab1 is designed to add a listeners to the Sequel
    'Server's CQCLTNR Prodcuct Library. Which currently in 2013 are recorded in the windows registry.
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not My.User.IsInRole(Microsoft.VisualBasic.ApplicationServices.BuiltInRole.Administrator) Then
            MessageBox.Show("Please run this application as an Administrator" & vbCrLf & "Ending program", "Windows Service Installer", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Close()
        End If
        Try
            Me.TabControl1.SelectTab(0)
            cboHost.Focus()
            os64BitVersion = Environment.Is64BitOperatingSystem
            loadHost()
            cboHost.Text = allConnections.DefaultSystem.ToString
            'check if the regkey containing installed listeners on server is present
            If checkRegistry() Then
                'winservice name starts at 01 (changed from 02 on 9/23/2013)
                textboxServiceName.Text = "Galrinor_Listener_" + winServiceNum
            Else
                textboxServiceName.Text = "Galrinor_Listener_01"
            End If

            textboxDataQName.Text = "VPTRMTDQ"
            If IsShowCase() = True Then
                textboxDataQLib.Text = "SCSERVER10"
                textboxInstallLib.Text = "SCSERVER10"
            Else
                textboxDataQLib.Text = "SEQUEL"
                textboxInstallLib.Text = "SEQUEL"
            End If
            updateServiceDescription()
        Catch Err As Exception
            MsgBox("Load Error: " & Err.Message)
        End Try
    End Sub
    'Load the value of sequel servers configured on this server into host text field
    Private Sub loadHost()
        Try
            cboHost.Items.AddRange(allConnections.ConfiguredSystems)
        Catch ex As Exception
            MessageBox.Show("Error in loadHost()")
        End Try
    End Sub
    Private Function IsShowCase() As Boolean
        Try
            Return CStr(Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\SEQUEL ViewPoint\CurrentVersion", "ShowCase", "")).Length > 0
        Catch ex As Exception
            MsgBox("ERROR: IsShowCase(): " & ex.Message)
        End Try
        Return False
    End Function
    'Method runs the "sc create" command to create a Listener service with the
    'proper binPath to the installed listener executable, and the proper name and description
    Private Sub btnCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreate.Click
        Try
            'call to validate form is all true and BEFORE any changes are DONE
            If validateForm() Then
                Exit Sub
            End If

            'Add the new Listener, including commandlines to the the Windows Registry
            'then add servie to computer
            errorProcessingFlag = False
            registerKey(textboxServiceName.Text)
            If errorProcessingFlag Then
                Exit Sub
            End If

            Dim command As String
            If rbuttonAuto.Checked Then
                'This will be the "sc create" command used to create the Windows Service
                command = "create " + textboxServiceName.Text + " start= auto binPath= " + ControlChars.Quote + installPath + "\bin\GALRINOR_C_Listener.exe" + ControlChars.Quote + " DisplayName= " + textboxServiceName.Text
                If textboxTEST.Visible And Not textboxTEST.Text = "" Then
                    ' This on will be a temp overide while in production
                    command = "create " + textboxServiceName.Text + " start= auto binPath= " + textboxTEST.Text + " DisplayName= " + textboxServiceName.Text
                End If
            Else
                'This will be the "sc create" command used to create the Windows Service
                command = "create " + textboxServiceName.Text + " binPath= " + ControlChars.Quote + installPath + "\bin\GALRINOR_C_Listener.exe" + ControlChars.Quote + " DisplayName= " + textboxServiceName.Text
                If textboxTEST.Visible And Not textboxTEST.Text = "" Then
                    ' This on will be a temp overide while in production
                    command = "create " + textboxServiceName.Text + " binPath= " + textboxTEST.Text + " DisplayName= " + textboxServiceName.Text
                End If
            End If

            Dim response As String = processCommand(command)
            If Not response.Contains("CreateService SUCCESS") Then
                'error creating the Winodws service
                MessageBox.Show("Error creating Windows Service" & vbCrLf & response, "Windows Service Installer", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            'This will be the "sc description" command used to create the Windows Service description
            command = "description " + textboxServiceName.Text + " " + ControlChars.Quote + textboxSerDesc.Text + ControlChars.Quote
            response = processCommand(command)
            If Not response.Contains("ChangeServiceConfig2 SUCCESS") Then
                'error changing the Winodws service description
                MessageBox.Show("Error changing descripton for new Win Service" & vbCrLf & response, "Windows Service Installer", MessageBoxButtons.OK, MessageBoxIcon.Error)
                If chkboxTurnServiceON.Checked Then
                    MessageBox.Show("Install program will NOT attempt to start a Listener Service" & vbCrLf & "Please check services and start manually if need to", "Windows Service Installer", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                Exit Sub
            End If

            'Start Service if option checked
            If chkboxTurnServiceON.Checked Then
                command = "start " + textboxServiceName.Text
                response = processCommand(command)
                If response.Contains("OpenService FAILED") Then
                    MessageBox.Show("Error Starting Windows Service" & vbCrLf & response, "Windows Service Installer", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
            textboxPassword.Text = String.Empty
            textboxUserID.Text = String.Empty
            loadListenerGrid(g_galrinorListener.GetSubKeyNames, g_galrinorListener)
            Me.TabControl1.SelectTab(1)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    'This method check the value in the SOFTWARE\Sequel ViewPoint\VPTRMTCMD\ for installed service
    Private Function checkRegistry()
        Dim RegKey As String = ""
        Dim pattern As String = "\d+"
        Dim matches As MatchCollection
        Dim numResult As String = ""

        Try
            'Get key path
            If os64BitVersion Then
                RegKey = regKeyConst64
                installPath = Registry.LocalMachine.OpenSubKey("SOFTWARE\WOW6432Node\Sequel ViewPoint\CurrentVersion").GetValue("INSTALLPATH").ToString
            Else
                RegKey = regKeyConst32
                installPath = Registry.LocalMachine.OpenSubKey("SOFTWARE\Sequel ViewPoint\CurrentVersion").GetValue("INSTALLPATH").ToString
            End If

            'Try to open key path
            g_galrinorListener = Registry.LocalMachine.OpenSubKey(RegKey, True)
            If g_galrinorListener Is Nothing Then
                'Key doesn't exist.
                regKeyPresent = False
                Return False
            End If

            regKeyPresent = True
            Dim subKeyNames As String() = g_galrinorListener.GetSubKeyNames
            If subKeyNames.Length >= 1 Then
                loadListenerGrid(subKeyNames, g_galrinorListener)
                'used to increment first set of numbers found in ServiceNames
                matches = Regex.Matches(subKeyNames(subKeyNames.Length - 1), pattern)
                If matches.Count > 0 Then
                    Dim i As Integer = 1
                    Dim matcha As Match
                    For Each matcha In matches
                        'increment last number of set in service name
                        If i = matches.Count Then
                            numResult = numResult + (CInt(matcha.Value) + 1).ToString.PadLeft(matcha.Value.Length, "0"c)
                        Else
                            'only take first number and increment for name
                            numResult = numResult + matcha.Value
                        End If
                        i = i + 1
                    Next
                    winServiceNum = numResult
                End If
            Else
                InstallerKeyReg()
            End If
            Return True
        Catch ex As Exception
            Dim stackTrace As New System.Diagnostics.StackTrace(ex, True)
            Dim currentMethod As String = stackTrace.GetFrames()(stackTrace.FrameCount - 1).GetMethod().Name
            Dim messageText As String = stackTrace.GetFrames()(stackTrace.FrameCount - 1).GetMethod().DeclaringType.FullName & " - " & currentMethod
            MessageBox.Show("ERROR: " & ex.Message & vbCrLf & "(" & RegKey & ")" & vbCrLf & vbCrLf & messageText, "Window Service Installer", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    'Check each textfield to confirm that it is filled in and contains only valid value.
    'Changes the background color of empty or invalid fields to color specified in SystemColors.Info
    Private Function validateForm() As Boolean
        Dim fail As Boolean = False
        Dim messageText As String = "Please enter the highlighted values and try again."

        If cboHost.Text = "" Then
            cboHost.BackColor = SystemColors.Info
            fail = True
        Else
            cboHost.BackColor = SystemColors.Window
        End If

        If textboxDataQName.Text = "" Then
            textboxDataQName.BackColor = SystemColors.Info
            fail = True
        Else
            textboxDataQName.BackColor = SystemColors.Window
        End If

        If textboxDataQLib.Text = "" Then
            textboxDataQLib.BackColor = SystemColors.Info
            fail = True
        Else
            textboxDataQLib.BackColor = SystemColors.Window
        End If
        'not really needed since it has a default value but...
        If textboxServiceName.Text = "" Then
            textboxServiceName.BackColor = SystemColors.Info
            fail = True
        Else
            textboxServiceName.BackColor = SystemColors.Window
        End If
        'not really needed since it has a default value but...
        If textboxSerDesc.Text = "" Then
            textboxSerDesc.BackColor = SystemColors.Info
            fail = True
        Else
            textboxSerDesc.BackColor = SystemColors.Window
        End If

        If textboxUserID.Text = "" Then
            textboxUserID.BackColor = SystemColors.Info
            fail = True
        Else
            textboxUserID.BackColor = SystemColors.Window
        End If

        If textboxPassword.Text = "" Then
            textboxPassword.BackColor = SystemColors.Info
            fail = True
        Else
            textboxPassword.BackColor = SystemColors.Window
        End If

        If textboxInstallLib.Text = "" Then
            textboxInstallLib.BackColor = SystemColors.Info
            fail = True
        Else
            textboxInstallLib.BackColor = SystemColors.Window
        End If

        If fail Then
            MessageBox.Show(messageText, "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return True
        ElseIf Not verifyHost(messageText) Then
            'check userID and dataqueue information
            If messageText.StartsWith("UserID") Then
                textboxPassword.BackColor = SystemColors.Info
                textboxUserID.BackColor = SystemColors.Info
            Else
                textboxDataQLib.BackColor = SystemColors.Info
                textboxDataQName.BackColor = SystemColors.Info
            End If
            MessageBox.Show(messageText, "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return True
        Else
            Return False
        End If
    End Function
    'Responsible for writing all sequel Listener information to the Windows Registry. This includes UserID, Pass
    'Data Queue libaray/name.
    Private Sub registerKey(ByVal inServiceName As String)
        Try
            Dim RegKey As String = ""
            If os64BitVersion Then
                RegKey = regKeyConst64
            Else
                RegKey = regKeyConst32
            End If

            'Try to open key path
            Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey(RegKey, True)
            If key Is Nothing Then
                Registry.LocalMachine.CreateSubKey(RegKey)
                key = Registry.LocalMachine.OpenSubKey(RegKey, True)
                g_galrinorListener = Registry.LocalMachine.OpenSubKey(RegKey, True)
            End If

            'check if key already exists. This should never happen 
            Dim existingKey As RegistryKey = key.OpenSubKey(inServiceName, True)
            If existingKey Is Nothing Then
                Dim createRegistryID As RegistryKey = key.CreateSubKey(inServiceName)
                createRegistryID.SetValue("Host", cboHost.Text)
                createRegistryID.SetValue("UserID", textboxUserID.Text)
                createRegistryID.SetValue("Password", Encrypt(textboxPassword.Text, cboHost.Text + "_Sequel"))
                createRegistryID.SetValue("DataQLib", textboxDataQLib.Text)
                createRegistryID.SetValue("DataQName", textboxDataQName.Text)
                createRegistryID.SetValue("DebugLog", "True")
                createRegistryID.SetValue("ProdInstallLib", textboxInstallLib.Text)
                key.Close()
                createRegistryID.Close()
            Else
                existingKey.Close()
            End If
        Catch ex As Exception
            MessageBox.Show("Error in Key registration" & vbCrLf & "Stopping Installation", "Windows Service Installer", MessageBoxButtons.OK, MessageBoxIcon.Information)
            errorProcessingFlag = True
        End Try
    End Sub
    'Process service control commands. Command will be sent in and the results will be returned
    Private Function processCommand(ByVal cmdString As String) As String
        Dim oProcess As New Process()
        Dim cmdResults As String
        Try
            'Run the service control tool directly, without a command shell
            oProcess.StartInfo.FileName = "sc.exe"
            oProcess.StartInfo.Arguments = cmdString
            oProcess.StartInfo.UseShellExecute = False
            oProcess.StartInfo.RedirectStandardOutput = True
            oProcess.Start()

            'Display the command output.
            cmdResults = oProcess.StandardOutput.ReadToEnd()
            oProcess.WaitForExit()
        Catch exception As Exception
            Return exception.Message
        Finally
            oProcess.Dispose()
        End Try
        Return cmdResults
    End Function
    Public Function verifyHost(ByRef errMsg As String, Optional inHost As String = "", Optional inUserID As String = "", Optional inPassword As String = "", Optional checkUserIDOnly_Flag As Boolean = False) As Boolean
       Dim oSystem As AS400System = New AS400System
       Dim oConv As StringConverter = New StringConverter
       Dim oQueue As DataQueue = New DataQueue
       
       Try
           If inHost = "" Then inHost = cboHost.Text
           If inUserID = "" Then inUserID = textboxUserID.Text
           If inPassword = "" Then inPassword = textboxPassword.Text
           oSystem.Define(inHost)
           oSystem.UserID = inUserID
           oSystem.Password = inPassword
           oSystem.PromptMode = 2
           oSystem.Connect(cwbcoServiceEnum.cwbcoServiceDataQueues)
       Catch ex As Exception
           errMsg = "UserID/Password is not valid try again."
           Return False
       End Try
       Try 
            If checkUserIDOnly_Flag Then
                Return True
            End If
            oQueue.LibraryName = textboxDataQLib.Text
            oQueue.QueueName = textboxDataQName.Text
            oQueue.system = oSystem
            If Not oQueue.Exists Then
               errMsg = "Data Queue : " & textboxDataQLib.Text & "/" & textboxDataQName.Text & " does NOT exist, please try again."
               Return False
           End If
       Catch ex As Exception
           errMsg = ex.Message
           Return False
       Finally
           oSystem.Disconnect(cwbcoServiceEnum.cwbcoServiceAll)
        End Try
       Return True
    End Function
    'Load all installed Listeners on the Sequel Viewpoint installation
    Private Function loadListenerGrid(ByVal listeners() As String, ByVal regKey As RegistryKey) As Boolean
        Dim status As String = ""
        Dim desc As String
        Dim dataqLib As String
        Dim dbgFlag As String
        Dim errMsg As String
        Dim hiddenUserId As String
        gridView.Rows.Clear()
        InstallerKeyReg()
        'for each listener (registry key), get the desired values in order to add them to gridview data source

        For Each listener In listeners
            Dim key As RegistryKey = regKey.OpenSubKey(listener)
            If Not key Is Nothing Then
                errMsg = String.Empty
                'Update status text if we trigger an exception.
                status = ""
                desc = ""
                Dim service As ServiceController = New ServiceController(listener)
                Try
                    'Get the status of the service
                    status = service.Status.ToString
                    Dim query As ManagementObject = New ManagementObject("Win32_Service.Name='" + service.ServiceName + "'")
                    query.Get()
                    'We need to filter out deleted services or service that can no longer be accessed.
                    If query("Description") IsNot Nothing Then
                        desc = query("Description").ToString
                    Else
                        desc = "No Description Found"
                    End If
                Catch expSrv As System.InvalidOperationException
                    errMsg = expSrv.Message & " Invalid Operation Exception Load Grid"
                Catch exp As Exception
                    MsgBox(exp.Message)
                    errMsg = exp.Message & " Error Exception Load Grid"
                Finally
                    If errMsg.Contains("not found on") Then
                        desc = errMsg
                        status = "unavailable"
                    ElseIf desc = "" Then 
                        desc = errMsg
                    End If
                End Try

                dataqLib = key.GetValue("DataQLib") + "/" + key.GetValue("DataQName")
                hiddenUserId = key.GetValue("UserID")
                If key.GetValue("DebugLog") = "True" Then
                    dbgFlag = "ON"
                Else
                    dbgFlag = "OFF"
                End If
                gridView.Rows.Add(New Object() {status, _
                                                listener, _
                                                key.GetValue("Host"), _
                                                dataqLib, key.GetValue("ProdInstallLib"), _
                                                dbgFlag, desc, hiddenUserId})
                key.Close()
            End If
            
        Next
        Return True
    End Function
    'Encypts and returns a string. This string should be stored in the regstry and decrypted when it is to be used
    Public Function Encrypt(ByVal text As String, Optional ByVal password As String = "sequel") As String
       Dim AES = New RijndaelManaged

        'Determine the hashcode for the password
        Dim MD5 = New MD5CryptoServiceProvider, Key(31) As Byte, Code() As Byte = MD5.ComputeHash(Encoding.ASCII.GetBytes(password))

        'Place 16 bytes of both... two of each equal 32.
        Array.Copy(Code, 0, Key, 0, 16) : Array.Copy(Code, 0, Key, 15, 16)

        'Press the password into the passphrasing process
        AES.Key = Key : AES.Mode = CipherMode.ECB

        'Write our the value
        Dim Encryptor As ICryptoTransform = AES.CreateEncryptor(), Buffer As Byte() = Encoding.ASCII.GetBytes(text)

        'Return the encrypted value as Base64
        Return Convert.ToBase64String(Encryptor.TransformFinalBlock(Buffer, 0, Buffer.Length))
    End Function
    'Close this window.
    Private Sub bntCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bntCancel.Click
        Me.Close()
    End Sub
    'reset the service group to reflect the change in library
    Private Sub textboxDataQLib_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles textboxDataQLib.Leave
        updateServiceDescription()
    End Sub
    'reset the service group to reflect the change in queue name
    Private Sub textboxDataQName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles textboxDataQName.Leave
        updateServiceDescription()
    End Sub
    'reset the service group to reflect the change in host name
    Private Sub cboHost_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboHost.SelectedValueChanged
        updateServiceDescription()
    End Sub
    'method used to change the Service Description based on the major change
    'of the data queue name and libary name. Will also change the description
    'when library is changed due to the difference from 2004 and 2005 releases
    Private Sub updateServiceDescription()
        textboxSerDesc.Text = "ViewPoint Listener Service for " + cboHost.Text + "/" + textboxDataQLib.Text + "/" + textboxDataQName.Text
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        If TabControl1.SelectedIndex = 0 Then
            Me.Size = New Point(635, 520)
            Me.MaximumSize = New Point(635, 520)
            Me.MinimumSize = New Point(635, 520)
        End If
        If TabControl1.SelectedIndex = 1 Then
            Me.Size = New Point(865, 520)
            Me.MaximumSize = New Point(865, 520)
            Me.MinimumSize = New Point(865, 520)
            TabControl1.Size = New Point(855, 471)
            gridView.Size = New Point(852, 390)
        End If
    End Sub

    Private Sub buttonTab2Debug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonTab2Debug.Click
        If gridView.Rows.Count < 1 Then Exit Sub
        Dim cellRowIndex As Integer = gridView.CurrentCell.RowIndex
        Dim serviceID As String = gridView.Item("colName", gridView.CurrentCell.RowIndex).Value
        Dim debugTxt As String = gridView.Item("colDebugFlag", gridView.CurrentCell.RowIndex).Value

        'Try to open key path
        Dim key As RegistryKey = g_galrinorListener.OpenSubKey(serviceID, True)
        If Not key Is Nothing Then
            If debugTxt = "ON" Then
                key.SetValue("DebugLog", "False")
            Else
                key.SetValue("DebugLog", "True")
            End If
            key.Close()
        End If
        loadListenerGrid(g_galrinorListener.GetSubKeyNames, g_galrinorListener)
        gridView.CurrentCell = gridView.Rows(cellRowIndex).Cells(0)
        gridView.Rows(cellRowIndex).Selected = True
    End Sub

    Private Sub buttonTab2Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonTab2Delete.Click
        'Nothing on the Regsitry or grid is selected
        If gridView.Rows.Count < 1 Then Exit Sub
        Dim command As String
        Dim response As String
        Dim serviceID As String = gridView.Item("colName", gridView.CurrentCell.RowIndex).Value
        Dim status As String = gridView.Item("colStatus", gridView.CurrentCell.RowIndex).Value
        Dim message As String = ""
        Dim stopFirst As Boolean = False


        'If the current status is "unavailable" a service with that name is NOT installed, you only need to remove the Registry Key
        If Not status = "unavailable" Then
            If status = "Running" Then
                'If this service ID is currently running, stop it first
                    message = "You selected a service that is currently RUNNING!!" + vbCrLf + "This will DELETE the Listener Service." + vbCrLf + "Do you wish to continue?"
                    stopFirst = True
            Else
                'If this service is in settings (but not listed in services) I don't need to stop it before the delete
                message = "You are about to DELETE the Listener Service." + vbCrLf + "Do you wish to continue?"
            End If

            If MessageBox.Show(message, "Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If

            'If required, stop the Listner service before you delete it
            If stopFirst Then
                command = "stop " + serviceID
                response = processCommand(command)
                If response.Contains("ControlService FAILED") Then
                    MessageBox.Show("Error Stopping Windows Service" & vbCrLf & response & vbCrLf & "Deletion of the service is cancelled", "Listeners Manage", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If

            'Delete the Windows Service
            command = "delete " + serviceID
            response = processCommand(command)
            If Not response.Contains("DeleteService SUCCESS") Then
                'error deleting the Winodws service
                MessageBox.Show("Error Deleting Windows Service" & vbCrLf & response, "Listeners Manage", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If

        'Delete Registry key entry
        Dim key As RegistryKey = g_galrinorListener.OpenSubKey(serviceID, True)
        If Not key Is Nothing Then
            g_galrinorListener.DeleteSubKeyTree(serviceID, False)
        End If

        'reload the grid (loadListenerGrid) removes the item from the tab2 grid after delete is successful
        If gridView.Rows.Count > 1 Then
            loadListenerGrid(g_galrinorListener.GetSubKeyNames, g_galrinorListener)
            'Account for when you delete off of a list with more then 1 item
            gridView.CurrentCell = gridView.Rows(0).Cells(0)
            gridView.Rows(0).Selected = True
        ElseIf gridView.Rows.Count = 1 Then
            'If we CLEAR the regsitry key then it needs to be added back in   
            gridView.Rows.Clear()
            InstallerKeyReg()
        End If
    End Sub

    Private Sub buttonTab2StartSrv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonTab2StartSrv.Click
        If Not gridView.Rows.Count >= 1 Then Exit Sub
        If gridView.Item("colStatus", gridView.CurrentCell.RowIndex).Value <> "Stopped" Then Exit Sub

        Dim cellRowIndex As Integer = gridView.CurrentCell.RowIndex
        Dim serviceID As String = gridView.Item("colName", gridView.CurrentCell.RowIndex).Value
        Dim command As String = "start " + serviceID
        Dim response As String = processCommand(command)
        If response.Contains("OpenService FAILED") Then
            MessageBox.Show("Error Starting Windows Service" & vbCrLf & response, "Listeners Manage", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        loadListenerGrid(g_galrinorListener.GetSubKeyNames, g_galrinorListener)
        gridView.CurrentCell = gridView.Rows(cellRowIndex).Cells(0)
        gridView.Rows(cellRowIndex).Selected = True
    End Sub

    Private Sub buttonTab2StopSrv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonTab2StopSrv.Click
        If Not gridView.Rows.Count >= 1 Then Exit Sub
        If gridView.Item("colStatus", gridView.CurrentCell.RowIndex).Value <> "Running" Then Exit Sub

        Dim cellRowIndex As Integer = gridView.CurrentCell.RowIndex
        Dim serviceID As String = gridView.Item("colName", gridView.CurrentCell.RowIndex).Value
        Dim command As String = "stop " + serviceID
        Dim response As String = processCommand(command)
        If response.Contains("ControlService FAILED") Then
            MessageBox.Show("Error Stopping Windows Service" & vbCrLf & response, "Listeners Manage", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        loadListenerGrid(g_galrinorListener.GetSubKeyNames, g_galrinorListener)
        gridView.CurrentCell = gridView.Rows(cellRowIndex).Cells(0)
        gridView.Rows(cellRowIndex).Selected = True
    End Sub

    Private Sub buttonTab2UserID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonTab2UserID.Click
        Dim login As LoginForm1 = New LoginForm1
        Dim cellRowIndex As Integer
        Dim serviceID As String
        Dim hostName As String
        If Not gridView.Rows.Count >= 1 Then Exit Sub
        cellRowIndex = gridView.CurrentCell.RowIndex
        hostName = gridView.Item("colHost", gridView.CurrentCell.RowIndex).Value
        serviceID = gridView.Item("colName", gridView.CurrentCell.RowIndex).Value
        login.UsernameTextBox.Text = gridView.Item("colHiddenUserID", gridView.CurrentCell.RowIndex).Value
        login.hasloSzyfrowania = hostName & "_Sequel"
        login.hostName = hostName
        login.serviceName = serviceID
        
        login.ShowDialog()
        If login.encryptedPass <> "" Then
            'Update the Registry with new values
            Dim key As RegistryKey = g_galrinorListener.OpenSubKey(serviceID, True)
            If Not key Is Nothing Then
                key.SetValue("Password", login.encryptedPass)
                key.SetValue("UserID", login.UsernameTextBox.Text)
                key.Close()
            End If
        End If

        'Load the grid with the updated Registry information
        loadListenerGrid(g_galrinorListener.GetSubKeyNames, g_galrinorListener)
        gridView.CurrentCell = gridView.Rows(cellRowIndex).Cells(0)
        gridView.Rows(cellRowIndex).Selected = True
    End Sub


    Private Sub TabControl1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TabControl1.KeyDown
        If gridView.Rows.Count < 1 Then Exit Sub
        If TabControl1.SelectedIndex = 1 And e.KeyCode = System.Windows.Forms.Keys.F5 Then
            Dim cellRowIndex As Integer = gridView.CurrentCell.RowIndex
            loadListenerGrid(g_galrinorListener.GetSubKeyNames, g_galrinorListener)
            gridView.CurrentCell = gridView.Rows(cellRowIndex).Cells(0)
            gridView.Rows(cellRowIndex).Selected = True
        End If
    End Sub
    Private Sub InstallerKeyReg()
        Try
            If Not g_galrinorListener Is Nothing Then
                If g_galrinorListener.SubKeyCount = 0 Then
                    If Array.Find(g_galrinorListener.GetValueNames(), Function(s) s = "ActiveListener") = "ActiveListener" Then
                        g_galrinorListener.DeleteValue("ActiveListener")
                    End If
                Else
                    Dim result As String = Array.Find(g_galrinorListener.GetValueNames(), Function(s) s = "ActiveListener")
                    If result = String.Empty Or result = Nothing Then
                        g_galrinorListener.SetValue("ActiveListener", String.Empty)
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Dim helpID As Integer
        helpID = HelpProvider1.GetHelpKeyword(Me)
        ShowHelp(helpID)
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, _
                                               ByVal keyData As Keys) _
                                               As Boolean
        If keyData = Keys.F1 Then
            Dim helpTopic As String

            helpTopic = HelpProvider1.GetHelpKeyword(Me.ActiveControl)
            If helpTopic Is Nothing OrElse helpTopic.Trim.Length = 0 Then
                helpTopic = HelpProvider1.GetHelpKeyword(Me)
            End If

            Dim helpID As Integer
            helpID = helpTopic

            ShowHelp(helpID)
            Return True
        Else
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If
    End Function

    Public Sub ShowHelp(ByRef helpContextID As Integer)
        Dim path As String
        path = installPath

        ' to show help for form instead of for control just put in Nothing for Control 
        Help.ShowHelp(Nothing, My.Computer.FileSystem.CombinePath(path, "galrinor_listener.chm"), _
          HelpNavigator.TopicId, helpContextID.ToString())

    End Sub
End Class
