using System;
using System.Runtime.Serialization;

namespace QUABELIO
{
    /// <summary>
    /// EASN1ReadError - ASN.1 読み込みエラー
    /// </summary>
    public class EASN1ReadError : Exception
    {
        #region コンストラクタ
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public EASN1ReadError() : base()
        { }

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="message">エラーメッセージ</param>
        public EASN1ReadError(String message) : base(message)
        { }

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="message">エラーメッセージ</param>
        /// <param name="innerException">内部エラー</param>
        public EASN1ReadError(String message, Exception innerException)
            : base(message, innerException)
        { }

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="info">シリアル化情報</param>
        /// <param name="context">ストリーミングコンテキスト</param>
        protected EASN1ReadError(SerializationInfo info, StreamingContext context)
            : base(info, context)
        { }
        #endregion
    }
}
