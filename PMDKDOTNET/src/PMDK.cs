/*
 * Declares the native entry points of PMDKDLL.dll and two helpers that move text between .NET
 * strings and ASCII byte buffers. A caller opens a card with pmdk_open, passes the returned handle
 * as the first argument to the other calls, and releases it with pmdk_close. Each call except the
 * two float/U32 conversions returns an Int16 status from the native side. The helpers add a
 * terminating zero when encoding and strip zeros when decoding.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Runtime.InteropServices;
namespace PMDKDOTNET
{
    /// <summary>
    /// Exposes only static members, so the class is used without creating an instance.
    /// </summary>
    public class PMDK
    {
        /// <summary>
        /// The card ID selects which card to open. The handle comes back through the out parameter
        /// and stays valid for the other calls until pmdk_close is called.
        /// </summary>
        [DllImport("PMDKDLL.dll", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
        public static extern Int16 pmdk_open(UInt16 bCardID,out IntPtr pHandle);
        [DllImport("PMDKDLL.dll", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
        public static extern Int16 pmdk_close(IntPtr hCard);
        /// <summary>
        /// The 16-bit and U32 variants take the same offset argument and differ only in the width
        /// of the value transferred.
        /// </summary>
        [DllImport("PMDKDLL.dll", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
        public extern static Int16 pmdk_dpram_offset_write(IntPtr hCard, UInt32 dwOffset, UInt16 wData);
        [DllImport("PMDKDLL.dll", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
        public extern static Int16 pmdk_dpram_offset_read(IntPtr hCard, UInt32 dwOffset, out UInt16 pData);
        [DllImport("PMDKDLL.dll", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
        public extern static Int16 pmdk_dpram_offset_write_U32(IntPtr hCard, UInt32 dwOffset, UInt32 dwData);
        [DllImport("PMDKDLL.dll", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
        public extern static Int16 pmdk_dpram_offset_read_U32(IntPtr hCard, UInt32 dwOffset, out UInt32 pData);
        /// <summary>
        /// The element count is passed apart from the array, so it should not exceed the array's
        /// length. For the read call, the caller allocates the array and the native side fills it
        /// in place.
        /// </summary>
        [DllImport("PMDKDLL.dll", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
        public extern static Int16 pmdk_dpram_entry_write(IntPtr hCard, UInt32 dwOffset, UInt16 wDataLength, UInt16[] pData);
        [DllImport("PMDKDLL.dll", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
        public extern static Int16 pmdk_dpram_entry_read(IntPtr hCard, UInt32 dwOffset, UInt16 wDataLength, UInt16[] pData);
        [DllImport("PMDKDLL.dll", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
        public extern static Int16 pmdk_cpld_version_read(IntPtr hCard,out UInt16 pPLDVersion);
        [DllImport("PMDKDLL.dll", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
        public extern static Int16 pmdk_dip_switch_get(IntPtr hCard,out UInt16 pCardID);
        [DllImport("PMDKDLL.dll", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
        public extern static Int16 pmdk_board_status_get(IntPtr hCard, out UInt16 pStatus);
        [DllImport("PMDKDLL.dll", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
        public extern static Int16 pmdk_dsp_reset(IntPtr hCard);
        /// <summary>
        /// The handle comes back through the out parameter rather than as the return value, which
        /// carries the status.
        /// </summary>
        [DllImport("PMDKDLL.dll", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
        public extern static Int16 pmdk_int_event_get(IntPtr hCard,out IntPtr phEvent);
        [DllImport("PMDKDLL.dll", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
        public extern static Int16 pmdk_int_code_get(IntPtr hCard, out Int16 pINTCode);
        [DllImport("PMDKDLL.dll", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
        public static extern Int16 pmdk_cpld_offset_write(IntPtr hCard, UInt32 dwOffset, UInt16 wData);
        [DllImport("PMDKDLL.dll", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
        public static extern Int16 pmdk_cpld_offset_read(IntPtr hCard, UInt32 dwOffset, out UInt16 pData);
        [DllImport("PMDKDLL.dll", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
        public extern static Int16 pmdk_subsystem_id_read(IntPtr hCard, out UInt32 pSubSysID);
        /// <summary>
        /// Converts between a float and a UInt32 in native code, returning the converted value
        /// rather than a status.
        /// </summary>
        [DllImport("PMDKDLL.dll", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
        public extern static UInt32 pmdk_F32_to_U32(float fData);
        [DllImport("PMDKDLL.dll", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
        public extern static float pmdk_U32_to_F32(UInt32 dwData);

        /// <summary>
        /// Builds a zero-terminated ASCII byte buffer from a .NET string.
        /// </summary>
        public static byte[] AnsiString([In]string str)
        {
            Encoding ascii = Encoding.ASCII;
            Encoding unicode = Encoding.Unicode;

            byte[] unicodeBytes = unicode.GetBytes(str);
            // Characters outside ASCII become '?' in this step, so "é" is encoded as 0x3F.
            byte[] asciiBytes = Encoding.Convert(unicode, ascii, unicodeBytes);
            // The extra final byte stays zero and acts as the terminator, so "AB" becomes {0x41,
            // 0x42, 0x00}.
            byte[] ReturnVal = new byte[asciiBytes.Length+1];
            asciiBytes.CopyTo(ReturnVal, 0);
            return ReturnVal;
        }

        /// <summary>
        /// Decodes an ASCII byte buffer back into a .NET string.
        /// </summary>
        public static string WideString(byte[] CharStr)
        {
            Encoding ascii = Encoding.ASCII;
            char[] chars = new char[ascii.GetCharCount(CharStr, 0, CharStr.Length)];
            ascii.GetChars(CharStr, 0, CharStr.Length, chars, 0);
            string s = new string(chars);
            // Removes every NUL character, not only trailing ones, so {0x41, 0x00, 0x42} gives
            // "AB" and {0x41, 0x00, 0x00} gives "A".
            return s.Replace("\0", "");
        }

        /// <summary>
        /// Has an empty body because all the functionality is static.
        /// </summary>
        public  PMDK()
        {

        }
       
    }
}
