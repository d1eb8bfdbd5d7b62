/*
 * Exception type for symmetric crypto errors. Both constructors pass straight to the base: one
 * takes a message only, the other adds a code and an extra argument that defaults to 0.
 */
namespace SBCryptoProvBuiltInSym {
[System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto, CharSet = System.Runtime.InteropServices.CharSet.Auto)]
public class EElSymmetricCryptoError: SBUtils.EZalreNoError {
    public EElSymmetricCryptoError (string Message): base(Message) {
    }

    public EElSymmetricCryptoError (string Message, int Code, [System.Runtime.InteropServices.DefaultParameterValue(0)] int Fake): base(Message, Code, Fake) {
    }

}
} // SBCryptoProvBuiltInSym
