/*
 * Exercises BitBuffer with xUnit facts. The first writes fields of mixed widths back to back and
 * reads them in the same order. The second checks that reads and writes stop at the end of the
 * buffer. The third checks that Flush zero-pads the current byte. Each fact builds its own buffer,
 * so the facts share no state.
 */
using BitStreams;
using Xunit;

public class BitBufferTests
{
    [Fact]
    public void FieldsWrittenAcrossByteBoundariesReadBackInOrder()
    {
        var buffer = new BitBuffer(64);
        buffer.WriteByteBits(0x5, 3);          // bits 0-2
        buffer.WriteUInt16(0xBEEF);            // bits 3-18, straddles three bytes
        buffer.WriteByteBits(0x2A, 6);         // bits 19-24
        buffer.WriteUInt32(0xDEADBEEF);        // bits 25-56
        // SetPosition is expected to return the position it moves away from, here 3 + 16 + 6 + 32
        // = 57 bits written.
        Assert.Equal(57, buffer.SetPosition(0, false));

        var three = new byte[1];
        Assert.Equal(3, buffer.ReadBits(three, 3));
        Assert.Equal(0x5, three[0]);
        Assert.Equal(16, buffer.ReadUInt16(out ushort word));
        Assert.Equal(0xBEEF, word);
        var six = new byte[1];
        buffer.ReadBits(six, 6);
        Assert.Equal(0x2A, six[0]);
        // The 32-bit value comes back as two 16-bit reads, and the assertion below needs the first
        // one to hold the high half.
        Assert.Equal(16, buffer.ReadUInt16(out ushort high));
        Assert.Equal(16, buffer.ReadUInt16(out ushort low));
        Assert.Equal(0xDEADBEEFu, ((uint)high << 16) | low);
    }

    [Fact]
    public void ReadsAndWritesAreClampedAtTheEnd()
    {
        var buffer = new BitBuffer(new byte[] { 0xFF, 0xFF }, 13);
        buffer.Seek(10);
        var target = new byte[2];
        Assert.Equal(3, buffer.ReadBits(target, 8));   // only bits 10-12 remain
        // The three bits left are all ones, so only the low three bits of target[0] are set,
        // giving 0x7.
        Assert.Equal(0x7, target[0]);
        Assert.Equal(0, buffer.ReadBits(target, 1));

        buffer.Seek(12);
        Assert.Equal(4, buffer.WriteByteBits(0, 8));   // writes may fill the padding up to bit 16
        // Stream bit i is expected at bit i mod 8 of byte i / 8, counting from the least
        // significant bit. Bits 12-15 are therefore the high nibble of byte 1, and clearing them
        // turns 0xFF into 0x0F.
        Assert.Equal(0x0F, buffer.Data()[1]);
    }

    [Fact]
    public void FlushPadsWithZeroBitsToTheNextByteAndKeepsEarlierBits()
    {
        var buffer = new BitBuffer(new byte[] { 0xFF, 0xFF }, 16);
        buffer.Seek(3);
        buffer.WriteByteBits(0, 2);
        buffer.Flush();
        // Bits 3 and 4 were cleared and Flush clears 5-7, leaving the position at 8. Byte 0 keeps
        // only bits 0-2, which gives 0x07.
        Assert.Equal(8, buffer.SetPosition(0, true));
        Assert.Equal(0x07, buffer.Data()[0]);
        Assert.Equal(0xFF, buffer.Data()[1]);
    }
}
