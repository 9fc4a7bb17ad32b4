/*
 * Wraps a TCP client socket that exchanges length-prefixed text messages, some of them
 * deflate-compressed. Connect sends a one-line handshake and then leaves the socket non-blocking.
 * Assigning EventReceive starts a background thread running Run, which polls the socket, calls
 * Read for each frame and passes the text to EventReceive. An empty result raises EventClose and
 * ends the loop. Send and Read share one frame format: a 4-byte little-endian header whose top bit
 * marks deflate and whose low 31 bits give the payload length. The _lkSocket lock keeps Send and
 * the payload part of Read from switching the socket's blocking mode under each other.
 */
using LoadBalancer.Net;
using System;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;
using NLog;
using System.Runtime.ExceptionServices;
using System.IO;
using System.IO.Compression;

namespace LoadBalancer.Net
{
	public class ApdDeflateSocket : IDisposable
	{
		private readonly Socket _socket;
		private bool _disposed;
		private readonly object _lkSocket = new object();
		/// <summary>
		/// Stop signal for the loop in Run. It is set when EventReceive becomes null and on Dispose
		/// of a connected socket, and it is reset before a restarted thread begins.
		/// </summary>
		private readonly AutoResetEvent _poolSignal;
		private CancellationToken _cancellationToken;
		private Thread _runTask;
		private Action<ApdDeflateSocket, string> _eventReceive;
		public Action<ApdDeflateSocket, string> EventReceive
		{
			get
			{
				return _eventReceive;
			}
			set
			{
				// Assigning null tells the reading thread to stop; assigning any handler starts or
				// restarts the thread through StartEngine.
				_eventReceive = value;
				if (value == null) _poolSignal.Set();
				else StartEngine();
			}
		}
		public Action<ApdDeflateSocket> EventClose { get; set; }
		public Action<ApdDeflateSocket, Exception> EventError { get; set; }

		/// <summary>
		/// Closes the socket first so that a blocked receive returns, then waits up to one second
		/// for the reading thread before releasing the event and the socket. The socket is closed
		/// and the signal set only while the socket is still connected.
		/// </summary>
		protected virtual void Dispose(bool disposing)
		{
			if (!_disposed)
			{
				if (disposing)
				{
					try
					{
						if (_socket != null && _socket.Connected)
						{
							_socket.Close();
							_poolSignal?.Set();
						}
						if (_runTask != null)//Para verificar que el hilo de lectura termin, y evitar un dispose durante una recepcion
						{
							_runTask.Join(1000);
							if (_runTask.IsAlive)
								_runTask.Abort();
						}
					}
					finally
					{
						_poolSignal?.Dispose();
						_socket?.Dispose();
					}
				}

				_disposed = true;
			}
		}
		public void Dispose()
		{
			Close();
		}
		public bool IsConnected
		{ get { return _socket.Connected; } }
		public EndPoint RemoteEndPoint
		{ get { return _socket.RemoteEndPoint; } }
		public EndPoint LocalEndPoint
		{ get { return _socket.LocalEndPoint; } }
		public NLog.Logger Logger { get; set; }

		private ApdDeflateSocket()
		{
			_poolSignal = new AutoResetEvent(false);
			_socket = new Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
			{
				ReceiveBufferSize = 1024000,
				SendBufferSize = 1024000
			};
			// Empty default handlers, so a close or error can be raised before a caller assigns
			// one.
			EventClose = s => { };
			EventError = (s, e) => { };
		}
		public ApdDeflateSocket(CancellationToken cancellationToken, NLog.Logger logger = null) : this()
		{
			Logger = logger;
			_cancellationToken = cancellationToken;
		}

