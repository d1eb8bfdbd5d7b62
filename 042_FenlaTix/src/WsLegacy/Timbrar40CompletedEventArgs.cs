/*
 * Event plumbing for the asynchronous Timbrar40 and TimbrarZip40 calls. Each args type holds the
 * call's raw result array and hands back its first slot as RespuestaTFD.
 */
namespace FenlaTix.WsLegacy {

    public delegate void Timbrar40CompletedEventHandler(object sender, Timbrar40CompletedEventArgs e);

    public class Timbrar40CompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {

        private object[] results;

        internal Timbrar40CompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public RespuestaTFD Result {
            get {
                // Before results is touched, this throws the call's error wrapped in
                // TargetInvocationException, or InvalidOperationException if the call was
                // cancelled.
                this.RaiseExceptionIfNecessary();
                return ((RespuestaTFD)(this.results[0]));
            }
        }
    }

    public delegate void TimbrarZip40CompletedEventHandler(object sender, TimbrarZip40CompletedEventArgs e);

    public class TimbrarZip40CompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {

        private object[] results;

        internal TimbrarZip40CompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public RespuestaTFD Result {
            get {
                // Same guard as Timbrar40's Result; results[0] is the operation's return value.
                this.RaiseExceptionIfNecessary();
                return ((RespuestaTFD)(this.results[0]));
            }
        }
    }
}
