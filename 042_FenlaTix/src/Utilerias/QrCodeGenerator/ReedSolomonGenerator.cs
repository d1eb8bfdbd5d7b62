using System;
using System.Diagnostics;

namespace FenlaTix.Utilerias.QrCodeGenerator
{

    /// <summary>
    /// Builds the divisor polynomial once per degree; GetRemainder then reuses it for every data
    /// block.
    /// </summary>
    internal class ReedSolomonGenerator
    {

        /*
         * Computes the Reed-Solomon error correction codewords for a sequence of data codewords.
         * At the moment, this library only supports block lengths (including error correction) of
         * up to 255 bytes (inclusive) due to the use of the byte type.
         */
        private readonly byte[] _coefficients;



        // Creates a Reed-Solomon ECC generator that uses the given degree of divisor polynomial.
        // Degree should be at least 1 and preferably at most 255 (the codeword size limit).
        internal ReedSolomonGenerator(int degree)
        {
            // Checked before allocating: degree 0 would put the x^0 write at index -1, and degrees
            // above 255 exceed the byte-sized codeword limit.
            if (degree < 1 || degree > 255)
            {
                throw new ArgumentOutOfRangeException(nameof(degree), "Degree out of range");
            }

            // Index 0 holds the x^(degree-1) coefficient and the last index holds x^0; the leading
            // 1·x^degree is implicit.
            _coefficients = new byte[degree];
            // Start with the monomial x^0

            // Compute the product polynomial (x - r^0) * (x - r^1) * (x - r^2) * ... * (x - r^{degree-1}),
            // and drop the highest monomial term which is always 1x^degree.
            // Note that r = 0x02, which is a generator element of the field GF(2^8/0x11D).
            _coefficients[degree - 1] = 1;
            // Takes the values r^0, r^1, r^2, ... in turn: 1, 2, 4, 8, and so on, reduced once
            // they pass 8 bits.
            var root = 1U;
            unchecked
            {
                for (var i = 0; i < degree; i++)
                {
                    // Multiply the current product by (x - r^i)

                    // coefficient = multiply(coefficient, root)
                    for (var j = 0; j < _coefficients.Length; j++)
                    {
                        // Multiplies the current term by root, the r^i part of (x - r^i).
                        _coefficients[j] = Multiply(_coefficients[j], root);
                        if (j + 1 < _coefficients.Length)
                        {
                            // Adds the next lower term, the x part of (x - r^i); in GF(2^8),
                            // subtraction and addition are both XOR.
                            _coefficients[j] = (byte)(_coefficients[j] ^ _coefficients[j + 1]);
                        }
                    }

                    root = Multiply(root, 0x02);
                }
            }
        }

        // Computes and returns the Reed-Solomon error correction codewords for the given sequence of data codewords.
        // The returned object is always a new byte array. This method does not alter this object's state (because it is immutable).
        internal byte[] GetRemainder(byte[] data)
        {

            // Compute the remainder by performing polynomial division
            Objects.RequireNonNull(data);
            // The remainder always has degree bytes; empty data yields an all-zero array of that
            // length.
            var result = new byte[_coefficients.Length];

            foreach (var b in data)
            {
                // The next data byte combined with the outgoing leading remainder term gives the
                // multiple of the divisor to subtract.
                var factor = (uint)(b ^ result[0]);
                // Shifts the remainder one place toward index 0, which multiplies it by x; the
                // lowest slot is then zeroed.
                Array.Copy(result, 1, result, 0, result.Length - 1);
                result[result.Length - 1] = 0;
                unchecked
                {
                    for (var i = 0; i < result.Length; i++)
                    {
                        result[i] = (byte)(result[i] ^ Multiply(_coefficients[i], factor));
                    }
                }
            }
            return result;
        }

        // Returns the product of the two given field elements modulo GF(2^8/0x11D). The arguments and result
        // are unsigned 8-bit integers. This could be implemented as a lookup table of 256*256 entries of uint8.
        private static byte Multiply(uint x, uint y)
        {

            // Russian peasant multiplication
            Debug.Assert(x >> 8 == 0 && y >> 8 == 0);
            uint z = 0;
            unchecked
            {
                for (var i = 7; i >= 0; i--)
                {
                    // Doubles z and XORs in 0x11D when bit 7 was set, which keeps z within 8 bits,
                    // e.g. Multiply(0x80, 2) = 0x100 ^ 0x11D = 0x1D.
                    z = (z << 1) ^ ((z >> 7) * 0x11D);
                    // Bits of y are taken from most to least significant, adding x for each set
                    // bit.
                    z ^= ((y >> i) & 1) * x;
                }
            }
            Debug.Assert(z >> 8 == 0);
            return (byte)z;
        }

    }
}
