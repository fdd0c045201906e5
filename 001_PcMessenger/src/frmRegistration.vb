Imports System.Threading

''' <summary>
''' A modal dialog that shows how much of the 30-day trial has been used and lets the user keep the
''' trial, buy and activate online, or activate a stored or typed serial number; the caller reads
''' the outcome from DialogResult.
''' </summary>
Public Class frmRegistration

    ''' <summary>
    ''' Day count returned by NoOfDays, used only by the constructor's display logic.
    ''' </summary>
    Private iNoOfDays As Integer
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' The count is read after InitializeComponent because the progress bar, label and trial
        ' button set below must already exist.
        Me.iNoOfDays = NoOfDays()
        ' Past day 30 the trial button is disabled and the bar is pinned at 30, so the user can
        ' only buy, activate or exit. A count of exactly 30 still falls to the Else branch, which
        ' shows 0 days left and leaves the trial button enabled.
        If Me.iNoOfDays > 30 Then
            Me.btnTrial.Enabled = False
            Me.ProgPeriod.Value = 30
            Me.lblPeriod.Text = "Trial Period  0 days left"
        Else
            Me.ProgPeriod.Value = Me.iNoOfDays
            ' For example, a count of 12 fills the bar to 12 and shows "18 day(s) left". A count
            ' of 0, returned only after a privilege failure in NoOfDays, shows 30 left.
            Me.lblPeriod.Text = "Trial Period  " & 30 - Me.iNoOfDays & " day(s) left"
        End If

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Runs the eWeb SDK purchase flow and takes the serial of the first ordered item. It picks the
    ''' activation key from the serial's first seven characters, validates it and activates it
    ''' online if validation fails. On success the serial is stored and the dialog closes with OK.
    ''' </summary>
    Private Sub btnPurchase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPurchase.Click
        Try
            Dim eWebResult As eWebSDKLib.eWeb_ReturnValues
            Dim csSerial As String = ""
            Dim csEmail As String = ""
            Dim csCC As String = ""
            Dim token = ""
            Dim Result As eWebSDKLib.eWeb_ReturnValues
            Dim eWebSDK As New eWebSDKLib.eWebSDK()
            Dim eWebResultData As New eWebSDKLib.eWebResultData()

            ' Dropping TopMost lets windows opened by the SDK appear above this form.
            Me.TopMost = False

            ' The SDK fills the result object passed last with the order details that are read in
            ' the next step.
            Result = eWebSDK.eWeb_Purchase("YOUR_STORE_ID", "", "YOUR_STORE_KEY", "", "", "", "", "", "", eWebResultData)

            ' A negative return means the purchase did not complete; nothing further happens and
            ' the dialog stays open.
            If Result >= 0 Then

                ' Only item index 0 is read. The serial, email and card values come back through
                ' the ByRef arguments, and only the serial is used below.
                Result = eWebResultData.eWeb_GetOrderItemsByIndex(0, "", "", "", "", csSerial, "", csEmail, "", csCC)

                ' Mid returns the whole string when it is shorter than seven characters, so a
                ' short serial matches no prefix and ends at the invalid-key message. Each of the
                ' four prefixes maps to its own activation key, and a new prefix needs a matching
                ' branch here and in the activation chain below.
                token = Mid(csSerial, 1, 7)
                If token = "PcMg002" Then
                    eWebResult = eWebSDK.eWeb_ValidateActivation("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_KEY_002", csSerial)
                ElseIf token = "PcMg020" Then
                    eWebResult = eWebSDK.eWeb_ValidateActivation("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_KEY_020", csSerial)
                ElseIf token = "PcMg005" Then
                    eWebResult = eWebSDK.eWeb_ValidateActivation("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_KEY_005", csSerial)
                ElseIf token = "PcMg050" Then
                    eWebResult = eWebSDK.eWeb_ValidateActivation("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_KEY_050", csSerial)
                Else
                    MsgBox("Invalid Activation Key.", MsgBoxStyle.Information)
                    eWebSDK = Nothing
                    Exit Sub
                End If

                ' A negative validation result triggers an online activation with the same
                ' prefix-to-key mapping. A non-negative result skips activation and goes straight
                ' to storing the serial.
                If eWebResult < 0 Then
                    If token = "PcMg002" Then
                        eWebResult = eWebSDK.eWeb_ActivateSerialNumber("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_KEY_002", csSerial, False)
                    ElseIf token = "PcMg020" Then
                        eWebResult = eWebSDK.eWeb_ActivateSerialNumber("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_KEY_020", csSerial, False)
                    ElseIf token = "PcMg005" Then
                        eWebResult = eWebSDK.eWeb_ActivateSerialNumber("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_KEY_005", csSerial, False)
                    ElseIf token = "PcMg050" Then
                        eWebResult = eWebSDK.eWeb_ActivateSerialNumber("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_KEY_050", csSerial, False)
                    Else
                        MsgBox("Invalid Activation Key.", MsgBoxStyle.Information)
                        eWebSDK = Nothing
                        Exit Sub
                    End If
                End If
                ' The serial is written under value name "1" of the application's HKLM software
                ' key, which btnManual_Click reads back later. The paths differ only in letter
                ' case, which the registry ignores.
                If eWebResult >= 0 Then
                    If My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\TalleviaPcMessenger", "1", Nothing) Is Nothing Then
                        My.Computer.Registry.LocalMachine.CreateSubKey("software\TalleviaPcMessenger")
                        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\software\TalleviaPcMessenger", "1", csSerial)
                    Else
                        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\software\TalleviaPcMessenger", "1", csSerial)
                    End If
                    ' Setting this shared flag is what separates a licensed OK from the OK that
                    ' the trial button returns.
                    Udp._bLicenseUser = True

                    ' Setting DialogResult closes the modal dialog and hands OK to the caller.
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                Else
                    ' Only the six listed codes produce a message; any other negative code leaves
                    ' the dialog open with no feedback.
                    Select Case eWebResult
                        Case eWebSDKLib.eWeb_ReturnValues.E_ACTIVATION_INVALID_ACTIVATION_KEY
                            Result = MsgBox("Product activation for PcMessenger failed. Please contact the makers of " & _
                            "PcMessenger for further information." & vbCrLf & vbCrLf & "(Error = E_ACTIVATION_INVALID_ACTIVATION_KEY)", MsgBoxStyle.Exclamation, "Error")
                        Case eWebSDKLib.eWeb_ReturnValues.E_ACTIVATESN_UNKNOWN_SN
                            Result = MsgBox("Product activation for PcMessenger failed. Our server may not have " & _
                            "finished processing your order yet. Please recheck your serial number and try again in " & _
                            "a few minutes." & vbCrLf & vbCrLf & "(Error = E_ACTIVATESN_UNKNOWN_SN", MsgBoxStyle.Exclamation, "Error")
                        Case eWebSDKLib.eWeb_ReturnValues.E_ACTIVATESN_BLACKLISTED_SN
                            Result = MsgBox("Product activation for PcMessenger failed. Please contact the makers of " & _
                            "PcMessenger for further information." & vbCrLf & vbCrLf & "(Error = E_ACTIVATESN_BLACKLISTED_SN)", MsgBoxStyle.Exclamation, "Error")
                        Case eWebSDKLib.eWeb_ReturnValues.E_ACTIVATESN_INVALID_ORDER
                            Result = MsgBox("Product activation for PcMessenger failed. Please contact the makers of " & _
                            "PcMessenger for further information." & vbCrLf & vbCrLf & "(Error = E_ACTIVATESN_INVALID_ORDER)", MsgBoxStyle.Exclamation, "Error")
                        Case eWebSDKLib.eWeb_ReturnValues.E_ACTIVATESN_LIMIT_MET
                            Result = MsgBox("Product activation for PcMessenger failed. PcMessenger " & _
                            "has already been registered on another computer. Please contact the makers of " & _
                            "PcMessenger for further information." & vbCrLf & vbCrLf & "(Error = E_ACTIVATESN_LIMIT_MET", MsgBoxStyle.Exclamation, "Error")
                        Case eWebSDKLib.eWeb_ReturnValues.E_ACTIVATESN_NOT_UNIQUE
                            Result = MsgBox("Product activation for PcMessenger failed. PcMessenger " & _
                            "has already been registered on another computer. Please contact the makers of " & _
                            "PcMessenger for further information." & vbCrLf & vbCrLf & "(Error = E_ACTIVATESN_NOT_UNIQUE", MsgBoxStyle.Exclamation, "Error")

                    End Select
                End If
            End If
            eWebResultData = Nothing
            eWebSDK = Nothing
        Catch eUnauth As UnauthorizedAccessException
            ' Writing under HKLM without enough rights lands here, and the whole application is
            ' asked to exit.
            MsgBox("You do not have the proper privilege level to run this application.", MsgBoxStyle.Information)
            Application.Exit()
        Catch ex As Exception
            ' Any other failure, including exceptions from the SDK, is shown and the dialog stays
            ' open.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Activates without a purchase. It uses the serial already stored by an earlier activation, or
    ''' one typed by the user if none exists. It validates the serial and falls back to the SDK's
    ''' manual activation, then stores the serial and sets the license flag exactly as the purchase
    ''' path does.
    ''' </summary>
    Private Sub btnManual_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnManual.Click
        Try
            Dim eWebResult As eWebSDKLib.eWeb_ReturnValues
            Dim eWebSDK As New eWebSDKLib.eWebSDK()
            Dim token = ""
            Dim _sSerialNo As String = ""
            Dim Result As eWebSDKLib.eWeb_ReturnValues

            ' "nonreg" is the default returned when the value is missing. When the key itself is
            ' missing, GetValue returns Nothing, so both cases are tested below.
            _sSerialNo = CStr(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\TalleviaPcMessenger", "1", "nonreg"))

            Me.TopMost = False
            If _sSerialNo = "nonreg" Or _sSerialNo Is Nothing Then
                ' Cancelling the input box yields an empty string, which matches no prefix and
                ' ends at the invalid-key message.
                _sSerialNo = InputBox("Please enter the Serial Number.", "PcMessenger")
            End If
            token = Mid(_sSerialNo, 1, 7)
            If token = "PcMg002" Then
                eWebResult = eWebSDK.eWeb_ValidateActivation("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_KEY_002", _sSerialNo)
            ElseIf token = "PcMg020" Then
                eWebResult = eWebSDK.eWeb_ValidateActivation("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_KEY_020", _sSerialNo)
            ElseIf token = "PcMg005" Then
                eWebResult = eWebSDK.eWeb_ValidateActivation("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_KEY_005", _sSerialNo)
            ElseIf token = "PcMg050" Then
                eWebResult = eWebSDK.eWeb_ValidateActivation("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_KEY_050", _sSerialNo)
            Else
                MsgBox("Invalid Activation Key.", MsgBoxStyle.Information)
                eWebSDK = Nothing
                Exit Sub
            End If
            ' When validation fails, the manual activation call is used instead of the online one,
            ' passing the product name string.
            If eWebResult < 0 Then
                If token = "PcMg002" Then
                    eWebResult = eWebSDK.eWeb_ManualActivateSerialNumber("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_KEY_002", _sSerialNo, "PcMessenger", "")
                ElseIf token = "PcMg020" Then
                    eWebResult = eWebSDK.eWeb_ManualActivateSerialNumber("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_KEY_020", _sSerialNo, "PcMessenger", "")
                ElseIf token = "PcMg005" Then
                    eWebResult = eWebSDK.eWeb_ManualActivateSerialNumber("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_KEY_005", _sSerialNo, "PcMessenger", "")
                ElseIf token = "PcMg050" Then
                    eWebResult = eWebSDK.eWeb_ManualActivateSerialNumber("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_KEY_050", _sSerialNo, "PcMessenger", "")
                Else
                    MsgBox("Invalid Activation Key.", MsgBoxStyle.Information)
                    eWebSDK = Nothing
                    Exit Sub
                End If
            End If
            ' Storing the serial here means the next click on this button skips the prompt and
            ' revalidates the stored value.
            If eWebResult >= 0 Then
                If My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\TalleviaPcMessenger", "1", Nothing) Is Nothing Then
                    My.Computer.Registry.LocalMachine.CreateSubKey("software\TalleviaPcMessenger")
                    My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\software\TalleviaPcMessenger", "1", _sSerialNo)
                Else
                    My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\software\TalleviaPcMessenger", "1", _sSerialNo)
                End If
                Udp._bLicenseUser = True

                Me.DialogResult = Windows.Forms.DialogResult.OK

            Else
                Select Case eWebResult
                    Case eWebSDKLib.eWeb_ReturnValues.E_ACTIVATION_INVALID_ACTIVATION_KEY
                        Result = MsgBox("Product activation for PcMessenger failed. Please contact the makers of " & _
                        "PcMessenger for further information." & vbCrLf & vbCrLf & "(Error = E_ACTIVATION_INVALID_ACTIVATION_KEY)", MsgBoxStyle.Exclamation, "Error")
                    Case eWebSDKLib.eWeb_ReturnValues.E_ACTIVATESN_UNKNOWN_SN
                        Result = MsgBox("Product activation for PcMessenger failed. Our server may not have " & _
                        "finished processing your order yet. Please recheck your serial number and try again in " & _
                        "a few minutes." & vbCrLf & vbCrLf & "(Error = E_ACTIVATESN_UNKNOWN_SN", MsgBoxStyle.Exclamation, "Error")
                    Case eWebSDKLib.eWeb_ReturnValues.E_ACTIVATESN_BLACKLISTED_SN
                        Result = MsgBox("Product activation for PcMessenger failed. Please contact the makers of " & _
                        "PcMessenger for further information." & vbCrLf & vbCrLf & "(Error = E_ACTIVATESN_BLACKLISTED_SN)", MsgBoxStyle.Exclamation, "Error")
                    Case eWebSDKLib.eWeb_ReturnValues.E_ACTIVATESN_INVALID_ORDER
                        Result = MsgBox("Product activation for PcMessenger failed. Please contact the makers of " & _
                        "PcMessenger for further information." & vbCrLf & vbCrLf & "(Error = E_ACTIVATESN_INVALID_ORDER)", MsgBoxStyle.Exclamation, "Error")
                    Case eWebSDKLib.eWeb_ReturnValues.E_ACTIVATESN_LIMIT_MET
                        Result = MsgBox("Product activation for PcMessenger failed. PcMessenger " & _
                        "has already been registered on another computer. Please contact the makers of " & _
                        "PcMessenger for further information." & vbCrLf & vbCrLf & "(Error = E_ACTIVATESN_LIMIT_MET", MsgBoxStyle.Exclamation, "Error")
                    Case eWebSDKLib.eWeb_ReturnValues.E_ACTIVATESN_NOT_UNIQUE
                        Result = MsgBox("Product activation for PcMessenger failed. PcMessenger " & _
                        "has already been registered on another computer. Please contact the makers of " & _
                        "PcMessenger for further information." & vbCrLf & vbCrLf & "(Error = E_ACTIVATESN_NOT_UNIQUE", MsgBoxStyle.Exclamation, "Error")
                End Select
            End If
            ' Only the SDK object is released here; this path creates no result-data object.
            eWebSDK = Nothing
        Catch eUnauth As UnauthorizedAccessException
            MsgBox("You do not have the proper privilege level to run this application.", MsgBoxStyle.Information)
            Application.Exit()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub



    ''' <summary>
    ''' Cancel tells the caller the user chose to leave without a license or a trial run.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Returns OK without touching the license flag. Once the trial passes 30 days, the constructor
    ''' disables this button.
    ''' </summary>
    Private Sub btnTrial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTrial.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Works out how many trial days have been used from four values under CPM\Max: a start date
    ''' (a), a day count (b), a last-run date (c) and a version (d). Each value is written through
    ''' Mac.Encrypt and read through Mac.Decrypt with a fixed numeric argument (2, 1, 3 and 2), and
    ''' the same argument must be used on both sides. Missing, old-version or unreadable data resets
    ''' the trial to day 1.
    ''' </summary>
    Private Function NoOfDays() As Integer
        Dim dteToday As Date = Date.Today
        Try
            ' The invariant culture makes the MM/dd/yyyy strings written here parse back through
            ' CType the same way on any machine. The culture stays set on the calling thread after
            ' this function returns.
            Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
            Dim strDateReg As String = CType(My.Computer.Registry.GetValue("HKEY_CLASSES_ROOT\CPM\Max", "a", Nothing), String)
            Dim strNoDaysRunReg As String = CType(My.Computer.Registry.GetValue("HKEY_CLASSES_ROOT\CPM\Max", "b", Nothing), String)
            Dim strLastDateReg As String = CType(My.Computer.Registry.GetValue("HKEY_CLASSES_ROOT\CPM\Max", "c", Nothing), String)
            Dim strVersionReg As String = CType(My.Computer.Registry.GetValue("HKEY_CLASSES_ROOT\CPM\Max", "d", Nothing), String)
            Dim dteStart As Date
            Dim dteLastDateRun As Date
            Dim iNoOfDaysRun As Integer
            Dim strVersion As String = ""

            ' When none of a, b or c is present, this is treated as a first run: all four values
            ' are written with today's date, a count of 1 and version "1.8".
            If IsNothing(strDateReg) And IsNothing(strNoDaysRunReg) And IsNothing(strLastDateReg) Then
                My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\CPM\Max", "a", Mac.Encrypt(dteToday.ToString("MM/dd/yyyy"), 2))
                My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\CPM\Max", "b", Mac.Encrypt("1", 1))
                My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\CPM\Max", "c", Mac.Encrypt(dteToday.ToString("MM/dd/yyyy"), 3))
                My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\CPM\Max", "d", Mac.Encrypt("1.8", 2))
                Return 1
            Else
                ' Values that have no version entry are reset the same way, which restarts the
                ' trial.
                If IsNothing(strVersionReg) Then
                    My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\CPM\Max", "a", Mac.Encrypt(dteToday.ToString("MM/dd/yyyy"), 2))
                    My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\CPM\Max", "b", Mac.Encrypt("1", 1))
                    My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\CPM\Max", "c", Mac.Encrypt(dteToday.ToString("MM/dd/yyyy"), 3))
                    My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\CPM\Max", "d", Mac.Encrypt("1.8", 2))
                    Return 1
                Else
                    ' If the trial version is renewed to a newer version, let it renew the trial period
                    strVersion = Mac.Decrypt(strVersionReg, 2)
                    ' Val turns the decrypted string into a number. A stored "1.5" gives 1.5 < 1.8
                    ' and restarts the trial, while "1.8" or higher keeps the existing count.
                    If Val(strVersion) < Val("1.8") Then
                        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\CPM\Max", "a", Mac.Encrypt(dteToday.ToString("MM/dd/yyyy"), 2))
                        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\CPM\Max", "b", Mac.Encrypt("1", 1))
                        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\CPM\Max", "c", Mac.Encrypt(dteToday.ToString("MM/dd/yyyy"), 3))
                        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\CPM\Max", "d", Mac.Encrypt("1.8", 2))
                        Return 1
                    Else
                        ' A decryption or conversion failure in any of these three reads throws,
                        ' and the general Catch below resets the trial.
                        iNoOfDaysRun = CType(Mac.Decrypt(strNoDaysRunReg, 1), Integer)
                        dteStart = CType(Mac.Decrypt(strDateReg, 2), Date)
                        dteLastDateRun = CType(Mac.Decrypt(strLastDateReg, 3), Date)

                        ' A clock set earlier than the last recorded run counts as an extra day:
                        ' the count goes up by one and the start date moves forward a day.
                        If dteToday < dteLastDateRun Then
                            MsgBox("The time on this computer has been changed since you last ran this product. " & _
                            "Please correct the time.", MsgBoxStyle.Critical)
                            iNoOfDaysRun = iNoOfDaysRun + 1
                            My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\CPM\Max", "a", Mac.Encrypt((dteStart.AddDays(1)).ToString("MM/dd/yyyy"), 2))
                            My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\CPM\Max", "b", Mac.Encrypt((iNoOfDaysRun).ToString, 1))
                            ' Application.Exit returns to this code instead of stopping it, so
                            ' execution continues to the checks below and a count is still
                            ' returned to the constructor.
                            Application.Exit()
                        End If

                        ' On a day already recorded as the start date, nothing is rewritten and
                        ' the stored count is returned, so repeated runs on one day cost nothing
                        ' extra.
                        If dteStart.ToString("MM/dd/yyyy") <> dteToday.ToString("MM/dd/yyyy") Then
                            ' d is the number of days since the stored start date, and d2 the
                            ' number since the last-run value c, which is written only on a reset.
                            Dim d As Integer = DateDiff(DateInterval.Day, dteStart, dteToday)
                            Dim d2 As Integer = DateDiff(DateInterval.Day, dteLastDateRun, dteToday)

                            ' When the stored count is already larger than both gaps, one day is
                            ' added and the start date moves forward a day. Example: count 5,
                            ' start and last run on the 5th, today the 7th gives d = 2 and d2 = 2,
                            ' so the count becomes 6 and the start the 6th.
                            If iNoOfDaysRun > d And iNoOfDaysRun > d2 Then
                                iNoOfDaysRun = iNoOfDaysRun + 1
                                My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\CPM\Max", "a", Mac.Encrypt((dteStart.AddDays(1)).ToString("MM/dd/yyyy"), 2))
                                My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\CPM\Max", "b", Mac.Encrypt((iNoOfDaysRun).ToString, 1))
                            Else
                                ' Otherwise the count is rebuilt from the last-run date. Example:
                                ' start and last run on the 1st, count 1, today the 5th gives d =
                                ' 4 and d2 = 4; 1 is not above them, so the count becomes 4 + 1 =
                                ' 5 and the start becomes the 5th.
                                iNoOfDaysRun = DateDiff(DateInterval.Day, dteLastDateRun, dteToday) + 1
                                My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\CPM\Max", "a", Mac.Encrypt(dteToday.ToString("MM/dd/yyyy"), 2))
                                My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\CPM\Max", "b", Mac.Encrypt((iNoOfDaysRun).ToString, 1))
                            End If
                        End If

                        Return iNoOfDaysRun
                    End If
                End If

            End If
        Catch eUnauth As UnauthorizedAccessException
            MsgBox("You do not have the proper privilege level to run this application.", MsgBoxStyle.Information)
            Application.Exit()
        Catch ex As Exception
            ' Unreadable stored data resets all four values to a fresh trial. These writes sit
            ' outside the Try, so a failure here propagates to the constructor.
            My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\CPM\Max", "a", Mac.Encrypt(dteToday.ToString("MM/dd/yyyy"), 2))
            My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\CPM\Max", "b", Mac.Encrypt("1", 1))
            My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\CPM\Max", "c", Mac.Encrypt(dteToday.ToString("MM/dd/yyyy"), 3))
            My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\CPM\Max", "d", Mac.Encrypt("1.8", 2))
            Return 1
        End Try

        ' Reached only after the privilege failure above, since every other path returns inside
        ' the Try.
        Return 0
    End Function

End Class
