' Builds a five-message configuration sequence for a CAN module from the form's inputs, previews
' it, and sends it over a PCAN USB channel. The payload carries a bit-rate code, two identifiers
' and a frame-format flag, followed by two commands the code labels as saving parameters and
' restarting the module. Calculate_CANParameters is the shared preview path: the ID boxes, the
' rate list and the frame-format buttons call it to normalise the hex ID text and fill tbINFO with
' the bytes. btSendCANConfiguration_Click builds the same byte table on its own from the current
' control values. It then opens the interface at a fixed 500 kbit/s and writes each row to ID
' &H7D0 with a half-second pause. The global flag GL_CANIDCalculationactive is shared by these
' handlers to stop nested recalculation, and the load handler clears it first.
Imports System.Threading
Imports System.IO.Ports
Imports CAN_Configurator.Peak.Can.Basic
Public Class FormCANHWConfiguration
    ''' <summary>
    ''' Channel handle and bit rate used to open the interface; they are assigned only inside
    ''' btSendCANConfiguration_Click, which always sets PCAN_USBBUS1 and 500K whatever rate is
    ''' chosen in cbbBaudrates.
    ''' </summary>
    Private m_PcanHandle As TPCANHandle
    Private m_Baudrate As TPCANBaudrate


    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Rebuilds the five messages straight from the controls, without calling
    ''' Calculate_CANParameters, so the IDs are taken from the text boxes as they stand. The rate
    ''' picked in cbbBaudrates only goes into the payload; the bus is opened at 500 kbit/s and every
    ''' message goes to standard ID &amp;H7D0, matching the header that btCopyCANtoClipboard_Click
    ''' writes.
    ''' </summary>
    Private Sub btSendCANConfiguration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSendCANConfiguration.Click

        Dim m_MsgData As TPCANMsg
        Dim mynow As Double
        Dim mydelay As Double

        Dim idx As Integer
        Dim CAN_BaudRateL, CAN_BaudRateH As Byte

        ' Rows 0 to 4 are the five messages in send order; only columns 0 to 7 are filled and
        ' sent, since LEN is 8.
        Dim CANConfiguratonbytes(4, 8) As Byte
        ' Bit flags for failures: &H2 when Initialize throws, &H1 when Initialize or a Write
        ' returns an error status. The success box appears only while it stays zero.
        Dim CANConfiguratonmsg As Integer = 0

        Dim CAN_ModuleControlID As Integer
        Dim CAN_ModuleTelegrammID As Integer

        Dim Config_CANXtd As Boolean

        ' Get the values from the user interface
        '
        If (rbCANFrameextended.Checked = True) Then
            Config_CANXtd = True
        Else
            Config_CANXtd = False
        End If

        ' Both boxes hold hexadecimal text, e.g. "200" becomes 512; the rx box is the control ID
        ' and the tx box the telegram ID.
        CAN_ModuleControlID = Convert.ToInt32(Module_rxID.Text, 16)
        CAN_ModuleTelegrammID = Convert.ToInt32(Module_txID.Text, 16)

        ' Calculate Baudrate from selected baudrate
        '
        Select Case cbbBaudrates.Text
            Case TPCANBaudrate.PCAN_BAUD_1M.ToString
                CAN_BaudRateL = 2
                CAN_BaudRateH = &H0
            Case TPCANBaudrate.PCAN_BAUD_500K.ToString
                CAN_BaudRateL = 5
                CAN_BaudRateH = &H0
            Case TPCANBaudrate.PCAN_BAUD_250K.ToString
                CAN_BaudRateL = 11
                CAN_BaudRateH = &H0
            Case TPCANBaudrate.PCAN_BAUD_125K.ToString
                CAN_BaudRateL = 23
                CAN_BaudRateH = &H0
            Case TPCANBaudrate.PCAN_BAUD_100K.ToString
                CAN_BaudRateL = 29
                CAN_BaudRateH = &H0
            Case TPCANBaudrate.PCAN_BAUD_50K.ToString
                CAN_BaudRateL = 59
                CAN_BaudRateH = &H0
            Case TPCANBaudrate.PCAN_BAUD_20K.ToString
                CAN_BaudRateL = 149
                CAN_BaudRateH = &H0
            Case TPCANBaudrate.PCAN_BAUD_10K.ToString
                CAN_BaudRateL = 43
                CAN_BaudRateH = &H1
            Case TPCANBaudrate.PCAN_BAUD_5K.ToString
                CAN_BaudRateL = 87
                CAN_BaudRateH = &H2
            Case Else
                MsgBox("Please select a valid Baudrate")
                CAN_BaudRateL = 2 ' Init to 1M
                CAN_BaudRateH = &H0
                Exit Sub
        End Select

        ' Create byte Array for messages
        ' 1. Message:  1. Byte: Command
        '              2..4. Byte: unused here
        '              5. Byte: BaudrateL 
        '              6. Byte: Baudrate H + Config_Enable 
        '              7. Byte: Commandcode for Config_Enable
        '              8. Byte: Value for Config_Enable

        CANConfiguratonbytes(0, 0) = &H0

        ' First 3 Bytes - standard values
        CANConfiguratonbytes(0, 1) = &H0
        CANConfiguratonbytes(0, 2) = &H0
        CANConfiguratonbytes(0, 3) = &H0
        CANConfiguratonbytes(0, 4) = CAN_BaudRateL 'Byte 4 Baudrate-L
        ' Masking with &H3 keeps only the two low bits of the high part; every table entry is 0 to
        ' 2, so it passes unchanged.
        CANConfiguratonbytes(0, 5) = CType(CAN_BaudRateH And &H3, System.Byte) ' Byte 5 Baudrate-H + Bit to enable parameter setting 
        CANConfiguratonbytes(0, 6) = &H3A ' To enable parameter setting
        CANConfiguratonbytes(0, 7) = &H0

        '2. message set the module txID (modul telegramm id)
        Dim CANConfigID As Int32

        CANConfiguratonbytes(1, 0) = &H1

        ' First 3 Bytes - standard values
        CANConfiguratonbytes(1, 1) = &H0
        CANConfiguratonbytes(1, 2) = &H0
        CANConfiguratonbytes(1, 3) = &H0

        ' The ID is split little-endian over bytes 4 to 7, e.g. telegram ID &H100 gives 0, 1, 0,
        ' 0. Each division is exact because the mask clears the lower bits, so the Double result
        ' converts to a whole byte.
        CANConfigID = CAN_ModuleTelegrammID
        ' Byte 4 & 5
        CANConfiguratonbytes(1, 4) = CType(CANConfigID And &HFF, System.Byte)
        CANConfiguratonbytes(1, 5) = CType((CANConfigID And &HFF00) / 256, System.Byte)
        CANConfiguratonbytes(1, 6) = CType((CANConfigID And &HFF0000) / (256 * 256), System.Byte)
        ' This mask keeps bits 24 to 28, the top of a 29-bit extended ID, which leaves bit 7 of
        ' byte 7 free for the frame-format flag.
        CANConfiguratonbytes(1, 7) = CType((CANConfigID And &H1F000000) / (256 * 256 * 256), System.Byte)
        ' Extended format is marked by setting bit 7 of the last byte; e.g. extended ID &H1ABCDEF0
        ' gives F0, DE, BC, 1A, and the flag turns 1A into 9A.
        If (Config_CANXtd = True) Then
            CANConfiguratonbytes(1, 7) = CType(CANConfiguratonbytes(1, 7) Or &H80, System.Byte)
        End If


        '2. message set the module rxID
        CANConfiguratonbytes(2, 0) = &H2

        ' First 3 Bytes - standard values
        CANConfiguratonbytes(2, 1) = &H0
        CANConfiguratonbytes(2, 2) = &H0
        CANConfiguratonbytes(2, 3) = &H0

        ' Same layout as message 1, filled from the control ID; ID &H200 gives 0, 2, 0, 0.
        CANConfigID = CAN_ModuleControlID
        ' Byte 4 & 5
        CANConfiguratonbytes(2, 4) = CType(CANConfigID And &HFF, System.Byte)
        CANConfiguratonbytes(2, 5) = CType((CANConfigID And &HFF00) / 256, System.Byte)
        CANConfiguratonbytes(2, 6) = CType((CANConfigID And &HFF0000) / (256 * 256), System.Byte)
        CANConfiguratonbytes(2, 7) = CType((CANConfigID And &H1F000000) / (256 * 256 * 256), System.Byte)
        If (Config_CANXtd = True) Then
            CANConfiguratonbytes(2, 7) = CType(CANConfiguratonbytes(2, 7) Or &H80, System.Byte)
        End If


        ' To save this configuration in flash-memory of unit
        '
        CANConfiguratonbytes(3, 0) = 10

        ' First 3 Bytes - standard values
        CANConfiguratonbytes(3, 1) = &H0
        CANConfiguratonbytes(3, 2) = &H0
        CANConfiguratonbytes(3, 3) = &H0
        CANConfiguratonbytes(3, 4) = &HAA ' almost fixed
        CANConfiguratonbytes(3, 5) = &H55 ' almost fixed
        CANConfiguratonbytes(3, 6) = &HAA ' almost fixed
        CANConfiguratonbytes(3, 7) = &H55 ' almost fixed

        '4. Command for reset
        CANConfiguratonbytes(4, 0) = 11

        ' First 3 Bytes - standard values
        CANConfiguratonbytes(4, 1) = &H0
        CANConfiguratonbytes(4, 2) = &H0
        CANConfiguratonbytes(4, 3) = &H0
        CANConfiguratonbytes(4, 4) = &HAA ' almost fixed
        CANConfiguratonbytes(4, 5) = &H55 ' almost fixed
        CANConfiguratonbytes(4, 6) = &HAA ' almost fixed
        CANConfiguratonbytes(4, 7) = &H55 ' almost fixed


        ' Initialize CAN-Interface for sending configuration
        '
        m_PcanHandle = TPCANHandle.PCAN_USBBUS1
        m_Baudrate = TPCANBaudrate.PCAN_BAUD_500K
        m_MsgData = New TPCANMsg
        m_MsgData.DATA = New Byte(7) {}

        ' Every message uses this one standard 11-bit identifier; only DATA changes between
        ' writes, so the same TPCANMsg is reused for all five.
        m_MsgData.ID = &H7D0
        m_MsgData.LEN = 8
        m_MsgData.MSGTYPE = TPCANMessageType.PCAN_MESSAGE_STANDARD

        Dim err As TPCANStatus

        ' An exception thrown by Initialize and a non-OK status it returns are reported with
        ' different messages and flag bits.
        Try
            err = PCANBasic.Initialize(m_PcanHandle, m_Baudrate, 0, 0, 0)

        Catch ex As Exception
            MsgBox("Cant open CAN-Interface. Please check if device is connected and correct driver is installed")
            CANConfiguratonmsg = CANConfiguratonmsg Or &H2
            Exit Sub
        End Try

        If err <> TPCANStatus.PCAN_ERROR_OK Then
            MsgBox("An error occured during BUS-Transaction: " & err.ToString)
            CANConfiguratonmsg = CANConfiguratonmsg Or &H1
            Exit Sub
        End If

        ' Send Messages
        tbINFO.Text = ""


        ' Messages go out strictly in row order; if a Write fails the loop stops, so later rows
        ' such as the save and restart commands are not sent, but Uninitialize below still runs.
        For i = 0 To 4
            tbINFO.Text = tbINFO.Text & "Message " & Str(i) & ": "
            For idx = 0 To m_MsgData.LEN - 1
                m_MsgData.DATA(idx) = CANConfiguratonbytes(i, idx)
                tbINFO.Text = tbINFO.Text & CANConfiguratonbytes(i, idx).ToString & "-"
            Next idx
            err = PCANBasic.Write(m_PcanHandle, m_MsgData)
            tbINFO.Text = tbINFO.Text & vbNewLine
            If err <> TPCANStatus.PCAN_ERROR_OK Then
                MsgBox("An error occured during BUS-Transaction: " & err.ToString)
                CANConfiguratonmsg = CANConfiguratonmsg Or &H1
                Exit For
            End If
            ' Waits half a second before the next message, while DoEvents keeps the window
            ' responsive. Timer counts seconds since midnight, so the wait also ends when it
            ' wraps to zero there.
            mynow = Microsoft.VisualBasic.Timer
            mydelay = mynow + 0.5
            While Microsoft.VisualBasic.Timer < mydelay And Microsoft.VisualBasic.Timer >= mynow
                Application.DoEvents()
            End While
        Next i

        ' Shown only when no flag bit was set; after a failed Write the error box has already
        ' appeared instead.
        If (CANConfiguratonmsg = 0) Then
            MsgBox("Configuration is sent." & vbNewLine & "Please validate, if Module is correct configurated" & vbNewLine & "Remove Jumper to leave Programming-Mode")
        End If
        PCANBasic.Uninitialize(m_PcanHandle)
    End Sub
    ''' <summary>
    ''' Normalises both ID boxes for the chosen frame format and writes a decimal preview of the
    ''' five messages to tbINFO, using the same byte layout as the send handler. Many handlers call
    ''' it, including the two Leave handlers it calls itself, so GL_CANIDCalculationactive makes
    ''' nested calls return at once.
    ''' </summary>
    Private Sub Calculate_CANParameters()
        Dim i As Integer
        Dim j As Integer
        Dim CAN_BaudRateL, CAN_BaudRateH As Byte
        Dim CANConfiguratonbytes(4, 8) As Byte
        Dim CAN_ModuleControlID As Integer
        Dim CAN_ModuleTelegrammID As Integer
        Dim Config_CANXtd As Boolean
        Dim i_in As Integer
        Dim IDTestvalue As Integer
        Dim IDLen As Integer
        If GL_CANIDCalculationactive = True Then
            ' Avoid recursve Recalculation
            Exit Sub
        End If
        ' Set before the Try; every path out must clear it again, or all later calls would return
        ' early.
        GL_CANIDCalculationactive = True
        Try
            ' First Check to see, if ID-Text-boxes contains valid data
            If (rBCANFrameStandard.Checked = True) Then ' Standard frame
                Module_txID.MaxLength = 3
                Module_rxID.MaxLength = 3
            Else
                Module_txID.MaxLength = 8
                Module_rxID.MaxLength = 8
            End If
            ' If User inserts non-valid Identifier, the max. value is inserted for correction
            If (Module_txID.Text.Length > Module_txID.MaxLength) Then
                i_in = Convert.ToInt32(Module_txID.Text, 16)
                If (i_in < 2047) Then ' Standard ID changes to max value
                    Module_txID.Text = String.Format("{0:X3}", i_in)
                Else
                    Module_txID.Text = "7FF"
                End If
            End If
            If (Module_rxID.Text.Length > Module_rxID.MaxLength) Then
                i_in = Convert.ToInt32(Module_rxID.Text, 16)
                If (i_in < 2047) Then
                    Module_rxID.Text = String.Format("{0:X3}", i_in)
                Else
                    Module_rxID.Text = "7FF"
                End If
            End If
            '
            Module_txID_Leave(Module_txID, New System.EventArgs())
            Module_rxID_Leave(Module_rxID, New System.EventArgs())

            ' Now fill in leading Zeros to indicate valid CAN-Identifier
            ' second After that: restriction check. Values out of range are restricted
            If (rbCANFrameextended.Checked = True) Then
                IDLen = 8
                IDTestvalue = &H1FFFFFFF
            Else ' Standard ID
                IDLen = 3
                IDTestvalue = &H7FF
            End If
            While Module_txID.Text.Length < IDLen
                Module_txID.Text = "0" & Module_txID.Text
            End While
            ' Parsed as Int64 because Convert.ToInt32 with base 16 reads an 8-digit value such as
            ' FFFFFFFF as negative, which would slip past this check. Oversized IDs are clamped to
            ' the maximum, e.g. "FFF" becomes "7FF" in standard mode.
            If Convert.ToInt64(Module_txID.Text, 16) > IDTestvalue Then
                Module_txID.Text = String.Format("{0:X" & IDLen.ToString & "}", IDTestvalue)
            End If
            ' The limits are recomputed for the rx box and come out the same as those used for the
            ' tx box.
            If (rbCANFrameextended.Checked = True) Then ' Extended frame
                IDLen = 8
                IDTestvalue = &H1FFFFFFF
            Else
                ' Standard ID
                IDLen = 3
                IDTestvalue = &H7FF
            End If
            While Module_rxID.Text.Length < IDLen
                Module_rxID.Text = "0" & Module_rxID.Text
            End While
            If Convert.ToInt64(Module_rxID.Text, 16) > IDTestvalue Then
                Module_rxID.Text = String.Format("{0:X" & IDLen.ToString & "}", IDTestvalue)
            End If

            ' Get the values from the user interface
            '
            If (rbCANFrameextended.Checked = True) Then
                Config_CANXtd = True
            Else
                Config_CANXtd = False
            End If
            ' By this point both boxes are padded and within range, so these conversions see valid
            ' hex unless an earlier step threw.
            CAN_ModuleControlID = Convert.ToInt32(Module_rxID.Text, 16)
            CAN_ModuleTelegrammID = Convert.ToInt32(Module_txID.Text, 16)

            ' Calculate Baudrate from selected baudrate
            '
            Select Case cbbBaudrates.Text
                Case TPCANBaudrate.PCAN_BAUD_1M.ToString
                    CAN_BaudRateL = 2
                    CAN_BaudRateH = &H0
                Case TPCANBaudrate.PCAN_BAUD_500K.ToString
                    CAN_BaudRateL = 5
                    CAN_BaudRateH = &H0
                Case TPCANBaudrate.PCAN_BAUD_250K.ToString
                    CAN_BaudRateL = 11
                    CAN_BaudRateH = &H0
                Case TPCANBaudrate.PCAN_BAUD_125K.ToString
                    CAN_BaudRateL = 23
                    CAN_BaudRateH = &H0
                Case TPCANBaudrate.PCAN_BAUD_100K.ToString
                    CAN_BaudRateL = 29
                    CAN_BaudRateH = &H0
                Case TPCANBaudrate.PCAN_BAUD_50K.ToString
                    CAN_BaudRateL = 59
                    CAN_BaudRateH = &H0
                Case TPCANBaudrate.PCAN_BAUD_20K.ToString
                    CAN_BaudRateL = 149
                    CAN_BaudRateH = &H0
                Case TPCANBaudrate.PCAN_BAUD_10K.ToString
                    CAN_BaudRateL = 43
                    CAN_BaudRateH = &H1
                Case TPCANBaudrate.PCAN_BAUD_5K.ToString
                    CAN_BaudRateL = 87
                    CAN_BaudRateH = &H2
                Case Else
                    CAN_BaudRateL = 2 ' Init to 1M
                    CAN_BaudRateH = &H0
                    ' Cleared here because Exit Sub skips the reset after End Try.
                    GL_CANIDCalculationactive = False
                    Exit Sub
            End Select

            ' Create byte Array for messages
            ' 1. Message:  1. Byte: Command
            '              2..4. Byte: unused here
            '              5. Byte: BaudrateL 
            '              6. Byte: Baudrate H + Config_Enable 
            '              7. Byte: Commandcode for Config_Enable
            '              8. Byte: Value for Config_Enable

            CANConfiguratonbytes(0, 0) = &H0

            ' First 3 Bytes - standard values
            CANConfiguratonbytes(0, 1) = &H0
            CANConfiguratonbytes(0, 2) = &H0
            CANConfiguratonbytes(0, 3) = &H0
            CANConfiguratonbytes(0, 4) = CAN_BaudRateL 'Byte 4 Baudrate-L
            CANConfiguratonbytes(0, 5) = CType(CAN_BaudRateH And &H3, System.Byte) ' Byte 5 Baudrate-H + Bit to enable parameter setting 
            CANConfiguratonbytes(0, 6) = &H3A ' To enable parameter setting
            CANConfiguratonbytes(0, 7) = &H0

            '2. message set the module txID (modul telegramm id)
            Dim CANConfigID As Int32

            CANConfiguratonbytes(1, 0) = &H1

            ' First 3 Bytes - standard values
            CANConfiguratonbytes(1, 1) = &H0
            CANConfiguratonbytes(1, 2) = &H0
            CANConfiguratonbytes(1, 3) = &H0

            CANConfigID = CAN_ModuleTelegrammID
            ' Byte 4 & 5
            CANConfiguratonbytes(1, 4) = CType(CANConfigID And &HFF, System.Byte)
            CANConfiguratonbytes(1, 5) = CType((CANConfigID And &HFF00) / 256, System.Byte)
            CANConfiguratonbytes(1, 6) = CType((CANConfigID And &HFF0000) / (256 * 256), System.Byte)
            CANConfiguratonbytes(1, 7) = CType((CANConfigID And &H1F000000) / (256 * 256 * 256), System.Byte)
            If (Config_CANXtd = True) Then
                CANConfiguratonbytes(1, 7) = CType(CANConfiguratonbytes(1, 7) Or &H80, System.Byte)
            End If


            '2. message set the module rxID
            CANConfiguratonbytes(2, 0) = &H2

            ' First 3 Bytes - standard values
            CANConfiguratonbytes(2, 1) = &H0
            CANConfiguratonbytes(2, 2) = &H0
            CANConfiguratonbytes(2, 3) = &H0

            CANConfigID = CAN_ModuleControlID
            ' Byte 4 & 5
            CANConfiguratonbytes(2, 4) = CType(CANConfigID And &HFF, System.Byte)
            CANConfiguratonbytes(2, 5) = CType((CANConfigID And &HFF00) / 256, System.Byte)
            CANConfiguratonbytes(2, 6) = CType((CANConfigID And &HFF0000) / (256 * 256), System.Byte)
            CANConfiguratonbytes(2, 7) = CType((CANConfigID And &H1F000000) / (256 * 256 * 256), System.Byte)
            If (Config_CANXtd = True) Then
                CANConfiguratonbytes(2, 7) = CType(CANConfiguratonbytes(2, 7) Or &H80, System.Byte)
            End If


            ' To save this configuration in flash-memory of unit
            '
            CANConfiguratonbytes(3, 0) = 10

            ' First 3 Bytes - standard values
            CANConfiguratonbytes(3, 1) = &H0
            CANConfiguratonbytes(3, 2) = &H0
            CANConfiguratonbytes(3, 3) = &H0
            CANConfiguratonbytes(3, 4) = &HAA ' almost fixed
            CANConfiguratonbytes(3, 5) = &H55 ' almost fixed
            CANConfiguratonbytes(3, 6) = &HAA ' almost fixed
            CANConfiguratonbytes(3, 7) = &H55 ' almost fixed

            '4. Command for reset
            CANConfiguratonbytes(4, 0) = 11

            ' First 3 Bytes - standard values
            CANConfiguratonbytes(4, 1) = &H0
            CANConfiguratonbytes(4, 2) = &H0
            CANConfiguratonbytes(4, 3) = &H0
            CANConfiguratonbytes(4, 4) = &HAA ' almost fixed
            CANConfiguratonbytes(4, 5) = &H55 ' almost fixed
            CANConfiguratonbytes(4, 6) = &HAA ' almost fixed
            CANConfiguratonbytes(4, 7) = &H55 ' almost fixed

            ' Output of values to user interface
            '
            tbINFO.Text = ""
            ' The IDs are shown in decimal here while the boxes show hex, e.g. tx "100" appears as
            ' 256.
            tbINFO.Text = tbINFO.Text & "Configuration for Telegram-ID:" & CAN_ModuleTelegrammID.ToString & ", Control-ID:" & CAN_ModuleControlID.ToString & ", "
            If (Config_CANXtd = True) Then
                tbINFO.Text = tbINFO.Text & "Frame Format Extended, "
            Else
                tbINFO.Text = tbINFO.Text & "Frame Format Standard, "

            End If
            tbINFO.Text = tbINFO.Text & cbbBaudrates.Text & vbNewLine

            For i = 0 To 4
                tbINFO.Text = tbINFO.Text & "Message " & Str(i) & ": "
                For j = 0 To 7
                    ' Each byte is printed as three zero-padded decimal digits after two spaces,
                    ' e.g. 5 as "  005", so the columns line up.
                    tbINFO.Text = tbINFO.Text & Format(CANConfiguratonbytes(i, j), "  000")
                Next j
                ' The labels depend only on the row index, so they must follow the row order used
                ' when building the table.
                If (i = 0) Then
                    tbINFO.Text = tbINFO.Text & "   (Baudrate + params)"
                End If
                If (i = 1) Then
                    tbINFO.Text = tbINFO.Text & "   (Telegramm ID)"
                End If
                If (i = 2) Then
                    tbINFO.Text = tbINFO.Text & "   (Control ID)"
                End If
                If (i = 3) Then
                    tbINFO.Text = tbINFO.Text & "   (Save Parameters)"
                End If
                If (i = 4) Then
                    tbINFO.Text = tbINFO.Text & "   (Restart Module)"
                End If
                tbINFO.Text = tbINFO.Text & vbNewLine
            Next i

        Catch e As Exception
            ' Any parse or format failure blanks the preview; control then falls through to clear
            ' the flag below.
            tbINFO.Text = ""
        End Try
        GL_CANIDCalculationactive = False
    End Sub

    ''' <summary>
    ''' Accepts backspace, 0 to 9 and A to F; lower-case a to f also pass because the code is
    ''' compared after ToUpper. Any other key is swallowed by setting Handled, and then the preview
    ''' is recomputed.
    ''' </summary>
    Private Sub Module_txID_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Module_txID.KeyPress
        ' only Hex numbers are allowed

        Dim IDKeypress As Integer

        IDKeypress = Convert.ToInt32(Char.ToUpper(e.KeyChar))

        ' Backspace
        If (IDKeypress = 8) Then
            Exit Sub
        End If

        ' ID in range of &H30 (0) to &H39 (9)
        If ((IDKeypress > 47) And (IDKeypress < 58)) Then
            Exit Sub
        End If

        ' ID in range of &H41 (A) to &H46 (F)
        If ((IDKeypress > 64) And (IDKeypress < 71)) Then
            Exit Sub
        End If

        e.Handled = True

        Calculate_CANParameters()

    End Sub

    ''' <summary>
    ''' Leaving the box normalises its text, so a partial entry such as "1" is padded when focus
    ''' moves on.
    ''' </summary>
    Private Sub Module_txID_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Module_txID.Leave
        Calculate_CANParameters()
    End Sub

    ''' <summary>
    ''' Mirror of Module_txID_KeyPress for the control ID box, with the same accepted keys.
    ''' </summary>
    Private Sub Module_rxID_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Module_rxID.KeyPress
        ' only Hex numbers are allowed

        Dim IDKeypress As Integer

        IDKeypress = Convert.ToInt32(Char.ToUpper(e.KeyChar))

        ' Backspace
        If (IDKeypress = 8) Then
            Exit Sub
        End If

        ' ID in range of &H30 (0) to &H39 (9)
        If ((IDKeypress > 47) And (IDKeypress < 58)) Then
            Exit Sub
        End If

        ' ID in range of &H41 (A) to &H46 (F)
        If ((IDKeypress > 64) And (IDKeypress < 71)) Then
            Exit Sub
        End If

        e.Handled = True

        Calculate_CANParameters()
    End Sub

    Private Sub Module_rxID_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Module_rxID.Leave
        Calculate_CANParameters()
    End Sub

    ''' <summary>
    ''' Empty, so text changes, including those made by Calculate_CANParameters, start no
    ''' recalculation.
    ''' </summary>
    Private Sub Module_rxID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Module_rxID.TextChanged

    End Sub

    ''' <summary>
    ''' Clears the recursion flag before any handler can run, then loads the defaults: control ID
    ''' "200", telegram ID "100" and rate 1M.
    ''' </summary>
    Private Sub FormCANHWConfiguration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GL_CANIDCalculationactive = False

        Module_rxID.Text = String.Format("{0:X}", 512)
        Module_txID.Text = String.Format("{0:X}", 256)

        ' Form-Inits
        cbbBaudrates.Text = TPCANBaudrate.PCAN_BAUD_1M.ToString

        ' The item strings are the enum names, the exact texts that both Select Case blocks
        ' compare against.
        cbbBaudrates.Items.Add(TPCANBaudrate.PCAN_BAUD_1M.ToString)
        cbbBaudrates.Items.Add(TPCANBaudrate.PCAN_BAUD_500K.ToString)
        cbbBaudrates.Items.Add(TPCANBaudrate.PCAN_BAUD_250K.ToString)
        cbbBaudrates.Items.Add(TPCANBaudrate.PCAN_BAUD_125K.ToString)
        cbbBaudrates.Items.Add(TPCANBaudrate.PCAN_BAUD_100K.ToString)
        cbbBaudrates.Items.Add(TPCANBaudrate.PCAN_BAUD_50K.ToString)
        cbbBaudrates.Items.Add(TPCANBaudrate.PCAN_BAUD_20K.ToString)
        cbbBaudrates.Items.Add(TPCANBaudrate.PCAN_BAUD_10K.ToString)
        cbbBaudrates.Items.Add(TPCANBaudrate.PCAN_BAUD_5K.ToString)
    End Sub

    Private Sub btCalcCANConfiguration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCalcCANConfiguration.Click
        Calculate_CANParameters()
    End Sub

    ''' <summary>
    ''' Clicks, leaving and selection changes on the rate list all recompute, so the preview follows
    ''' the list however it changes.
    ''' </summary>
    Private Sub cbbBaudrates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbbBaudrates.Click
        Calculate_CANParameters()
    End Sub

    Private Sub cbbBaudrates_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbbBaudrates.Leave
        Calculate_CANParameters()
    End Sub

    Private Sub cbbBaudrates_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbbBaudrates.SelectedIndexChanged
        Calculate_CANParameters()
    End Sub

    ''' <summary>
    ''' Empty; frame-format changes are handled by the Click and Leave handlers below.
    ''' </summary>
    Private Sub rBCANFrameStandard_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rBCANFrameStandard.CheckedChanged

    End Sub

    Private Sub rbCANFrameextended_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCANFrameextended.CheckedChanged

    End Sub

    ''' <summary>
    ''' Changing the frame format recomputes, which pads or cuts the IDs to the new width.
    ''' </summary>
    Private Sub rBCANFrameStandard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rBCANFrameStandard.Click
        Calculate_CANParameters()
    End Sub

    Private Sub rBCANFrameStandard_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rBCANFrameStandard.Leave
        Calculate_CANParameters()
    End Sub


    Private Sub rbCANFrameextended_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCANFrameextended.Click
        Calculate_CANParameters()
    End Sub

    Private Sub rbCANFrameextended_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCANFrameextended.Leave
        Calculate_CANParameters()
    End Sub

    ''' <summary>
    ''' The header matches the fixed send settings, 500 kbit/s to standard ID &amp;H7D0. The tbINFO
    ''' text it copies is the decimal preview or the send log, whichever was written last.
    ''' </summary>
    Private Sub btCopyCANtoClipboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCopyCANtoClipboard.Click
        Dim XLInfo As String
        XLInfo = "Configuration-Values - send with Baud-rate 500kBaud to Address Hex $7D0 (standard frame)" & vbNewLine & vbNewLine
        XLInfo = XLInfo & "Values are displayed in decimal convention" & vbNewLine & vbNewLine
        Clipboard.SetText(XLInfo & tbINFO.Text)
    End Sub

    ''' <summary>
    ''' End stops the whole application at once, not just this form.
    ''' </summary>
    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        End
    End Sub
End Class
