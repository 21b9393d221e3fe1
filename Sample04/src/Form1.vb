' Drives a PMDK card from a Windows form. Load opens the first card ID from 0 to 15 that answers,
' gets the card's interrupt event and starts a worker thread; FormClosed stops the worker and
' closes the card. The worker waits on the event and, when the interrupt code is the timer update,
' reads six EP and six LP values from DPRAM and posts them to the form. Buttons read and write
' DPRAM words and 16-word blocks, read the DIP switch, and send commands by placing parameters in
' DPRAM and then writing a command code to offset 0x7FE. The handle hcard is shared by every
' handler and by the worker thread.
Imports System.Runtime.InteropServices
Imports PMDKDOTNET

Public Class Form1
    'DLL Imports
    'For replace "System.Threading.WaitHandle.WaitOne(millisecond)", workaround for Thread.Abort() cannot terminate by WaitOne()
    <DllImport("kernel32", SetLastError:=True)> _
    Public Shared Function WaitForSingleObject(ByVal handle As IntPtr, ByVal milliseconds As UInt32) As UInt32
    End Function

#Region "Variables"
    'Constant definition

    Public Const PMDK_ERROR_SUCCESS As Integer = 0
    ''' <summary>
    ''' Return codes of the PMDK calls; the only one tested here is PMDK_ERROR_SUCCESS, in the open
    ''' loop of Form1_Load.
    ''' </summary>
    Public Const PMDK_ERROR_INVALID_CARD_ID As Integer = -1
    Public Const PMDK_ERROR_CLOSE_DEVICE As Integer = -2
    Public Const PMDK_ERROR_INVALID_HANDLE As Integer = -3
    Public Const PMDK_ERROR_DEV_IO_CONTROL As Integer = -4
    Public Const PMDK_ERROR_EVENT_CREATE As Integer = -5
    Public Const PMDK_ERROR_INT_EVENT_ATTACH As Integer = -6
    Public Const PMDK_ERROR_INT_EVENT_DETACH As Integer = -7
    Public Const PMDK_ERROR_INVALID_EVENT_HANDLE As Integer = -8
    Public Const PMDK_ERROR_INVALID_DATA_OFFSET As Integer = -9
    Public Const PMDK_ERROR_INVALID_DATA_LENGTH As Integer = -10
    Public Const PMDK_ERROR_DWORD_CROSS_PAGE As Integer = -11

    ''' <summary>
    ''' PMDK_Run refreshes the LP/EP boxes only for this interrupt code. The two CMD_ codes are what
    ''' btnexecmd_Click writes to DPRAM offset 0x7FE, and DPRAM_OFF is the base of the EP, LP and
    ''' DAC blocks.
    ''' </summary>
    Public Const Message_TIMER_UPDATE As Integer = &H3001
    Public Const CMD_CLEAR_POSITION As Integer = &H2504
    Public Const CMD_DIRECT_DAC As Integer = &H2505
    Public Const DPRAM_OFF As Integer = &H300
    ''' <summary>
    ''' Not assigned in this class, so it keeps the default IntPtr.Zero; the button handlers compare
    ''' hcard against it before using the card.
    ''' </summary>
    Public INVALID_HANDLE_VALUE As IntPtr

    Public Const INFINITE As UInt32 = &HFFFFFFFFUI
    Public Const WAIT_ABANDONED As UInt32 = &H80
    Public Const WAIT_OBJECT_0 As UInt32 = &H0
    Public Const WAIT_TIMEOUT As UInt32 = &H102

    ' Declare variable
    Dim hcard As IntPtr
    ''' <summary>
    ''' Set by pmdk_int_event_get in Form1_Load and waited on by the worker thread.
    ''' </summary>
    Dim phEvent As IntPtr
    ''' <summary>
    ''' The worker loop runs while this is 0; Form1_Close sets it to 1.
    ''' </summary>
    Dim m_stop As Byte
    ''' <summary>
    ''' Form-level counter of the open loop; if no card opens, the For loop leaves it at 16.
    ''' </summary>
    Dim i As System.UInt16
    Dim ret As Int16

    Dim m_DA0 As Single
    Dim m_DA1 As Single
    Dim m_DA2 As Single
    Dim m_DA3 As Single
    Dim m_DA4 As Single
    Dim m_DA5 As Single

    Dim PMDK_Run_Thread As System.Threading.Thread

