/*
 * Checks the PMDK wrapper's status codes for open, close and a zero handle passed to the card
 * calls. It also checks the bit-exact float/word conversions and the AnsiString and WideString
 * byte-string helpers. The first test depends on order: open, one write and close run before the
 * zero-handle calls.
 */
using System;
using PMDKDOTNET;
using Xunit;

public class PMDKTests
{
    [Fact]
    public void EveryDeclaredCallReachesTheDriverAndReturnsItsStatus()
    {
        IntPtr card, none = IntPtr.Zero, evt;
        ushort w;
        uint d;
        short s;
        // Card ID 16 fails with -1, while ID 0 opens and fills card for the next two calls.
        Assert.Equal(-1, PMDK.pmdk_open(16, out card));
        Assert.Equal(0, PMDK.pmdk_open(0, out card));
        Assert.Equal(-9, PMDK.pmdk_dpram_offset_write(card, 0x800, 0));
        Assert.Equal(0, PMDK.pmdk_close(card));
        // Each call gets IntPtr.Zero as its handle, and the array gathers their statuses so one
        // assertion covers all of them.
        short[] invalidHandle = {
            PMDK.pmdk_close(none),
            PMDK.pmdk_dpram_offset_write(none, 0, 0),
            PMDK.pmdk_dpram_offset_read(none, 0, out w),
            PMDK.pmdk_dpram_offset_write_U32(none, 0, 0),
            PMDK.pmdk_dpram_offset_read_U32(none, 0, out d),
            PMDK.pmdk_dpram_entry_write(none, 0, 16, new ushort[16]),
            PMDK.pmdk_dpram_entry_read(none, 0, 16, new ushort[16]),
            PMDK.pmdk_cpld_version_read(none, out w),
            PMDK.pmdk_dip_switch_get(none, out w),
            PMDK.pmdk_board_status_get(none, out w),
            PMDK.pmdk_dsp_reset(none),
            PMDK.pmdk_int_event_get(none, out evt),
            PMDK.pmdk_int_code_get(none, out s),
            PMDK.pmdk_cpld_offset_write(none, 0x16, 0),
            PMDK.pmdk_cpld_offset_read(none, 0x16, out w),
            PMDK.pmdk_subsystem_id_read(none, out d),
        };
        Assert.All(invalidHandle, r => Assert.Equal(-3, r));
    }

    [Fact]
    public void FloatWordConversionsKeepAll32Bits()
    {
        // 0x3DCCCCCD is the IEEE 754 single-precision pattern of 0.1f, so each direction must keep
        // all 32 bits.
        Assert.Equal(0x3DCCCCCDu, PMDK.pmdk_F32_to_U32(0.1f));
        Assert.Equal(0.1f, PMDK.pmdk_U32_to_F32(0x3DCCCCCD));
    }

    [Fact]
    public void AnsiStringEndsWithNulAndReplacesNonAscii()
    {
        Assert.Equal(new byte[] { 0x41, 0x42, 0x00 }, PMDK.AnsiString("AB"));
        // A non-ASCII char such as é becomes '?', and a single 0x00 still ends the bytes.
        Assert.Equal(new byte[] { 0x41, (byte)'?', 0x00 }, PMDK.AnsiString("A\u00e9"));
    }

    [Fact]
    public void WideStringRemovesEveryNulAndReplacesNonAscii()
    {
        Assert.Equal("AB", PMDK.WideString(PMDK.AnsiString("AB")));
        // A NUL in the middle is dropped rather than ending the text, so AB, NUL, CD, NUL reads as
        // ABCD.
        Assert.Equal("ABCD", PMDK.WideString(new byte[] { 0x41, 0x42, 0x00, 0x43, 0x44, 0x00 }));
        Assert.Equal("A?", PMDK.WideString(new byte[] { 0x41, 0xE9 }));
    }
}
