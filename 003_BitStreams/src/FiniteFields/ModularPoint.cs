/*
 * Builds a Fraction value and a BigNumber Scale from a GroupParameters object and stores both back
 * into it. Later instances built on the same parameters then reuse them instead of recomputing.
 * Compress and Expand turn a Fraction into one BigNumber and back; the low bit carries a parity
 * bit that SolveY uses to choose the Fraction's second part. Add, Subtract and ScalarMultiply
 * combine Fractions. A Fraction whose two first words sum to zero is the neutral input that Add
 * passes straight through.
 */
using System;
using Ol6ntOcLLE19umust3;
using g6wC7M2niQlMtPZJiQ;
using rlP8qQLLob4aeIErYf;
using Arithmetic;
using EcxAhu9vu8QxKHLUZn;
using System.Runtime.CompilerServices;

namespace FiniteFields
{
    /// <summary>
    /// Clone is a deep copy through the protected constructor: Value (when set), Scale and
    /// coefficient are each cloned, not shared.
    /// </summary>
    internal class ModularPoint : BigNumberBase, ICloneable
    {
        public Fraction Value;
        public BigNumber Scale;
        /// <summary>
        /// Words 0 and 1 are set from a constant 1 and parameters.w9IiQj1kWM; SolveY adds it to the
        /// cubed first part.
        /// </summary>
        private UIntPolynomial coefficient;
        [MethodImpl(MethodImplOptions.NoInlining)]
        protected ModularPoint(ModularPoint other) : base((BigNumberBase)other)
        {
            InitHelpers.Bootstrap.Touch();
            coefficient = new UIntPolynomial();
            if(other.Value != null)        Value = (Fraction)other.Value.Clone();
            Scale = (BigNumber)other.Scale.Clone();
            coefficient = (UIntPolynomial)other.coefficient.Clone();
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public ModularPoint(GroupParameters parameters) : base(parameters)
        {
            InitHelpers.Bootstrap.Touch();
            coefficient = new UIntPolynomial();
            coefficient.rP4iZk2Rue = this;
            coefficient.US7iJISQUB[0] = 1u;
            coefficient.US7iJISQUB[1] = parameters.w9IiQj1kWM;
            // primeSize is 1 shifted by half of Rhmi7ugL4N, rounded up; invSize and cofactor
            // follow from it by plain arithmetic.
            UInt32 primeSize = 1U << (Int32)((parameters.Rhmi7ugL4N + 1U) / 2U);
            UInt32 invSize = OGoOroD7J8 - 2U * primeSize + 2U * parameters.vXLi4cR2KQ;
            BigNumber cofactor = (BigNumber)(invSize * parameters.bxPimvXwiX);
            Scale = parameters.yMkigh1gsK;
            // Zero means not computed yet. Scale is then derived from a Lucas value, divided by
            // cofactor and written back to parameters, so the next constructor with the same
            // parameters skips this.
            if (Scale == (BigNumber)0U)
            {
                BigNumber baseValue = BigNumber.atKsg4DUJy(GQBOWWHEuH);
                Scale = BigNumber.atKsg4DUJy(iawiy8NfCQ) + (BigNumber)1U - ComputeLucasSequence(baseValue - (BigNumber)(invSize - 1U), baseValue, OZFiA0keXH);
                Scale /= cofactor;
                parameters.yMkigh1gsK = Scale;
            }
            // With no stored encoding, random values times cofactor are drawn until one is not
            // neutral; its Compress form is then cached in parameters.
            if (parameters.pspiewL0F2 == (BigNumber)0U)
            {
                FhgiXKgZ5v = 0;
                do
                {
                    Value = cofactor * Generate();
                } while (Value.cccibrBpdP.US7iJISQUB[0] + Value.SauiITpog7.US7iJISQUB[0] == 0U);
                parameters.pspiewL0F2 = Compress(Value);
                return;
            }
            Value = Expand(parameters.pspiewL0F2);
        }
        // generate random element
        [MethodImpl(MethodImplOptions.NoInlining)]
        public Fraction Generate()
        {
            // Draws first parts through XDGOF51yXx until TrySolveY finds a second part for one;
            // each failure costs one more draw.
            Fraction point = new Fraction(this);
            do
            {
                XDGOF51yXx(point.cccibrBpdP.US7iJISQUB);
            } while (TrySolveY(point) == 0);
            return point;
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static BigNumber Compress(Fraction point)
        {
            // The low bit is the Parity of second part over first, and the rest is Reduce of the
            // first part. A zero first part encodes as 1 if the second part is nonzero, else 0.
            BigNumber encoded = (BigNumber)0U;
            if (point.cccibrBpdP.US7iJISQUB[0] != 0)
            {
                encoded = Reduce(point);
                encoded = encoded * (BigNumber)2U + (BigNumber)Parity(point.SauiITpog7 / point.cccibrBpdP);
            }
            else if (point.SauiITpog7.US7iJISQUB[0] != 0) { encoded = (BigNumber)1U; }
            else { encoded = (BigNumber)0U; }
            return encoded;
        }
        // convert x into an element
        [MethodImpl(MethodImplOptions.NoInlining)]
        public Fraction Expand(BigNumber encoded)
        {
            // Reverses Compress: the low bit goes to SolveY, which picks the root with that
            // parity. When both the rest and the parity are zero, the second part is set to the
            // first.
            uint parity = (uint)(encoded & (BigNumber)1U);
            encoded >>= 1;
            Fraction point = new Fraction(this);
            myBiVc2Mik(encoded, point.cccibrBpdP.US7iJISQUB);
            if (point.cccibrBpdP.US7iJISQUB[0] != 0 || parity != 0) SolveY(point, parity);
            else point.SauiITpog7 = point.cccibrBpdP;
            return point;
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static BigNumber Reduce(Fraction point)
        {
            return point.gE1iN9TjhN.JuMiSq4Y4i(point.cccibrBpdP.US7iJISQUB);
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public Fraction Add(Fraction left, Fraction right)
        {
            // When one operand is neutral the other object itself is returned, not a copy, so
            // later changes to the result also change that input.
            Fraction result = new Fraction(left.gE1iN9TjhN);
            if (left.cccibrBpdP.US7iJISQUB[0] + left.SauiITpog7.US7iJISQUB[0] == 0U) { result = right; }
            else if (right.cccibrBpdP.US7iJISQUB[0] + right.SauiITpog7.US7iJISQUB[0] == 0U) { result = left; }
            else
            {
                UInt32[] lambda = new UInt32[386], temp1 = new UInt32[386], temp2 = new UInt32[386], temp3 = new UInt32[386];
                temp1 = EdkOPLdrSR(left.cccibrBpdP.US7iJISQUB, right.cccibrBpdP.US7iJISQUB);
                // A zero word 0 here sends equal first parts down two paths: equal second parts
                // (rfdOEpbL2q true) take the branch built only from left, and any other pair gives
                // a zeroed, neutral result.
                if (temp1[0] == 0U)
                {
                    if (BigNumberBase.rfdOEpbL2q(left.SauiITpog7.US7iJISQUB, right.SauiITpog7.US7iJISQUB))
                    {
                        temp1 = br0OzZ6x5j(left.cccibrBpdP.US7iJISQUB);
                        temp2 = EuXOCMIp8S(temp1, left.SauiITpog7.US7iJISQUB);
                        n4POhXrNVi(temp2);
                        lambda = EdkOPLdrSR(temp2, left.cccibrBpdP.US7iJISQUB);
                        temp1 = B7TO8iSqah(lambda);
                        n4POhXrNVi(temp1);
                        result.cccibrBpdP.US7iJISQUB = EdkOPLdrSR(temp1, lambda);
                        temp1 = B7TO8iSqah(left.cccibrBpdP.US7iJISQUB);
                        temp2 = EuXOCMIp8S(lambda, result.cccibrBpdP.US7iJISQUB);
                        temp3 = EdkOPLdrSR(temp1, temp2);
                        n4POhXrNVi(temp3);
                        result.SauiITpog7.US7iJISQUB = EdkOPLdrSR(temp3, result.cccibrBpdP.US7iJISQUB);
                    }
                    else
                    {
                        result.cccibrBpdP.US7iJISQUB[0] = 0;
                        result.SauiITpog7.US7iJISQUB[0] = 0;
                    }
                }
                else
                {
                    // General case: lambda is built from the second parts and the result of
                    // EdkOPLdrSR on the first parts; the new first part folds in lambda, lambda's
                    // B7TO8iSqah and both first parts.
                    temp2 = br0OzZ6x5j(temp1);
                    temp1 = EdkOPLdrSR(left.SauiITpog7.US7iJISQUB, right.SauiITpog7.US7iJISQUB);
                    lambda = EuXOCMIp8S(temp1, temp2);
                    n4POhXrNVi(lambda);
                    temp1 = B7TO8iSqah(lambda);
                    n4POhXrNVi(temp1);
                    temp2 = EdkOPLdrSR(temp1, lambda);
                    temp1 = EdkOPLdrSR(temp2, left.cccibrBpdP.US7iJISQUB);
                    result.cccibrBpdP.US7iJISQUB = EdkOPLdrSR(temp1, right.cccibrBpdP.US7iJISQUB);
                    temp1 = EdkOPLdrSR(left.cccibrBpdP.US7iJISQUB, result.cccibrBpdP.US7iJISQUB);
                    temp2 = EuXOCMIp8S(lambda, temp1);
                    n4POhXrNVi(temp2);
                    temp1 = EdkOPLdrSR(temp2, result.cccibrBpdP.US7iJISQUB);
                    result.SauiITpog7.US7iJISQUB = EdkOPLdrSR(temp1, left.SauiITpog7.US7iJISQUB);
                }
            }
            return result;
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public Fraction Subtract(Fraction left, Fraction right)
        {
            // Goes through Add, so Add's neutral-operand and equal-first-part cases also apply to
            // subtraction.
            Fraction negated = new Fraction(this);
            BigNumberBase.ol4Oukmwax(right.cccibrBpdP.US7iJISQUB, negated.cccibrBpdP.US7iJISQUB); 
            negated.SauiITpog7.US7iJISQUB = EdkOPLdrSR(right.cccibrBpdP.US7iJISQUB, right.SauiITpog7.US7iJISQUB);
            return Add(left, negated);
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static Fraction ScalarMultiply(Fraction point, BigNumber scalar)
        {
            Fraction result = new Fraction(point.gE1iN9TjhN);
            // Walks the bits of scalar and 3·scalar together while addend doubles each step: a bit
            // set only in 3·scalar adds addend and a bit set only in scalar subtracts it. A zero
            // 3·scalar returns the neutral result.
            BigNumber tripled = scalar * (BigNumber)3U;
            result.cccibrBpdP.US7iJISQUB[0] = 0U; 
            result.SauiITpog7.US7iJISQUB[0] = 0U;
            if (tripled.tX3ff0vF5Q() == 0U) return result;
            Fraction addend = (Fraction)point.Clone();
            uint topBit = tripled.tX3ff0vF5Q() - 1U;
            for (uint bit = 1U; ; bit++)
            {
                int tripledBit = tripled.zNns5lKKgY(bit);
                int scalarBit = scalar.zNns5lKKgY(bit);
                if (tripledBit == 1 && scalarBit == 0) result += addend;
                if (tripledBit == 0 && scalarBit == 1) result -= addend;
                if (bit == topBit) break;
                addend += addend;
            }
            return result;
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        private Int32 TrySolveY(Fraction point)
        {
            return SolveY(point, 0U);
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        private Int32 SolveY(Fraction point, uint parity)
        {
            // A zero first part takes its second part from mkIiOtAsO0 applied to coefficient.
            if (point.cccibrBpdP.US7iJISQUB[0] == 0) { mkIiOtAsO0(coefficient.US7iJISQUB, point.SauiITpog7.US7iJISQUB); }
            else
            {
                // rhs is first part squared times first part, plus coefficient. If rhs is zero the
                // second part stays zero and 1 is still returned.
                UIntPolynomial rhs = Square(point.cccibrBpdP) * point.cccibrBpdP + coefficient;
                point.SauiITpog7.US7iJISQUB[0] = 0U;
                if (rhs.US7iJISQUB[0] != 0U)
                {
                    UIntPolynomial root = new UIntPolynomial(this);
                    UIntPolynomial quotient = rhs / Square(point.cccibrBpdP);
                    // A nonzero iZ1ixKwLr7 on the quotient means no second part exists for this
                    // first part; returning 0 makes Generate try again.
                    if (iZ1ixKwLr7(quotient.US7iJISQUB) != 0) return 0;
                    root.US7iJISQUB = VnmiflX0JF(quotient.US7iJISQUB);
                    // Flipping the low bit of word 1 makes the root's Parity match the requested
                    // one, so Compress and Expand agree on it.
                    if (Parity(root) != parity) root.US7iJISQUB[1] ^= 1U;
                    point.SauiITpog7 = point.cccibrBpdP * root;
                }
            }
            return 1;
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static Int32 HasSmallOrder(UInt32 order, BigNumber value, BigNumber modulus)
        {
            // Returns 0 as soon as some power value^i with i below order is 1 mod modulus, else 1.
            // For example order 4, value 3 and modulus 8 give 3, then 9 mod 8 = 1, so 0; an order
            // of 1 or less always returns 1.
            BigNumber power = (BigNumber)1U;
            for (UInt32 i = 1U; i < order; i++)
            {
                power = power * value % modulus;
                if (power == (BigNumber)1U) return 0;
            }
            return 1;
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static BigNumber ComputeLucasSequence(BigNumber p, BigNumber q, UInt32 index)
        {
            // V0 = 2, V1 = p and Vn = p·Vn-1 − q·Vn-2. For example p 3, q 2 and index 3 give 2, 3,
            // 5, 9. Index 0 or 1 returns p.
            BigNumber previous = (BigNumber)2U;
            BigNumber current = (BigNumber)p.Clone();
            for (; index > 1; index--)
            {
                BigNumber next = (p * current) - (q * previous);
                previous = current;
                current = next;
            }
            return current;
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static UInt32 Parity(UIntPolynomial value)
        {
            // A zero word 0 counts as parity 0, whatever word 1 holds.
            if (value.US7iJISQUB[0] == 0U) return 0U;
            return (UInt32)(value.US7iJISQUB[1] & 1U);
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static UIntPolynomial Square(UIntPolynomial value)
        {
            UIntPolynomial result = new UIntPolynomial(value.rP4iZk2Rue);
            // Uses the same B7TO8iSqah then in-place n4POhXrNVi pairing that Add uses, through the
            // owner held in rP4iZk2Rue.
            result.US7iJISQUB = value.rP4iZk2Rue.B7TO8iSqah(value.US7iJISQUB);
            value.rP4iZk2Rue.n4POhXrNVi(result.US7iJISQUB);
            return result;
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public object Clone() { return new ModularPoint(this); }
    }
}
