''' <summary>
''' Licence dialog: shows the trial or registered state from the registry. It buys, activates or
''' upgrades a serial through the eWebSDK COM object and stores a successful serial in HKLM.
''' </summary>
Public Class frmLicense

    ''' <summary>
    ''' Holds the stored serial, or "nonreg" when none is stored.
    ''' </summary>
    Private serialNumber As String = ""
    ''' <summary>
    ''' Created in Load; each click handler creates and uses its own local SDK instance instead.
    ''' </summary>
    Private esellerate As eWebSDKLib.eWebSDK

    ''' <summary>
    ''' Any exception here is swallowed, for example when the eWebSDK COM object cannot be created.
    ''' The label then keeps its designer text. Activate stays in front because it was added to
    ''' Controls first.
    ''' </summary>
    Private Sub frmLicense_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            esellerate = CreateObject("eWebSDK")

            ' Registry.GetValue returns the default "nonreg" when the key exists but value "1"
            ' does not. It returns Nothing when the key itself is missing, so the check below must
            ' cover both cases.
            serialNumber = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\TalleviaPcMessenger", "1", "nonreg")

            If serialNumber = "nonreg" Or serialNumber Is Nothing Then 'key is not yet created
                lblSerial.Text = "This is a 30 - days trial version."
                txtSerialNumber.Text = ""
                ' btnActive and btnUpgrade share the same location and size in the designer, so
                ' z-order alone decides which one is visible and clickable. Trial copies get
                ' Activate in front; registered copies get Upgrade.
                Me.btnActive.BringToFront()
                Me.btnUpgrade.SendToBack()
            Else
                lblSerial.Text = "Serial Number : " + serialNumber
                txtSerialNumber.Text = ""
                Me.btnActive.SendToBack()
                Me.btnUpgrade.BringToFront()
            End If
        Catch ex As Exception

        End Try
       
    End Sub

    ''' <summary>
    ''' This runs on every activation, including when a message box shown by this form closes, so
    ''' focus returns to Cancel each time.
    ''' </summary>
    Private Sub frmLicense_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        btnCancel.Focus()
    End Sub

    ''' <summary>
    ''' Opens the SDK purchase window, takes the serial from the first order item, then validates or
    ''' activates it exactly as a typed serial would be handled.
    ''' </summary>
    Private Sub btnPurchase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPurchase.Click
        Try
            Dim sRes As eWebSDKLib.eWeb_ReturnValues

            Dim esellerate1 As eWebSDKLib.eWebSDK
            Dim strProductType As String
            Dim strOrderNumber As String
            Dim strEmailAddress As String

            Dim sRet As eWebSDKLib.eWeb_ReturnValues

            Dim oRes As eWebSDKLib.eWebResultData

            Dim strSerial As String = ""
            strEmailAddress = ""
            strOrderNumber = ""

            esellerate1 = CreateObject("eWebSDK")
            oRes = CreateObject("eWebResultData")
            ' A negative result from the purchase window ends the handler without a message, so a
            ' cancelled or failed purchase leaves the trial state unchanged.
            sRet = esellerate1.eWeb_Purchase("YOUR_STORE_ID", "", "YOUR_PREVIEW_CERTIFICATE", "", "", "", "", "", "", oRes)
            If sRet < 0 Then
                Exit Sub
            End If

            ' Only the first order item (index 0) is read. Its serial becomes the one validated
            ' and stored.
            sRet = oRes.eWeb_GetOrderItemsByIndex(0, "", "", "", "", strSerial, "", strOrderNumber, strEmailAddress, "")

            'Now you need to check the serialization code to determine what
            'license key to send to eWeb_ValidateActivation.
            '
            'This is important because it ensures the license key is
            'appropriate for the current serialization settings.

            strProductType = Mid(strSerial, 1, 7)

            ' The same four prefix-to-activation-ID pairs are repeated in both Select blocks of
            ' all three handlers. A new prefix or ID has to be added in every one of them, or that
            ' serial is rejected in some paths.
            Select Case strProductType
                Case "PcMg002"
                    sRes = esellerate1.eWeb_ValidateActivation("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_ID_002", strSerial)
                Case "PcMg020"
                    sRes = esellerate1.eWeb_ValidateActivation("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_ID_020", strSerial)
                Case "PcMg005"
                    sRes = esellerate1.eWeb_ValidateActivation("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_ID_005", strSerial)
                Case "PcMg050"
                    sRes = esellerate1.eWeb_ValidateActivation("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_ID_050", strSerial)
                Case Else

                    MsgBox("Invalid Activation Key.", MsgBoxStyle.Information)
                    esellerate1 = Nothing
                    Exit Sub

            End Select

            ' Activation is attempted only when validation returns a negative code. A serial that
            ' already validates skips straight to the registry write.
            If sRes < 0 Then
                Select Case strProductType
                    Case "PcMg002"
                        sRes = esellerate1.eWeb_ActivateSerialNumber("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_ID_002", strSerial, False)
                    Case "PcMg020"
                        sRes = esellerate1.eWeb_ActivateSerialNumber("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_ID_020", strSerial, False)
                    Case "PcMg005"
                        sRes = esellerate1.eWeb_ActivateSerialNumber("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_ID_005", strSerial, False)
                    Case "PcMg050"
                        sRes = esellerate1.eWeb_ActivateSerialNumber("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_ID_050", strSerial, False)
                    Case Else

                        MsgBox("Invalid Activation Key.", MsgBoxStyle.Information)
                        esellerate1 = Nothing
                        Exit Sub

                End Select
            End If

            ' Value "1" under HKLM\Software is the only place the serial is persisted; Load reads
            ' it back on the next start. Writing HKLM can raise UnauthorizedAccessException
            ' without elevated rights, which the handler catches below.
            If sRes >= 0 Then
                If My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\TalleviaPcMessenger", "1", Nothing) Is Nothing Then
                    My.Computer.Registry.LocalMachine.CreateSubKey("software\TalleviaPcMessenger")
                    My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\software\TalleviaPcMessenger", "1", strSerial)
                Else
                    My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\software\TalleviaPcMessenger", "1", strSerial)
                End If
                ' The flag is set in the same step as the registry write, so the running session
                ' and the stored serial agree without a restart.
                Udp._bLicenseUser = True
                lblSerial.Text = strSerial
                Me.Close()
            Else
                ' Only the negative codes listed below produce a message. Any other failure code
                ' leaves the dialog open with no feedback.
                Select Case sRes
                    '// E_ACTIVATION_INVALID_ACTIVATION_KEY occurs when the 
                    '// Activation Key does not exist in the account specified by your 
                    '// "Account Number" and "API Password".
                    '//
                    '// Usually, this occurs because the wrong Activation Key is passed to SDK.
                    '//
                    '// To be sure of what Activation Key to pass to SDK, use the 
                    '// eWeb_ValidateActivation method:
                    '// http://partnerweb.eselerate.net/z/34/wf1455.html.
                    Case -536543231
                        MsgBox("Product activation for PcMessenger failed. Please contact the makers of PcMessenger for further information." & vbCrLf & vbCrLf & "(Error = E_ACTIVATION_INVALID_ACTIVATION_KEY)", _
                               vbOKOnly + vbExclamation, _
                               "Error")

                        '// E_ACTIVATESN_UNKNOWN_SN occurs when the serial number 
                        '// is not an order confirmation ID, nor an activation key that can be verified
                        '// offline.
                        '//
                        '// This error may also occur when your serialization code validates activation 
                        '// keys offline while the serial number is still being processed (about 1 to 2 
                        '// minutes in most cases), so wait a minute or two before trying again.
                        '//
                        '// It may also be possible that the network connection to eSellerate's server 
                        '// was unavailable.  To ensure that the server is contacted by the sourcecode,
                        '// you must call eWeb_UpdateServings. You must also call eWeb_UpdateServings
                        '// when you send the Activation Key to eWeb_ActivateSerialNumber.
                    Case -536543228
                        MsgBox("Product activation for PcMessenger failed. Our server may not have finished processing your order yet. Please recheck your serial number and try again in a few minutes." & vbCrLf & vbCrLf & "(Error = E_ACTIVATESN_UNKNOWN_SN", _
                               vbOKOnly + vbExclamation, _
                               "Error")

                        '// E_ACTIVATESN_BLACKLISTED_SN occurs when the specified
                        '// serial number has been invalidated, usually because it was used in an 
                        '// obvious piracy attempt.
                    Case -536543226
                        MsgBox("Product activation for PcMessenger failed. Please contact the makers of PcMessenger for further information." & vbCrLf & vbCrLf & "(Error = E_ACTIVATESN_BLACKLISTED_SN)", _
                                vbOKOnly + vbExclamation, _
                                "Error")

                        '// E_ACTIVATESN_INVALID_ORDER occurs when the specified
                        '// order could not be found in the account.  It's usually caused by passing
                        '// the wrong eWeb_order value.
                    Case -536543225
                        MsgBox("Product activation for PcMessenger failed. Please contact the makers of PcMessenger for further information." & vbCrLf & vbCrLf & "(Error = E_ACTIVATESN_INVALID_ORDER)", _
                      vbOKOnly + vbExclamation, _
                      "Error")

                        '// E_ACTIVATESN_LIMIT_MET occurs when the maximum number of 
                        '// servings has been reached. You may allow more servings for a serial number 
                        '// by using the eWeb_AllowMoreServings method.
                    Case -536543224
                        MsgBox("Product activation for PcMessenger failed. PcMessenger has already been registered on another computer. Please contact the makers of PcMessenger for further information." & vbCrLf & vbCrLf & "(Error = E_ACTIVATESN_LIMIT_MET", _
                               vbOKOnly + vbExclamation, _
                               "Error")

                        '// E_ACTIVATESN_NOT_UNIQUE occurs when the serial number
                        '// should be unique across all servings, but a unique serial number could not 
                        '// be generated.
                    Case -536543223
                        MsgBox("Product activation for PcMessenger failed. PcMessenger has already been registered on another computer. Please contact the makers of PcMessenger for further information." & vbCrLf & vbCrLf & "(Error = E_ACTIVATESN_NOT_UNIQUE", _
                              vbOKOnly + vbExclamation, _
                              "Error")
                End Select
            End If
            oRes = Nothing
            esellerate1 = Nothing
        Catch ex As UnauthorizedAccessException
            MsgBox("You do not have the proper privilege level to run this application.", MsgBoxStyle.Information)
            ' This exits the whole application, not just the dialog, whenever the registry write
            ' is refused.
            Application.Exit()
        Catch ex As Exception
            ' Any other exception, including COM errors from the SDK, is shown as-is and the
            ' dialog stays open for another try.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub


    ''' <summary>
    ''' Cancel is also the form's CancelButton, so Esc reaches this handler too.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Upgrades using the serial typed in the box. Registered copies see this button; the flow
    ''' matches Activate except for how unknown prefixes are handled.
    ''' </summary>
    Private Sub btnUpgrade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpgrade.Click
        Try
            Dim sRes As eWebSDKLib.eWeb_ReturnValues
            Dim esellerate1 As eWebSDKLib.eWebSDK

            Dim strProductType As String
            Dim strSerial As String = ""

            Dim sRet As eWebSDKLib.eWeb_ReturnValues

            esellerate1 = CreateObject("eWebSDK")

            strSerial = txtSerialNumber.Text.Trim

            ' The text is trimmed first, so a box holding only spaces counts as empty and no SDK
            ' call is made.
            If strSerial.Length = 0 Then
                strProductType = "nonreg"
                MsgBox("Please enter serial number.")
                txtSerialNumber.Focus()
                Exit Sub
            End If

            strProductType = Mid(strSerial, 1, 7)

            Select Case strProductType
                Case "PcMg002"
                    sRes = esellerate1.eWeb_ValidateActivation("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_ID_002", strSerial)
                Case "PcMg020"
                    sRes = esellerate1.eWeb_ValidateActivation("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_ID_020", strSerial)
                Case "PcMg005"
                    sRes = esellerate1.eWeb_ValidateActivation("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_ID_005", strSerial)
                Case "PcMg050"
                    sRes = esellerate1.eWeb_ValidateActivation("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_ID_050", strSerial)
                Case Else
                    ' An unknown prefix is given a negative code so the next Select runs. Its Case
                    ' Else then shows "Invalid Activation Key." and exits, so this code never
                    ' reaches the error messages below.
                    sRes = eWebSDKLib.eWeb_ReturnValues.E_ACTIVATESN_UNKNOWN_SN
            End Select

            If sRes < 0 Then
                Select Case strProductType
                    Case "PcMg002"
                        sRes = esellerate1.eWeb_ManualActivateSerialNumber("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_ID_002", strSerial, "PcMessenger", "")
                    Case "PcMg020"
                        sRes = esellerate1.eWeb_ManualActivateSerialNumber("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_ID_020", strSerial, "PcMessenger", "")
                    Case "PcMg005"
                        sRes = esellerate1.eWeb_ManualActivateSerialNumber("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_ID_005", strSerial, "PcMessenger", "")
                    Case "PcMg050"
                        sRes = esellerate1.eWeb_ManualActivateSerialNumber("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_ID_050", strSerial, "PcMessenger", "")
                    Case Else

                        MsgBox("Invalid Activation Key.", MsgBoxStyle.Information)
                        esellerate1 = Nothing
                        Exit Sub

                End Select
            End If

            If sRes >= 0 Then
                If My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\TalleviaPcMessenger", "1", Nothing) Is Nothing Then
                    My.Computer.Registry.LocalMachine.CreateSubKey("software\TalleviaPcMessenger")
                    My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\software\TalleviaPcMessenger", "1", strSerial)
                Else
                    My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\software\TalleviaPcMessenger", "1", strSerial)
                End If
                Udp._bLicenseUser = True
                lblSerial.Text = strSerial
                Me.Close()
            Else

                Select Case sRes
                    '// E_ACTIVATION_INVALID_ACTIVATION_KEY occurs when the 
                    '// Activation Key does not exist in the account specified by your 
                    '// "Account Number" and "API Password".
                    '//
                    '// Usually, this occurs because the wrong Activation Key is passed to SDK.
                    '//
                    '// To be sure of what Activation Key to pass to SDK, use the 
                    '// eWeb_ValidateActivation method:
                    '// http://partnerweb.eselerate.net/z/34/wf1455.html.
                    Case -536543231
                        MsgBox("Product activation for PcMessenger failed. Please contact the makers of PcMessenger for further information." & vbCrLf & vbCrLf & "(Error = E_ACTIVATION_INVALID_ACTIVATION_KEY)", _
                                vbOKOnly + vbExclamation, _
                                "Error")

                        '// E_ACTIVATESN_UNKNOWN_SN occurs when the serial number 
                        '// is not an order confirmation ID, nor an activation key that can be verified
                        '// offline.
                        '//
                        '// This error may also occur when your serialization code validates activation 
                        '// keys offline while the serial number is still being processed (about 1 to 2 
                        '// minutes in most cases), so wait a minute or two before trying again.
                        '//
                        '// It may also be possible that the network connection to eSellerate's server 
                        '// was unavailable.  To ensure that the server is contacted by the sourcecode,
                        '// you must call eWeb_UpdateServings. You must also call eWeb_UpdateServings
                        '// when you send the Activation Key to eWeb_ActivateSerialNumber.
                    Case -536543228
                        MsgBox("Product activation for PcMessenger failed. Our server may not have finished processing your order yet. Please recheck your serial number and try again in a few minutes." & vbCrLf & vbCrLf & "(Error = E_ACTIVATESN_UNKNOWN_SN", _
                               vbOKOnly + vbExclamation, _
                               "Error")

                        '// E_ACTIVATESN_BLACKLISTED_SN occurs when the specified
                        '// serial number has been invalidated, usually because it was used in an 
                        '// obvious piracy attempt.
                    Case -536543226
                        MsgBox("Product activation for PcMessenger failed. Please contact the makers of PcMessenger for further information." & vbCrLf & vbCrLf & "(Error = E_ACTIVATESN_BLACKLISTED_SN)", _
                                vbOKOnly + vbExclamation, _
                                "Error")

                        '// E_ACTIVATESN_INVALID_ORDER occurs when the specified
                        '// order could not be found in the account.  It's usually caused by passing
                        '// the wrong eWeb_order value.
                    Case -536543225
                        MsgBox("Product activation for PcMessenger failed. Please contact the makers of PcMessenger for further information." & vbCrLf & vbCrLf & "(Error = E_ACTIVATESN_INVALID_ORDER)", _
                               vbOKOnly + vbExclamation, _
                               "Error")

                        '// E_ACTIVATESN_LIMIT_MET occurs when the maximum number of 
                        '// servings has been reached. You may allow more servings for a serial number 
                        '// by using the eWeb_AllowMoreServings method.
                    Case -536543224
                        MsgBox("Product activation for PcMessenger failed. PcMessenger has already been registered on another computer. Please contact the makers of PcMessenger for further information." & vbCrLf & vbCrLf & "(Error = E_ACTIVATESN_LIMIT_MET", _
                               vbOKOnly + vbExclamation, _
                               "Error")

                        '// E_ACTIVATESN_NOT_UNIQUE occurs when the serial number
                        '// should be unique across all servings, but a unique serial number could not 
                        '// be generated.
                    Case -536543223
                        MsgBox("Product activation for PcMessenger failed. PcMessenger has already been registered on another computer. Please contact the makers of PcMessenger for further information." & vbCrLf & vbCrLf & "(Error = E_ACTIVATESN_NOT_UNIQUE", _
                                vbOKOnly + vbExclamation, _
                                "Error")
                End Select
            End If
            esellerate1 = Nothing
        Catch ex As UnauthorizedAccessException
            MsgBox("You do not have the proper privilege level to run this application.", MsgBoxStyle.Information)
            Application.Exit()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)

        End Try


    End Sub

    ''' <summary>
    ''' Activates a trial copy with the typed serial. On success the dialog switches to the
    ''' registered view in place.
    ''' </summary>
    Private Sub btnActive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActive.Click
        Try
            Dim sRes As eWebSDKLib.eWeb_ReturnValues


            Dim strSerial As String = ""
            Dim strProductType As String = ""

            Dim esellerate1 As eWebSDKLib.eWebSDK
            Dim sRet As eWebSDKLib.eWeb_ReturnValues

            strSerial = txtSerialNumber.Text.Trim
            If strSerial.Length = 0 Then
                strProductType = "nonreg"
                MsgBox("Please enter serial number.")
                txtSerialNumber.Focus()
                Exit Sub
            End If

            strProductType = Mid(strSerial, 1, 7)

            esellerate1 = CreateObject("eWebSDK")
            ' Unlike Upgrade, an unknown prefix is rejected here before any activation call is
            ' made.
            Select Case strProductType
                Case "PcMg002"
                    sRes = esellerate1.eWeb_ValidateActivation("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_ID_002", strSerial)
                Case "PcMg020"
                    sRes = esellerate1.eWeb_ValidateActivation("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_ID_020", strSerial)
                Case "PcMg005"
                    sRes = esellerate1.eWeb_ValidateActivation("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_ID_005", strSerial)
                Case "PcMg050"
                    sRes = esellerate1.eWeb_ValidateActivation("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_ID_050", strSerial)
                Case Else
                    MsgBox("Invalid Activation Key.", MsgBoxStyle.Information)
                    esellerate1 = Nothing
                    Exit Sub
            End Select
            If sRes < 0 Then
                Select Case strProductType
                    Case "PcMg002"
                        sRes = esellerate1.eWeb_ManualActivateSerialNumber("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_ID_002", strSerial, "PcMessenger", "")
                    Case "PcMg020"
                        sRes = esellerate1.eWeb_ManualActivateSerialNumber("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_ID_020", strSerial, "PcMessenger", "")
                    Case "PcMg005"
                        sRes = esellerate1.eWeb_ManualActivateSerialNumber("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_ID_005", strSerial, "PcMessenger", "")
                    Case "PcMg050"
                        sRes = esellerate1.eWeb_ManualActivateSerialNumber("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_ID_050", strSerial, "PcMessenger", "")
                    Case Else

                        MsgBox("Invalid Activation Key.", MsgBoxStyle.Information)
                        esellerate1 = Nothing
                        Exit Sub

                End Select
            End If

            If sRes >= 0 Then
                If My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\TalleviaPcMessenger", "1", Nothing) Is Nothing Then
                    My.Computer.Registry.LocalMachine.CreateSubKey("software\TalleviaPcMessenger")
                    My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\software\TalleviaPcMessenger", "1", strSerial)
                Else
                    My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\software\TalleviaPcMessenger", "1", strSerial)
                End If
                ' Activate keeps the dialog open and swaps the buttons, so the same dialog now
                ' offers Upgrade. Purchase and Upgrade close the dialog instead.
                Udp._bLicenseUser = True
                lblSerial.Text = "Serial Number : " + strSerial
                txtSerialNumber.Text = ""
                Me.btnActive.SendToBack()
                Me.btnUpgrade.BringToFront()
            Else

                Select Case sRes
                    Case -536543231
                        MsgBox("Product activation for PcMessenger failed. Please contact the makers of PcMessenger for further information." & vbCrLf & vbCrLf & "(Error = E_ACTIVATION_INVALID_ACTIVATION_KEY)", _
                               vbOKOnly + vbExclamation, _
                               "Error")
                    Case -536543228
                        MsgBox("Product activation for PcMessenger failed. Our server may not have finished processing your order yet. Please recheck your serial number and try again in a few minutes." & vbCrLf & vbCrLf & "(Error = E_ACTIVATESN_UNKNOWN_SN", _
                        vbOKOnly + vbExclamation, _
                        "Error")
                    Case -536543226
                        MsgBox("Product activation for PcMessenger failed. Please contact the makers of PcMessenger for further information." & vbCrLf & vbCrLf & "(Error = E_ACTIVATESN_BLACKLISTED_SN)", _
                               vbOKOnly + vbExclamation, _
                               "Error")
                    Case -536543225
                        MsgBox("Product activation for PcMessenger failed. Please contact the makers of PcMessenger for further information." & vbCrLf & vbCrLf & "(Error = E_ACTIVATESN_INVALID_ORDER)", _
                               vbOKOnly + vbExclamation, _
                               "Error")
                    Case -536543224
                        MsgBox("Product activation for PcMessenger failed. PcMessenger has already been registered on another computer. Please contact the makers of PcMessenger for further information." & vbCrLf & vbCrLf & "(Error = E_ACTIVATESN_LIMIT_MET", _
                               vbOKOnly + vbExclamation, _
                               "Error")
                    Case -536543223
                        MsgBox("Product activation for PcMessenger failed. PcMessenger has already been registered on another computer. Please contact the makers of PcMessenger for further information." & vbCrLf & vbCrLf & "(Error = E_ACTIVATESN_NOT_UNIQUE", _
                               vbOKOnly + vbExclamation, _
                               "Error")
                End Select
            End If
            esellerate1 = Nothing
        Catch ex As UnauthorizedAccessException
            MsgBox("You do not have the proper privilege level to run this application.", MsgBoxStyle.Information)
            Application.Exit()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub
End Class