		/// <summary>
		/// Returns true when the connection or handshake failed and false on success; exceptions
		/// are logged, not rethrown. The handshake line goes out in blocking mode, and the socket
		/// then stays non-blocking for the reading loop.
		/// </summary>
		public bool Connect(EndPoint remotEndPoint)
		{
			var fail = true;
			try
			{
				_socket.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, 1);
				_socket.Blocking = true;
				_socket.Connect(remotEndPoint);
				var sendb = Encoding.UTF8.GetBytes("{\"Extensions\": \"permessage-deflate\"}\n");
				var sended = _socket.Send(sendb, 0, sendb.Length, SocketFlags.None);
				_socket.Blocking = false;
				fail = sended <= 0;
			}
			catch (Exception e)
			{
				HostLog.Error($"{DateTime.Now} EndPoint Deflate socket connection error: {e.Message} {e.StackTrace}");
			}
			return fail;
		}
		public bool Connect(IPAddress remoteip, int remoteport)
		{
			return Connect(new IPEndPoint(remoteip, remoteport));
		}
		/// <summary>
		/// Uses the first IPv4 address that DNS returns. No such address, or a failed lookup,
		/// counts as failure and returns true.
		/// </summary>
		public bool Connect(string host, int port)
		{
			IPAddress ipv4 = null;
			try
			{
				ipv4 = Dns.GetHostAddresses(host)
										.FirstOrDefault(ip => ip.AddressFamily == AddressFamily.InterNetwork);//AddressFamily.InterNetworkV6 for IPv6
			}
			catch (Exception e)
			{
				HostLog.Error($"{DateTime.Now} EndPoint Deflate socket connection error: {e.Message} {e.StackTrace}");
			}
			var fail = ipv4 == null || Connect(ipv4, port);
			return fail;
		}
		/// <summary>
		/// A second call while the thread is still running only logs a warning. A finished thread
		/// is replaced after resetting the signal, so the new loop does not exit at once on a stale
		/// Set.
		/// </summary>
		public void StartEngine()
		{
			try
			{
				if (_runTask == null)
				{
					HostLog.Info($"{DateTime.Now} EndPoint Deflate socket start reading loop.");
					_runTask = new Thread(Run);
					_runTask.Start();
				}
				else
				{
					HostLog.Warn($"{DateTime.Now} EndPoint Deflate socket reading loop already started.");
					if (!_runTask.IsAlive)
					{
						_poolSignal.Reset();
						_runTask = new Thread(Run);
						_runTask.Start();
					}
				}
			}
			catch (Exception e)
			{
				HostLog.Error($"{DateTime.Now} EndPoint Deflate socket start engine error: {e.Message} {e.StackTrace}");
			}
		}

		public void Close()
		{
			Dispose(true);
			GC.SuppressFinalize(this);
		}

		/// <summary>
		/// Returns -1 without a socket, -2 when not connected, -4 if compression throws and -3 when
		/// the last attempt hit would-block; otherwise it returns the bytes sent, including the
		/// 4-byte header. Messages of 200 or more characters are deflated.
		/// </summary>
		public int Send(string message)
		{
			int result = 0;
			uint total = 0;
			if (_socket == null) return -1;
			else if (!_socket.Connected) return -2;
			else
			{
				byte[] success = Encoding.UTF8.GetBytes(message);
				if (message.Length >= 200)
				{
					try
					{
						using (var output = new MemoryStream())
						{
							using (var deflateStream = new DeflateStream(output, CompressionMode.Compress))
							{
								using (var writer = new StreamWriter(deflateStream))
								{
									var chars = message.ToCharArray();
									writer.Write(chars, 0, chars.Length);
									writer.Flush();
								}
								success = output.ToArray();
							}
						}
						total = 0x80000000;
					}
					catch (Exception e)
					{
						HostLog.Error($"{DateTime.Now} EndPoint Deflate socket compression buffer error: {e.Message} {e.StackTrace}");
						result = -4;
					}
				}
				if (result == 0)
				{
					// Example: a 120-byte compressed payload gives total 0x80000078, written low
					// byte first as 78 00 00 80. A plain 5-byte message gives 05 00 00 00.
					total += (uint)(success.Length & 0x7FFFFFFF);
					var successAux = new byte[success.Length + 4];
					for (int i = 0; i < 4; i++)
						successAux[i] = (byte)((total >> (i * 8)) & 0xFF);
					success.CopyTo(successAux, 4);
					success = successAux;
					var error = 0;
					int size = success.Length, len = 0;
					lock (_lkSocket)
					{
						_socket.Blocking = true;
						// Sends until every byte has left, cancellation is requested, a
						// non-would-block error occurs, or five would-block errors have built up,
						// each followed by a 100 ms pause.
						do
						{
							if (_cancellationToken.IsCancellationRequested)
							{
								break;
							}
							try
							{
								len += _socket.Send(success, len, size - len, SocketFlags.None);
								result = len;
							}
							catch (SocketException e)
							{
								_socket.Blocking = false;
								if (e.ErrorCode == 10035/*EWOULDBLOCK or EAGAIN*/)
								{
									Thread.Sleep(100);
									error++;
									HostLog.Error($"{DateTime.Now} EndPoint Deflate socket send #{error} error: {e.Message}");
									result = -3;
								}
								else
									break;
							}
							catch (Exception e)
							{
								HostLog.Error($"{DateTime.Now} EndPoint Deflate socket send error: {e.Message} {e.StackTrace}");
								break;
							}
						} while ((error < 5) && (len < size));
						_socket.Blocking = false;
					}
				}
				return result;
			}
		}