#End Region

#Region "User functions"

    ''' <summary>
    ''' Overlays a Single on its raw bits so a DAC value can be written as a UInt32. For 1.0, data32
    ''' is 0x3F800000; on a little-endian machine data1 is 0x0000 and data2 is 0x3F80.
    ''' </summary>
    <StructLayout(LayoutKind.Explicit, Size:=4)> _
Public Structure _DA
        <FieldOffset(0)> Public data1 As UInt16
        <FieldOffset(2)> Public data2 As UInt16
        <FieldOffset(0)> Public fdata As Single
        <FieldOffset(0)> Public data32 As UInt32
    End Structure


    ''' <summary>
    ''' Builds a 32-bit value from two 16-bit halves, or from one unsigned word, and reads it back
    ''' as signed. On a little-endian machine, U16_data1 = 0xFFFE and U16_data2 = 0xFFFF give
    ''' I32_data = -2.
    ''' </summary>
    <StructLayout(LayoutKind.Explicit, Size:=4)> _
     Public Structure _I32_data

        <FieldOffset(0)> Public U16_data1 As UInt16
        <FieldOffset(2)> Public U16_data2 As UInt16

        <FieldOffset(0)> Public I32_data As Int32
        <FieldOffset(0)> Public U32_data As UInt32
    End Structure

    ''' <summary>
    ''' Fills the boxes with starting values, then opens a card. Only when the open succeeds does it
    ''' fetch the event, show the CPLD version and start PMDK_Run.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim offset As UInt32 = 0
        Dim value16 As UInt32 = &H5A5A
        Dim cmdcode As UInt32 = CMD_CLEAR_POSITION
        Dim value32 As UInt32 = &H5A5A5A5AUI
        Dim da(15) As UInt32
        da(0) = 0
        da(1) = 0
        da(2) = 0
        da(3) = 0
        da(4) = 0
        da(5) = 0
        da(6) = 0
        da(7) = 0
        da(8) = 0
        da(9) = 0
        da(10) = 0
        da(11) = 0
        da(12) = 0
        da(13) = 0
        da(14) = 0
        da(15) = 0

        ' After this, control access from other threads is not checked; the worker still posts its
        ' box updates through BeginInvoke.
        Control.CheckForIllegalCrossThreadCalls = False

        m_DA0 = 0.0
        m_DA1 = 0.0
        m_DA2 = 0.0
        m_DA3 = 0.0
        m_DA4 = 0.0
        m_DA5 = 0.0

        txtDA0.Text = m_DA0.ToString
        txtDA1.Text = m_DA1.ToString
        txtDA2.Text = m_DA2.ToString
        txtDA3.Text = m_DA3.ToString
        txtDA4.Text = m_DA4.ToString
        txtDA5.Text = m_DA5.ToString

        ' Hex boxes are shown with a 0x prefix, which the Convert.ToUInt32/ToUInt16 base-16 parses
        ' in the button handlers accept.
        txtOffset.Text = String.Format("0x{0:X3}", offset)
        txtcmdcode.Text = String.Format("0x{0:X4}", cmdcode)
        txtWrite16.Text = String.Format("0x{0:X4}", value16)
        txtWrite32.Text = String.Format("0x{0:X8}", value32)

        txtW1.Text = String.Format("0x{0:X4}", da(0))
        txtW2.Text = String.Format("0x{0:X4}", da(1))
        txtW3.Text = String.Format("0x{0:X4}", da(2))
        txtW4.Text = String.Format("0x{0:X4}", da(3))
        txtW5.Text = String.Format("0x{0:X4}", da(4))
        txtW6.Text = String.Format("0x{0:X4}", da(5))
        txtW7.Text = String.Format("0x{0:X4}", da(6))
        txtW8.Text = String.Format("0x{0:X4}", da(7))
        txtW9.Text = String.Format("0x{0:X4}", da(8))
        txtW10.Text = String.Format("0x{0:X4}", da(9))
        txtW11.Text = String.Format("0x{0:X4}", da(10))
        txtW12.Text = String.Format("0x{0:X4}", da(11))
        txtW13.Text = String.Format("0x{0:X4}", da(12))
        txtW14.Text = String.Format("0x{0:X4}", da(13))
        txtW15.Text = String.Format("0x{0:X4}", da(14))
        txtW16.Text = String.Format("0x{0:X4}", da(15))

        Dim valver As UInt16


        ' Tries card IDs 0 through 15 in order and keeps the first handle that opens; later IDs
        ' are not tried.
        For i = 0 To 15
            ret = PMDK.pmdk_open(i, hcard)
            If (ret = PMDK_ERROR_SUCCESS) Then Exit For
        Next

        ' ret holds the result of the last attempt, so a failure here means all 16 IDs failed.
        If (ret <> PMDK_ERROR_SUCCESS) Then
            System.Windows.Forms.MessageBox.Show("pmdk_open() failed! Please check CardID.")
        Else
            PMDK.pmdk_int_event_get(hcard, phEvent)
            PMDK.pmdk_cpld_version_read(hcard, valver)
            ' The high bits give the major number and the low nibble the minor, so 0x23 is shown
            ' as "2.3".
            txtpldversion.Text = String.Format("{0}.{1}", valver >> 4, valver And &HFUS)
            PMDK_Run_Thread = New System.Threading.Thread(AddressOf PMDK_Run)
            PMDK_Run_Thread.Start()
            m_stop = 0
            If (PMDK_Run_Thread IsNot Nothing) Then
                ' Form1_Close writes 0 to this same CPLD offset 22.
                PMDK.pmdk_cpld_offset_write(hcard, 22, &H81)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Worker loop. It counts signalled events, shows the count and the interrupt code, and on
    ''' Message_TIMER_UPDATE reloads the position boxes; other codes are only counted.
    ''' </summary>
    Public Sub PMDK_Run()
        Dim counter As Integer = 0
        Dim value16 As Int16
        Dim strcount As String = Nothing
        Dim strcode As String = Nothing
        Dim ulRet As UInt32
        Do Until m_stop <> 0
            ' wait until timeout or event is signalled; the 100 ms timeout lets m_stop be tested
            ' even when no event comes
            ulRet = WaitForSingleObject(phEvent, 100)

            If ulRet = WAIT_OBJECT_0 Then
                ' get interrupt event code
                PMDK.pmdk_int_code_get(hcard, value16)
                ' The counter is local, so it starts again from 0 each time the thread starts.
                counter = counter + 1
                strcount = counter.ToString
                strcode = String.Format("0x{0:X4}", value16)
                ' The boxes belong to the UI thread, so they are written there.
                Me.BeginInvoke(New MethodInvoker(Sub()
                    txtIntCount.Text = strcount
                    txtIntCode.Text = strcode
                End Sub))

                ' The code is read into a signed Int16, so values from 0x8000 up are shown as
                ' FFFF-prefixed hex and do not match the timer case.
                Select Case value16
                    Case Message_TIMER_UPDATE
                        LpEp_From_Dpram()
                    Case Else

                End Select

            End If
        Loop

    End Sub
    ''' <summary>
    ''' Reads six channels from DPRAM. EP i is one 32-bit read at DPRAM_OFF + 4*i. LP i is built
    ''' from two 16-bit reads at DPRAM_OFF + 0x20 + 4*i and 0x22 + 4*i. For i = 2, these are 0x308
    ''' for EP, and 0x328 and 0x32A for LP.
    ''' </summary>
    Private Sub LpEp_From_Dpram()
        Dim i As UInt32
        Dim m_ep(6) As Integer
        Dim m_lp(6) As Integer
        Dim datain As _I32_data

        For i = 0 To 5
            PMDK.pmdk_dpram_offset_read_U32(hcard, DPRAM_OFF + 4 * i, datain.U32_data)
            m_ep(i) = datain.I32_data

            ' The lower address fills U16_data1, the low half on a little-endian machine, so the
            ' pair is read as one signed 32-bit count.
            PMDK.pmdk_dpram_offset_read(hcard, DPRAM_OFF + &H20 + 4 * i, datain.U16_data1)
            PMDK.pmdk_dpram_offset_read(hcard, DPRAM_OFF + &H22 + 4 * i, datain.U16_data2)
            m_lp(i) = datain.I32_data
        Next

        ' Values are copied into local arrays before posting, so the UI thread reads data that
        ' this worker no longer changes.
        Me.BeginInvoke(New MethodInvoker(Sub()
            txtLP0.Text = m_lp(0).ToString
            txtLP1.Text = m_lp(1).ToString
            txtLP2.Text = m_lp(2).ToString
            txtLP3.Text = m_lp(3).ToString
            txtLP4.Text = m_lp(4).ToString
            txtLP5.Text = m_lp(5).ToString

            txtEP0.Text = m_ep(0).ToString
            txtEP1.Text = m_ep(1).ToString
            txtEP2.Text = m_ep(2).ToString
            txtEP3.Text = m_ep(3).ToString
            txtEP4.Text = m_ep(4).ToString
            txtEP5.Text = m_ep(5).ToString
        End Sub))

    End Sub

#End Region

    Private Sub btngetdip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btngetdip.Click
        Dim dipsw As UInt16

        ' No card call is made when the handle equals INVALID_HANDLE_VALUE.
        If (hcard = INVALID_HANDLE_VALUE) Then
            Exit Sub
        End If

        PMDK.pmdk_dip_switch_get(hcard, dipsw)
        ' Shown in decimal, unlike the hex DPRAM boxes.
        txtdipswitch.Text = dipsw.ToString
    End Sub

#Region "Close Form"
    Private Sub Form1_Close(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        PMDK.pmdk_cpld_offset_write(hcard, 22, 0)
        ' Setting m_stop lets the wait loop end on its next pass, within about 100 ms; Abort and
        ' Join then make sure the thread is gone.
        m_stop = 1

        ' The worker has ended before the card is closed.
        If (PMDK_Run_Thread IsNot Nothing) Then
            PMDK_Run_Thread.Abort()
            PMDK_Run_Thread.Join()
            PMDK_Run_Thread = Nothing
        End If
        ' Setting the handle to INVALID_HANDLE_VALUE afterwards keeps the button handlers from
        ' using a closed card.
        If (hcard <> INVALID_HANDLE_VALUE) Then
            PMDK.pmdk_close(hcard)
            hcard = INVALID_HANDLE_VALUE
        End If

    End Sub
#End Region

#Region "Exec Command"
    ''' <summary>
    ''' Parses the six DA boxes as Single and the command box as hex, then acts only on the two
    ''' known commands; any other code writes nothing. Bad text in any box makes Convert throw
    ''' before anything is written.
    ''' </summary>
    Private Sub btnexecmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexecmd.Click

        Dim cmdcode As UInt32
        Dim erecord(6) As _DA
        Dim j As UInt32

        m_DA0 = Convert.ToSingle(txtDA0.Text)
        m_DA1 = Convert.ToSingle(txtDA1.Text)
        m_DA2 = Convert.ToSingle(txtDA2.Text)
        m_DA3 = Convert.ToSingle(txtDA3.Text)
        m_DA4 = Convert.ToSingle(txtDA4.Text)
        m_DA5 = Convert.ToSingle(txtDA5.Text)
        cmdcode = Convert.ToUInt32(txtcmdcode.Text, 16)

        Select Case cmdcode
            Case CMD_CLEAR_POSITION
                ' Clear position needs no parameters, so only the command word is written.
                PMDK.pmdk_dpram_offset_write(hcard, &H7FE, CMD_CLEAR_POSITION)
            Case CMD_DIRECT_DAC
                erecord(0).fdata = m_DA0
                erecord(1).fdata = m_DA1
                erecord(2).fdata = m_DA2
                erecord(3).fdata = m_DA3
                erecord(4).fdata = m_DA4
                erecord(5).fdata = m_DA5
                ' The six floats go as raw 32-bit patterns to DPRAM_OFF + 0x80 + 4*j; j = 3 lands
                ' at 0x38C.
                For j = 0 To 5
                    PMDK.pmdk_dpram_offset_write_U32(hcard, DPRAM_OFF + &H80 + 4 * j, erecord(j).data32)
                Next j
                ' The command word is written only after all six parameters are in DPRAM.
                PMDK.pmdk_dpram_offset_write(hcard, &H7FE, CMD_DIRECT_DAC)

        End Select

    End Sub
