// Example: bit fields of different widths written into a BitBuffer, read back and printed.
using System;
using BitStreams;

static class Program
{
    static void Main()
    {
        var bits = new BitBuffer(32);
        bits.WriteByteBits(1, 1);       // flag, 1 bit
        bits.WriteByteBits(5, 3);       // version, 3 bits
        bits.WriteUInt16(1234);         // length, 16 bits
        bits.WriteByteBits(42, 6);      // code, 6 bits
        bits.Flush();                   // zero bits up to the byte boundary
        Console.WriteLine("bytes:   " + BitConverter.ToString(bits.Data()));

        bits.Seek(0);
        byte[] flag = new byte[1], version = new byte[1], code = new byte[1];
        ushort length;
        bits.ReadBits(flag, 1);
        bits.ReadBits(version, 3);
        bits.ReadUInt16(out length);
        bits.ReadBits(code, 6);
        Console.WriteLine("flag:    " + flag[0]);
        Console.WriteLine("version: " + version[0]);
        Console.WriteLine("length:  " + length);
        Console.WriteLine("code:    " + code[0]);
    }
}
