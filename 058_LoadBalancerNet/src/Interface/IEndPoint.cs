/*
 * Declares the protocol and endpoint-type enumerations and the contract for an endpoint that sends
 * and reads text, polls, closes, and reports errors and closure through callbacks.
 */
using System;
using System.Net.Sockets;

namespace LoadBalancer.Net.Interface
{

	public enum ETypeofprotocol
	{
		tpUNDEFINED = -1,
		tpSTRING,
		tpJSON,
		tpBINARY,
		tpREPLICA
	}

	public enum TYPEOFENDPOINT
	{
		Undefined       = -1,
		TCPSOCKTYPE     =  0
	}

	public interface IEndPoint
	{
		Action<object> OnClose { get; set; }
		Action<Exception> OnError { get; set; }

		int Send(string message);
		string Read();
		bool Poll(int timeout, SelectMode mode);
		void Close();
		TYPEOFENDPOINT EndpointType { get; }
		bool IsAvailable { get; }
		int ReceiveBufferSize { get; set; }
		int SendBufferSize { get; set; }
	}
}
