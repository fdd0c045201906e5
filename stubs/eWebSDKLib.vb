' A stand-in for the licensing SDK (a COM library, eWebSDKLib) that the licence check, the
' registration dialog and the licence dialog call. That library and its licence server can't be
' had here, so this stand-in answers like a server that refuses everything: every validation
' and activation fails and a purchase comes back unpaid, whatever key, serial or setting is given.
Namespace eWebSDKLib

    ''' <summary>
    ''' Result codes. S_OK and above mean success; the negative values are failures.
    ''' </summary>
    Public Enum eWeb_ReturnValues
        S_OK = 0
        E_INVALID_SN = -1
        E_ACTIVATION_INVALID_ACTIVATION_KEY = -536543231
        E_ACTIVATESN_UNKNOWN_SN = -536543228
        E_ACTIVATESN_BLACKLISTED_SN = -536543226
        E_ACTIVATESN_INVALID_ORDER = -536543225
        E_ACTIVATESN_LIMIT_MET = -536543224
        E_ACTIVATESN_NOT_UNIQUE = -536543223
    End Enum

    ''' <summary>
    ''' The SDK object: made with New or with CreateObject("eWebSDK").
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True), System.Runtime.InteropServices.ProgId("eWebSDK")>
    Public Class eWebSDK

        ''' <summary>
        ''' No purchase can be made: answers unpaid, and the result data gets no order.
        ''' </summary>
        Public Function eWeb_Purchase(ByVal storeId As String, ByVal a As String, ByVal storeKey As String, ByVal b As String, ByVal c As String, ByVal d As String, ByVal e As String, ByVal f As String, ByVal g As String, ByVal resultData As eWebResultData) As eWeb_ReturnValues
            Return eWeb_ReturnValues.E_ACTIVATESN_INVALID_ORDER
        End Function

        Public Function eWeb_ValidateSerialNumber(ByVal serialNumber As String, ByVal a As String, ByVal b As String, ByVal publisherKey As String) As eWeb_ReturnValues
            Return eWeb_ReturnValues.E_INVALID_SN
        End Function

        Public Function eWeb_ValidateActivation(ByVal publisherId As String, ByVal activationId As String, ByVal serialNumber As String) As eWeb_ReturnValues
            Return eWeb_ReturnValues.E_ACTIVATESN_UNKNOWN_SN
        End Function

        Public Function eWeb_ActivateSerialNumber(ByVal publisherId As String, ByVal activationId As String, ByVal serialNumber As String, ByVal a As Boolean) As eWeb_ReturnValues
            Return eWeb_ReturnValues.E_ACTIVATESN_UNKNOWN_SN
        End Function

        Public Function eWeb_ManualActivateSerialNumber(ByVal publisherId As String, ByVal activationId As String, ByVal serialNumber As String, ByVal productName As String, ByVal a As String) As eWeb_ReturnValues
            Return eWeb_ReturnValues.E_ACTIVATESN_UNKNOWN_SN
        End Function

    End Class

    ''' <summary>
    ''' The class name the licence check news up; it is an eWebSDK.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)>
    Public Class eWebSDKClass
        Inherits eWebSDK
    End Class

    ''' <summary>
    ''' What a purchase hands back: made with New or with CreateObject("eWebResultData"). It never
    ''' holds an order, so reading one fails and leaves the ByRef strings as they are.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True), System.Runtime.InteropServices.ProgId("eWebResultData")>
    Public Class eWebResultData

        Public Function eWeb_GetOrderItemsByIndex(ByVal index As Integer, ByRef a As String, ByRef b As String, ByRef c As String, ByRef d As String, ByRef serialNumber As String, ByRef e As String, ByRef f As String, ByRef g As String, ByRef h As String) As eWeb_ReturnValues
            Return eWeb_ReturnValues.E_ACTIVATESN_INVALID_ORDER
        End Function

    End Class

End Namespace
