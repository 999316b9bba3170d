' Stand-in for the PCAN-Basic interface of the PCAN-USB adapter's driver. The adapter is a device
' that is not here: this class keeps only the members the form calls, opens and closes channels
' in memory, and prints each frame written to an open channel on standard output as one line.
Namespace Peak.Can.Basic

    Public Enum TPCANHandle As Byte
        PCAN_USBBUS1 = 1
    End Enum

    ' BTR0/BTR1 bus timing register values of the adapter's CAN controller
    Public Enum TPCANBaudrate As UShort
        PCAN_BAUD_1M = &H14
        PCAN_BAUD_500K = &H1C
        PCAN_BAUD_250K = &H11C
        PCAN_BAUD_125K = &H31C
        PCAN_BAUD_100K = &H432F
        PCAN_BAUD_50K = &H472F
        PCAN_BAUD_20K = &H532F
        PCAN_BAUD_10K = &H672F
        PCAN_BAUD_5K = &H7F7F
    End Enum

    Public Enum TPCANMessageType As Byte
        PCAN_MESSAGE_STANDARD = 0
    End Enum

    Public Enum TPCANStatus As UInteger
        PCAN_ERROR_OK = 0
        PCAN_ERROR_INITIALIZE = &H40000
    End Enum

    Public Structure TPCANMsg
        Public ID As UInteger
        Public MSGTYPE As TPCANMessageType
        Public LEN As Byte
        Public DATA As Byte()
    End Structure

    Public NotInheritable Class PCANBasic
        Private Shared ReadOnly OpenChannels As New HashSet(Of TPCANHandle)

        Public Shared Function Initialize(ByVal Channel As TPCANHandle, ByVal Btr0Btr1 As TPCANBaudrate, ByVal HwType As Byte, ByVal IOPort As UInteger, ByVal Interrupt As UShort) As TPCANStatus
            OpenChannels.Add(Channel)
            Return TPCANStatus.PCAN_ERROR_OK
        End Function

        Public Shared Function Write(ByVal Channel As TPCANHandle, ByRef MessageBuffer As TPCANMsg) As TPCANStatus
            If Not OpenChannels.Contains(Channel) Then
                Return TPCANStatus.PCAN_ERROR_INITIALIZE
            End If
            Dim line As String = String.Format("{0} {1:X} [{2}]", Channel, MessageBuffer.ID, MessageBuffer.LEN)
            For idx = 0 To MessageBuffer.LEN - 1
                line = line & " " & MessageBuffer.DATA(idx).ToString("X2")
            Next idx
            Console.WriteLine(line)
            Return TPCANStatus.PCAN_ERROR_OK
        End Function

        Public Shared Function Uninitialize(ByVal Channel As TPCANHandle) As TPCANStatus
            OpenChannels.Remove(Channel)
            Return TPCANStatus.PCAN_ERROR_OK
        End Function
    End Class

End Namespace
