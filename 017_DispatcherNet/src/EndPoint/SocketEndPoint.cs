/*
 * Wraps a connected TCP socket as an IEndPoint that sends and receives text encoded with code page
 * 850. StartEngine runs Run on its own thread, which polls the socket, accumulates received text
 * and hands it to OnReceive, splitting at newlines when JSON framing applies. When that loop ends,
 * Clean closes the socket and raises OnClose. StopEngine and Close stop the loop by closing the
 * socket and setting hSignal, which Run checks on each pass.
 */
using System;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace Dispatcher.Net.EndPoint
{
    /// <summary>
    /// Framing that Run chooses for the current buffer; Run assigns only Undefined and Json.
    /// </summary>
    enum MessageType
    {
        Undefined = -1,
        Json = 0,
        Binary,
        ProtBuf
    }

    public class SKEndPoint: IEndPoint
    {
        Socket _socket;
        AutoResetEvent hSignal;
        Thread thEngine;
        bool disposed;
        public SKEndPoint(Socket socket)
        {
            _socket = socket;
            TypeOfProtocol = TYPEOFPROTOCOL.tpJSON;
            OnReceive = x => {};
            OnClose = x => { };
            OnError = x => { };
            
        }

        public Socket Socket
        {
            get { return _socket; }
        }

        public Action<string> OnReceive { get; set; }

        public Action<object> OnClose { get; set; }

        public Action<Exception> OnError { get; set; }

        public TYPEOFPROTOCOL TypeOfProtocol { get; set; }

        /// <summary>
        /// Returns the bytes sent, -1 with no socket, -2 when not connected, and -3 for the one
        /// socket error code that is logged rather than rethrown; other socket errors propagate.
        /// </summary>
        public int Send(string message)
        {
            int i = 0;
            if (_socket == null)
            {
                return -1;
            }
            if (!_socket.Connected)
            {
                return -2;
            }
            // Under JSON framing each message must end in a newline, which is what Run splits on:
            // "{x}" becomes "{x}\n" and an empty message becomes "\n".
            if (TypeOfProtocol == TYPEOFPROTOCOL.tpJSON && (message.Length == 0 || message[message.Length - 1] != '\n'))
            {
                message += "\n";
            }
			byte[] buf = new byte[message.Length + 1];
            buf = Encoding.GetEncoding(850).GetBytes(message);
            try
            {
                // Blocking is turned on only around the send and switched back off afterwards,
                // leaving the socket non-blocking for Run's reads.
                _socket.Blocking = true;
                // Code page 850 is single-byte, so message.Length equals the encoded byte count.
                i = _socket.Send(buf, message.Length, SocketFlags.None);
                HostLog.Info(string.Format("SKEndPoint.Send from: {0} - msg: {1}", _socket.RemoteEndPoint.ToString(), message));
            }
            catch (SocketException e) 
            {
            	if (e.ErrorCode != 10035)
            		throw;
                HostLog.Error("SKEndPoint.Send error: ", e);
                i = -3;
            }
            _socket.Blocking = false;
            return i;
        }

        /// <summary>
        /// Reads only what is already buffered: the array is sized to Available, so with nothing
        /// pending it receives zero bytes and returns an empty string.
        /// </summary>
        public string Read()
        {
			string result = "";
			byte[] buf = null;
			int i = 0;
            try
            {
				buf = new byte[ _socket.Available];
				i = _socket.Receive(buf);
				result = Encoding.GetEncoding(850).GetString(buf, 0, i);
                HostLog.Info(string.Format("SKEndPoint.Read from: {0} - msg: {1}", _socket.RemoteEndPoint.ToString(), result));
            }
            catch (SocketException e) {
            	if (e.ErrorCode != 10035) {
                    HostLog.Error("SKEndPoint.Read error: ", e);
            		throw;
            	}
            }
            return result;
        }

        /// <summary>
        /// Any exception, such as polling a socket that StopEngine has closed, yields false, which
        /// lets Run reach its stop check.
        /// </summary>
        public bool Poll(int microSeconds, SelectMode mode)
        {
            bool result = false;
            try
            {
                if (_socket != null)
                {
                    result = _socket.Poll(microSeconds, mode);
                }
            }
            catch (Exception)
            {
            }
            return result;
        }

        public void Close()
        {
            if (thEngine != null)
            {
                StopEngine();
            }
            _socket.Close();
        }

        public TYPEOFENDPOINT EndpointType
        {
            get { return TYPEOFENDPOINT.TCPSOCKTYPE; }
        }

        public bool IsAvailable
        {
            get { return _socket.Connected; }
        }

        public int ReceiveBufferSize
        {
            get { return _socket.ReceiveBufferSize; }
            set { _socket.ReceiveBufferSize = value; }
        }

        public int SendBufferSize
        {
            get { return _socket.SendBufferSize; }
            set { _socket.SendBufferSize = value; }
        }
        public Thread StartEngine()
        {
        	try
        	{
                hSignal = new AutoResetEvent(false);
        		thEngine = new Thread(Run);
        		thEngine.Start();
                return thEngine;
        	}
        	catch(Exception e)
        	{
        		HostLog.Error("Errore avvio StartEngine del End Point Socket: ", e);
        	}
            return null;
        }

        /// <summary>
        /// The socket is closed first to wake a pending Poll or Receive, then hSignal is set and
        /// the thread gets two seconds to finish; thEngine is cleared in every case.
        /// </summary>
        public void StopEngine()
        {
        	try
        	{
	        	if (thEngine != null)
	        	{
	        		try
	        		{
	        			if (_socket != null)
	        			{
	        				_socket.Close();
	        			}
	        		}
	        		finally
	        		{
	        			hSignal.Set();
	        			try
		        		{
		        			thEngine.Join(2000);
		        		}
		        		catch 
		        		{
		        			thEngine.Abort();
		        		}
	        		}
	        
	        	}
        	}
        	finally
        	{
        		thEngine = null;
        	}
        }

        private void Run()
        {
            string s = "";
            string sm = "";
            var TypeMessage = MessageType.Undefined;
            // The 1 ms wait is the stop check; each pass then waits up to one second for data.
            while (!hSignal.WaitOne(1, false))
            {
				bool readable = this.Poll(1000000, SelectMode.SelectRead);
				// With nothing readable and nothing buffered there is no work; with a partial JSON
				// buffer the pass goes on, reads an empty chunk and rechecks the buffer.
				if (!readable && s.Length == 0) continue;
				try
            	{

                    string chunk = Read();
                    // A socket reported readable that yields no bytes means the peer has closed,
                    // so the loop ends.
                    if (readable && chunk.Length == 0)
                    {
                        HostLog.Error("Read message nothing, my be close connection");
                        break;
                    }
                    s += chunk;
                    try
                    {
                        if (s.Length > 0)
                        {
                            // JSON framing is chosen only when the protocol is tpJSON and the
                            // buffer starts with '{'; any other buffer is handed over whole by the
                            // default case.
                            if (TypeMessage == MessageType.Undefined && TypeOfProtocol == TYPEOFPROTOCOL.tpJSON && s[0] == '{')
                                TypeMessage = MessageType.Json;
                            int n;
                            switch (TypeMessage)
                            {
                                case MessageType.Json: 
                                    // Everything up to and including the last newline is delivered
                                    // as one string, which may hold several lines: for
                                    // "{a}\n{b}\n{c", n is 8, "{a}\n{b}\n" is passed on and "{c"
                                    // stays buffered.
                                    n = s.LastIndexOf('\n') + 1;
                                    if (n > 0)
                                    {
                                        sm = s.Substring(0);
                                        sm = sm.Substring(0, n);
                                        s = s.Remove(0, n);
                                        if (s.Length == 0)
                                            TypeMessage = MessageType.Undefined;
                                        else
                                            TypeMessage = MessageType.Json;
                                        if (sm.Length > 0)
                                            OnReceive(sm);
                                    }
                                    break;
                                default:
                                    if (s.Length > 0)
                                    {
                                       OnReceive(s);
                                       s = "";
                                    }
                                    break;
                            }
                        }
                        else
                        {
                            HostLog.Error("Read message nothing, my be close connection");
                            break;
                        }
                    }
                    catch (Exception e)
                    {
                        HostLog.Error("Host Controller read message error: ", e);
                        break;
                    }
            	}
            	catch(Exception ex)
            	{
                    HostLog.Error("Host Controller poll endpoint error: ", ex);
                    break;
            	}
            }
            Clean();
        }

        /// <summary>
        /// OnClose runs even if closing the socket throws.
        /// </summary>
        private void Clean()
        {
            try
            {
                if (_socket != null)
                {
                    _socket.Close();
                }
            }
            finally
            {
                if (OnClose != null)
                {
                    OnClose(this);
                }
            }
        }

    }

}
