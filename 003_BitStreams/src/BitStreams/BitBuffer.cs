/*
 * Keeps a byte array as a run of bits, with a bit length and one cursor that reads and writes
 * share. Bits are packed least significant first, so the bit at position p is bit p&7 of byte
 * p>>3. Allocate or Attach sets the array and length and rewinds the cursor to zero. ReadBits and
 * WriteBits then advance the cursor by the bits actually moved, and the typed helpers all go
 * through them. Seek and SetPosition move the cursor directly, and Flush pads it to the next byte
 * boundary.
 */
using System;
using System.Runtime.CompilerServices;
namespace BitStreams
{
    internal class BitBuffer
    {
        /// <summary>
        /// After Attach this is the caller's own array, not a copy, so writes show up in it and
        /// Data returns that same array.
        /// </summary>
        protected byte[] buffer;
        /// <summary>
        /// Logical size in bits; the array may have up to 7 more bits past it, which WriteBits is
        /// allowed to fill.
        /// </summary>
        protected int bitLength;
        protected int bitPosition;
        [MethodImpl(MethodImplOptions.NoInlining)]
        public BitBuffer() { InitHelpers.Bootstrap.Touch(); }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public BitBuffer(Int32 bitCount, Boolean randomize = false) 
        { 
            InitHelpers.Bootstrap.Touch();
            Allocate(bitCount, randomize);
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public BitBuffer(Byte[] data, Int32 bitCount) 
        {
            InitHelpers.Bootstrap.Touch();
            Attach(data, bitCount); 
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        ~BitBuffer() { }
        /// <summary>
        /// Rounds the size up to whole bytes, for example 13 bits gives (13+7)&gt;&gt;3 = 2 bytes,
        /// and rewinds the cursor; without randomize the new array stays zero-filled.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public void Allocate(Int32 bitCount, Boolean randomize = false)
        {
            buffer = new Byte[(bitCount + 7) >> 3];
            if (randomize)
            {
                Random random = new Random();
                for (Int32 i = 0; i < buffer.Length; i++) { buffer[i] = (Byte)random.Next(0, 255); }
            }
            bitLength = bitCount;
            bitPosition = 0;
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public void Attach(Byte[] data, Int32 bitCount)
        { 
            buffer = data;
            bitLength = bitCount;
            bitPosition = 0;
        }
        /// <summary>
        /// Copies up to count bits from the cursor into target, starting at bit 0 of target[0], and
        /// returns how many it copied. count is first cut down to the bits left before bitLength,
        /// so at the end it returns 0. target must hold (count+7)&gt;&gt;3 bytes.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public Int32 ReadBits(Byte[] target, Int32 count)
        {
            if (count + bitPosition > bitLength) { count = bitLength - bitPosition; }
            if (count == 0) { return 0; }
            Int32 bitsRead = count;
            // Keeps the low bitsRead&7 bits of the last target byte; when bitsRead is a whole
            // number of bytes the mask is 0 and nothing is cleared.
            Byte lastMask = (Byte)((1 << (bitsRead & 7)) - 1);
            Int32 sourceIndex = bitPosition >> 3;
            Int32 byteCount = (count + 7) >> 3;
            Int32 targetIndex = 0;
            Int32 bitOffset = bitPosition & 7;
            Int32 complementShift = 8 - bitOffset;
            // Aligned case: whole bytes are copied, including a partial last one, and the mask
            // then clears the bits past count.
            if (bitOffset == 0)
            {
                while (byteCount-- > 0) { target[targetIndex++] = buffer[sourceIndex++]; }
                bitPosition += count;
                if (lastMask > 0) { target[bitsRead >> 3] &= lastMask; }
                return bitsRead;
            }
            // Example: cursor 3 and count 10 give carry = buffer[0]>>3 (5 bits); the loop sets
            // target[0] = carry | buffer[1]<<5; 2 bits remain, which fit in the new carry; then
            // target[1] is masked with 3.
            Byte carry = (Byte)(buffer[sourceIndex] >> bitOffset);
            bitPosition += count;
            for (; count > 8; count -= 8)
            {
                Byte next = buffer[++sourceIndex];
                target[targetIndex++] = (Byte)(carry | (next << complementShift));
                carry = (Byte)(next >> bitOffset);
            }
            if (count > 0)
            {
                if (count <= complementShift)
                {
                    target[targetIndex] = carry;
                    if (lastMask > 0) { target[bitsRead >> 3] &= lastMask; }
                    return bitsRead;
                }
                // More bits remain than carry holds, so the low bits of the following source byte
                // fill the top of this target byte.
                target[targetIndex] = (Byte)(carry | (buffer[sourceIndex + 1] << complementShift));
            }
            if (lastMask > 0) { target[bitsRead >> 3] &= lastMask; }
            return bitsRead;
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public Int32 ReadUInt16(out UInt16 value) { return ReadUInt16Bits(out value, 16); }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public Int32 ReadUInt16Bits(out UInt16 value, Int32 count)
        {
            Byte[] bytes = new Byte[2];
            Int32 bitsRead = ReadBits(bytes, count);
            value = (UInt16)((bytes[0] << 8) | bytes[1]);
            return bitsRead;
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public Int32 WriteBits(Byte[] source, Int32 count)
        {
            Int32 capacity = ((bitLength + 7) >> 3) << 3;
            if (count + bitPosition > capacity) { count = capacity - bitPosition; }
            if (count <= 0) { return 0; }
            Int32 bitsWritten = count;
            Int32 bitOffset = bitPosition & 7;
            Int32 freeBits = 8 - bitOffset;
            Int32 sourceIndex = 0;
            Int32 targetIndex = bitPosition >> 3;
            Byte current, carry, endMask;
            if (freeBits >= count)
            {
                // Example: offset 2 and count 3 give mask (0b111)<<2 = 0x1C, so just bits 2 to 4
                // of this byte are replaced.
                Byte mask = (Byte)((((1 << count) - 1) << bitOffset));
                buffer[targetIndex] = (Byte)(buffer[targetIndex] & ~mask | source[sourceIndex] << bitOffset & mask);
                bitPosition += count;
                return bitsWritten;
            }
            if (bitOffset == 0)
            {
                bitPosition += count;
                for (; count >= 8; count -= 8) { buffer[targetIndex++] = source[sourceIndex++]; }
                if (count > 0)
                {
                    // The tail mask keeps the bits of the last byte that lie above count
                    // unchanged.
                    Byte tailMask = (Byte)((1 << count) - 1);
                    buffer[targetIndex] = (Byte)(source[sourceIndex] & tailMask | buffer[targetIndex] & ~tailMask);
                }
                return bitsWritten;
            }
            // Holds on to the bits already below the cursor in the first byte, so they survive the
            // first full write.
            carry = (Byte)(buffer[targetIndex] & (0xff >> freeBits));
            // Covers bit 0 up to the last bit written in the final byte. For cursor 3 and count 10
            // the last bit is 12, 12&7 = 4, giving 0xff>>3 = 0x1F.
            endMask = (Byte)(0xff >> (7 - ((bitPosition + count - 1) & 7)));
            bitPosition += count;
            for (; count >= 8; count -= 8)
            {
                current = source[sourceIndex++];
                buffer[targetIndex++] = (Byte)(carry | current << bitOffset);
                carry = (Byte)(current >> freeBits);
            }
            if (count == 0)
            {
                // The length check stops a write past the array end when the write ends exactly at
                // its last byte.
                if (targetIndex < buffer.Length) { buffer[targetIndex] = (Byte)(buffer[targetIndex] & ~endMask | carry & endMask); }
                return bitsWritten;
            }
            if (count <= freeBits)
            {
                if (targetIndex < buffer.Length) { buffer[targetIndex] = (Byte)(buffer[targetIndex] & ~endMask | (carry | (source[sourceIndex] << bitOffset)) & endMask); }
                return bitsWritten;
            }
            // The remaining bits spill over the free bits of this byte, so they are split across
            // two bytes.
            current = source[sourceIndex];
            buffer[targetIndex++] = (Byte)(carry | current << bitOffset);
            buffer[targetIndex] = (Byte)(buffer[targetIndex] & ~endMask | (current >> freeBits) & endMask);
            return bitsWritten;
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public Int32 WriteUInt32(UInt32 value)
        {
            // Big-endian byte order, so the high byte takes the first 8 bit positions from the
            // cursor.
            Byte[] bytes = new Byte[4] { (Byte)(value >> 24), (Byte)((value >> 16) & 0xff), (Byte)((value >> 8) & 0xff), (Byte)(value & 0xff) };
            return WriteBits(bytes, 32);
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public Int32 WriteUInt16(UInt16 value)
        {
            Byte[] bytes = new Byte[2] { (Byte)(value >> 8), (Byte)(value & 0xff) };
            return WriteBits(bytes, 16);
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public Int32 WriteByteBits(Byte value, Int32 count) { return WriteBits(new Byte[1] { value }, count); }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public Int32 Seek(Int32 position) { return SetPosition(position, false); }
        /// <summary>
        /// Returns the old cursor so a caller can restore it; the new value is not range-checked
        /// here.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public Int32 SetPosition(Int32 offset, Boolean relative)
        {
            Int32 previous = bitPosition;
            bitPosition = relative ? bitPosition + offset : offset;
            return previous;
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public int Length() { return bitLength; }
        /// <summary>
        /// Writes zero bits up to the next byte boundary, for example cursor 13 writes 3 bits and
        /// ends at 16; an aligned cursor is left alone.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public void Flush()
        {
            Byte[] padding = new Byte[1];
            if ((bitPosition & 7) > 0) { WriteBits(padding, 8 - (bitPosition & 7)); }
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public byte[] Data() { return buffer; }
        /// <summary>
        /// Zeroes only the bytes that cover bitLength, so an attached longer array keeps its tail;
        /// the cursor is not moved.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public void Clear()
        {
            for (Int32 i = 0; i < ((bitLength + 7) >> 3); i++) { buffer[i] = 0; }
        }
        /// <summary>
        /// Fills the whole array, including any bytes past bitLength.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public void Randomize() { new Random().NextBytes(buffer); }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public int BitCount() { return bitLength; }
    }
}
