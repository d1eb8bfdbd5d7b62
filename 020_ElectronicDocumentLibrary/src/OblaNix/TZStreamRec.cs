namespace OblaNix
{
    /// <summary>
    /// zstream
    /// </summary>
    public class TZStreamRec
    {
        /// <summary>
        /// bytes
        /// </summary>
        public byte[] next_in;
        /// <summary>
        /// next_inのオフセット
        /// </summary>
        public uint next_in_index;
        /// <summary>
        /// bytes
        /// </summary>
        public int avail_in;
        /// <summary>
        /// long
        /// </summary>
        public int total_in;
        /// <summary>
        /// bytes
        /// </summary>
        public byte[] next_out;
        /// <summary>
        /// next_outのオフセット
        /// </summary>
        public uint next_out_index;
        /// <summary>
        /// bytes
        /// </summary>
        public int avail_out;
        /// <summary>
        /// long  
        /// </summary>
        public int total_out;
        /// <summary>
        /// last error message, NULL if no error
        /// </summary>
        public string msg;
        /// <summary>
        /// not visible by applications
        /// </summary>
        public object @internal;
        /// <summary>
        /// used to allocate the internal state
        /// </summary>
        public TAlloc zalloc;
        /// <summary>
        /// used to free the internal state
        /// </summary>
        public TFree zfree;
        /// <summary>
        /// private data object passed to zalloc and zfree
        /// </summary>
        public byte[] AppData;
        /// <summary>
        /// best guess about the data type: ascii or binary
        /// </summary>
        public int data_type;
        /// <summary>
        /// adler32 value of the uncompressed data
        /// </summary>
        public uint adler;
        /// <summary>
        /// reserved for future use
        /// </summary>
        public int reserved;
    }
}
