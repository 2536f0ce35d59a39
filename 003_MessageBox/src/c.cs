using System;
/// <summary>
/// The key step of StringDecoder's hidden-string code, whose source is not in the repo. No decoder
/// is written (shared/GUIDE.md, "Hidden strings"): the encoded resource is absent, so
/// StringDecoder.ResolveString answers with the id in hexadecimal before it comes here.
/// </summary>
internal static class c {
    internal static Byte[] s (Byte[] key, Byte[] data) {
        throw new NotSupportedException ();
    }
}
