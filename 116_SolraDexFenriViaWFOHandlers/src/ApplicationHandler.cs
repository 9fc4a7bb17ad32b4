/*
 * Serves entity reads, event validation and event dispatch for a single entity manager chosen per
 * request. GetEntity, GetEntityList and HandleEventAsync use the manager-aware Handle, which opens
 * a session, builds the manager from the request and passes it to the lambda. HandleEventAsync
 * first runs CanHandleEvent, which collects messages from the lazy ValidateEvent iterator. It
 * throws on an invalid event, while failures during dispatch are only logged as warnings.
 */
namespace SolraDex.FenriVia.WFO.Handlers
{
	using System;
	using System.Collections.Generic;
	using System.Linq;
	using System.Net;
	using System.Threading.Tasks;
	using System.Xml.XPath;

	using SolraDex.FenriVia.WFO.Common;
	using SolraDex.FenriVia.WFO.Shared;
	using SolraDex.AlyCE.IoC;

	public class ApplicationHandler : BaseHandler, IApplicationHandler, IAsyncHandleEvent
	{
		/// <summary>
		/// False makes the base setup ignore the aziendaId parameter and take the company from the
		/// entity key, then the XML, then the configured default.
		/// </summary>
		protected override bool TakeAziendaFromParams {
			get { return false; }
		}

		public IResponse GetEntity(IRequest request)
		{
			return this.Handle(
				request,
				(manager) =>
					{
						var key = Helper.ExtractKey(request, manager);

						var xdoc = manager.GetEntity(key);

						XmlResponse response = new XmlResponse(xdoc.ToStringWithDeclaration());
						// When the ENTITA/VALORI element has no children, the XML is still
						// returned, but with status 404 so callers can tell the record was not
						// found.
						if (!xdoc.XPathSelectElement("ENTITA/VALORI").HasElements)
						{
							response.Status = HttpStatusCode.NotFound;
						}

						return response;
					});
		}

		public IResponse GetEntityList(IRequest request)
		{
			return this.Handle(
				request,
				(manager) =>
				{
					var key = Helper.ExtractKey(request, manager);

					var nomeAttributo = request.TakeParam("nomeAttributo");
					var tipoAttributo = request.TakeParam("tipoAttributo");

					var filtro = request.TakeParam("filtro", false);
					var num_pagina = request.TakeParam("num_pagina", false);
					var elem_pagina = request.TakeParam("elem_pagina", false);
					// A missing paging value becomes 0: with num_pagina absent and elem_pagina
					// "20", page is 0 and rows is 20. A non-numeric value throws in
					// Convert.ToInt32 and ends as an exception response.
					int page = string.IsNullOrEmpty(num_pagina) ? 0 : Convert.ToInt32(num_pagina);
					int rows = string.IsNullOrEmpty(elem_pagina) ? 0 : Convert.ToInt32(elem_pagina);

					return new XmlResponse(manager.GetEntityList(key, nomeAttributo, tipoAttributo, filtro, page, rows).ToStringWithDeclaration());
				});
		}
		
		public IResponse CanHandleEvent(IRequest request)
		{
			if (request == null) { throw new ArgumentNullException("request"); }

			var result = ValidateEvent(request);

			// The validator is a lazy iterator, so it is materialised once. Otherwise Any and Join
			// would each re-run it, including the manager lookup inside it.
			var list = (result as IList<string>) ?? result.ToList();
			if (!list.Any())
			{
				// No messages means valid; HandleEventAsync checks for exactly this Accepted
				// status.
				return new MessageResponse("Valid") { Status = HttpStatusCode.Accepted };
			}
			
			return new ErrorResponse(string.Join(", ", list));
		}

