/*
 * Event-handler delegates and completion-argument classes for the asynchronous forms of the
 * stamping and cancelling operations, one pair per operation. Each argument class keeps the object
 * array handed to it when the call finishes. Its Result property first calls
 * RaiseExceptionIfNecessary, which throws if the call failed or was cancelled, and only then casts
 * element 0 to the operation's answer type. Timbrar and TimbrarZip yield raw bytes, and the 32 and
 * 33 stamping forms yield RespuestaTFD. The 32 and 33 cancel forms yield RespuestaCancelacion, and
 * CancelarCfdi yields CancelaResponse.
 */
namespace QuasaRo.WebServices.TimbradoCfdi {

    public delegate void CancelarCfdi32CompletedEventHandler(object sender, CancelarCfdi32CompletedEventArgs e);

    public class CancelarCfdi32CompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {

        /// <summary>
        /// Results exactly as received from the finished call; only element 0 is ever read.
        /// </summary>
        private object[] results;

        /// <summary>
        /// Internal, so instances are built only inside this assembly when a call completes. The
        /// exception, cancelled flag and user state go to AsyncCompletedEventArgs.
        /// </summary>
        internal CancelarCfdi32CompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public RespuestaCancelacion Result {
            get {
                // After a failed call this throws a TargetInvocationException wrapping the error,
                // and after a cancelled call an InvalidOperationException, instead of returning a
                // missing answer.
                this.RaiseExceptionIfNecessary();
                // A null element 0 yields null. An element of another type throws
                // InvalidCastException.
                return ((RespuestaCancelacion)(this.results[0]));
            }
        }
    }

    public delegate void CancelarCfdi33CompletedEventHandler(object sender, CancelarCfdi33CompletedEventArgs e);

    public class CancelarCfdi33CompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {

        private object[] results;

        /// <summary>
        /// Same contract as the 3.2 cancel arguments; only the operation it completes differs.
        /// </summary>
        internal CancelarCfdi33CompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public RespuestaCancelacion Result {
            get {
                // Reading Result after an error or cancellation throws before the cast is reached.
                this.RaiseExceptionIfNecessary();
                return ((RespuestaCancelacion)(this.results[0]));
            }
        }
    }

    public delegate void Timbrar32CompletedEventHandler(object sender, Timbrar32CompletedEventArgs e);

    public class Timbrar32CompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {

        private object[] results;

        /// <summary>
        /// Filled when a Timbrar32 call finishes; the answer type is the same RespuestaTFD as for
        /// 3.3.
        /// </summary>
        internal Timbrar32CompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public RespuestaTFD Result {
            get {
                // The check must come first: a failed call may leave no usable element 0.
                this.RaiseExceptionIfNecessary();
                return ((RespuestaTFD)(this.results[0]));
            }
        }
    }

    public delegate void Timbrar33CompletedEventHandler(object sender, Timbrar33CompletedEventArgs e);

    public class Timbrar33CompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {

        private object[] results;

        /// <summary>
        /// Same shape as Timbrar32CompletedEventArgs, for the 3.3 operation.
        /// </summary>
        internal Timbrar33CompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public RespuestaTFD Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((RespuestaTFD)(this.results[0]));
            }
        }
    }

    public delegate void TimbrarZip32CompletedEventHandler(object sender, TimbrarZip32CompletedEventArgs e);

    public class TimbrarZip32CompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {

        private object[] results;

        /// <summary>
        /// Completion of the zipped 3.2 stamping call; the answer is still a RespuestaTFD, not
        /// bytes.
        /// </summary>
        internal TimbrarZip32CompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public RespuestaTFD Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((RespuestaTFD)(this.results[0]));
            }
        }
    }

    public delegate void TimbrarZip33CompletedEventHandler(object sender, TimbrarZip33CompletedEventArgs e);

    public class TimbrarZip33CompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {

        private object[] results;

        /// <summary>
        /// Completion of the zipped 3.3 stamping call, with the same RespuestaTFD answer.
        /// </summary>
        internal TimbrarZip33CompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public RespuestaTFD Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((RespuestaTFD)(this.results[0]));
            }
        }
    }

    public delegate void TimbrarCompletedEventHandler(object sender, TimbrarCompletedEventArgs e);

    public class TimbrarCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {

        private object[] results;

        internal TimbrarCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        /// <summary>
        /// The answer is a bare byte array, with no success flag or message beside it, so errors
        /// reach the caller only through the exception raised above.
        /// </summary>
        public byte[] Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((byte[])(this.results[0]));
            }
        }
    }

    public delegate void TimbrarZipCompletedEventHandler(object sender, TimbrarZipCompletedEventArgs e);

    public class TimbrarZipCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {

        private object[] results;

        internal TimbrarZipCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        /// <summary>
        /// Same raw-bytes contract as TimbrarCompletedEventArgs.
        /// </summary>
        public byte[] Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((byte[])(this.results[0]));
            }
        }
    }

    public delegate void CancelarCfdiCompletedEventHandler(object sender, CancelarCfdiCompletedEventArgs e);

    public class CancelarCfdiCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {

        private object[] results;

        internal CancelarCfdiCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        /// <summary>
        /// Unlike the 32 and 33 cancel forms, this operation answers with CancelaResponse.
        /// </summary>
        public CancelaResponse Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((CancelaResponse)(this.results[0]));
            }
        }
    }

}
