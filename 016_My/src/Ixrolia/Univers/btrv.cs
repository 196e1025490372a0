using Microsoft.VisualBasic;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Runtime.InteropServices;
using System.Text;

namespace Ixrolia.Univers
{
    /// <summary>
    /// Wraps one record manager file through a single position block, so a Btrv instance stands for
    /// one open file cursor.
    /// </summary>
    public class Btrv
    {
        public const short B_OPEN = 0;
        public const short B_CLOSE = 1;
        public const short B_INSERT = 2;
        public const short B_UPDATE = 3;
        public const short B_DELETE = 4;
        public const short B_GET_EQUAL = 5;
        public const short B_GET_NEXT = 6;
        public const short B_GET_PREVIOUS = 7;
        public const short B_GET_GT = 8;
        public const short B_GET_GE = 9;
        public const short B_GET_LT = 10;
        public const short B_GET_LE = 11;
        public const short B_GET_FIRST = 12;
        public const short B_GET_LAST = 13;
        public const short B_CREATE = 14;
        public const short B_STAT = 15;
        public const short B_BEGIN_TRAN = 19;
        public const short B_END_TRAN = 20;
        public const short B_ABORT_TRAN = 21;
        public const short B_STEP_FIRST = 33;
        /// <summary>
        /// Step opcodes are not in sequence: STEP_NEXT is 24 and the rest are 33 to 35, so range
        /// checks on these values do not work.
        /// </summary>
        public const short B_STEP_NEXT = 24;
        public const short B_STEP_LAST = 34;
        public const short B_STEP_PREVIOUS = 35;
        public const short B_STOP = 25;
        public const short B_RESET = 28;

        // Lock types for B_OPEN
        //               LOCKTYPE:  Lock a File during B_OPEN
        public const short S_WAIT_LOCK = 100;
        /// <summary>
        /// These values are not opcodes. They are the lock types that go with B_OPEN.
        /// </summary>
        public const short S_NOWAIT_LOCK = 200;
        public const short M_WAIT_LOCK = 300;
        public const short M_NOWAIT_LOCK = 400;

        // Position block length
        private const short POSBLK_LEN = 128;
        // Key buf length
        private const short KEY_BUF_LEN = 255;

        // Private vars of this Class
        // 
        private bool isOpen;
        // Public var OpenSuccessfull in original code.
        private byte[] PosBlock;
        private string DataFilePath;
        private string DataBuf;
        private short DataLen;
        private string KeyBuf;
        private short KeyLen;
        private sbyte KeyNum;
        public short Bstat;
        // Public read-only prop ultSTAT in original code
        // 