		/// <summary>
		/// Returns an empty string when the peer has closed, on a header error, or when the payload
		/// read ends with no bytes; Run treats empty as closed. The header is read outside the lock
		/// without blocking, spinning on would-block. The payload is then read in blocking mode
		/// under the lock.
		/// </summary>
		public string Read()
		{
			var result = "";
			int len = 0;
			var lenb = new byte[4];
			do
			{
				try
				{
					var received = _socket.Receive(lenb, len, 4 - len, SocketFlags.None);
					if (received == 0) return result;
					len += received;
				}
				catch (SocketException e) when (e.SocketErrorCode == SocketError.WouldBlock) { }
				catch (Exception e)
				{
					HostLog.Error($"{DateTime.Now} EndPoint Deflate socket read error: {e.Message} {e.StackTrace}");
					return result;
				}
			}
			while (len < 4);
			uint message = 0;
			for (int i = 0; i < 4; i++)
				message += (uint)lenb[i] << (i * 8);
			// Same header as Send: the top bit flags deflate and the remaining 31 bits are the
			// payload length in bytes.
			var hasdeflate = (message & 0x80000000) != 0;
			message &= 0x7FFFFFFF;
			lenb = new byte[(int)message];
			lock (_lkSocket)
			{
				try
				{
					_socket.Blocking = true;
					len = 0;
					do
					{
						if (_cancellationToken.IsCancellationRequested)
						{
							break;
						}
						try
						{
							var received = _socket.Receive(lenb, len, (int)message - len, SocketFlags.None);
							if (received == 0) break;
							len += received;
						}
						catch (Exception e)
						{
							HostLog.Error($"{DateTime.Now} EndPoint Deflate socket read error: {e.Message} {e.StackTrace}");
							// Discards any partial payload so that the check below returns an
							// empty string.
							len = 0;
							break;
						}
					}
					while (len < message);
				}
				finally
				{
					_socket.Blocking = false;
				}
			}
			if (len <= 0) return result;
			if (hasdeflate)
			{
				try
				{
					using (var stream = new MemoryStream(lenb))
					{
						var output = new MemoryStream();
						using (var deflateStream = new DeflateStream(stream, CompressionMode.Decompress))
						{
							deflateStream.CopyTo(output);
						}
						output.Position = 0;
						using (var reader = new StreamReader(output))
						{
							result = reader.ReadToEnd();
						}
					}
				}
				catch (Exception ex)
				{
					HostLog.Error($"{DateTime.Now} EndPoint Deflate socket read error: {ex.Message} {ex.StackTrace}");
				}
			}
			else
			{
				var Output = Encoding.GetEncoding(850);
				result = Output.GetString(lenb, 0, lenb.Length);
			}
			return result;
		}

		/// <summary>
		/// Each pass waits 5 ms on the stop signal, then polls up to one second (the argument is in
		/// microseconds) for readable data. Every Read result, empty included, goes to EventReceive
		/// before the empty check raises EventClose and ends the thread.
		/// </summary>
		private void Run()
		{
			try
			{
				while (!_poolSignal.WaitOne(5))
				{
					// While the socket is unconnected, the loop keeps waiting instead of exiting.
					if (!_socket.Connected) continue;
					if (!_socket.Poll(1000000, SelectMode.SelectRead))
						continue;

					string successfull = Read();
					EventReceive?.Invoke(this, successfull);
					if (!string.IsNullOrEmpty(successfull))
						continue;
					EventClose?.Invoke(this);
					break;
				}
			}
			catch (Exception e)
			{
				HostLog.Error($"{DateTime.Now} EndPoint Deflate socket Run error: {e.Message} {e.StackTrace}");
			}
		}
	}
}