#End Region

#Region "DPRAM Access"
    ''' <summary>
    ''' Each single-word handler parses the offset as hex and rejects odd offsets before it checks
    ''' the handle; for example, 0x101 is refused.
    ''' </summary>
    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        Dim offset As UInt32
        Dim value16 As UInt16

        offset = Convert.ToUInt32(txtOffset.Text, 16)
        If (offset And &H1UI) <> 0 Then
            System.Windows.Forms.MessageBox.Show("Only the even offset is valid.")
            Exit Sub
        End If

        If (hcard = INVALID_HANDLE_VALUE) Then
            Exit Sub
        End If

        ' A value above 0xFFFF makes Convert.ToUInt16 throw an OverflowException.
        value16 = Convert.ToUInt16(txtWrite16.Text, 16)
        PMDK.pmdk_dpram_offset_write(hcard, offset, value16)

    End Sub

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim value16 As UInt16
        Dim offset As UInt32
        offset = Convert.ToUInt32(txtOffset.Text, 16)
        If (offset And &H1UI) <> 0 Then
            System.Windows.Forms.MessageBox.Show("Only the even offset is valid.")
            Exit Sub
        End If

        If (hcard = INVALID_HANDLE_VALUE) Then
            Exit Sub
        End If

        PMDK.pmdk_dpram_offset_read(hcard, offset, value16)
        txtRead16.Text = String.Format("0x{0:X4}", value16)

    End Sub

    ''' <summary>
    ''' Uses the same even-offset check as the 16-bit handlers, not a multiple-of-4 check, so 0x102
    ''' is accepted for a 32-bit write.
    ''' </summary>
    Private Sub btnWriteU32_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWriteU32.Click
        Dim offset As UInt32
        Dim value32 As UInt32

        offset = Convert.ToUInt32(txtOffset.Text, 16)
        If (offset And &H1UI) <> 0 Then
            System.Windows.Forms.MessageBox.Show("Only the even offset is valid.")
            Exit Sub
        End If
        If (hcard = INVALID_HANDLE_VALUE) Then
            Exit Sub
        End If

        value32 = Convert.ToUInt32(txtWrite32.Text, 16)
        PMDK.pmdk_dpram_offset_write_U32(hcard, offset, value32)
    End Sub

    Private Sub btnReadU32_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadU32.Click

        Dim value32 As UInt32
        Dim offset As UInt32
        offset = Convert.ToUInt32(txtOffset.Text, 16)
        If (offset And &H1UI) <> 0 Then
            System.Windows.Forms.MessageBox.Show("Only the even offset is valid.")
            Exit Sub
        End If
        If (hcard = INVALID_HANDLE_VALUE) Then
            Exit Sub
        End If
        PMDK.pmdk_dpram_offset_read_U32(hcard, offset, value32)
        txtRead32.Text = String.Format("0x{0:X8}", value32)
    End Sub
    'DPRAM 16 WORD Access
    Private Sub btnEntryWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEntryWrite.Click
        Dim offset As UInt32
        Dim entry16(16) As UInt16

        offset = Convert.ToUInt32(txtOffset.Text, 16)
        ' Block offsets must be multiples of 0x20, the size of 16 words: 0x40 passes, while 0x30
        ' fails because 0x30 And 0x1F is 0x10.
        If (offset And &H1FUI) <> 0 Then
            System.Windows.Forms.MessageBox.Show("Only the quad offset is valid.")
            Exit Sub
        End If

        If (hcard = INVALID_HANDLE_VALUE) Then
            Exit Sub
        End If

        entry16(0) = Convert.ToUInt16(txtW1.Text, 16)
        entry16(1) = Convert.ToUInt16(txtW2.Text, 16)
        entry16(2) = Convert.ToUInt16(txtW3.Text, 16)
        entry16(3) = Convert.ToUInt16(txtW4.Text, 16)
        entry16(4) = Convert.ToUInt16(txtW5.Text, 16)
        entry16(5) = Convert.ToUInt16(txtW6.Text, 16)
        entry16(6) = Convert.ToUInt16(txtW7.Text, 16)
        entry16(7) = Convert.ToUInt16(txtW8.Text, 16)
        entry16(8) = Convert.ToUInt16(txtW9.Text, 16)
        entry16(9) = Convert.ToUInt16(txtW10.Text, 16)
        entry16(10) = Convert.ToUInt16(txtW11.Text, 16)
        entry16(11) = Convert.ToUInt16(txtW12.Text, 16)
        entry16(12) = Convert.ToUInt16(txtW13.Text, 16)
        entry16(13) = Convert.ToUInt16(txtW14.Text, 16)
        entry16(14) = Convert.ToUInt16(txtW15.Text, 16)
        entry16(15) = Convert.ToUInt16(txtW16.Text, 16)

        ' Passes a count of 16, so only elements 0 to 15 of the array are filled from the boxes
        ' and written.
        PMDK.pmdk_dpram_entry_write(hcard, offset, 16, entry16)

    End Sub


    Private Sub btnEntryRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEntryRead.Click
        Dim offset As UInt32
        Dim rentry16(16) As UInt16

        offset = Convert.ToUInt32(txtOffset.Text, 16)
        If (offset And &H1FUI) <> 0 Then
            System.Windows.Forms.MessageBox.Show("Only the quad offset is valid.")
            Exit Sub
        End If

        If (hcard = INVALID_HANDLE_VALUE) Then
            Exit Sub
        End If

        ' Reads 16 words starting at the offset; the first 16 elements are shown as hex in txtR1
        ' to txtR16.
        PMDK.pmdk_dpram_entry_read(hcard, offset, 16, rentry16)

        txtR1.Text = String.Format("0x{0:X4}", rentry16(0))
        txtR2.Text = String.Format("0x{0:X4}", rentry16(1))
        txtR3.Text = String.Format("0x{0:X4}", rentry16(2))
        txtR4.Text = String.Format("0x{0:X4}", rentry16(3))
        txtR5.Text = String.Format("0x{0:X4}", rentry16(4))
        txtR6.Text = String.Format("0x{0:X4}", rentry16(5))
        txtR7.Text = String.Format("0x{0:X4}", rentry16(6))
        txtR8.Text = String.Format("0x{0:X4}", rentry16(7))
        txtR9.Text = String.Format("0x{0:X4}", rentry16(8))
        txtR10.Text = String.Format("0x{0:X4}", rentry16(9))
        txtR11.Text = String.Format("0x{0:X4}", rentry16(10))
        txtR12.Text = String.Format("0x{0:X4}", rentry16(11))
        txtR13.Text = String.Format("0x{0:X4}", rentry16(12))
        txtR14.Text = String.Format("0x{0:X4}", rentry16(13))
        txtR15.Text = String.Format("0x{0:X4}", rentry16(14))
        txtR16.Text = String.Format("0x{0:X4}", rentry16(15))

    End Sub
#End Region

End Class