        [DllImport("w3btrv7.dll", EntryPoint = "BTRCALL", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
        private static extern short BTRCALL(short Opcode, byte[] Cursor, IntPtr DataBuffer, ref short DataBufferLength, byte[] KeyBuffer, short KeyLength, short KeyNum);
        [DllImport("w3btrv7.dll", EntryPoint = "BTRCALL", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
        private static extern short BTRCALL(short Opcode, byte[] Cursor, ref object DataBuffer, ref short DataBufferLength, byte[] KeyBuffer, short KeyLength, short KeyNum);

        // Constructor; handles no parameter and BtrFilePath versions
        // 
        public Btrv()
        {
            // The position block must keep the same 128 bytes across calls, because the native
            // library stores the cursor state for this file in it.
            this.PosBlock = new byte[POSBLK_LEN];
            this.DataFilePath = "";
            this.isOpen = false;
        }

        public Btrv(string BtrFilePath)
        {
            // This constructor does not set DataFilePath before Open, and Open sets it straight
            // away.
            PosBlock = new byte[POSBLK_LEN];
            isOpen = false;
            Open(BtrFilePath);
        }

        // Methods: Open, Close, Reset, BtrvCall, StrToByteArray, ByteArraysToStr, readBytes, writeBytes
        // CallBTRCALL (private method), Constructor
        // MODIFICATION below allows data file to be opened other than 'current directory' (original code 
        // opens Data file in the current directory)
        // 

        public short Open(string BtrFilePath)
        {
            bool Err = false;

            // Key number 0 is passed to the open call through CallBTRCALL.
            KeyNum = 0;
            DataFilePath = BtrFilePath;

            // This is simply the Key buffer (Null terminate the BtrFilePath to ensure 
            // proper file open (relevant only to C/C++ var naming standard (null terminated))
            // 
            KeyBuf = BtrFilePath + "\0" + Strings.Space(KEY_BUF_LEN - BtrFilePath.Length - 1);

            // The length of the key buffer (argument to BTRCALL (Key_Length)
            // 
            KeyLen = (short)(BtrFilePath.Length + 1);

            // Call the Btrcall
            // 
            Err = CallBTRCALL(B_OPEN);

            // Does the class care how the Open failed? If it does then use separate return vars.
            // Class has little reason to act differently for different reasons for B_open
            // failure. I leave this be as the VB6 code was designed.
            // 

            if (Err)
            {
                // When the call throws, the file is marked closed. A nonzero status without an
                // exception leaves isOpen as it was.
                isOpen = false;
            }
            else if (Bstat == 0)
            {
                isOpen = true;
            }
            // Callers must check the returned status; the constructor overload drops it, so the
            // caller then reads Bstat instead.
            return Bstat;
        }

        public short Close()
        {
            // The status from the close call is kept in Bstat, but the file is marked closed
            // whatever that status is.
            CallBTRCALL(B_CLOSE);
            isOpen = false;
            DataFilePath = "";
            return Bstat;
        }

        /// <summary>
        /// Static, so it applies to no particular file. It passes null buffers and zero lengths.
        /// </summary>
        public static short Reset()
        {
            // Release the lock on the transaction table
            short tempLen = 0;
            return BTRCALL(B_RESET, null, IntPtr.Zero, ref tempLen, null, 0, 0);
        }


        // Primary method to call to do generic BTRCALL with error checking, takes 5 arguments
        // Byref string Dataset, Byref short DatSetSize, Byref Str KeyBuf, Short Key (Path #)
        // 
        public short BtrvCall(short Opcode, ref string Dbuf, ref short DbufLen, ref string KeyBuf, short Key)
        {
            // These two vars are never affected by the call too BTRCALL, might as well set
            // them once here (that's less overhead than passing the 'current' values in
            // 
            KeyBuf += '\0';
            // null terminate key buffer
            KeyLen = (short)KeyBuf.Length;
            // key buffer len

            byte[] KeyBytes;
            // Native buffer that is allocated here and freed at the end of this method.
            IntPtr dataptr;
            KeyBytes = StrToByteArray(KeyBuf);

            // One extra byte is allocated beyond the caller's length, e.g. DbufLen 100 gives a
            // 101-byte buffer.
            DataLen = (short)(DbufLen + 1);
            // this was done in original VB6 

            dataptr = Marshal.AllocHGlobal(DataLen);
            // An empty or zero-length record sends an uninitialised native buffer, which suits
            // reads that only fill it.
            if (string.IsNullOrEmpty(Dbuf) | DbufLen == 0)
            {
            }
            else
            {
                // Use the buffer to populate the native memory arrays
                writeBytes(dataptr, Dbuf, DbufLen);
            }

            try
            {
                // The native call can rewrite DataLen to the length it actually returned, so the
                // copy below uses the new value.
                Bstat = BTRCALL(Opcode, PosBlock, dataptr, ref DataLen, KeyBytes, KeyLen, Key);
            }
            catch (Exception ex)
            {
                throw new ApplicationException("Exception during Btrieve operation(" + Opcode + "):" + ex.Message);
            }

            if (Bstat == 0)
            {
                // The array is one byte longer than the copied data, so the returned string ends
                // with an extra null character.
                byte[] theDbufBuf = new byte[DataLen + 1];
                Marshal.Copy(dataptr, theDbufBuf, 0, DataLen);
                Dbuf = ByteArraysToStr(theDbufBuf);
                // On a nonzero status Dbuf is left unchanged, but the caller's KeyBuf still
                // carries the null appended above.
                KeyBuf = ByteArraysToStr(KeyBytes);
            }
            Marshal.FreeHGlobal(dataptr); // Free up the unmanaged memory.
                                          // 

            return Bstat;
        }


        // BTRV utility functions
        // Converts a passed string to a byte array
        private byte[] StrToByteArray(string str)
        {
            byte[] byteArray;
            {
                // Code page 1252, the ANSI code page that VB's Chr and Asc use for the record
                // bytes; code page 0 is UTF-8 under Mono.
                var encoding = System.Text.Encoding.GetEncoding(1252);
                byteArray = encoding.GetBytes(str);
            }

            return byteArray;
        }

        // Converts a byte array to a string
        private string ByteArraysToStr(byte[] dBytes)
        {
            {
                var encoding = System.Text.Encoding.GetEncoding(1252);
                string decodedString = encoding.GetString(dBytes);
                return decodedString;
            }
        }

        // Reads a string from an unmanaged buffer (used to move strings from c++ library to client)
        private void readBytes(byte[] src, StringBuilder dest, int start, int sz)
        {
            if (dest.Length > 0)
            {
                dest.Remove(0, dest.Length);
            }
            IntPtr srcP = IntPtr.Zero;
            byte[] temp;
            // The array is one byte longer than sz, so the decoded string keeps a trailing null.
            temp = new byte[sz + 1];
            Marshal.Copy(srcP, temp, 0, sz);
            dest.Append(ByteArraysToStr(temp));
        }

        // Reads a string from an unmanaged buffer (used to move strings from c++ library to client)
        private void readBytes(IntPtr src, byte[] dest, IntPtr start, int sz)
        {
            var i = 0;
            var loopTo = sz - 1;
            for (i = 0; i <= loopTo; i++)
            {
                // Offsets are counted from start, and dest must hold at least sz bytes.
                dest[i] = Marshal.ReadByte(src, start.ToInt32() + i);
            }
        }

        // Writes a string contents to an unmanaged buffer (used to move strings to c++ library from client)
        private void writeBytes(IntPtr dest, string src, int sz)
        {
            // We WILL have more capacity in dest than src
            var dest2 = StrToByteArray(src);
            int i;
            // Encoded bytes past sz are dropped, and a source shorter than sz is padded with zero
            // bytes up to sz.
            var endsAt = dest2.Length;
            var loopTo = sz - 1;
            for (i = 0; i <= loopTo; i++)
            {
                // Insure we don't write past the end of the source.
                if (i < endsAt)
                {
                    Marshal.WriteByte(dest, i, dest2[i]);
                }
                else
                {
                    Marshal.WriteByte(dest, i, 0);
                }
            }
        }

        private bool CallBTRCALL(short Opcode)
        {
            bool Err = false;
            // Open and close pass no record data, so a null buffer and a zero length are sent.
            short tempLen = 0;
            // Bstat is cleared first, so after an exception it reads 0 and the returned flag is
            // the only sign of failure.
            Bstat = 0;
            try
            {
                // The key is encoded again on each call, so KeyBuf and KeyLen must be set before
                // this call.
                Bstat = BTRCALL(Opcode, PosBlock, IntPtr.Zero, ref tempLen, StrToByteArray(KeyBuf), KeyLen, KeyNum);
            }
            catch (Exception ex)
            {
                My.MyProject.Application.Log.WriteException(ex, TraceEventType.Error, "Btrv.CallBTRCALL()");
                Err = true;
            }
            return Err;
        }
    }
}
