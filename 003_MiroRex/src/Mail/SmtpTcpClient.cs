/*
 * Carries a line-based exchange over one IPv4 TCP socket. It connects by host name and port or by
 * endpoint, sends raw bytes, and reads one CRLF-terminated reply line as ASCII. Receive waits at
 * most ReceiveTimeout after the last bytes arrived, so set that property before reading.
 */
using System;
using System.IO;
using System.Text;
using System.Threading;
using System.Net;
using System.Net.Sockets;

namespace MiroRex.Mail
{
	internal sealed class SmtpTcpClient
	{
		private Socket socket;
		private long receiveTimeout;
		private long recvTimeout;

		internal SmtpTcpClient()
		{
			socket = new Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp);
		}

		internal long ReceiveTimeout
		{
			get { return this.receiveTimeout; }
			set 
			{ 
				this.receiveTimeout = value; 
				// Ticks are 100 ns each, so the value is taken as milliseconds: 5000 becomes
				// 50,000,000 ticks.
				this.recvTimeout = this.receiveTimeout * 10000;
			}
		}

		// By Host Name
		internal void Connect(string hostName, int port)
		{
			socket = new Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp);
			// Only the first address the name resolves to is tried.
			socket.Connect(new IPEndPoint(Dns.Resolve(hostName).AddressList[0], port));
		}

		// By IP EndPoint
		internal void Connect(IPEndPoint endPoint)
		{
			socket.Connect(endPoint);
		}

		internal void Close()
		{
			if (this.socket != null && this.socket.Connected)
			{
				try
				{
					this.socket.Shutdown(SocketShutdown.Both);
					this.socket.Close();
				}
				catch (SocketException)
				{
					throw;
				}
				finally
				{
					this.socket = null;
				}
			}
		}

		internal void Send(byte[] buffer, int offset, int size)
		{
			this.socket.Send(buffer, offset, size, SocketFlags.None);
		}

		internal string Receive()
		{
			using (MemoryStream ms = new MemoryStream())
			{			
				bool crlf = false;
				byte[] buffer = new byte[1];
				int i;
				int recvCount;
				long recvTime = DateTime.Now.Ticks;
				long position;

				while(true)
				{
					int available = this.socket.Available;
					if (available <= 0)
					{
						if (DateTime.Now.Ticks >= recvTime + this.recvTimeout) break;
						// Polls every 50 ms while nothing is waiting.
						Thread.Sleep(50);
					}
					else
					{			
						i = -1;
						recvCount = -1;
						while (++i < available)
						{
							// Reads one byte at a time, so nothing past the line end is taken off
							// the socket.
							recvCount = this.socket.Receive(buffer, 0, 1, SocketFlags.None);
							if (recvCount > 0 && buffer[buffer.GetLowerBound(0)] == (byte)'\n' && ms.Length > 0)
							{
								position = ms.Position;
								ms.Position = ms.Length - 1;
								// An LF ends the line only after a CR, which is trimmed while the
								// LF is never stored, so "250 OK\r\n" yields "250 OK".
								if ((byte)ms.ReadByte() == (byte)'\r')
								{	
									ms.SetLength(ms.Length - 1);
									crlf = true;
									break;
								}
								ms.Seek(position, SeekOrigin.Begin);
							}
							ms.Seek(0, SeekOrigin.End);
							ms.Write(buffer, 0, recvCount);
						}
						if (crlf) break;
						// The timeout restarts after each batch of bytes.
						recvTime = DateTime.Now.Ticks;
					}
				}

				if (!crlf) throw new SmtpClientException("Receive timeout.");
			
				return Encoding.ASCII.GetString(ms.ToArray());
			}
		}
	}
}
