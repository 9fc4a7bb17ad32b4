/*
 * Fills a MessageHead for the bus SendMessage command. The constructor creates an empty head, and
 * SetMessage stamps user, caller, fixed version and routing values and a call identifier. Head
 * returns that same object, so SetMessage must run before Head is read for these fields to be
 * filled.
 */
using System;

namespace SolraDex.Alyante.TSIDclient
{
	/// <summary>
	/// Istanzia Head di una comunicazione al bus CallGateway
	/// </summary>
	internal class SendMessageMsgHeadBuilder : IHeadMessageBuilder
	{

		private const string BusVersion = "02.001.001";
		private const string AppCode = "SOLRADEX\\COMMUNICATIONS";
		private const string DestModule = "Application.Messages";
		private const string DestCommand = "SendMessage";

		private MessageHead _head;

		public SendMessageMsgHeadBuilder()
		{
			_head = new MessageHead();
		}

		public void SetMessage(string user, string applCaller)
		{
			_head.User = user;
			_head.Version = BusVersion;
			_head.ApplicationCaller = applCaller;
			_head.ApplicationCode = AppCode;
			_head.Module = DestModule;
			_head.Command = DestCommand;
			// A new GUID is generated on each call, so calling SetMessage twice gives the head a
			// different identifier.
			_head.CallIdentifier = Guid.NewGuid().ToString();
		}

		#region " Implementazione di IHeadMessageBuilder "
		/// <summary>
		/// Istanza di una comunicazione al bus
		/// </summary>
		public MessageHead Head
		{
			get
			{
				return this._head;
			}
		}
		#endregion

	}
}
