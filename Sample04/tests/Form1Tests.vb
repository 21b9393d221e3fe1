<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Drives the real Form1 against the card stand-in of stubs/: its Load opens the card.
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Set by Start and left Nothing by a test that never calls it, so Dispose checks it before
    ''' touching the form.
    ''' </summary>
    Private form As Sample04.Form1
    ''' <summary>
    ''' Filled by the CloseMessageOf timer from the MessageBox it closes; tests that check several
    ''' boxes reset it to Nothing first.
    ''' </summary>
    Private message As String

    ' Leaves the test runner's own threads out of WinForms: otherwise the first form makes its
    ' synchronization context theirs, and their work reaches the controls from other threads.
    Shared Sub New()
        WindowsFormsSynchronizationContext.AutoInstall = False
    End Sub

    ' Switches the card's interrupt off and lets the worker thread finish its last update.
    Private Sub Quiet()
        PMDK.pmdk_cpld_offset_write(Card, &H16, 0)
        Thread.Sleep(300)
    End Sub

    ' Load switches the card's interrupt on; tests that don't watch it switch it off again.
    Private Sub Start(Optional interrupt As Boolean = False)
        form = New Sample04.Form1()
        form.Show()
        If Not interrupt Then Quiet()
    End Sub

    ''' <summary>
    ''' xUnit creates one instance per test and calls Dispose after it, so each test gets its own
    ''' form, and here its interrupt is switched off and the form closed. The IsDisposed check skips
    ''' tests that closed the form themselves.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If form IsNot Nothing AndAlso Not form.IsDisposed Then
            Quiet()
            CloseForm()
        End If
        ' Finalizers free drawing objects; under Mono they must not run while the next test draws.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        Environment.SetEnvironmentVariable("PMDK_CARD_ID", Nothing)
        Environment.SetEnvironmentVariable("PMDK_PLD_VERSION", Nothing)
    End Sub

    ' Closes the form; a Close that hangs ends the test run instead of blocking it.
    Private Sub CloseForm()
        ' The timer fires once after 5000 ms (period Infinite), and disposing it when Close
        ' returns cancels it.
        Using New System.Threading.Timer(Sub(state) Environment.FailFast("Form1 did not close"), Nothing, 5000, Timeout.Infinite)
            form.Close()
        End Using
    End Sub

    Private Function Find(name As String) As Control
        ' Searches nested containers too; indexing (0) throws when no control has the name, so a
        ' misspelled name fails the test.
        Return form.Controls.Find(name, True)(0)
    End Function

    Private Sub SetText(name As String, text As String)
        Find(name).Text = text
    End Sub

    Private Sub Click(name As String)
        ' CType throws if the control is not a Button; PerformClick runs the form's Click handler
        ' before returning.
        CType(Find(name), Button).PerformClick()
    End Sub

    Private ReadOnly Property Card As IntPtr
        Get
            ' Reads the form's private handle field by reflection on every use, so a test that
            ' needs the handle after closing the form copies it first.
            Return GetType(Sample04.Form1).GetField("hcard", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form)
        End Get
    End Property

    Private Function Word(offset As UInteger) As UShort
        Dim v As UShort
        ' The status result is ignored; v receives the word through its ByRef argument.
        PMDK.pmdk_dpram_offset_read(Card, offset, v)
        Return v
    End Function

    Private Function Dword(offset As UInteger) As UInteger
        Dim v As UInteger
        PMDK.pmdk_dpram_offset_read_U32(Card, offset, v)
        Return v
    End Function

    ' Handles the form's messages until the box shows the wanted text or five seconds pass.
    Private Function Until(name As String, wanted As Func(Of String, Boolean)) As Boolean
        ' DoEvents lets queued messages run, so the form's own updates reach the text box between
        ' checks.
        Dim finish = DateTime.Now.AddSeconds(5)
        While DateTime.Now < finish
            Application.DoEvents()
            If wanted(Find(name).Text) Then Return True
            Thread.Sleep(20)
        End While
        Return False
    End Function

    ' Runs the action while a timer closes the MessageBox it shows, keeping the box's text.
    Private Sub CloseMessageOf(action As Action)
        ' A WinForms timer ticks on the UI thread, and the modal loop of MessageBox.Show keeps
        ' dispatching its ticks while action is blocked.
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub(s, e)
                For Each f As Form In Application.OpenForms
                    If f.GetType().Name = "MessageBoxForm" Then
                        message = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
                        ' Stopped before closing so a later tick cannot pick up another form.
                        timer.Stop()
                        f.Close()
                        Exit For
                    End If
                Next
            End Sub
        timer.Start()
        action()
        ' If action shows no box, message keeps its previous value.
        timer.Dispose()
    End Sub

    <Fact>
    Public Sub StartOpensCardShowsPldVersionAndEnablesInterrupt()
        Environment.SetEnvironmentVariable("PMDK_PLD_VERSION", "0x23")
        Start(True)
        Dim irq As UShort
        Assert.Equal(0S, PMDK.pmdk_cpld_offset_read(Card, &H16, irq))
        ' After Load the interrupt register at offset 0x16 must hold 0x81; Quiet later writes 0
        ' there.
        Assert.Equal(&H81US, irq)
        ' PLD version 0x23 is expected to appear as "2.3", one digit per nibble.
        Assert.Equal("2.3", Find("txtpldversion").Text)
    End Sub

    <Fact>
    Public Sub NoCardShowsOpenFailedMessageAndClosesCleanly()
        ' Card id 16 is expected to make the card open fail, which shows the message below.
        Environment.SetEnvironmentVariable("PMDK_CARD_ID", "16")
        CloseMessageOf(Sub() Start())
        Assert.Equal("pmdk_open() failed! Please check CardID.", message)
        ' A form shown with Show, not ShowDialog, is disposed by Close, even after a failed open.
        form.Close()
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub GetDipSwitchShowsCardId()
        Environment.SetEnvironmentVariable("PMDK_CARD_ID", "7")
        Start()
        Click("btngetdip")
        Assert.Equal("7", Find("txtdipswitch").Text)
    End Sub

    <Fact>
    Public Sub InterruptMonitorCountsAndShowsPositionsSigned()
        Start(True)
        ' 0xFFFFFFFF at 0x300 must appear as "-1" in txtEP0, read as a signed 32-bit value. Words
        ' 0 at 0x334 and 1 at 0x336 must give txtLP5 "65536", that is 1 * 65536 + 0, with 0x336 as
        ' the high half.
        PMDK.pmdk_dpram_offset_write_U32(Card, &H300, &HFFFFFFFFUI)
        PMDK.pmdk_dpram_offset_write(Card, &H334, 0)
        PMDK.pmdk_dpram_offset_write(Card, &H336, 1)
        ' A count above 2 shows the worker handled several interrupts, not just the first.
        Assert.True(Until("txtIntCount", Function(t) t <> "" AndAlso Integer.Parse(t) > 2))
        Assert.Equal("0x3001", Find("txtIntCode").Text)
        Assert.True(Until("txtEP0", Function(t) t = "-1"))
        Assert.True(Until("txtLP5", Function(t) t = "65536"))
    End Sub

    <Fact>
    Public Sub ExecCmdWritesDacBitsThenCommandWord()
        Start()
        Dim da As Single() = {1.5F, -2.0F, 0.25F, 3.0F, 100.0F, -0.5F}
        For i = 0 To 5
            SetText("txtDA" & i, da(i).ToString())
        Next
        SetText("txtcmdcode", "0x2505")
        Click("btnexecmd")
        For i As UInteger = 0 To 5
            ' Comparing raw IEEE bits avoids float rounding; for example, i = 2 checks the dword
            ' at 0x380 + 8 = 0x388 for the bits of 0.25.
            Assert.Equal(BitConverter.ToUInt32(BitConverter.GetBytes(da(i)), 0), Dword(&H380UI + 4UI * i))
        Next
        ' The command word at 0x7FE is checked after the DAC values; a second code must overwrite
        ' it.
        Assert.Equal(&H2505US, Word(&H7FE))
        SetText("txtcmdcode", "0x2504")
        Click("btnexecmd")
        Assert.Equal(&H2504US, Word(&H7FE))
    End Sub

    <Fact>
    Public Sub ExecCmdUnknownCodeWritesNothing()
        Start()
        ' Zeroing both targets first means any nonzero value later can only come from this click.
        PMDK.pmdk_dpram_offset_write(Card, &H7FE, 0)
        PMDK.pmdk_dpram_offset_write_U32(Card, &H380, 0)
        SetText("txtDA0", "9")
        SetText("txtcmdcode", "0x1234")
        Click("btnexecmd")
        Assert.Equal(0US, Word(&H7FE))
        Assert.Equal(0UI, Dword(&H380))
    End Sub

    <Fact>
    Public Sub WordWriteThenRead()
        Start()
        SetText("txtOffset", "0x100")
        SetText("txtWrite16", "0xBEEF")
        Click("btnWrite")
        Click("btnRead")
        Assert.Equal("0xBEEF", Find("txtRead16").Text)
    End Sub

    <Fact>
    Public Sub DwordWriteThenRead()
        Start()
        SetText("txtOffset", "0x104")
        SetText("txtWrite32", "0x89ABCDEF")
        Click("btnWriteU32")
        Click("btnReadU32")
        Assert.Equal("0x89ABCDEF", Find("txtRead32").Text)
    End Sub

    <Fact>
    Public Sub OddOffsetIsRejectedForWordAndDword()
        Start()
        ' 0x201 is odd, so both buttons must show the message and leave the zeroed words
        ' untouched.
        PMDK.pmdk_dpram_offset_write_U32(Card, &H200, 0)
        SetText("txtOffset", "0x201")
        For Each button In {"btnWrite", "btnWriteU32"}
            ' Reset so the previous button's box cannot satisfy the assert.
            message = Nothing
            CloseMessageOf(Sub() Click(button))
            Assert.Equal("Only the even offset is valid.", message)
        Next
        Assert.Equal(0UI, Dword(&H200))
        Assert.Equal(0US, Word(&H204))
    End Sub

    <Fact>
    Public Sub EntryWriteThenReadAtQuadOffset()
        Start()
        ' 0x040 is a multiple of 0x20, unlike 0x010 in the rejection test.
        SetText("txtOffset", "0x040")
        For i = 1 To 16
            ' Gives each of the 16 words a distinct value, e.g. i = 1 gives "0x1101" and i = 16
            ' gives "0x1110", so a swapped or shifted word fails.
            SetText("txtW" & i, String.Format("0x{0:X4}", &H1100 + i))
        Next
        Click("btnEntryWrite")
        Click("btnEntryRead")
        For i = 1 To 16
            Assert.Equal(String.Format("0x{0:X4}", &H1100 + i), Find("txtR" & i).Text)
        Next
    End Sub

    <Fact>
    Public Sub EntryOffsetNotMultipleOf0x20IsRejected()
        Start()
        PMDK.pmdk_dpram_offset_write(Card, &H10, 0)
        SetText("txtOffset", "0x010")
        SetText("txtW1", "0x1111")
        CloseMessageOf(Sub() Click("btnEntryWrite"))
        Assert.Equal("Only the quad offset is valid.", message)
        Assert.Equal(0US, Word(&H10))
    End Sub

    <Fact>
    Public Sub CloseDisablesInterruptClosesCardAndStopsWorker()
        Start(True)
        Assert.True(Until("txtIntCount", Function(t) t <> ""))
        Dim count = Find("txtIntCount")
        Dim first = count.Text
        ' Copied before closing because Card reads the handle through the form.
        Dim cardHandle = Card
        ' Closes right after an interrupt: the worker waits again, and once Close switches the
        ' interrupt off no event comes to wake it.
        Assert.True(Until("txtIntCount", Function(t) t <> first))
        CloseForm()
        Dim seen = count.Text
        ' Waits longer than Quiet's 300 ms; DoEvents then flushes anything still queued, so
        ' unchanged text means the worker sent no further update.
        Thread.Sleep(400)
        Application.DoEvents()
        Assert.Equal(seen, count.Text)
        Dim irq As UShort
        ' The closed handle is expected to return status -3.
        Assert.Equal(-3S, PMDK.pmdk_cpld_offset_read(cardHandle, &H16, irq))
    End Sub
End Class
