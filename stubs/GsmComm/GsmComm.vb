' Stand-in for the GsmComm modem library (not served): only the members that the form calls.
' The GSM modem is a device that can't be had here, so the phone is never connected: nothing
' opens a port, and sending fails as it does on an unconnected modem.
Namespace GsmComm.PduConverter

    Public Class SmsPdu
        Private mUserDataText As String = ""

        Public Property UserDataText() As String
            Get
                Return mUserDataText
            End Get
            Set(ByVal value As String)
                mUserDataText = value
            End Set
        End Property
    End Class

    Public Class SmsSubmitPdu
        Inherits SmsPdu

        Public DestinationAddress As String = ""
        Public SmscAddress As String = ""

        Public Sub New()
        End Sub

        Public Sub New(ByVal userDataText As String, ByVal destinationAddress As String, ByVal smscAddress As String)
            Me.UserDataText = userDataText
            Me.DestinationAddress = destinationAddress
            Me.SmscAddress = smscAddress
        End Sub
    End Class

End Namespace

Namespace GsmComm.GsmCommunication

    Public Enum PhoneMessageStatus
        ReceivedUnread = 0
        ReceivedRead = 1
        StoredUnsent = 2
        StoredSent = 3
        All = 4
    End Enum

    Public Class DecodedShortMessage
        Public Data As GsmComm.PduConverter.SmsPdu
        Public Index As Integer
        Public Status As PhoneMessageStatus
    End Class

    Public Class GsmCommMain

        Public Function IsConnected() As Boolean
            Return False
        End Function

        Public Sub SendMessage(ByVal pdu As GsmComm.PduConverter.SmsSubmitPdu)
            If Not IsConnected() Then Throw New InvalidOperationException("Port not open.")
        End Sub

        Public Function ReadMessages(ByVal status As PhoneMessageStatus, ByVal storage As String) As DecodedShortMessage()
            If Not IsConnected() Then Throw New InvalidOperationException("Port not open.")
            Return New DecodedShortMessage() {}
        End Function

        Public Sub DeleteMessage(ByVal index As Integer, ByVal storage As String)
            If Not IsConnected() Then Throw New InvalidOperationException("Port not open.")
        End Sub

    End Class

End Namespace