		/// <summary>
		/// Yields one message per problem, so a request missing both parameters yields two. The
		/// event-name check runs only when tipoEntita is present. The names esegui, approva and
		/// rifiuta pass even if the manager does not list them.
		/// </summary>
		private static IEnumerable<string> ValidateEvent(IRequest request)
		{
			var tipoEntita = request.TakeParam("tipoEntita", false);
			var entityUndefined = string.IsNullOrEmpty(tipoEntita);
			if (entityUndefined)
			{
				yield return "Missing param 'TipoEntita'";
			}

			var evento = request.TakeParam("evento", false);
			if (string.IsNullOrEmpty(evento))
			{
				yield return "Missing param 'Evento'";
			}

			if (!entityUndefined
					&& !Helper.CreateManager(request).GetApplicationEvents().Any(evt => string.Equals(evento, evt.EventName))
					&& !string.Equals("esegui", evento)
					&& !string.Equals("approva", evento)
					&& !string.Equals("rifiuta", evento))
			{
				var error = string.Format("Unhandled 'Evento' => '{0}'", evento);

				yield return error;
			}
		}

		public async Task HandleEventAsync(IRequest request)
		{
			Task.Yield();

			// Invalid events throw here, before any session is opened, instead of returning a
			// response.
			var ok = this.CanHandleEvent(request);
			if (ok.Status != HttpStatusCode.Accepted)
			{
                throw new InvalidOperationException(string.Format("Invalid event: {0}", ok.Content));
			}

			// Declared outside the lambda so the warning after Handle can name the event.
			string evento = null;

			var response = this.Handle(
				request,
				manager =>
				{
					evento = request.TakeParam("evento");

					var xmlEntita = request.TakeParam("xmlEntita", false);
					var proprieta = request.TakeParam("proprieta", false);
					if (string.IsNullOrEmpty(proprieta))
					{
						// Missing properties default to an empty JSON object.
						proprieta = "{}";
					}
                    
					if (Logger.IsDebugEnabled())
					{
						Logger.Debug("Evento '{0}': json='{1}', xml='{2}'", evento, proprieta, xmlEntita);
					}

					IDictionary<string, object> actionParams = new Dictionary<string, object>();
					string azione = string.Empty;
					if (string.Equals("esegui", evento)) {
						azione = request.TakeParam("azione");
						if (string.IsNullOrEmpty(azione))
						{
							return new ErrorResponse("Event Esegui without action specified!");
						}

						// For esegui, the action is looked up among this manager's services, then
						// among the noentity manager's services. SingleOrDefault throws if more
						// than one service has the name.
						var service = manager.GetApplicationServices().SingleOrDefault(s => s.Name.Equals(azione));
						if (service == null) {
							service = IoCContainer.Instance.Resolve<IManager>("noentity").GetApplicationServices().SingleOrDefault(s => s.Name.Equals(azione));
							if (service == null) {
								return new ErrorResponse(string.Format("Event Esegui with action {0} unsupported in {1} manager.", azione, manager.EntityName));
							}
						}

						// Each input parameter the service declares is read from the request with
						// the flag true and stored under its own name; Add throws on a duplicate
						// name.
						foreach (var inputParam in service.InputParameters) {
							actionParams.Add(inputParam.Name, request.TakeParam(inputParam.Name, true));
						}
					}

                    if (Logger.IsDebugEnabled())
                    {
                        Logger.Debug("Evento '{0}': json='{1}', xml='{2}', azione='{3}', actionParams='{4}'", 
                            evento, 
                            proprieta, 
                            xmlEntita, 
                            azione, 
                            string.Join(", ", actionParams.Select(kvp => kvp.Key + ": " + kvp.Value)));
                    }

					// An empty XDocument is passed when no entity XML is supplied.
					var xdoc = new System.Xml.Linq.XDocument();
					if (!string.IsNullOrEmpty(xmlEntita))
					{
						xdoc = System.Xml.Linq.XDocument.Parse(xmlEntita);
					}

					manager.HandleEvent(evento, xdoc, proprieta, azione, actionParams);
                    
                    if (Logger.IsInfoEnabled())
                    {
                        Logger.Info("Evento '{0}' gestito correttamente", evento);
                    }

					return new XmlResponse(string.Empty);
				});

			// Only an OK status returns silently. Error and exception responses from Handle are
			// logged as warnings, and the task still completes normally.
			if (response.Status == HttpStatusCode.OK)
			{
				return;
			}

			if (Logger.IsWarnEnabled())
			{
				Logger.Warn("Errore durante la gestione dell'evento '{0}': '{1}'", evento, response.Content);
			}
		}
	}
}
