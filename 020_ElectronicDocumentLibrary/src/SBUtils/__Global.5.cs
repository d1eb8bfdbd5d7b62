/*
 * Validates and applies a license key and guards a shared random generator, with small byte,
 * Base64 and hex helpers. SetLicenseKey runs the key through ProcessKey, which strips whitespace,
 * reads the key as hex or Base64, applies the RSA public operation and parses the fields out of
 * the result. SetLicenseKey then stores the license set, names, trial flag and derived constants,
 * and the getters and CheckLicenseKey read that shared static state. ShowNagScreen uses the trial
 * flag and a per-user registry counter to decide when to show a message. The SBRnd methods share
 * FGlobalRandom and FRndCriticalSection, so SBRndCreate or SBRndInit must run before any seeding
 * or generating.
 */
using Microsoft.Win32;
using System;
using System.Runtime.InteropServices;
using System.Threading;

namespace SBUtils
{
    /// <summary>
    /// Utility functions, constants and classes
    /// </summary>
    public partial class __Global
    {
        /// <summary>
        /// Sets license key for SBB
        /// </summary>
        public static void SetLicenseKey(byte[] Key)
        {
            // The flag is set before the revocation check, so even a revoked key counts as set for
            // CheckLicenseKey.
            SetLicenseKeyCalled = true;
            // Revocation is checked on the raw key before any parsing; a revoked key returns here
            // and leaves License, the names and the constants as they were.
            if (SBRevokedKeys.__Global.IsKeyRevoked(StringOfBytes(Key)))
            {
                return;
            }

            // Works on a copy of the key; a null Key gives a zero-length copy.
            byte[] K = new byte[((Key == null) ? 0 : ((Array)Key).Length)];
            Move(Key, 0, K, 0, (K != null) ? ((Array)K).Length : 0);
            byte[] CompanyName = null, IV = null;
            DateTime Expires = default(DateTime);
            byte[] D = null;
            // ProcessKey throws EZalreNoError for a malformed key, and that exception
            // reaches the caller. It returns false only when the evaluation flag byte is neither 0
            // nor 1.
            bool Result = ProcessKey(K, ref CompanyName, ref IV, ref D, ref Expires);
            // When ProcessKey returns false, no license state changes.
            if (Result)
            {
                TSBLicenseTypes license = ExtractLicenseTypes(D);
                // License is stored before the empty-set test, so a valid key with no license bits
                // still replaces the previous License.
                License = license;
                // An all-zero license set means no features, and the names, trial flag and
                // constants are then left untouched.
                if (!(license == new TSBLicenseTypes(new ulong[1])))
                {
                    // A zero OLE date means no expiry: ProcessKey builds new DateTime(0) for
                    // non-evaluation keys, and ToOADate returns 0 for it.
                    if (Expires.ToOADate() != 0.0 && Expires.ToOADate() < DateTime.Now.ToOADate())
                    {
                        // An expired key sets only this flag, and CheckLicenseKey throws on it
                        // afterwards.
                        LicenseKeyExpired = true;
                    }
                    else
                    {
                        SBUtils.__Global.CompanyName = StringOfBytes(CompanyName);
                        // UserName starts equal to the company name; the trial branch below
                        // appends a space to it.
                        SBUtils.__Global.UserName = StringOfBytes(CompanyName);
                        if (TSBLicenseTypes.op_In(TSBLicenseType.ltTrial, license))
                        {
                            // trial version, do nasty things
                            Constant5 = 1;
                            // The trailing space marks a trial user name.
                            UserName = StringOfBytes(CompanyName) + " ";
                        }
                        else
                        {
                            Constant5 = 0;
                            try
                            {
                                // For a non-trial key, an existing counter key is opened for
                                // writing and its Trial value set to uint.MaxValue; the key is not
                                // created if absent, and any registry exception is swallowed so
                                // licensing still completes.
                                RegistryKey Registry = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\\EldoS\\ZalreNo", true);
                                if (Registry != null)
                                {
                                    uint Trial = uint.MaxValue;
                                    Registry.SetValue("Trial", Trial);
                                    Registry.Close();
                                }
                            }
                            catch
                            {
                            }
                        }

                        // ProcessKey always takes exactly 70 IV bytes, which covers the highest
                        // index read below (69).
                        byte[] C = new byte[((IV == null) ? 0 : ((Array)IV).Length)];
                        Move(IV, 0, C, 0, (C != null) ? ((Array)C).Length : 0);
                        // compute check keys
                        Constant1 = (uint)(C[0] << 24 | C[1] << 16 | C[2] << 8 | C[3]);
                        // Both are big-endian reads of four IV bytes; for example C[0..3] = 01 02
                        // 03 04 gives Constant1 = 0x01020304, and C[4..7] feed Constant2 the same
                        // way.
                        Constant2 = (uint)(C[4] << 24 | C[5] << 16 | C[6] << 8 | C[7]);
                        // Only the SSL client and server license types fill Constant3 and
                        // Constant4; other licenses leave them as they were.
                        if (TSBLicenseTypes.op_In(TSBLicenseType.ltSSLC, license) || TSBLicenseTypes.op_In(TSBLicenseType.ltSSLS, license))
                        {
                            // for SSL, use client secret from key
                            for (int I = 0; I <= 36; I++)
                            {
                                // Copies 37 bytes from IV offsets 8 to 44, so Constant3 must hold
                                // at least 37 bytes.
                                Constant3[I] = C[8 + I];
                            }
                            for (int I = 0; I <= 24; I++)
                            {
                                // Copies 25 bytes from IV offsets 45 to 69, ending at the last IV
                                // byte; Constant4 must hold at least 25.
                                Constant4[I] = C[45 + I];
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Sets license key for SBB
        /// </summary>
        public static void SetLicenseKey(string Key)
        {
            // Converts the text with BytesOfString and delegates, so every check lives in the byte
            // overload.
            SetLicenseKey(SBUtils.__Global.BytesOfString(Key));
        }

        /// <summary>
        /// Gets Company name
        /// </summary>
        public static string GetCompanyName()
        {
            // Holds the company name from the last key that passed ProcessKey with a non-empty,
            // unexpired license; otherwise it keeps its previous value.
            return CompanyName;
        }

        /// <summary>
        /// Gets user name
        /// </summary>
        public static string GetUserName()
        {
            return UserName;
        }

        /// <summary>
        /// Gets license
        /// </summary>
        public static TSBLicenseTypes GetLicense()
        {
            return License;
        }

        /// <summary>
        /// Gets the trial flag (1 for a trial license, 0 otherwise)
        /// </summary>
        public static int GetVersion()
        {
            // Returns 1 only after a trial key has been applied, and 0 after any other accepted,
            // unexpired key.
            return Constant5;
        }

        /// <summary>
        /// Gets C1 value
        /// </summary>
        public static uint GetC1()
        {
            return Constant1;
        }

        /// <summary>
        /// Gets C2 value
        /// </summary>
        public static uint GetC2()
        {
            return Constant2;
        }

        /// <summary>
        /// Gets C3 value
        /// </summary>
        public static byte[] GetC3()
        {
            return SBUtils.__Global.CloneBuffer(Constant3);
        }

        /// <summary>
        /// Gets C4 value
        /// </summary>
        public static byte[] GetC4()
        {
            return SBUtils.__Global.CloneBuffer(Constant4);
        }

        /// <summary>
        /// Shows 'Trial' message for the first five runs and once in 57 times afterwards.
        /// </summary>
        public static void ShowNagScreen()
        {
            // Only trial mode in an interactive session reaches the registry, so services and
            // non-interactive processes never see the message.
            if (Constant5 == 1 && Environment.UserInteractive)
            {
                RegistryKey Registry;
                try
                {
                    // Opens the counter key for writing and creates it when missing; any exception
                    // sets Registry to null and the method returns silently.
                    Registry = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\\EldoS\\ZalreNo", true);
                    if (Registry == null)
                    {
                        Registry = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\\EldoS\\ZalreNo");
                    }
                }
                catch
                {
                    Registry = null;
                }
                if (Registry == null)
                {
                    return;
                }
                object Value = Registry.GetValue("Trial");
                uint Trial;
                // A missing Trial value counts as zero runs.
                if (Value == null)
                {
                    Trial = 0;
                }
                else
                {
                    try
                    {
                        Trial = Convert.ToUInt32(Value);
                    }
                    catch
                    {
                        // A value that cannot be converted becomes 16, which is neither below 5
                        // nor a multiple of 57, so no message shows this run.
                        Trial = 16;
                    }
                }

                // Counter values 0 to 4 show the message (first five runs), and afterwards 57,
                // 114, 171 and so on.
                if (Trial < 5 || Trial % 57 == 0)
                {
                    AttemptShowMessageBox(STrialInformation);
                }
                // The counter rises and is saved on every call, shown or not; in the default
                // unchecked context uint.MaxValue plus 1 wraps to 0.
                Trial = (uint)(Trial + 1);
                Registry.SetValue("Trial", Trial);
                Registry.Close();
            }
        }

        /// <summary>
        /// Checks if the license key is set correctly
        /// </summary>
        public static void CheckLicenseKey()
        {
            // A missing key is reported before expiry; a key rejected by revocation or by
            // ProcessKey still passes this check.
            if (!SetLicenseKeyCalled)
            {
                throw new EZalreNoError(SLicenseKeyNotSet);
            }
            if (LicenseKeyExpired)
            {
                throw new EZalreNoError(SLicenseKeyExpired);
            }
        }

        /// <summary>
        /// Initializes global random number generator
        /// </summary>
        public static void SBRndInit()
        {
            // Creation must come first because both seeding calls lock FRndCriticalSection and use
            // FGlobalRandom, which are set here.
            SBRndCreate();
            SBRndSeed("initialization");
            SBRndSeedTime();
        }

        /// <summary>
        /// Creates the global random number generator
        /// </summary>
        public static void SBRndCreate()
        {
            // Any existing generator is replaced, and its accumulated seed state is lost along
            // with it.
            if (FGlobalRandom != null)
            {
                FGlobalRandom = null;
            }
            FGlobalRandom = new SBRandom.TElRandom();
            // A fresh lock is created together with each generator.
            FRndCriticalSection = new ReaderWriterLock();
        }

        /// <summary>
        /// Destroys the global random number generator
        /// </summary>
        public static void SBRndDestroy()
        {
            // The other SBRnd methods use both fields without null checks, so SBRndCreate must run
            // again before further use.
            FRndCriticalSection = null;
            FGlobalRandom = null;
        }

        /// <summary>
        /// Seeds the global random number generator with SHA-1 digests of the tick count, the current time and the salt.
        /// </summary>
        public static void SBRndSeed([System.Runtime.InteropServices.DefaultParameterValue("")] string Salt)
        {
            byte[] more = new byte[2];
            byte[] digest = new byte[xUNKNOWNSTRING1];
            FRndCriticalSection.AcquireWriterLock(MaxInt);
            SBUtils.__Global.FillChar(digest, xUNKNOWNSTRING1, 77, 0);
            // Sixteen chained rounds: each hashes the previous 20-byte digest, then repeatedly
            // hashes tick count, OLE time, two mixed tick bytes and the salt, and seeds the
            // generator with the result.
            for (int i = 0; i <= 15; i++)
            {
                uint tc = (uint)Environment.TickCount;
                DateTime now = DateTime.Now;
                double n1 = now.ToOADate();
                // The mixed bytes fold the tick count, high byte with low and second with third;
                // for tc = 0x12345678, more[0] = 0x12 ^ 0x78 = 0x6A and more[1] = 0x34 ^ 0x56 =
                // 0x62.
                more[0] = (byte)(tc >> 24 ^ tc & 255);
                more[1] = (byte)(tc >> 16 & 255 ^ tc >> 8 & 255);
                var sha1Context = new SBSHA.TSHA1Context();
                SBSHA.__Global.InitializeSHA1(ref sha1Context);
                // Only the first 20 bytes of digest are hashed, so digest must be at least that
                // long.
                SBSHA.__Global.HashSHA1(ref sha1Context, digest, 20);
                byte[] KeySaltAsBytes = SBUtils.__Global.StrToUTF8(Salt);
                byte[] TCAsBytes = BitConverter.GetBytes(tc);
                byte[] NAsBytes = BitConverter.GetBytes(n1);
                // The bound is inclusive, so the four inputs are hashed BufferSize + 1 times per
                // round.
                for (int I = 0; I <= SBUtils.__Global.BufferSize; I++)
                {
                    SBSHA.__Global.HashSHA1(ref sha1Context, TCAsBytes, 4);
                    SBSHA.__Global.HashSHA1(ref sha1Context, NAsBytes, 8);
                    SBSHA.__Global.HashSHA1(ref sha1Context, more, 2);
                    // A null salt conversion hashes zero bytes instead of failing.
                    SBSHA.__Global.HashSHA1(ref sha1Context, KeySaltAsBytes, (uint)((KeySaltAsBytes == null) ? 0 : ((Array)KeySaltAsBytes).Length));
                }
                TMessageDigest160 tMessageDigest = SBSHA.__Global.FinalizeSHA1(ref sha1Context);
                // This round's digest becomes the input of the next round as well as the seed
                // passed below.
                digest = SBUtils.__Global.StructureToByteArray(tMessageDigest);
                FGlobalRandom.Seed(digest);
            }
            FRndCriticalSection.ReleaseWriterLock();
        }

        /// <summary>
        /// Seeds the global random number generator with an array of bytes
        /// </summary>
        public static void SBRndSeed(byte[] Buffer)
        {
            // The exclusive writer lock is used because seeding changes the shared generator
            // state.
            FRndCriticalSection.AcquireWriterLock(MaxInt);
            FGlobalRandom.Seed(Buffer);
            FRndCriticalSection.ReleaseWriterLock();
        }

        /// <summary>
        /// Seeds the global random number generator with a time based value
        /// </summary>
        public static void SBRndSeedTime()
        {
            // Builds a 48-byte pattern: the 4-byte tick count at offsets 0, 12, 24 and 36 and the
            // 8-byte OLE time at 4, 16, 28 and 40, so xSEQUENCE must be at least 48.
            byte[] Buf = new byte[xSEQUENCE];
            uint tc = (uint)Environment.TickCount;
            DateTime now = DateTime.Now;
            double n1 = now.ToOADate();
            byte[] TCAsBytes = BitConverter.GetBytes(tc);
            SBUtils.__Global.Move(TCAsBytes, 0, Buf, 0, 4);
            SBUtils.__Global.Move(TCAsBytes, 0, Buf, 12, 4);
            SBUtils.__Global.Move(TCAsBytes, 0, Buf, 24, 4);
            SBUtils.__Global.Move(TCAsBytes, 0, Buf, 36, 4);
            byte[] NAsBytes = BitConverter.GetBytes(n1);
            SBUtils.__Global.Move(NAsBytes, 0, Buf, 4, 8);
            SBUtils.__Global.Move(NAsBytes, 0, Buf, 16, 8);
            SBUtils.__Global.Move(NAsBytes, 0, Buf, 28, 8);
            SBUtils.__Global.Move(NAsBytes, 0, Buf, 40, 8);
            SBRndSeed(Buf);
        }

        /// <summary>
        /// Requests a random number of bytes from the global random number generator
        /// </summary>
        public static void SBRndGenerate(ref byte[] Buffer, int Size)
        {
            // Generating also changes generator state, so it takes the exclusive writer lock as
            // well.
            FRndCriticalSection.AcquireWriterLock(MaxInt);
            FGlobalRandom.Generate(ref Buffer, Size);
            FRndCriticalSection.ReleaseWriterLock();
        }

        /// <summary>
        /// Requests a random number of bytes from the global random number generator to an array of bytes
        /// </summary>
        public static void SBRndGenerate(byte[] Buffer, int Offset, int Count)
        {
            FRndCriticalSection.AcquireWriterLock(MaxInt);
            FGlobalRandom.Generate(Buffer, Offset, Count);
            FRndCriticalSection.ReleaseWriterLock();
        }

        /// <summary>
        /// Generates a 4-byte number from the global random number generator
        /// </summary>
        public static uint SBRndGenerate(uint UpperBound)
        {
            byte[] Number = new byte[4];
            SBRndGenerate(ref Number, 4);
            // BitConverter reads the four bytes in machine byte order.
            uint Result = BitConverter.ToUInt32(Number, 0);
            // An UpperBound of 0 returns the full 32-bit value; otherwise the value is reduced
            // modulo the bound, so 256 keeps only the low byte.
            if (UpperBound != 0)
            {
                Result = (uint)(Result % UpperBound);
            }
            return Result;
        }

        /// <summary>
        /// Generates a new TLInt random value
        /// </summary>
        public static void SBRndGenerateLInt(SBMath.TLInt A, int Bytes)
        {
            // Allocates Bytes / 4 + 1 digits; for Bytes = 10, Length is 3, digits 0 and 1 get four
            // random bytes each and digit 2 gets two in its low 16 bits.
            A.Length = Bytes / 4 + 1;
            int i;
            for (i = 1; i <= A.Length - 1; i++)
            {
                A.Digits[i - 1] = 0;
                // Each random byte is taken as a full 4-byte draw reduced modulo 256.
                uint j = SBRndGenerate(256);
                A.Digits[i - 1] = (uint)(A.Digits[i - 1] | j);
                j = SBRndGenerate(256);
                A.Digits[i - 1] = (uint)(A.Digits[i - 1] | j << 8);
                j = SBRndGenerate(256);
                A.Digits[i - 1] = (uint)(A.Digits[i - 1] | j << 16);
                j = SBRndGenerate(256);
                A.Digits[i - 1] = (uint)(A.Digits[i - 1] | j << 24);
            }
            A.Digits[A.Length - 1] = 0;
            for (i = 1; i <= Bytes % 4; i++)
            {
                A.Digits[A.Length - 1] = (uint)(A.Digits[A.Length - 1] | (SBRndGenerate(256) << (i - 1) * 8));
            }
            // When Bytes is a multiple of 4 the top digit stays zero and is dropped; for Bytes =
            // 8, Length goes from 3 to 2.
            if (Bytes % 4 == 0)
            {
                A.Length -= 1;
            }
        }

        /// <summary>
        /// Re-seeds the global random number generator with new entropy data bytes
        /// </summary>
        public static void SBRndRandomize(byte[] Seed)
        {
            FRndCriticalSection.AcquireWriterLock(MaxInt);
            FGlobalRandom.Randomize(Seed);
            FRndCriticalSection.ReleaseWriterLock();
        }

        /// <summary>
        /// Converts Byte Array Into Char Array
        /// </summary>
        internal static char[] ByteArrayToCharArray(byte[] B)
        {
            // Each byte becomes the char with the same code (0 to 255) with no text decoding; a
            // null array gives an empty result.
            char[] Ch = new char[((B == null) ? 0 : ((Array)B).Length)];
            int i, FStop;
            for (i = 0, FStop = ((Ch != null) ? ((Array)Ch).Length : 0) - 1; i <= FStop; i++)
            {
                Ch[i] = (char)B[i];
            }
            return Ch;
        }

        /// <summary>
        /// Converts Byte Array Into Char Array
        /// </summary>
        internal static char[] ByteArrayToCharArray(byte[] B, int StartIndex, int Count)
        {
            // Reads Count bytes from StartIndex, so B must hold at least StartIndex + Count bytes.
            char[] Ch = new char[Count];
            int i, FStop;
            for (i = 0, FStop = ((Ch != null) ? ((Array)Ch).Length : 0) - 1; i <= FStop; i++)
            {
                Ch[i] = (char)B[StartIndex + i];
            }
            return Ch;
        }

        /// <summary>
        /// Maps a standard Base64 alphabet character to its 6-bit index, such as 'A' to 0, 'a' to
        /// 26, '0' to 52, '+' to 62 and '/' to 63; anything else, including '=', gives 255.
        /// </summary>
        internal static byte Base64CharIndex(char C)
        {
            byte Result;
            if (C >= 'A' & C <= 'Z')
            {
                Result = (byte)(C - 'A');
            }
            else
            {
                if (C >= 'a' & C <= 'z')
                {
                    Result = (byte)((int)(C - 'a') + 26);
                }
                else
                {
                    if (C >= '0' & C <= '9')
                    {
                        Result = (byte)((int)(C - '0') + 52);
                    }
                    else
                    {
                        switch (C)
                        {
                            case '+':
                                Result = 62;
                                break;
                            case '/':
                                Result = 63;
                                break;
                            default:
                                Result = 255;
                                break;
                        }
                    }
                }
            }
            return Result;
        }

        #region Key Processing

        /// <summary>
        /// Turns a hex digit character code into its value 0 to 15, upper or lower case, so 66
        /// ('B') gives 11; any other byte throws EConvertError.
        /// </summary>
        private static byte fo(byte Ch)
        {
            byte Result;
            if (Ch >= 48 && Ch <= 57)
            {
                Result = (byte)(Ch - 48);
            }
            else
            {
                if (Ch >= 65 && Ch <= 70)
                {
                    Result = (byte)(Ch - 65 + 10);
                }
                else
                {
                    if (Ch >= 97 && Ch <= 102)
                    {
                        Result = (byte)(Ch - 97 + 10);
                    }
                    else
                    {
                        throw new EConvertError("String contains non-hexadecimal characters");
                    }
                }
            }
            return Result;
        }

        /// <summary>
        /// Splits at the first dot: for "ab.cd.e" it returns "ab" and leaves S as "cd.e"; with no
        /// dot it returns all of S and sets S to empty.
        /// </summary>
        private static string fp(ref string S)
        {
            int I = S.IndexOf('.');
            string Result;
            if (I >= 0)
            {
                Result = S.Substring(0, I);
                S = S.Substring(I + 1, ((S != null) ? S.Length : 0) - I - 1);
            }
            else
            {
                Result = S;
                S = string.Empty;
            }
            return Result;
        }

        /// <summary>
        /// Runs 512 rounds that rotate the nine bytes left while passing each through SBox, then
        /// derives C1 from positions 1, 4, 5, 8 and 9 and C2 from positions 2, 3, 6 and 7, again
        /// through SBox.
        /// </summary>
        internal static void Checksum(byte B1, byte B2, byte B3, byte B4, byte B5, byte B6, byte B7, byte B8, byte B9, ref byte C1, ref byte C2)
        {
            int i;
            for (i = 0; i <= 511; i++)
            {
                uint n = B1;
                B1 = SBox[B2];
                B2 = SBox[B3];
                B3 = SBox[B4];
                B4 = SBox[B5];
                B5 = SBox[B6];
                B6 = SBox[B7];
                B7 = SBox[B8];
                B8 = SBox[B9];
                B9 = SBox[n];
            }
            C1 = (byte)(SBox[B1] ^ SBox[B4] ^ SBox[B5] ^ SBox[B8] ^ SBox[B9]);
            C2 = (byte)(SBox[B2] ^ SBox[B3] ^ SBox[B6] ^ SBox[B7]);
        }

        /// <summary>
        /// Parses a key into company name, IV, build type and expiry; any malformed part calls fs,
        /// which throws, and the only false return is the evaluation-flag case.
        /// </summary>
        internal static bool ProcessKey(byte[] Key, ref byte[] CompanyName, ref byte[] IV, ref byte[] BuildType, ref DateTime Expires)
        {
            bool Evaluation = false;
            // Outputs are reset before anything can throw, so callers never see a previous key's
            // values.
            CompanyName = EmptyBuffer;
            IV = EmptyBuffer;
            bool Result = false;
            // Tabs, line feeds, carriage returns and spaces are removed first, so wrapped or
            // indented keys parse the same.
            byte[] K = fq(Key);

            SBMath.TLInt Modulus;
            SBMath.__Global.LCreate(out Modulus);
            SBMath.TLInt PubExp;
            SBMath.__Global.LCreate(out PubExp);
            SBMath.TLInt Source;
            SBMath.__Global.LCreate(out Source);
            SBMath.TLInt Dest;
            SBMath.__Global.LCreate(out Dest);
            SBMath.__Global.LInit(ref Modulus, RSAModulus);
            SBMath.__Global.LInit(ref PubExp, RSAPublicExponent);
            // Only digits and upper-case A to F count as hex, so lower-case hex goes down the
            // Base64 path.
            if (fr(K))
            {
                SBMath.__Global.LInit(ref Source, StringOfBytes(K));
            }
            else
            {
                byte[] _K = new byte[((K == null) ? 0 : ((Array)K).Length)];
                Move(K, 0, _K, 0, (_K != null) ? ((Array)_K).Length : 0);
                int Length = (_K != null) ? ((Array)_K).Length : 0;
                byte[] T = new byte[Length];

                // A zero return is treated as a successful decode, and T is trimmed to the decoded
                // length; on failure Source is zeroed and rejected just below.
                if (SBUtils.__Global.Base64Decode(_K, ref T, ref Length) == 0)
                {
                    SBUtils.__Global.SetLength(ref T, Length);

                    PointerToLInt(ref Source, T);
                }
                else
                {
                    SBMath.__Global.LZero(ref Source);
                }
            }
            // A zero value, whether from a failed decode or otherwise, is rejected.
            if (SBMath.__Global.LNull(Source))
            {
                fs();
            }
            // Raising Source to the public exponent modulo the modulus recovers the plaintext
            // whose fields are parsed below.
            SBMath.__Global.LMModPower(Source, PubExp, Modulus, ref Dest, null, null, false);
            byte[] Data = new byte[256];
            int I = 0;
            LIntToPointer(Dest, ref Data, ref I);
            SetLength(ref Data, I);
            byte[] Plain = new byte[I];
            Move(Data, 0, Plain, 0, I);
            // The plaintext must start with a zero byte and then a type byte of 6, followed by the
            // evaluation flag byte.
            if(Plain[0] != 0x0)
            {
                fs();
            }
            switch (Plain[1])
            {
                case 6:
                    switch (Plain[2])
                    {
                        case 0x0:
                            Evaluation = false;
                            break;
                        case 0x1:
                            Evaluation = true;
                            break;
                        default:
                            return Result;
                    }
                    // These two copies strip the header bytes checked above, leaving Plain at the
                    // company name.
                    Plain = SBCopy(Plain, 2, (Plain != null) ? ((Array)Plain).Length : 0);
                    break;
                default:
                    fs();
                    break;
            }
            Plain = Copy(Plain, 1, (Plain != null) ? ((Array)Plain).Length : 0);
            // The company name runs up to the first zero byte, and a missing terminator throws.
            int E = SBPos((byte)0x0, Plain);
            if(E < 0)
            {
                fs();
            }
            CompanyName = SBCopy(Plain, 0, E);
            Plain = SBCopy(Plain, E + 1, (Plain != null) ? ((Array)Plain).Length : 0);
            E = SBPos((byte)0x0, Plain);
            if(E < 0)
            {
                fs();
            }
            byte[] Hash;
            // The second field also ends at a zero byte and must be terminated.
            Hash = SBCopy(Plain, 0, E);
            Plain = SBCopy(Plain, E + 1, (Plain != null) ? ((Array)Plain).Length : 0);
            // The next 70 bytes become the IV; a shorter plaintext fails here with an index error.
            for (int i = 0; i <= 69; i++)
            {
                IV = SBConcatBuffers(IV, Plain[i]);
            }
            Plain = SBCopy(Plain, 70, ((Array)Plain).Length);
            // The fixed marker must sit at the very start of the remaining bytes, not merely
            // appear somewhere.
            if (SBPos(BytesOfString("EldoS"), Plain, 0) != 0x0)
            {
                fs();
            }
            Plain = SBCopy(Plain, 5, (Plain != null) ? ((Array)Plain).Length : 0);
            int StringSize = (Plain != null) ? ((Array)Plain).Length : 0;
            // The last 11 bytes hold the masked build type; whatever lies between the marker and
            // them stays in Plain.
            BuildType = SBCopy(Plain, StringSize - 11, 11);
            Plain = SBCopy(Plain, 0, StringSize - 11);
            // The mask is the MD2 digest of the company name followed by a fixed suffix, so the
            // build type only unmasks correctly for the name in the same key.
            byte[] Hash2 = (byte[])((TBufferTypeConst)CompanyName + "@*#cS284_S");
            var E2 = SBMD.__Global.HashMD2(Hash2, (uint)((Hash2 != null) ? ((Array)Hash2).Length : 0));
            Hash2 = SBUtils.__Global.StructureToByteArray(E2);
            byte[] BT = new byte[((BuildType == null) ? 0 : ((Array)BuildType).Length)];
            Move(BuildType, 0, BT, 0, (BT != null) ? ((Array)BT).Length : 0);
            // Digest bytes are used in the order 0, 3, 2, 5, 4, 7, 6, 9, 8, 11, 14, each XORed
            // onto build-type bytes 0 to 10.
            BT[0] = (byte)(BT[0] ^ Hash2[0]);
            BT[1] = (byte)(BT[1] ^ Hash2[3]);
            BT[2] = (byte)(BT[2] ^ Hash2[2]);
            BT[3] = (byte)(BT[3] ^ Hash2[5]);
            BT[4] = (byte)(BT[4] ^ Hash2[4]);
            BT[5] = (byte)(BT[5] ^ Hash2[7]);
            BT[6] = (byte)(BT[6] ^ Hash2[6]);
            BT[7] = (byte)(BT[7] ^ Hash2[9]);
            BT[8] = (byte)(BT[8] ^ Hash2[8]);
            BT[9] = (byte)(BT[9] ^ Hash2[11]);
            BT[10] = (byte)(BT[10] ^ Hash2[14]);
            // The unmasked bytes replace BuildType, which SetLicenseKey passes to
            // ExtractLicenseTypes.
            Move(BT, 0, BuildType, 0, (BuildType != null) ? ((Array)BuildType).Length : 0);
            if (Evaluation)
            {
                // Evaluation keys carry 8 leading bytes: a big-endian year in bytes 0 and 1, then
                // month, day, hour, minute and second; byte 7 is not read, and out-of-range values
                // make the DateTime constructor throw.
                byte[] S = Copy(Plain, 0, 8);
                Plain = Copy(Plain, 8, ((Plain != null) ? ((Array)Plain).Length : 0) - 8);
                byte[] T = new byte[0];
                SetLength(ref T, 8);
                Move(S, 0, T, 0, 8);
                Expires = new DateTime((int)(T[0] << 8 | T[1]), (int)T[2], (int)T[3], (int)T[4], (int)T[5], (int)T[6]);
            }
            else
            {
                // Zero ticks give an OLE date of 0, which SetLicenseKey treats as no expiry.
                Expires = new DateTime(0);
            }
            // Every remaining byte must equal 5; any other value throws.
            for (int i = 0, FStop2 = ((Plain != null) ? ((Array)Plain).Length : 0) - 1; i <= FStop2; i++)
            {
                if (Plain[i] != 5)
                {
                    fs();
                }
            }
            Result = true;
            SBMath.__Global.LDestroy(ref Modulus);
            SBMath.__Global.LDestroy(ref PubExp);
            SBMath.__Global.LDestroy(ref Source);
            SBMath.__Global.LDestroy(ref Dest);
            return Result;
        }

        /// <summary>
        /// Copies every byte except tab, line feed, carriage return and space, then trims the
        /// result to the bytes kept.
        /// </summary>
        private static byte[] fq(byte[] K)
        {
            byte[] Result = new byte[((K == null) ? 0 : ((Array)K).Length)];
            int N = 0;
            int i;
            for (i = 0; i <= ((K != null) ? ((Array)K).Length : 0) - 1; i++)
            {
                byte B = K[i];
                if (!(B == 9 | B == 10 | B == 13 | B == 32))
                {
                    Result[N] = K[i];
                    N++;
                }
            }
            SetLength(ref Result, N);
            return Result;
        }

        private static bool fr(byte[] K)
        {
            bool Result = true;
            int i;
            for (i = 0; i <= ((K != null) ? ((Array)K).Length : 0) - 1; i++)
            {
                byte B = K[i];
                // A byte passes when it is a digit or upper-case A to F; an empty key counts as
                // hex.
                if (!(!(B >= 48 && B <= 57) ? B >= 65 && B <= 70 : true))
                {
                    Result = false;
                    break;
                }
            }
            return Result;
        }

        /// <summary>
        /// Always throws, so the code after each fs call in ProcessKey runs only for valid input.
        /// </summary>
        private static void fs()
        {
            throw new EZalreNoError("Invalid ZalreNo registration key");
        }

        /// <summary>
        /// True only when every bit set in Flags[k] is also set in the matching byte; B1 = 0x0F
        /// passes Flags[0] = 0x05 and fails 0x10. Flags needs at least nine entries.
        /// </summary>
        internal static bool FlagsEnabled(byte B1, byte B2, byte B3, byte B4, byte B5, byte B6, byte B7, byte B8, byte B9, byte[] Flags)
        {
            return (B1 & Flags[0]) == Flags[0] && (B2 & Flags[1]) == Flags[1] && (B3 & Flags[2]) == Flags[2] && (B4 & Flags[3]) == Flags[3] && (B5 & Flags[4]) == Flags[4] && (B6 & Flags[5]) == Flags[5] && (B7 & Flags[6]) == Flags[6] && (B8 & Flags[7]) == Flags[7] && (B9 & Flags[8]) == Flags[8];
        }

        #endregion Key Processing
    }
}
