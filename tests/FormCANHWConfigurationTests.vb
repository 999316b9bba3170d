''' <summary>
''' Drives FormCANHWConfiguration through its buttons and text boxes and checks the text it writes
''' to tbINFO, the frames that PCANBasic.Write prints to standard output, and the clipboard.
''' Calculated clicks the calculate button and returns the resulting listing, which most tests then
''' inspect. The send test swaps Console.Out for a StringWriter to capture the adapter lines. It
''' uses CloseMessageBoxes because the click would otherwise wait on the form's message box. Each
''' test builds its own form, shown in the constructor and disposed afterwards.
''' </summary>
Public Class FormCANHWConfigurationTests
    Implements IDisposable

    Private ReadOnly form As New FormCANHWConfiguration()
    ''' <summary>
    ''' Counts every box the timer has closed and is never reset, so the send test checks running
    ''' totals: 1 after the first send, then 2.
    ''' </summary>
    Private boxesClosed As Integer

    Public Sub New()
        ' Showing the form makes its buttons visible, and Button.PerformClick only clicks a button
        ' that can be selected.
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
    End Sub

    ' Closes each message box the form shows, as a user would press OK.
    Private Function CloseMessageBoxes() As Timer
        ' A Windows Forms timer ticks on the UI thread, and a modal box keeps pumping messages, so
        ' the tick can close it while PerformClick is still waiting.
        Dim closer As New Timer With {.Interval = 100}
        AddHandler closer.Tick,
            Sub()
                ' Every open form other than the tested one is treated as a box to close.
                For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(f) f IsNot form).ToList()
                    box.Close()
                    boxesClosed += 1
                Next
            End Sub
        closer.Start()
        Return closer
    End Function

    Private Function Calculated() As String
        form.btCalcCANConfiguration.PerformClick()
        Return form.tbINFO.Text
    End Function

    <Fact>
    Public Sub StartAndCalculateListFiveMessagesForTheDefaults()
        ' Expected: a header line, then one line per message, with five messages in all.
        Dim lines = Calculated().Split({vbNewLine}, StringSplitOptions.RemoveEmptyEntries)

        Assert.Equal("Configuration for Telegram-ID:256, Control-ID:512, Frame Format Standard, PCAN_BAUD_1M", lines(0))
        Assert.Equal(6, lines.Length)
        Assert.Contains("000  000  000  000  002  000  058  000   (Baudrate + params)", lines(1))
        Assert.Contains("001  000  000  000  000  001  000  000   (Telegramm ID)", lines(2))
        Assert.Contains("002  000  000  000  000  002  000  000   (Control ID)", lines(3))
        ' Nine entries, the same count as the members of TPCANBaudrate.
        Assert.Equal(9, form.cbbBaudrates.Items.Count)
    End Sub

    <Fact>
    Public Sub HexBoxPassesHexDigitsAndDropsOtherKeysWithARecalculation()
        form.tbINFO.Text = ""
        Dim hexDigit As New KeyPressEventArgs("a"c)
        Dim other As New KeyPressEventArgs("G"c)
        ' OnKeyPress is protected, so reflection raises KeyPress as if the key were typed.
        Dim raiseKeyPress = GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)

        raiseKeyPress.Invoke(form.Module_txID, {hexDigit})
        Assert.False(hexDigit.Handled)
        Assert.Equal("", form.tbINFO.Text)

        raiseKeyPress.Invoke(form.Module_rxID, {other})
        Assert.True(other.Handled)
        Assert.StartsWith("Configuration for Telegram-ID:256", form.tbINFO.Text)

        For Each box In {form.Module_txID, form.Module_rxID}
            ' A letter outside a-f, and outside ASCII, must be rejected by both boxes.
            Dim cyrillic As New KeyPressEventArgs("Ж"c)
            raiseKeyPress.Invoke(box, {cyrillic})
            Assert.True(cyrillic.Handled)
        Next
    End Sub

    <Fact>
    Public Sub SendWritesTheCalculatedMessagesToTheAdapterAndAnUnknownRateNothing()
        ' Builds each expected frame from a listing line: takes the text after the colon, keeps
        ' its first eight decimal bytes and prints them as two-digit hex. These follow the Write
        ' format of channel, ID 7D0 and length 8.
        Dim rows = Calculated().Split({vbNewLine}, StringSplitOptions.RemoveEmptyEntries).Skip(1).
            Select(Function(l) "PCAN_USBBUS1 7D0 [8] " & String.Join(" ", l.Split(":"c)(1).Split({" "c}, StringSplitOptions.RemoveEmptyEntries).Take(8).Select(Function(b) CInt(b).ToString("X2"))))
        Dim adapter As New IO.StringWriter()
        Dim standardOutput = System.Console.Out
        System.Console.SetOut(adapter)
        Dim closer = CloseMessageBoxes()
        Try
            form.btSendCANConfiguration.PerformClick()
            Assert.Equal(rows, adapter.ToString().Split({vbLf}, StringSplitOptions.RemoveEmptyEntries))
            Assert.StartsWith("Message  0: 0-0-0-0-2-0-58-0-", form.tbINFO.Text)
            Assert.Equal(1, boxesClosed)

            form.cbbBaudrates.Text = "PCAN_BAUD_2M"
            form.btSendCANConfiguration.PerformClick()
            ' Still five lines: with an unknown rate nothing more reaches the adapter, but one
            ' more box appears.
            Assert.Equal(5, adapter.ToString().Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Length)
            Assert.Equal(2, boxesClosed)
        Finally
            closer.Dispose()
            System.Console.SetOut(standardOutput)
        End Try
    End Sub

    <Fact>
    Public Sub CopyPutsTheHeaderAndTheListingOnTheClipboard()
        Dim listing = Calculated()
        form.btCopyCANtoClipboard.PerformClick()

        Assert.Equal("Configuration-Values - send with Baud-rate 500kBaud to Address Hex $7D0 (standard frame)" & vbNewLine & vbNewLine &
                     "Values are displayed in decimal convention" & vbNewLine & vbNewLine & listing, Clipboard.GetText())
    End Sub

    <Fact>
    Public Sub ExtendedFrameSplitsTheIdIntoFourBytesAndSetsBit7OfTheLast()
        form.rbCANFrameextended.Checked = True
        form.Module_txID.Text = "12345678"

        Dim listing = Calculated()
        ' 12345678 hex yields 0x78=120, 0x56=86, 0x34=52 and 0x12=18, and setting bit 7 on the
        ' last byte gives 18+128=146.
        Assert.Contains("001  000  000  000  120  086  052  146", listing)
        Assert.Contains("002  000  000  000  000  002  000  128", listing)
    End Sub

    <Fact>
    Public Sub IdsArePaddedClampedAndCutToTheFrameFormat()
        form.Module_txID.Text = ""
        ' An empty ID is padded to 000, and FFF is clamped to 7FF, the largest 11-bit ID.
        form.Module_rxID.Text = "FFF"
        Calculated()
        Assert.Equal("000", form.Module_txID.Text)
        Assert.Equal("7FF", form.Module_rxID.Text)

        form.rbCANFrameextended.Checked = True
        ' In extended format both IDs are clamped to 1FFFFFFF, the largest 29-bit ID.
        form.Module_txID.Text = "3FFFFFFF"
        form.Module_rxID.Text = "FFFFFFFF"
        Calculated()
        Assert.Equal("1FFFFFFF", form.Module_txID.Text)
        Assert.Equal("1FFFFFFF", form.Module_rxID.Text)

        ' Switching back to standard reduces 1FFFFFFF to 7FF and cuts the leading zeros of
        ' 0000012A.
        form.Module_rxID.Text = "0000012A"
        form.rBCANFrameStandard.Checked = True
        Calculated()
        Assert.Equal("7FF", form.Module_txID.Text)
        Assert.Equal("12A", form.Module_rxID.Text)

        form.Module_txID.Text = "FFFFFFFF"
        Calculated()
        Assert.Equal("7FF", form.Module_txID.Text)
    End Sub

    <Fact>
    Public Sub RateGivesByte4AndTheHighByte5AndAnUnknownRateKeepsTheListing()
        form.cbbBaudrates.Text = "PCAN_BAUD_10K"
        Dim listing = Calculated()
        ' At the default 1M rate these two bytes of message 0 read 002 000.
        Assert.Contains("000  000  000  000  043  001  058  000", listing)

        ' "10K" is not a rate name, so the listing stays as it was even though the ID changed.
        form.cbbBaudrates.Text = "10K"
        form.Module_txID.Text = "7"
        Assert.Equal(listing, Calculated())
    End Sub
End Class
