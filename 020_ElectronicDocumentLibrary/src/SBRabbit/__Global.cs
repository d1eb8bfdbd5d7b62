/*
 * Implements the Rabbit stream cipher with static methods that change a Rabbit_Context passed by
 * reference. Rabbit_Init packs a 16-byte key into the working instance, runs the key setup and
 * four more iterations, then saves X, C and Carry in Rabbit_Master. Rabbit_IVInit restores that
 * saved state and mixes in an IV, so it must follow Rabbit_Init. Rabbit_Cipher advances the
 * counters and state once per 16-byte block and XORs the extracted keystream into the output, so
 * the same call both encrypts and decrypts.
 */
using System;
using System.Runtime.InteropServices;

namespace SBRabbit
{
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	public sealed class __Global {
		// structure constants
		internal const ulong WORDSIZE = 0x100000000;
		internal const ulong WORDMASK = 0xffffffff;

		// counter constants
		static readonly uint[] CounterConstants= { 0x4d34d34d, 0xd34d34d3, 0x34d34d34, 0x4d34d34d, 0xd34d34d3, 0x34d34d34, 0x4d34d34d, 0xd34d34d3};
		
		private __Global() { }
		
		// Initialize Cipher
		public static void Rabbit_Init(ref SBRabbit.Rabbit_Context Context, Byte[] Key) {
			// A null key gives a null length, which also fails this check.
			if (Key?.Length != 16) {
				throw new Exception("Key must be 16-bytes!");
			}
			
			// iteration variable
			byte i;
			
			// Instance(Rabbit & Rabbit_Master) Key, X and C initialization
			Context.Rabbit.X= new uint[8];
			Context.Rabbit.K= new uint[8];
			Context.Rabbit.C= new uint[8];
			Context.Rabbit_Master.X= new uint[8];
			Context.Rabbit_Master.K= new uint[8];
			Context.Rabbit_Master.C= new uint[8];
			
			// Constructing the 128-bit secret key
			for (i= 0; i < 8; i++)
				Context.Rabbit.K[i]= (((uint)(Key[i*2+1]) << 8) | Key[i*2]);
			
			// Initialize the counter carry bit (0x00 or 0x01)
			Context.Rabbit.Carry= 0;
			_Rabbit_KeySetup(ref Context.Rabbit);
			
			// Iteratiing the system 4 more times
			for (i= 1; i < 5; i++)
			{
				_Rabbit_CounterSystem(ref Context.Rabbit);
				_Rabbit_NextState(ref Context.Rabbit);
			}
			
			// XOR the counter variables with next state variables
			for (i = 0; i < 8; ++i)
				Context.Rabbit.C[i] ^= Context.Rabbit.X[(i + 4) & 7];

			// Backup current state of the Rabbit Instance Context
			for (i = 0; i < 8; i++) {
				// K is not saved, because only the key setup reads it.
				Context.Rabbit_Master.X[i]= Context.Rabbit.X[i];
				Context.Rabbit_Master.C[i]= Context.Rabbit.C[i];
			}
			Context.Rabbit_Master.Carry= Context.Rabbit.Carry;
		}
		
		// Initialize Cipher IV Variant
		public static void Rabbit_IVInit(ref SBRabbit.Rabbit_Context Context, Byte[] IV_Key) {
			if (IV_Key?.Length != 16) {
				throw new Exception("IV-Key must be 16-bytes!");
			}
			
			byte i;
			
			// Restore last state of the Rabbit Instance Context
			for (i = 0; i < 8; i++) {
				// Every IV setup starts from the same keyed state, so calling this again with a
				// new IV restarts the keystream. Rabbit_Init allocates the arrays read here and
				// must run first.
				Context.Rabbit.X[i]= Context.Rabbit_Master.X[i];
				Context.Rabbit.C[i]= Context.Rabbit_Master.C[i];
			}
			Context.Rabbit.Carry= Context.Rabbit_Master.Carry;
			
			// Modify the counters
			_Rabbit_IVSetup(ref Context.Rabbit, IV_Key);
			
			// Iteratiing the system 4 more times
			for (i = 1; i < 5; ++i) {
				_Rabbit_CounterSystem(ref Context.Rabbit);
				_Rabbit_NextState(ref Context.Rabbit);
			}
		}

		public static void Rabbit_Cipher(ref SBRabbit.Rabbit_Context Context, Byte[] Src, ref Byte[] Dst) {
			// Null arrays count as length zero, so two nulls pass both checks and the loop runs
			// zero times.
			if ((Dst?.Length ?? 0) != (Src?.Length ?? 0)) {
				throw new Exception("Source and Destination data vectors must have the same size!");
			}
			
			if ((Dst?.Length ?? 0) % 16 != 0) {
				throw new Exception("Destination data vector must have length based on 16!");
			}

			// For example, 48 bytes give three blocks at offsets 0, 16 and 32.
			uint i2= (uint)(Dst?.Length ?? 0);
			int i3= (int)(i2 / 16);

			for (int i = 1; i <= i3; i++)
			{
				// The state advances before each extraction and stays in the context, so a later
				// call continues the keystream.
				_Rabbit_CounterSystem(ref Context.Rabbit);
				_Rabbit_NextState(ref Context.Rabbit);
				_Rabbit_gData(Context.Rabbit, Src, ref Dst, (uint)((i - 1) * 16));
			}
		}
		
		// Rabbit Key Setup
		private static void _Rabbit_KeySetup(ref SBRabbit.Rabbit_Instance R) {
			// Each X and C word joins two 16-bit key words, and the parity of i selects the pair.
			// For example, X[0] = K[1]<<16 | K[0] and C[0] = K[4]<<16 | K[5].
			for (byte i = 0; i < 8; ++i) {
				if (i % 2 == 1) { // Odd subkeys (X, C)
					R.X[i] = ((R.K[(i + 5) & 7] << 16) | (R.K[(i + 4) & 7])) & 0xFFFFFFFF;
					R.C[i] = ((R.K[(i + 0)] << 16) | (R.K[(i + 1) & 7])) & 0xFFFFFFFF;
				}
				else { // Even subkeys (X, C)
					R.X[i] = ((R.K[(i + 1) & 7] << 16) | (R.K[(i + 0)])) & 0xFFFFFFFF;
					R.C[i] = ((R.K[(i + 4) & 7] << 16) | (R.K[(i + 5) & 7])) & 0xFFFFFFFF;
				}
			}
		}
		
		// Rabbit IV Setup
		private static void _Rabbit_IVSetup(ref SBRabbit.Rabbit_Instance R, Byte[] IV) {
			// C[i+4] receives the same IV word as C[i]. C[1] and C[5] combine IV bytes 2-3 and
			// 6-7, while C[3] and C[7] combine bytes 0-1 and 4-5.
			R.C[0] = (R.C[0])^((IV[0]|((uint)IV[1] << 8)|((uint)IV[2] << 16)|((uint)IV[3] << 24)));
			R.C[1] = (R.C[1])^((IV[2]|((uint)IV[3] << 8)|((uint)IV[6] << 16)|((uint)IV[7] << 24)));
			R.C[2] = (R.C[2])^((IV[4]|((uint)IV[5] << 8)|((uint)IV[6] << 16)|((uint)IV[7] << 24)));
			R.C[3] = (R.C[3])^((IV[0]|((uint)IV[1] << 8)|((uint)IV[4] << 16)|((uint)IV[5] << 24)));
			R.C[4] = (R.C[4])^((IV[0]|((uint)IV[1] << 8)|((uint)IV[2] << 16)|((uint)IV[3] << 24)));
			R.C[5] = (R.C[5])^((IV[2]|((uint)IV[3] << 8)|((uint)IV[6] << 16)|((uint)IV[7] << 24)));
			R.C[6] = (R.C[6])^((IV[4]|((uint)IV[5] << 8)|((uint)IV[6] << 16)|((uint)IV[7] << 24)));
			R.C[7] = (R.C[7])^((IV[0]|((uint)IV[1] << 8)|((uint)IV[4] << 16)|((uint)IV[5] << 24)));
		}
				
		// Rabbit Counter System
		internal static void _Rabbit_CounterSystem(ref SBRabbit.Rabbit_Instance R) {
			for (byte i= 0; i < 8; ++i) {
				// t stays below 2^33. Word i's carry feeds word i+1, and the carry out of C[7]
				// stays in R.Carry for the next call. For example, C=0xFFFFFFFF plus 0x4d34d34d
				// with no carry gives 0x14d34d34c, so Carry becomes 1 and C becomes 0x4d34d34c.
				ulong t= (ulong)CounterConstants[i] + R.C[i] + R.Carry;
				if (t >= WORDSIZE) {
					R.Carry= (byte)(0x01);
				}
				else {
					R.Carry= (byte)(0x00);
				}
				R.C[i] = (uint)(t&WORDMASK);
			}
		}
		// Rabbit Next-State System
		internal static void _Rabbit_NextState(ref SBRabbit.Rabbit_Instance R)
		{
			// All g values come from the old X before any X word is overwritten.
			uint[] g = new uint[8];

			// Calculate the g-functions
			for (int i = 0; i < 8; ++i) {
				g[i] = _Rabbit_gFunction(R.X[i], R.C[i]);
			}
			
			// Calculate new state values
			R.X[0] = (uint)((g[0] + _Rotl(g[7], 16) + _Rotl(g[6], 16)) % WORDSIZE);
			R.X[1] = (uint)((g[1] + _Rotl(g[0], 8) + g[7]) % WORDSIZE);
			R.X[2] = (uint)((g[2] + _Rotl(g[1], 16) + _Rotl(g[0], 16)) % WORDSIZE);
			R.X[3] = (uint)((g[3] + _Rotl(g[2], 8) + g[1]) % WORDSIZE);
			R.X[4] = (uint)((g[4] + _Rotl(g[3], 16) + _Rotl(g[2], 16)) % WORDSIZE);
			R.X[5] = (uint)((g[5] + _Rotl(g[4], 8) + g[3]) % WORDSIZE);
			R.X[6] = (uint)((g[6] + _Rotl(g[5], 16) + _Rotl(g[4], 16)) % WORDSIZE);
			R.X[7] = (uint)((g[7] + _Rotl(g[6], 8) + g[5]) % WORDSIZE);	
		}
		// Rabbit next-state function g-function calculator
		private static uint _Rabbit_gFunction(uint U, uint V) {			
			// U + V wraps modulo 2^32 as uint arithmetic, and its square is below 2^64. For
			// example, 0x10000 squares to 0x100000000, and high 1 XOR low 0 returns 1.
			ulong t = (U + V) % WORDSIZE;
			t *= t;
			
			U= (uint)((t >> 32) & WORDMASK);
			V= (uint)(t & WORDMASK);
			
			return (uint)(V ^ U);
		}
		
		// Rotation Left Operation
		private static uint _Rotl(uint X, byte Shift) {
			// Only shifts of 8 and 16 are passed, so the right shift is never by 32.
			return ((X << Shift) | (X >> (32 - Shift)));
		}

		private static void _Rabbit_gData(SBRabbit.Rabbit_Instance R, Byte[] Src, ref Byte[] Dst, uint Start)
		{
			// Each byte pair XORs one word's low half with another word's high half, low byte
			// first; for example, bytes 0-1 use low(X[0]) ^ high(X[5]). Each Dst byte reads only
			// the Src byte at the same index, so Src and Dst may be one array.
			Dst[(0+Start)]=(byte)(Src[(0+Start)]^(((R.X[0]&65535))^((R.X[5]>>16))&255));
			Dst[(1+Start)]=(byte)(Src[(1+Start)]^( ((((R.X[0]&65535))^((R.X[5]>>16)))>>8)&255));
			Dst[(2+Start)]=(byte)(Src[(2+Start)]^( ((((R.X[0])>>16)^((R.X[3]&65535)))&255)));
			Dst[(3+Start)]=(byte)(Src[(3+Start)]^( ((((R.X[0])>>16)^((R.X[3]&65535)))>>8)&255));
			Dst[(4+Start)]=(byte)(Src[(4+Start)]^( ((((R.X[2]&65535))^((R.X[7]>>16)))&255)));
			Dst[(5+Start)]=(byte)(Src[(5+Start)]^( ((((R.X[2]&65535))^((R.X[7]>>16)))>>8)&255));
			Dst[(6+Start)]=(byte)(Src[(6+Start)]^( ((((R.X[2])>>16)^((R.X[5]&65535)))&255)));
			Dst[(7+Start)]=(byte)(Src[(7+Start)]^( ((((R.X[2])>>16)^((R.X[5]&65535)))>>8)&255));
			Dst[(8+Start)]=(byte)(Src[(8+Start)]^( ((((R.X[4]&65535))^((R.X[1]>>16)))&255)));
			Dst[(9+Start)]=(byte)(Src[(9+Start)]^( ((((R.X[4]&65535))^((R.X[1]>>16)))>>8)&255));
			Dst[(10+Start)]=(byte)(Src[(10+Start)]^(((R.X[4]>>16)^((R.X[7]&65535)))&255));
			Dst[(11+Start)]=(byte)(Src[(11+Start)]^( ((((R.X[4]>>16))^((R.X[7]&65535)))>>8)&255));
			Dst[(12+Start)]=(byte)(Src[(12+Start)]^( ((((R.X[6]&65535))^((R.X[3]>>16)))&255)));
			Dst[(13+Start)]=(byte)(Src[(13+Start)]^( ((((R.X[6]&65535))^((R.X[3]>>16)))>>8)&255));
			Dst[(14+Start)]=(byte)(Src[(14+Start)]^( ((((R.X[6])>>16)^((R.X[1]&65535)))&255)));
			Dst[(15+Start)]=(byte)(Src[(15+Start)]^((((R.X[6]>>16))^((R.X[1]&65535)))>>8)&255);
		}
	}
}
