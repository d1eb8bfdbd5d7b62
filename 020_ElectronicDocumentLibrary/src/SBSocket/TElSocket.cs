/*
 * TElSocket wraps a .NET Socket in a numbered state machine and returns integer error codes
 * instead of throwing for network failures. Calls made in the wrong state throw EElSocketError.
 * Init moves the state to 2, Bind to 3, Listen to 5, and a completed connect or accept to 4; Close
 * returns it to 0, while 1 and 6 mark setup and a pending asynchronous connect. Connect sends the
 * call to a direct connect, a SOCKS handshake or an HTTP CONNECT tunnel. The proxy paths briefly
 * point FRemoteAddress and FRemotePort at the proxy, connect, restore them, and then talk to the
 * proxy through SocksSendReceive. Bytes read past the end of a proxy reply go back into the
 * read-ahead buffer FBuffer, so the next Receive returns them before any fresh socket data.
 */
using System;
using System.ComponentModel;
using System.Runtime.InteropServices;
namespace SBSocket
{
    [StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
    [ToolboxItem(true)]
    public class TElSocket : Component
    {
        /// <summary>
        /// The live socket. It is null until Init creates it and again after Close. Accept(int)
        /// swaps it for the accepted connection.
        /// </summary>
        protected System.Net.Sockets.Socket FSocket;
        /// <summary>
        /// The socket kind chosen in Init: 0 builds a TCP stream socket and 1 builds a UDP datagram
        /// socket.
        /// </summary>
        protected int FSktType;
        protected bool FDisposed;
        /// <summary>
        /// Current state code. Almost every public method checks it before it touches FSocket.
        /// </summary>
        protected int FState;
        protected string FRemoteAddress;
        protected int FRemotePort;
        /// <summary>
        /// Actual local endpoint, read back from LocalEndPoint after Bind, a connect or an accept.
        /// It may differ from the requested FLocalAddress and FLocalPort, for example when port 0
        /// lets the system pick one.
        /// </summary>
        protected string FBoundAddress;
        protected int FBoundPort;
        /// <summary>
        /// Requested local endpoint, exposed as ListenAddress and ListenPort. When FLocalAddress is
        /// non-empty, the connect paths call Bind first. SendTo also fills both fields after the
        /// first datagram is sent from an unbound socket.
        /// </summary>
        protected string FLocalAddress;
        protected int FLocalPort;
        /// <summary>
        /// Read-ahead buffer. Bytes in the range [FBufStart, FBufLen) have been read from the
        /// socket or handed back by ReturnData, but not yet given to the caller. Every path that
        /// empties the buffer resets both indices to 0.
        /// </summary>
        protected byte[] FBuffer;
        protected int FBufStart;
        protected int FBufLen;
        protected bool CloseRequest;
        protected int FSocksAuthentication;
        protected string FSocksPassword;
        protected int FSocksPort;
        protected bool FSocksResolveAddress;
        protected string FSocksServer;
        protected string FSocksUserCode;
        /// <summary>
        /// The constructor sets this to 1. With 1, SocksConnect builds requests that begin with
        /// version byte 5. Any other value takes the branch that begins with version byte 4.
        /// </summary>
        protected int FSocksVersion;
        protected bool FUseSocks;
        protected bool FUseWebTunneling;
        protected string FWebTunnelAddress;
        protected int FWebTunnelAuthentication;
        protected string FWebTunnelPassword;
        protected int FWebTunnelPort;
        protected string FWebTunnelUserId;
        /// <summary>
        /// HTTP status code parsed from the web tunnel's CONNECT reply. Connect and AsyncConnect
        /// reset it to 0.
        /// </summary>
        protected int FProxyResult;

        /// <summary>
        /// Called by StartAsyncConnect only once the connect has already completed. It records the
        /// OS-assigned local endpoint, so FSocket must be connected at this point.
        /// </summary>
        protected void FinishAsyncConnect()
        {
            FState = 4;
            FBoundAddress = ((System.Net.IPEndPoint)FSocket.LocalEndPoint).Address.ToString();
            FBoundPort = ((System.Net.IPEndPoint)FSocket.LocalEndPoint).Port;
        }
        /// <summary>
        /// Connects to the web tunnel, sends an HTTP CONNECT for the real destination, waits until
        /// the reply contains a blank line, and accepts only a 200 status. It returns 0 on success,
        /// -1 on any handshake failure, or the error code from Bind.
        /// </summary>
        protected int HTTPConnect(int Timeout)
        {
            int result = default;
            byte[] Buf = default, LocalBuffer = default, LocalBuffer1 = default;
            int i = 0, l = 0;
            int Size = 0;
            int LocalSent = 0, LocalRead = 0;
            string h = default, s = default;
            // The test on state 3 skips Bind when the caller has already bound the socket. Bind
            // itself throws unless the state is 2.
            if (FLocalAddress != null && FLocalAddress.Length > 0 && FState != 3)
                i = Bind();
            if (i != 0)
            {
            	result = i;
            	return result;
            }
            Size = 1024;
            i = 0;
            // The destination is saved, and the tunnel endpoint is swapped in because AsyncConnect
            // dials whatever Address and Port hold. Restoring them afterwards keeps Address and
            // Port reporting the final destination. The ushort cast keeps only 16 bits, so 70000
            // becomes 4464.
            h = FRemoteAddress;
            l = (ushort)FRemotePort;
            FRemoteAddress = FWebTunnelAddress;
            FRemotePort = FWebTunnelPort;
            AsyncConnect(Timeout);
            FRemoteAddress = h;
            FRemotePort = l;
            // AsyncConnect's return value is ignored. Success is judged only by whether FState
            // reached 4. The same 1024-byte buffer carries the request out and the reply back.
            SBUtils.__Global.SetLength(ref Buf, Size);
            try
            {
                if (FState != 4)
                {
                    i = -1;
                    result = i;
                    return result;
                }
                // Basic proxy authorization is sent only when the mode is 1 and both user id and
                // password are non-empty. Otherwise the request carries no credentials.
                if (FWebTunnelAuthentication == 1 && FWebTunnelUserId != null && FWebTunnelUserId.Length > 0 && FWebTunnelPassword != null && FWebTunnelPassword.Length > 0)
                {
                    // The credentials are joined as "user:password" in ASCII and Base64-encoded.
                    // For example, "a:b" encodes to "YTpi".
                    s = FWebTunnelUserId + ":" + FWebTunnelPassword;
                    Size = 0;
                    SBUtils.__Global.Base64Encode(System.Text.Encoding.ASCII.GetBytes(s), ref LocalBuffer, ref Size, false);
                    // The request line and the Host header both use "host:port". The header block
                    // ends with CRLFCRLF, which the reply scan also waits for.
                    s = "CONNECT " + h + ":" + l + " HTTP/1.1\r\nHost: " + h + ":" + l + "\r\nUser-agent: ZalreNo\r\nProxy-Authorization: Basic " + System.Text.Encoding.ASCII.GetString(LocalBuffer) + "\r\n\r\n";
                }
                else
                {
                    s = "CONNECT " + h + ":" + l + " HTTP/1.1\r\nHost: " + h + ":" + l + "\r\nUser-agent: ZalreNo\r\n\r\n";
                }
                byte[] localString = System.Text.Encoding.ASCII.GetBytes(s);
                int localStringLength = (localString != null) ? (int)localString.Length : 0;
                Size = localStringLength;
                SBUtils.__Global.Move(localString, 0, Buf, 0, Size);
                LocalSent = 0;
                LocalRead = 0;
                // Passing true makes SocksSendReceive keep reading until the reply holds CRLFCRLF.
                // The request and the reply share Buf, and LocalRead receives the total number of
                // bytes read.
                if (!SocksSendReceive(Timeout, ref Buf, Size, out LocalSent, ref Buf, 1024, out LocalRead, true))
                    i = -1;
                if (LocalSent < 12)
                    i = -1;
                if (i == -1)
                {
                    result = i;
                    return result;
                }
                // The fixed offsets read the status line "HTTP/x.y nnn": offset 5 is the major
                // digit, 7 the minor digit, and 9 to 11 the code. For "HTTP/1.0 200 OK" this gives
                // j1=1, j2=0 and j3=200. A parse failure leaves a field at 0, which then fails the
                // check below.
                int j1 = 0, j2 = 0, j3 = 0;
                try
                {
                    j1 = short.Parse(System.Text.Encoding.ASCII.GetString(Buf, 5, 1));
                    j2 = short.Parse(System.Text.Encoding.ASCII.GetString(Buf, 7, 1));
                    j3 = short.Parse(System.Text.Encoding.ASCII.GetString(Buf, 9, 3));
                }
                catch
                {
                }
                // Only HTTP 1.0 or 1.1 with status 200 counts as an open tunnel.
                if ((j1 == 1) && ((j2 == 0) || (j2 == 1)) && (j3 == 200))
                    i = 0;
                else
                    i = -1;
                // The status is stored even on failure, so a 407 reply leaves 407 in ProxyResult
                // while the method returns -1.
                FProxyResult = j3;
                if (i == 0)
                {
                    SBUtils.__Global.SetLength(ref LocalBuffer1, LocalRead);
                    SBUtils.__Global.Move(Buf, 0, LocalBuffer1, 0, LocalRead);
                    // LocalSent is reused as the offset of the header terminator. Bytes after the
                    // four terminator bytes already belong to the tunneled stream and are pushed
                    // back into FBuffer. For example, with LocalRead=100 and the terminator at 90,
                    // the test 90 < 95 passes and ReturnData copies 6 bytes starting at offset 94.
                    LocalSent = SBUtils.__Global.SBPos(SBUtils.__Global.CRLFCRLFByteArray, LocalBuffer1, 0);
                    if (LocalSent >= 0 && LocalSent < LocalRead - 5)
                    	ReturnData(Buf, LocalSent + 4, LocalRead - (LocalSent + 4));
                }
            }
            finally
            {
                // Any failure after the proxy connection opened closes it with Forced=true, which
                // skips Shutdown.
                if (FState == 4 && i != 0)
                    Close(true);

            }
            result = i;
            return result;
        }

        /// <summary>
        /// Puts Data[Start..Start+DataLen) in front of whatever is still unread in FBuffer. Unread bytes are
        /// first shifted to offset DataLen, and the new data is copied to offset 0. Afterwards
        /// FBufStart is 0 and FBufLen equals the full new buffer length. Data is copied from index
        /// Start, so callers pass a Start and shorten DataLen to match.
        /// </summary>
        protected void ReturnData(byte[] Data, int Start, int DataLen)
        {
            // Worked example: FBufStart=3, FBufLen=10 and DataLen=5 give a new length of 12. The 7
            // unread bytes move to offsets 5 to 11 and the new data fills 0 to 4. Because the
            // array is resized, FBuffer's length, which Receive compares against, changes as well.
            SBUtils.__Global.SetLength(ref FBuffer, DataLen + (FBufLen - FBufStart));
            SBUtils.__Global.Move(FBuffer, FBufStart, FBuffer, DataLen, FBufLen - FBufStart);
            SBUtils.__Global.Move(Data, Start, FBuffer, 0, DataLen);
            FBufStart = 0;
            this.FBufLen = (FBuffer != null) ? (int)FBuffer.Length : 0;
        }
        /// <summary>
        /// The remote address can change only before binding or connecting, that is in state 0 or
        /// 2. Any other state throws.
        /// </summary>
        protected void SetAddress(string Value)
        {
            switch (FState)
            {
                case 0:
                case 2:
                    break;
                default:
                    throw new EElSocketError("Wrong socket state", 96258, 0);
            }
            FRemoteAddress = Value;
        }
        /// <summary>
        /// The same rule applies to the port: it can change only in state 0 or 2.
        /// </summary>
        protected void SetPort(int Value)
        {
            switch (FState)
            {
                case 0:
                case 2:
                    break;
                default:
                    throw new EElSocketError("Wrong socket state", 96258, 0);
            }
            FRemotePort = Value;
        }
        /// <summary>
        /// Connects to the SOCKS server, runs a handshake for FRemoteAddress:FRemotePort, and
        /// pushes back any bytes that follow the proxy's reply. On the first branch it returns 0 or
        /// the reply's status byte. Otherwise it returns -1, or the Bind error when binding first
        /// fails. Any non-zero result after the proxy connection opened closes the socket
        /// gracefully.
        /// </summary>
        protected int SocksConnect(int Timeout)
        {
            int result = default;
            int i = 0, RLen = 0, Size = 0, Port = 0, l = 0;
            byte[] Buf = default, HostBytes = default;
            string Host = default, h = default, lport = default;
            System.Net.IPAddress IP = default;
            // Binding is done first, under the same rule as in HTTPConnect.
            if (FLocalAddress != null && FLocalAddress.Length > 0 && FState != 3)
                i = Bind();
            if (i != 0)
            {
            	result = i;
            	return result;
            }
            // Every early return below reports -1. Only the reply-code assignment or the check for
            // byte 90 changes this value.
            result = -1;
            // The destination host bytes are captured before FRemoteAddress is swapped to the
            // proxy server.
            HostBytes = System.Text.Encoding.ASCII.GetBytes(FRemoteAddress);
            Host = FRemoteAddress;
            Port = FRemotePort;
            h = FRemoteAddress;
            // The port goes through a ushort string and back, so it is cut to 16 bits, just as in
            // HTTPConnect.
            lport = ((ushort)FRemotePort).ToString();
            FRemoteAddress = FSocksServer;
            FRemotePort = FSocksPort;
            AsyncConnect(Timeout);
            FRemoteAddress = h;
            FRemotePort = int.Parse(lport);
            IP = null;
            // The handshake runs only when the proxy connection succeeded. Otherwise the method
            // returns -1 without calling Close.
            if (this.State == 4)
            {
                Size = 1024;
                SBUtils.__Global.SetLength(ref Buf, Size);
                try
                {
                    if (FSocksVersion == 1)
                    {
                        // The greeting is two constants written by PlaceIntToByteArray. It is sent
                        // as 3 bytes when authentication is 0 and as 4 bytes when it is 1.
                        Size = 4;
                        switch (FSocksAuthentication)
                        {
                            case 0:
                                SBUtils.__Global.PlaceIntToByteArray(ref Buf, 0, 261);
                                Size = 3;
                                break;
                            case 1:
                                SBUtils.__Global.PlaceIntToByteArray(ref Buf, 0, 33554949);
                                break;
                        }
                        // Size is passed as both out arguments. SocksSendReceive assigns the read
                        // count last, so afterwards Size holds the number of reply bytes.
                        if (!SocksSendReceive(Timeout, ref Buf, Size, out Size, ref Buf, 1024, out Size, false))
                            return result;
                        // A second reply byte of 255 means the proxy accepted none of the offered
                        // methods.
                        if ((Buf[0] == 5) && (Buf[1] == 255))
                            return result;
                        // Method 2 starts the user/password sub-request: 1, user length, user
                        // bytes, password length, password bytes. For user "bob" and password
                        // "pw", Buf becomes 1,3,b,o,b,2,p,w and i = 2 + 3 + 3 = 8. Each length is
                        // cast to a single byte.
                        if ((Buf[0] == 5) && (Buf[1] == 2))
                        {
                            Size = (FSocksUserCode != null) ? (int)FSocksUserCode.Length : 0;
                            Buf[0] = 1;
                            Buf[1] = (byte)Size;
                            if (Size > 0)
                                SBUtils.__Global.Move(System.Text.Encoding.ASCII.GetBytes(FSocksUserCode), 0, Buf, 2, Size);
                            if (FSocksPassword != null)
                                 RLen = FSocksPassword.Length;
                            else
                                 RLen = 0;
                            i = RLen;
                            Buf[0 + (Size + 2)] = (byte)i;
                            if (i > 0)
                                SBUtils.__Global.Move(System.Text.Encoding.ASCII.GetBytes(FSocksPassword), 0, Buf, 0 + (Size + 3), i);
                            i = i + Size + 3;
                            if (!SocksSendReceive(Timeout, ref Buf, i, out Size, ref Buf, 1024, out Size, false))
                                return result;
                            // A non-zero second byte in the sub-reply means the credentials were
                            // refused.
                            if (Buf[1] != 0)
                                return result;
                        }
                        // 8 is the port offset for an IPv4 request: 4 header bytes plus 4 address
                        // bytes.
                        i = 8;
                        IP = null;
                        try
                        {
                            // A host that is already an IP literal is sent as an address. Only
                            // FormatException is caught, so a non-literal host leaves IP null.
                            IP = System.Net.IPAddress.Parse(Host);
                        }
                        catch (System.FormatException e)
                        {
                        }
                        if (IP == null)
                        {
                            // With SocksResolveAddress set, the name itself is sent as address
                            // type 3 and the proxy resolves it. The length byte goes at offset 4
                            // and the name from offset 5. For "example.org" (11 chars), i=16 and
                            // the full request is 18 bytes.
                            if (FSocksResolveAddress)
                            {
                                Size = (HostBytes != null) ? (int)HostBytes.Length : 0;
                                SBUtils.__Global.Move(HostBytes, 0, Buf, 5, Size);
                                Buf[4] = (byte)Size;
                                Buf[2] = 0;
                                Buf[3] = 3;
                                i = 5 + Size;
                            }
                            else
                            {
                                // Otherwise the host is resolved locally and the first address is
                                // sent as type 1. A failed lookup returns -1.
                                try
                                {
                                    IP = System.Net.Dns.GetHostByName(Host).AddressList[0];
                                    SBUtils.__Global.PlaceIntToByteArray(ref Buf, 4, (uint)IP.Address);
                                }
                                catch
                                {
                                    return result;
                                }
                                Buf[2] = 0;
                                Buf[3] = 1;
                            }
                        }
                        else
                        {
                            SBUtils.__Global.PlaceIntToByteArray(ref Buf, 4, (uint)IP.Address);
                            Buf[2] = 0;
                            Buf[3] = 1;
                        }
                        // Header bytes: version 5 and command 1. Byte 2 was set to 0 in each
                        // address branch.
                        Buf[0] = 5;
                        Buf[1] = 1;
                        // The port is written high byte first, so 443 becomes 0x01 then 0xBB.
                        Buf[0 + i] = (byte)(Port >> 8 & 255);
                        Buf[0 + (i + 1)] = (byte)(Port & 255);
                        i += 2;
                        if (!SocksSendReceive(Timeout, ref Buf, i, out Size, ref Buf, 1024, out Size, false))
                            return result;
                        // The reply's status byte becomes the return value. For example, a reply
                        // status of 5 returns 5, and the finally block then closes the socket.
                        result = Buf[1];
                        // The reply length depends on the address type in byte 3: type 1 is 4 + 4
                        // + 2 = 10 bytes, type 3 is 4 + 1 + name length + 2, and type 4 is 4 + 16
                        // + 2 = 22. An unknown type returns the status byte without pushing
                        // anything back.
                        switch (Buf[3])
                        {
                            case 1:
                                RLen = 10;
                                break;
                            case 3:
                                RLen = 4 + (1 + Buf[4]) + 2;
                                break;
                            case 4:
                                RLen = 22;
                                break;
                            default:
                                RLen = -1;
                                break;
                        }
                        if (RLen == -1)
                            return result;
                        // Bytes read beyond the reply are returned to FBuffer. For example,
                        // Size=15 and RLen=10 push back 5 bytes starting at offset 10.
                        if (RLen < Size)
                            ReturnData(Buf, RLen, Size - RLen);
                    }
                    else
                    {
                        // Request layout for this branch: byte 0 is 4, byte 1 is 1, the port is
                        // high byte first at 2 and 3, the address is at 4 to 7, the user id starts
                        // at 8, and a zero byte follows it.
                        Buf[0] = 4;
                        Buf[1] = 1;
                        Buf[2] = (byte)(Port >> 8 & 255);
                        Buf[3] = (byte)(Port & 255);
                        if (FSocksUserCode != null)
                            l = FSocksUserCode.Length;
                        else
                            l = 0;
                        Size = l;
                        if (Size > 0)
                            SBUtils.__Global.Move(System.Text.Encoding.ASCII.GetBytes(FSocksUserCode), 0, Buf, 8, Size);
                        // i counts the bytes so far including the terminator. User "bob" gives
                        // i=12, with the zero at offset 11.
                        i = Size + 8 + 1;
                        Buf[0 + (i - 1)] = 0;
                        IP = null;
                        try
                        {
                            IP = System.Net.IPAddress.Parse(Host);
                        }
                        catch (System.FormatException e)
                        {
                        }
                        if (IP == null)
                        {
                            if (FSocksResolveAddress)
                            {
                                Size = (HostBytes != null) ? (int)HostBytes.Length : 0;
                                // When the proxy resolves the name, a fixed value fills the
                                // address slot and the host name plus a zero byte follow the user
                                // id. With user "bob" and host "example.org", the name occupies
                                // offsets 12 to 22, the zero sits at 23, and i=24.
                                SBUtils.__Global.PlaceIntToByteArray(ref Buf, 4, 4278190080);
                                SBUtils.__Global.Move(HostBytes, 0, Buf, 0 + i, Size);
                                i = i + Size + 1;
                                Buf[0 + (i - 1)] = 0;
                            }
                            else
                            {
                                // For local resolution, the first resolved address goes into
                                // offsets 4 to 7 and nothing follows the user id.
                                try
                                {
                                    IP = System.Net.Dns.GetHostByName(Host).AddressList[0];
                                    SBUtils.__Global.PlaceIntToByteArray(ref Buf, 4, (uint)IP.Address);
                                }
                                catch
                                {
                                    return result;
                                }
                            }
                        }
                        else
                            SBUtils.__Global.PlaceIntToByteArray(ref Buf, 4, (uint)IP.Address);
                        if (!SocksSendReceive(Timeout, ref Buf, i, out Size, ref Buf, 1024, out Size, false))
                            return result;
                        // The second reply byte must be 90. Any other value leaves the result at
                        // -1.
                        if (Buf[1] == 90)
                            result = 0;
                        else
                            return result;
                        // This reply is 8 bytes long, so anything beyond offset 8 is pushed back
                        // into FBuffer.
                        if ((result == 0) && (Size > 8))
                            ReturnData(Buf, 8, Size - 8);
                    }
                }
                finally
                {
                    // Unlike HTTPConnect, failures here close with Forced=false, which tries
                    // Shutdown first.
                    if (result != 0 && State == 4)
                        Close(false);

                }
            }
            return result;
        }

        /// <summary>
        /// Setting SOCKS on clears web tunneling through its property. Setting it off leaves the
        /// other flag alone.
        /// </summary>
        protected void SetUseSocks(bool Value)
        {
            FUseSocks = Value;
            if (Value)
                UseWebTunneling = false;
        }
        /// <summary>
        /// This is the mirror of SetUseSocks: turning tunneling on clears UseSocks.
        /// </summary>
        protected void SetUseWebTunneling(bool Value)
        {
            FUseWebTunneling = Value;
            if (Value)
                UseSocks = false;
        }
        /// <summary>
        /// Runs in two phases under one overall Timeout in milliseconds, where 0 means no limit.
        /// First it polls until the socket is writable and calls Send once. Then it polls for data
        /// and appends chunks to readBuf. It stops after the first chunk, or, when NeedDoubleCRLF
        /// is true, once CRLFCRLF appears. It returns false on timeout, error or a closed peer.
        /// </summary>
        protected bool SocksSendReceive(int Timeout, ref byte[] sendBuf, int sendBufSize, out int wasSent, ref byte[] readBuf, int readBufSize, out int wasRead, [DefaultParameterValue(false)] bool NeedDoubleCRLF)
        {
            bool result = false;
            uint StartTime = 0;
            uint Elapsed = 0;
            byte[] tmpReadBuf = default;
            int Remain = 0, i = 0, RecvResult = 0;
            // Both outputs are zeroed up front, so early returns report that nothing was sent or
            // read.
            wasSent = 0;
            wasRead = 0;
            StartTime = (uint)SBUtils.__Global.GetTickCount();
            while (true)
            {
            	Elapsed = SBUtils.__Global.TickDiff(StartTime, (uint)SBUtils.__Global.GetTickCount());
                if ((Timeout > 0) && ((int)Elapsed >= Timeout))
                {
                    result = false;
                    return result;
                }
                // Socket.Poll takes microseconds, and -1 waits indefinitely. For Timeout=5000 with
                // 1200 ms elapsed, Remain = 3800 × 1000 = 3,800,000.
                if (Timeout == 0)
                    Remain = -1;
                else
                    Remain = (Timeout - (int)Elapsed) * 1000;
                RecvResult = -1;
                try
                {
                    if (FSocket.Poll(Remain, System.Net.Sockets.SelectMode.SelectWrite))
                        RecvResult = 1;
                    else
                        RecvResult = 0;
                }
                catch (System.Net.Sockets.SocketException e)
                {
                    __Global.LastNetError = e.ErrorCode;
                    RecvResult = -1;
                }
                catch (System.Exception e)
                {
                    RecvResult = -1;
                }

                // A poll that times out (RecvResult 0) loops back, and the elapsed-time check at
                // the top ends the wait.
                if ((0 != RecvResult) && (-1 != RecvResult))
                {
                    // A single Send call is made, and wasSent receives its byte count.
                    if (0 != Send(sendBuf, 0, sendBufSize, ref wasSent))
                    {
                        result = false;
                        return result;
                    }
                    break;
                }
                else if (RecvResult == -1)
                {
                    result = false;
                    return result;
                }
            }
            i = 0;
            // readBuf is cleared only after the send. Callers pass the same array as sendBuf, so
            // clearing it earlier would wipe the request, and leaving old request bytes in it
            // could fake a CRLFCRLF match.
            SBUtils.__Global.FillChar(readBuf, readBufSize, 0, 0);
            wasRead = 0;
            while (true)
            {
            	Elapsed = (uint)((int)SBUtils.__Global.GetTickCount() - StartTime);
                if ((Timeout > 0) && ((int)Elapsed >= Timeout))
                {
                    result = false;
                    break;
                }
                if (Timeout == 0)
                    Remain = -1;
                else
                     Remain = (Timeout - (int)Elapsed) * 1000;
                RecvResult = -1;
                try
                {
                    if (FSocket.Poll(Remain, System.Net.Sockets.SelectMode.SelectRead))
                        RecvResult = 1;
                    else
                        RecvResult = 0;
                }
                catch (System.Net.Sockets.SocketException e)
                {
                    __Global.LastNetError = e.ErrorCode;
                    RecvResult = -1;
                }
                if ((0 != RecvResult) && (-1 != RecvResult))
                {
                    SBUtils.__Global.SetLength(ref tmpReadBuf, readBufSize);
                    // This goes through the class's own Receive, so bytes already in FBuffer come
                    // first. Remain is reused as the received count. Receiving zero bytes means
                    // the peer closed, which counts as failure.
                    if (0 != Receive(ref tmpReadBuf, readBufSize, ref Remain) || Remain == 0)
                    {
                    	result = false;
                        break;
                    }
                    // Chunks are appended at offset i. readBufSize shrinks, so the next read asks
                    // only for the room left.
                    SBUtils.__Global.Move(tmpReadBuf, 0, readBuf, i, Remain);
                    i = i + Remain;
                    wasRead = wasRead + Remain;
                    readBufSize = readBufSize - Remain;
                    if (NeedDoubleCRLF)
                    {
                        // Every possible start of the four-byte terminator is rescanned over all
                        // data so far. With wasRead=10, j runs from 0 to 6.
                        Remain = wasRead - 4;
                        for (int j = 0; j <= Remain; j++)
                        {
                            if (SBUtils.__Global.CompareMem(readBuf, j, CRLFCRLF, 0, (CRLFCRLF != null) ? (int)CRLFCRLF.Length : 0))
                            {
                                result = true;
                                return result;
                            }
                        }
                    }
                    else
                    {
                        result = true;
                        break;
                    }
                }
                else if (RecvResult == -1)
                {
                    result = false;
                    break;
                }
            }
            return result;
        }

        /// <summary>
        /// Starts a non-blocking connect with BeginConnect. Init(0) creates a TCP socket if there
        /// is none, and the state must be 2 or 3. It returns -1 and leaves the state at 6 while the
        /// connect is pending, or reaches state 4 if the callback already finished. Other errors
        /// set the state to 2 and return the error code.
        /// </summary>
        protected int StartAsyncConnect()
        {
            int result = 0;
            System.Net.IPAddress IP = null;
            if (FSocket == null && Init(0) != 0)
                throw new EElSocketError("Not a socket", 96259, 0);
            switch (State)
            {
                case 2:
                case 3:
                    break;
            	default:
                    throw new EElSocketError("Wrong socket state", 96258, 0);
            }
            try
            {
                FState = 1;
                try
                {
                    // An IP literal is used as is. Otherwise the first DNS result is used.
                    IP = System.Net.IPAddress.Parse(Address);
                }
                catch
                {
                    IP = null;
                }
                if (IP == null)
                    IP = System.Net.Dns.Resolve(Address).AddressList[0];
                FSocket.BeginConnect(new System.Net.IPEndPoint(IP, Port), new System.AsyncCallback(OnSocketConnectCallback), this);
                // After BeginConnect, LastNetError is set to 10035 on purpose, so the block below
                // takes its "in progress" branch.
                result = -1;
                __Global.LastNetError = 10035;
            }
            catch (System.Net.Sockets.SocketException e)
            {
                __Global.LastNetError = e.ErrorCode;
                result = __Global.LastNetError;
                FState = 2;
            }catch(System.Exception e)
            {
                __Global.LastNetError= - 1;
                result = -1;
                FState = 2;
            }
            if (result != 0)
            {
                // Locking the same object as OnSocketConnectCallback keeps this state decision
                // from racing the callback's write. If the callback already set state 4, it stays
                // 4. Otherwise the state becomes 6. Code 10056 is treated as already connected,
                // and 10035 and 10036 as pending.
                System.Threading.Monitor.Enter(this);
                int localWsaErrno = __Global.LastNetError;
                if (localWsaErrno != 10035 && localWsaErrno != 10056 && localWsaErrno != 10036)
                {
                    FState = 2;
                    result = localWsaErrno;
                }
                else
                {
                    if (localWsaErrno == 10056)
                        FState = 4;
                    else
                    {
                        if (FState != 4)
                            FState = 6;
                    }
                }
                System.Threading.Monitor.Exit(this);
            }else
                FState = 4;
            if (FState == 4)
            {
            	FinishAsyncConnect();
            }
            else
            {
                // When the connect neither completed nor is pending, the last network error
                // becomes the result.
                if (FState != 6)
                    result = __Global.LastNetError;
            }
            return result;
        }

        /// <summary>
        /// Runs on a thread-pool thread when BeginConnect completes. EndConnect throws if the
        /// connect failed, and the empty catch then leaves FState unchanged. Only a successful
        /// connect moves it to 4.
        /// </summary>
        protected void OnSocketConnectCallback(System.IAsyncResult ar)
        {
            try
            {
                TElSocket S = ar.AsyncState as TElSocket;
                S.FSocket.EndConnect(ar);
                System.Threading.Monitor.Enter(S);
                S.FState = 4;
                System.Threading.Monitor.Exit(S);
            }
            catch
            {
            }
        }

        /// <summary>
        /// Performs a reverse DNS lookup of the bound address, but only when the state is 3 or 4.
        /// In any other state it returns an empty string.
        /// </summary>
        protected string GetLocalHostName()
        {
            string result = "";
            if (State == 3 || State == 4)
            {
                System.Net.IPHostEntry HostEntry = System.Net.Dns.GetHostByAddress(BoundAddress);
                if (HostEntry != null)
                    result = HostEntry.HostName;
            }
            return result;
        }

        /// <summary>
        /// Reads the live socket's peer endpoint, so it needs a connected FSocket. Address, by
        /// contrast, returns the stored destination.
        /// </summary>
        protected string GetRemoteAddress()
        {
            return ((System.Net.IPEndPoint)FSocket.RemoteEndPoint).Address.ToString();
        }
        /// <summary>
        /// The FDisposed flag makes this run once. A managed dispose closes the socket gracefully.
        /// base.Dispose runs in finally even if Close throws.
        /// </summary>
        protected override void Dispose(bool Disposing)
        {
            if (!FDisposed)
            {
                try
                {
                    if (Disposing)
                    {
                        if (this != null)
                            Close(false);
                        System.GC.SuppressFinalize(this);
                    }
                    FDisposed = true;
                }
                finally
                {
                    base.Dispose(Disposing);
                }
            }
        }
        /// <summary>
        /// No socket exists yet (state 0). The read-ahead buffer starts at 16384 bytes, and the
        /// SOCKS version selector starts at 1.
        /// </summary>
        public TElSocket(Component Owner)
        {
            FSocket = null;
            FSktType = 0;
            FState = 0;
            SBUtils.__Global.SetLength(ref FBuffer, 16384);
            FSocksVersion = 1;
            FProxyResult = 0;
        }
        public TElSocket() : this(null)
        {

        }

        /// <summary>
        /// Discards any unread buffered bytes. Forced skips Shutdown, and Shutdown errors are
        /// ignored. With no socket but state 1, only the state is reset.
        /// </summary>
        public void Close(bool Forced)
        {
            if (FSocket != null)
            {
                FBufStart = 0;
                FBufLen = 0;
                if (!Forced)
                {
                    try
                    {
                        FSocket.Shutdown(System.Net.Sockets.SocketShutdown.Both);
                    }
                    catch
                    {
                    }
                }
                FSocket.Close();
                FSocket = null;
                FState = 0;
            }else if (FState == 1)
            {
                CloseRequest = true;
                FState = 0;
            }
            
        }

        /// <summary>
        /// Performs a blocking Socket.Connect to Address:Port. It first binds when a local address
        /// is configured and the state is not yet 3. On success it records the local endpoint and
        /// sets the state to 4. On failure the state is left as it was and the error code is
        /// returned.
        /// </summary>
        public int AsyncConnect(int Timeout)
        {
            int result = 0;
            System.Net.IPAddress IP = null;
            FProxyResult = 0;
            if (FLocalAddress != null && FLocalAddress.Length > 0 && FState != 3)
                result = Bind();
            if (result != 0)
                return result;
            // Init(0) builds a TCP socket. If FSocket is null while the state is not 0 or 2, Init
            // throws instead.
            if (FSocket == null && Init(0) != 0)
                throw new EElSocketError("Not a socket", 96259, 0);
            switch (State)
            {
                case 2:
                case 3:
                    break;
                default:
                    throw new EElSocketError("Wrong socket state", 96258, 0);
            }
            try
            {
                try
                {
                    IP = System.Net.IPAddress.Parse(Address);
                }
                catch
                {
                    IP = null;
                }
                if (IP == null)
                    IP = System.Net.Dns.Resolve(Address).AddressList[0];
                FSocket.Connect(new System.Net.IPEndPoint(IP, Port));
                FBoundAddress = ((System.Net.IPEndPoint)FSocket.LocalEndPoint).Address.ToString();
                FBoundPort = ((System.Net.IPEndPoint)FSocket.LocalEndPoint).Port;
                result = 0;
            }catch(System.Net.Sockets.SocketException e)
            {
                __Global.LastNetError = e.ErrorCode;
                result = __Global.LastNetError;
             
            }catch(System.Exception e)
            {
            	__Global.LastNetError = -1;
                result = -1;
            }
            if (result == 0)
                FState = 4;
            return result;
        }

        public static void FinalizeWinSock()
        {
        }
        /// <summary>
        /// Allowed only in states 0 and 2, and both paths clear the read-ahead indices. From state
        /// 0 it creates the socket (0 for stream, 1 for datagram) while briefly in state 1. From
        /// state 2 it creates nothing. Success ends in state 2, and a creation error falls back to
        /// state 0 and returns the error code.
        /// </summary>
        public int Init(int SktType)
        {
            switch (FState)
            {
                case 0:
                case 2:
                    break;
                default:
                    throw new EElSocketError("Wrong socket state", 96258, 0);
            }
            FBufStart = 0;
            FBufLen = 0;
            int result = 0;
            switch (FState)
            {
                case 0:
                    FState = 1;
                    FSktType = SktType;
                    if (FSocket == null)
                    {
                        result = 0;
                        try
                        {
                            switch (SktType)
                            {
                                case 0:
                                    FSocket = new System.Net.Sockets.Socket(System.Net.Sockets.AddressFamily.InterNetwork, System.Net.Sockets.SocketType.Stream, System.Net.Sockets.ProtocolType.IP);
                                    break;
                                case 1:
                                    FSocket = new System.Net.Sockets.Socket(System.Net.Sockets.AddressFamily.InterNetwork, System.Net.Sockets.SocketType.Dgram, System.Net.Sockets.ProtocolType.IP);
                                    break;
                            }
                        }
                        catch (System.Net.Sockets.SocketException e)
                        {
                            __Global.LastNetError = e.ErrorCode;
                            result = __Global.LastNetError;
                            FState = 0;
                        }
                        catch (System.Exception e)
                        {
                            __Global.LastNetError = -1;
                            result = -1;
                            FState = 0;

                        }
                    }
                    else
                        result = 0;
                    break;
                default:
                    result = 0;
                    break;
            }
            if (result == 0)
                FState = 2;
            return result;
        }

        public static void InitializeWinSock()
        {
        }
        /// <summary>
        /// Requires state 4 and returns 0 with Received set, or an error code. Buffered bytes are
        /// served first. Otherwise a request larger than FBuffer reads straight into Data. Smaller
        /// requests refill FBuffer from the socket and recurse once to copy out of it.
        /// </summary>
        public int Receive(ref byte[] Data, int DataLen, ref int Received)
        {
            int result = 0;
            int ToRecv = default;
            if (State != 4)
                throw new EElSocketError("Wrong socket state", 96258, 0);
            if (FBufLen > FBufStart)
            {
                result = 0;
                // Example: FBufStart=0, FBufLen=100 and DataLen=30 copy 30 bytes and set FBufStart
                // to 30. A later call with DataLen ≥ 70 takes the rest and resets the buffer to
                // empty.
                if ((FBufLen - FBufStart) > DataLen)
                    Received = DataLen;
                else
                    Received = FBufLen - FBufStart;
                SBUtils.__Global.Move(FBuffer, FBufStart, Data, 0, Received);
                if (Received < FBufLen - FBufStart)
                    FBufStart = FBufStart + Received;
                else
                {
                    FBufStart = 0;
                    FBufLen = 0;
                }
            }
            else
            {
                try
                {
                    if (DataLen > ((FBuffer != null) ? (int)FBuffer.Length : 0))
                    {
                        // The direct read asks for at most the bytes already queued in the socket
                        // (Available).
                        ToRecv = (int)SBUtils.__Global.Min((long)FSocket.Available, (long)DataLen);
                        result = FSocket.Receive(Data, ToRecv, System.Net.Sockets.SocketFlags.None);
                    }
                    else
                    {
                        // FBufStart is 0 here, because every path that empties the buffer resets
                        // both indices. The blocking read can fill the whole array.
                        result = FSocket.Receive(FBuffer, (FBuffer != null) ? (int)FBuffer.Length : 0, System.Net.Sockets.SocketFlags.None);
                        FBufLen = result;
                        // The recursive call takes the buffered branch. A zero-byte read, meaning
                        // the peer closed, returns 0 with Received=0.
                        if (FBufLen > 0)
                            Receive(ref Data, DataLen, ref Received);
                        else
                            Received = 0;
                        result = 0;
                        return result;
                    }
                }
                catch (System.Net.Sockets.SocketException e)
                {
                    Received = 0;
                    __Global.LastNetError = e.ErrorCode;
                    result = -1;
                }catch(System.Exception e)
                {
                    Received = 0;
                    // Exceptions other than socket errors do not update LastNetError, so the
                    // previous value is what gets returned.
                    string s = e.Message;
                    result = -1;
                }
                if (result == -1)
                {
                    Received = 0;
                    result = __Global.LastNetError;
                }else
                {
                    Received = result;
                    result = 0;
                }
            }
            return result;
        }
        /// <summary>
        /// Requires state 4 and makes a single Socket.Send. On success it returns 0 and sets Sent
        /// to the bytes accepted. On failure Sent is 0 and the error code is returned.
        /// </summary>
        public int Send(byte[] Data, int Start, int Len, ref int Sent)
        {
            int result;
            if (State != 4)
                throw new EElSocketError("Wrong socket state", 96258, 0);
            try
            {
                result = FSocket.Send(Data, Start, Len, System.Net.Sockets.SocketFlags.None);
            }catch(System.Net.Sockets.SocketException e)
            {
                __Global.LastNetError = e.ErrorCode;
                result = -1;
            }catch(System.Exception e)
            {
                __Global.LastNetError = -1;
                result = -1;
            }
            if (result == -1)
            {
                Sent = 0;
                result = __Global.LastNetError;
            }else
            {
                Sent = result;
                result = 0;
            }
            return result;
        }
        /// <summary>
        /// In state 4 it delegates to Receive and reports the stored remote endpoint. In state 3 it
        /// receives one datagram and reports its sender. Any other state throws.
        /// </summary>
        public int ReceiveFrom(ref byte[] Data, int DataLen, ref int Received, ref string RemoteAddress, ref ushort RemotePort)
        {
            int result;
            if (State == 4)
            {
                result = Receive(ref Data, DataLen, ref Received);
                RemoteAddress = FRemoteAddress;
                	RemotePort = (ushort)FRemotePort;
            }else
            {
            	if(State != 3)
                    throw new EElSocketError("Wrong socket state", 96258, 0);
                System.Net.IPEndPoint sockAddr = new System.Net.IPEndPoint(System.Net.IPAddress.Any, 0);
                System.Net.EndPoint sockAddr1 = sockAddr;
                try
                {
                    Received = FSocket.ReceiveFrom(Data, DataLen, System.Net.Sockets.SocketFlags.None, ref sockAddr1);
                    RemotePort = (ushort)((System.Net.IPEndPoint)sockAddr1).Port;
                    RemoteAddress = ((System.Net.IPEndPoint)sockAddr1).Address.ToString();
                    result = 0;
                }catch(System.Net.Sockets.SocketException e)
                {
                    Received = 0;
                    __Global.LastNetError = e.ErrorCode;
                    result = __Global.LastNetError;
                }
            }
            return result;
        }
        /// <summary>
        /// In state 4 it ignores the address arguments and calls Send. Otherwise it sends a
        /// datagram to the given host, which is resolved by DNS unless it is the literal broadcast
        /// address. A failed lookup throws, and a failed send returns the error code.
        /// </summary>
        public int SendTo(byte[] Data, int Start, int Len, ref int Sent, string RemoteAddress, ushort RemotePort)
        {
            int result;
            System.Net.IPHostEntry host = default;
            System.Net.IPEndPoint sockAddr = default;
            if (State == 4)
            {
                result = Send(Data, Start, Len, ref Sent);
            }else
            {
                if(RemoteAddress != "255.255.255.255")
                {
                    try
                    {
                        host = System.Net.Dns.Resolve(RemoteAddress);
                        // The long Address property is used to build the endpoint, so only IPv4
                        // results fit.
                        sockAddr = new System.Net.IPEndPoint(host.AddressList[0].Address, RemotePort);
                    }
                    catch
                    {
                        throw new EElSocketError("Invalid address", 96260, 0);
                    }
                }else
                    sockAddr = new System.Net.IPEndPoint(System.Net.IPAddress.Broadcast, RemotePort);
                try
                {
                    Sent = FSocket.SendTo(Data, Start, Len, System.Net.Sockets.SocketFlags.None, sockAddr);
                    // Sending from an unbound state-2 socket makes the system assign a local
                    // endpoint. It is copied into ListenAddress and ListenPort.
                    if (FState == 2 && FSocket.LocalEndPoint != null)
                    {
                        FLocalPort = ((System.Net.IPEndPoint)FSocket.LocalEndPoint).Port;
                        FLocalAddress = ((System.Net.IPEndPoint)FSocket.LocalEndPoint).Address.ToString();
                    }
                    result = 0;
                }catch(System.Net.Sockets.SocketException e)
                {
                    __Global.LastNetError = e.ErrorCode;
                    result = __Global.LastNetError;
                }catch(System.Exception e)
                {
                    __Global.LastNetError = -1;
                    result = -1;
                }
            }
            return result;
        }
        public int AddToMulticastSrv(string GroupAddress, string BindAddress)
        {
            int result;
            if (State != 3)
                throw new EElSocketError("Wrong socket state", 96258, 0);
            try
            {
                string tempBindAddress;
                if (BindAddress == null || BindAddress.Length == 0)
                    tempBindAddress = "255.255.255.255";
                else
                    tempBindAddress = BindAddress;
                FSocket.SetSocketOption(System.Net.Sockets.SocketOptionLevel.IP,
                    System.Net.Sockets.SocketOptionName.AddMembership,
                    new System.Net.Sockets.MulticastOption(System.Net.IPAddress.Parse(GroupAddress), System.Net.IPAddress.Parse(tempBindAddress)));
                result = 0;
            }catch(System.Net.Sockets.SocketException e)
            {
                __Global.LastNetError = e.ErrorCode;
                result = __Global.LastNetError;
            }catch(System.Exception e)
            {
                __Global.LastNetError = -1;
                result = -1;
            }
            return result;
        }
        public int AddToMulticastCli(string BindAddress, byte TTL, bool DoLoop)
        {
            int result;
            switch (State)
            {
                case 3:
                case 2:
                    break;
                default:
                    throw new EElSocketError("Wrong socket state", 96258, 0);
            }
            try
            {
                int tempDoLoop;
                if (DoLoop)
                    tempDoLoop = 1;
                else
                    tempDoLoop = 0;
                if (BindAddress == null || BindAddress.Length == 0)
                    FSocket.SetSocketOption(System.Net.Sockets.SocketOptionLevel.IP,
                        System.Net.Sockets.SocketOptionName.MulticastInterface, (int)System.Net.IPAddress.Parse("255.255.255.255").Address);
                else
					FSocket.SetSocketOption(System.Net.Sockets.SocketOptionLevel.IP,
						System.Net.Sockets.SocketOptionName.MulticastInterface, (int)System.Net.IPAddress.Parse(BindAddress).Address);
                FSocket.SetSocketOption(System.Net.Sockets.SocketOptionLevel.IP,
                    System.Net.Sockets.SocketOptionName.MulticastTimeToLive, TTL);
                FSocket.SetSocketOption(System.Net.Sockets.SocketOptionLevel.IP,
                    System.Net.Sockets.SocketOptionName.MulticastLoopback, tempDoLoop);
                result = 0;
            }catch(System.Net.Sockets.SocketException e)
            {
                __Global.LastNetError = e.ErrorCode;
                result = __Global.LastNetError;
            }catch(System.Exception e)
            {
                __Global.LastNetError = -1;
                result = -1;
            }
            return result;
        }
        /// <summary>
        /// Returns true at once when read-ahead bytes remain, without touching the socket. WaitTime
        /// is in milliseconds: 0 only checks Available, and -1 polls with no limit. WaitTime=250
        /// becomes Poll(250000).
        /// </summary>
        public bool CanReceive([DefaultParameterValue(0)] int WaitTime)
        {
            bool result;
            if (FBufLen > FBufStart)
            {
                result = true;
                return result;
            }
            try
            {
                if (WaitTime == 0)
                    result = FSocket.Available > 0;
                else
                {
                    if (FSocket.Available == 0)
                    {
                        if (WaitTime != -1)
                            WaitTime = WaitTime * 1000;
                        result = FSocket.Poll(WaitTime, System.Net.Sockets.SelectMode.SelectRead);
                    }else
                        result = true;
                }
            }catch(System.Net.Sockets.SocketException e)
            {
                __Global.LastNetError = e.ErrorCode;
                result = false;
            }
            return result;
        }
        /// <summary>
        /// WaitTime is in milliseconds and converted to microseconds for Poll, with -1 kept as no
        /// limit. Exceptions make it return true and set LastNetError.
        /// </summary>
        public bool CanSend([DefaultParameterValue(0)] int WaitTime)
        {
            bool result;
            try
            {
                if (WaitTime != -1)
                    WaitTime = WaitTime * 1000;
                result = FSocket.Poll(WaitTime, System.Net.Sockets.SelectMode.SelectWrite);
            }catch(System.Net.Sockets.SocketException e)
            {
                __Global.LastNetError = e.ErrorCode;
                result = true;
            }catch(System.Exception e)
            {
                __Global.LastNetError = -1;
                result = true;
            }
            return result;
        }
        /// <summary>
        /// On a listening socket, readability means a connection is waiting. WaitTime uses the same
        /// millisecond conversion as CanReceive.
        /// </summary>
        public bool CanAccept([DefaultParameterValue(0)] int WaitTime)
        {
            bool result;
            try
            {
                if (WaitTime != -1)
                    WaitTime = WaitTime * 1000;
                result = FSocket.Poll(WaitTime, System.Net.Sockets.SelectMode.SelectRead);
            }catch(System.Net.Sockets.SocketException e)
            {
                __Global.LastNetError = e.ErrorCode;
                result = false;
            }
            return result;
        }
        /// <summary>
        /// SOCKS takes priority over web tunneling, and the direct connect is used when neither
        /// flag is set.
        /// </summary>
        public int Connect(int Timeout)
        {
            int result;
            FProxyResult = 0;
            if (FUseSocks)
                result = SocksConnect(Timeout);
            else if(FUseWebTunneling)
                result = HTTPConnect(Timeout);
            else
                result = AsyncConnect(Timeout);
            return result;
        }
        /// <summary>
        /// Creates the socket if needed and requires state 2. It binds to ListenAddress, or any
        /// interface when that is empty, on ListenPort, where 0 lets the system pick. The actual
        /// endpoint goes to BoundAddress and BoundPort, and success sets state 3.
        /// </summary>
        public int Bind()
        {
            int result;
            System.Net.IPAddress I = default;
            if (FSocket == null && Init(0) != 0)
                throw new EElSocketError("Not a socket", 96259, 0);
            if (State != 2)
                throw new EElSocketError("Wrong socket state", 96258, 0);
            try
            {
                if (FLocalAddress == null || FLocalAddress.Length == 0)
                    I = System.Net.IPAddress.Any;
                else
                    I = System.Net.IPAddress.Parse(FLocalAddress);
                FSocket.Bind(new System.Net.IPEndPoint(I, FLocalPort));
                
                FBoundAddress = ((System.Net.IPEndPoint)FSocket.LocalEndPoint).Address.ToString();
                FBoundPort = ((System.Net.IPEndPoint)FSocket.LocalEndPoint).Port;
                result = 0;
            }catch(System.Net.Sockets.SocketException e)
            {
                __Global.LastNetError = e.ErrorCode;
                result = __Global.LastNetError;
            }catch(System.Exception e)
            {
                __Global.LastNetError = -1;
                result = -1;
            }
            if (result == 0)
                FState = 3;
            return result;
        }
        /// <summary>
        /// The listen backlog is 1. Success moves the state from 3 to 5.
        /// </summary>
        public int Listen()
        {
            int result;
            if (FSocket == null && Init(0) != 0)
                throw new EElSocketError("Not a socket", 96259, 0);
            if (State != 3)
                throw new EElSocketError("Wrong socket state", 96258, 0);
            try
            {
                FSocket.Listen(1);
                FState = 5;
                result = 0;
            }
            catch (System.Net.Sockets.SocketException e)
            {
                __Global.LastNetError = e.ErrorCode;
                result = __Global.LastNetError;
            }
            catch (System.Exception e)
            {
                __Global.LastNetError = -1;
                result = -1;
            }
            return result;
        }
        /// <summary>
        /// Blocks until a client connects, then closes the listening socket and adopts the accepted
        /// one. This object becomes the connection in state 4 and can accept no further clients.
        /// </summary>
        public int Accept(int Timeout)
        {
            int result;
            System.Net.Sockets.Socket sock = default;
            if (FSocket == null && Init(0) != 0)
                throw new EElSocketError("Not a socket", 96259, 0);
            if (State != 5)
                throw new EElSocketError("Wrong socket state", 96258, 0);
            try
            {
                sock = FSocket.Accept();
                if (sock == null)
                    throw new System.Exception("");
                FSocket.Close();
                FSocket = sock;
                FBoundAddress = ((System.Net.IPEndPoint)FSocket.LocalEndPoint).Address.ToString();
                FBoundPort = ((System.Net.IPEndPoint)FSocket.LocalEndPoint).Port;
                FRemoteAddress = ((System.Net.IPEndPoint)FSocket.RemoteEndPoint).Address.ToString();
                FRemotePort = ((System.Net.IPEndPoint)FSocket.RemoteEndPoint).Port;
                result = 0;
            }
            catch (System.Net.Sockets.SocketException e)
            {
                __Global.LastNetError = e.ErrorCode;
                result = __Global.LastNetError;
            }
            catch (System.Exception e)
            {
                __Global.LastNetError = -1;
                result = -1;
            }
            if (result == 0)
                FState = 4;
            return result;
        }
        /// <summary>
        /// Waits up to Timeout milliseconds for a pending client. If none arrives, Socket stays
        /// null. Otherwise Socket receives a new state-4 TElSocket that owns the accepted
        /// connection, while this object keeps listening in state 5.
        /// </summary>
        public void Accept(int Timeout, ref TElSocket Socket)
        {
            System.Net.Sockets.Socket sock = default;
            Socket = null;
            if (FSocket == null && Init(0) != 0)
                throw new EElSocketError("Not a socket", 96259, 0);
            if (State != 5)
                throw new EElSocketError("Wrong socket state", 96258, 0);
            if(FSocket.Poll(Timeout * 1000, System.Net.Sockets.SelectMode.SelectRead))
            {
            sock = FSocket.Accept();
            if (sock == null)
                    throw new System.Exception("");
                Socket = new TElSocket();
                Socket.FState = 4;
                Socket.FSocket = sock;
                Socket.FBoundAddress = ((System.Net.IPEndPoint)sock.LocalEndPoint).Address.ToString();
                Socket.FBoundPort = ((System.Net.IPEndPoint)sock.LocalEndPoint).Port;
                Socket.FRemoteAddress = ((System.Net.IPEndPoint)sock.RemoteEndPoint).Address.ToString();
                Socket.FRemotePort = ((System.Net.IPEndPoint)sock.RemoteEndPoint).Port;
            }
        }
        /// <summary>
        /// Binds if needed and starts a non-blocking connect. It then loops while the connect is
        /// pending (state 6), using Select on the main socket and, optionally, on SecondarySocket
        /// for reading or writing. SecEvent is told about secondary activity and can ask for the
        /// attempt to be aborted. It returns 0 once the state is 4, and otherwise 10060 with the
        /// state set to 2.
        /// </summary>
        public int AsyncConnectEx(int Timeout, TElSocket SecondarySocket, bool SecSend, bool SecRecv, TElSocketSecondaryEvent SecEvent)
        {
            int result = 0;
            if (FLocalAddress != null && FLocalAddress.Length > 0 && FState != 3)
                result = Bind();
            if (result != 0)
            	return result;
            // The return value is not used. The outcome is read from State, which the connect
            // callback sets to 4.
            StartAsyncConnect();
            System.Collections.ArrayList SockReadSet = new System.Collections.ArrayList();
            System.Collections.ArrayList SockWriteSet = new System.Collections.ArrayList();
            System.Collections.ArrayList SockExceptSet = new System.Collections.ArrayList();
            uint StartTime = (uint)SBUtils.__Global.GetTickCount();
            int RemainTime = 0;
            // RemainTime actually holds the elapsed milliseconds, and Timeout 0 means wait with no
            // limit.
            while((State == 6) && !((RemainTime >= Timeout) && (Timeout != 0)))
            {
                SockReadSet.Clear();
                SockWriteSet.Clear();
                SockExceptSet.Clear();
                SockWriteSet.Add(FSocket);
                if (SecSend)
                {
                    SockWriteSet.Add(SecondarySocket.FSocket);
                }
                if (SecRecv)
                {
                    SockReadSet.Add(SecondarySocket.FSocket);
                }
                int SelectResult = -1;
                try
                {
                    // Select prunes the lists down to ready sockets. Its timeout is in
                    // microseconds: Timeout=3000 with 1000 ms elapsed waits 2,000,000.
                    System.Net.Sockets.Socket.Select(SockReadSet, SockWriteSet, SockExceptSet, (Timeout == 0) ? -1 : (Timeout - RemainTime) * 1000);
                    SelectResult = SockReadSet.Count + SockWriteSet.Count + SockExceptSet.Count;
                }
                catch (System.Net.Sockets.SocketException e)
                {
                    __Global.LastNetError = e.ErrorCode;
                    SelectResult = -1;
                }
                catch (System.Exception e)
                {
                    SelectResult = -1;
                }
                RemainTime = (int)SBUtils.__Global.TickDiff(StartTime, (uint)SBUtils.__Global.GetTickCount());
                if(SelectResult > 0)
                {
                    bool CloseRequested = false;
                    if (IsSocketInSet(FSocket, SockExceptSet))
                    {
                        result = __Global.LastNetError;
                        FState = 2;
                        Close(true);
                		return result;
                    }
                    if (SecondarySocket != null && (IsSocketInSet(SecondarySocket.FSocket, SockReadSet) || IsSocketInSet(SecondarySocket.FSocket, SockWriteSet)))
                    {
                        // The event receives 2 when the secondary socket is writable and 0 when it
                        // is only readable.
                        int i = 0;
                        if(IsSocketInSet(SecondarySocket.FSocket,SockReadSet))
                            i = 0;
                        if(IsSocketInSet(SecondarySocket.FSocket,SockWriteSet))
                        {
                            if(i == 0)
                                i = 2;
                            else
                                i = 1;
                        }
                        CloseRequested = false;
                        if (SecEvent != null)
                            SecEvent(this, SecondarySocket, i, ref CloseRequested);
                    }
                    // Writability of the main socket restarts the loop, so State is checked again.
                    // A close request from the event is acted on only in passes where the main
                    // socket is not writable.
                    if (IsSocketInSet(FSocket, SockWriteSet))
                    {
                        continue;
                    }
                    if (CloseRequested)
                    {
                        FState = 2;
                        Close(true);
                        result = -1;
                        return result;
                    }
                }else if (SelectResult == -1)
                {
                    FState = 2;
                    result = __Global.LastNetError;
                    return result;
                }
            }
            // Every exit from the loop without state 4, including a timeout, ends here with state
            // 2 and 10060.
            if (State != 4)
            {
                FState = 2;
                result = 10060;
            }
            else
                result = 0;
            return result;
        }
        /// <summary>
        /// ArrayList.Contains uses Equals, which for Socket compares references. This matches the
        /// exact objects placed in the Select lists.
        /// </summary>
        private bool IsSocketInSet(System.Net.Sockets.Socket ASocket, System.Collections.ArrayList ASet)
        {
            return ASet.Contains(ASocket);
        }

        /// <summary>
        /// Header terminator searched for by SocksSendReceive when NeedDoubleCRLF is set.
        /// </summary>
        private static readonly byte[] CRLFCRLF = {13, 10, 13, 10};
        /// <summary>
        /// Each read performs a new reverse DNS lookup. In any state other than 3 or 4 it returns
        /// an empty string.
        /// </summary>
        public string LocalHostName
        {
            get
            {
                return GetLocalHostName();
            }
        }
        /// <summary>
        /// Comes from the live socket, not from the configured Address, so it needs a connected
        /// socket.
        /// </summary>
        public string RemoteAddress
        {
            get
            {
                return GetRemoteAddress();
            }
        }
        public int State
        {
            get
            {
                return FState;
            }
        }
        /// <summary>
        /// Reading returns the stored destination. Writing is allowed only in state 0 or 2.
        /// </summary>
        public string Address
        {
            get
            {
                return FRemoteAddress;
            }
            set
            {
                SetAddress(value);
            }
        }
        public int Port
        {
            get
            {
                return FRemotePort;
            }
            set
            {
                SetPort(value);
            }
        }
        /// <summary>
        /// Used by Bind as the local port. It has no state check, unlike Port.
        /// </summary>
        public int ListenPort
        {
            get
            {
                return FLocalPort;
            }
            set
            {
                FLocalPort = value;
            }
        }
        /// <summary>
        /// A non-empty value makes Connect and AsyncConnectEx bind before connecting.
        /// </summary>
        public string ListenAddress
        {
            get
            {
                return FLocalAddress;
            }
            set
            {
                FLocalAddress = value;
            }
        }
        /// <summary>
        /// The port the system actually assigned, which can differ from ListenPort when that is 0.
        /// </summary>
        public int BoundPort
        {
            get
            {
                return FBoundPort;
            }
        }
        public string BoundAddress
        {
            get
            {
                return FBoundAddress;
            }
        }
        public int SocksAuthentication
        {
            get
            {
                return FSocksAuthentication;
            }
            set
            {
                FSocksAuthentication = value;
            }
        }
        public string SocksPassword
        {
            get
            {
                return FSocksPassword;
            }
            set
            {
                FSocksPassword = value;
            }
        }
        public int SocksPort
        {
            get
            {
                return FSocksPort;
            }
            set
            {
                FSocksPort = value;
            }
        }
        public bool SocksResolveAddress
        {
            get
            {
                return FSocksResolveAddress;
            }
            set
            {
                FSocksResolveAddress = value;
            }
        }
        public string SocksServer
        {
            get
            {
                return FSocksServer;
            }
            set
            {
                FSocksServer = value;
            }
        }
        public string SocksUserCode
        {
            get
            {
                return FSocksUserCode;
            }
            set
            {
                FSocksUserCode = value;
            }
        }
        /// <summary>
        /// The value 1 selects the requests that begin with byte 5, and any other value selects the
        /// requests that begin with byte 4.
        /// </summary>
        public int SocksVersion
        {
            get
            {
                return FSocksVersion;
            }
            set
            {
                FSocksVersion = value;
            }
        }
        /// <summary>
        /// Setting it true clears UseWebTunneling.
        /// </summary>
        public bool UseSocks
        {
            get
            {
                return FUseSocks;
            }
            set
            {
                SetUseSocks(value);
            }
        }
        /// <summary>
        /// Setting it true clears UseSocks.
        /// </summary>
        public bool UseWebTunneling
        {
            get
            {
                return FUseWebTunneling;
            }
            set
            {
                SetUseWebTunneling(value);
            }
        }
        public string WebTunnelAddress
        {
            get
            {
                return FWebTunnelAddress;
            }
            set
            {
                FWebTunnelAddress = value;
            }
        }
        /// <summary>
        /// Only 1 makes HTTPConnect send Basic credentials.
        /// </summary>
        public int WebTunnelAuthentication
        {
            get
            {
                return FWebTunnelAuthentication;
            }
            set
            {
                FWebTunnelAuthentication = value;
            }
        }
        public string WebTunnelPassword
        {
            get
            {
                return FWebTunnelPassword;
            }
            set
            {
                FWebTunnelPassword = value;
            }
        }
        public int WebTunnelPort
        {
            get
            {
                return FWebTunnelPort;
            }
            set
            {
                FWebTunnelPort = value;
            }
        }
        public string WebTunnelUserId
        {
            get
            {
                return FWebTunnelUserId;
            }
            set
            {
                FWebTunnelUserId = value;
            }
        }
        /// <summary>
        /// The last HTTP tunnel status parsed by HTTPConnect, or 0 after a reset by Connect or
        /// AsyncConnect.
        /// </summary>
        public int ProxyResult
        {
            get
            {
                return FProxyResult;
            }
        }
    }
}
