/*
 * Serves reads and deletes of component settings keyed by the integer idrisorsa parameter. Each
 * request runs inside the base class's parameterless Handle, so a session exists while the
 * descriptor provider is called and is destroyed afterwards.
 */
namespace SolraDex.FenriVia.WFO.Handlers
{
	using System;
	using System.Net;

	using SolraDex.FenriVia.WFO.Common;
	using SolraDex.FenriVia.WFO.Shared;
	using SolraDex.AlyCE.MetaData.DescriptorsProvider;
	using SolraDex.AlyCE.Services;

	public class ActionHandler : BaseHandler, IActionHandler
	{
		/// <summary>
		/// True makes the base session setup use the aziendaId parameter as given, instead of
		/// deriving the company from the request.
		/// </summary>
		protected override bool TakeAziendaFromParams {
			get { return true; }
		}

		public IResponse GetActionResponseById(IRequest request)
		{
			return this.Handle(request, () =>
			{
				int idRisorsa;
				// A missing or non-numeric id, such as "abc", returns an error response before any
				// descriptor lookup.
				if (!Int32.TryParse(request.TakeParam("idrisorsa"), out idRisorsa))
				{
					string msg = "GetActionResponseById: parametro isrisorsa non presente o non di tipo intero.";
                    if (Logger.IsErrorEnabled())
                    {
                        Logger.Error(msg);
                    }

					return new ErrorResponse(msg);
				}

				var componentSettings = FrameworkServices.DescriptorProvider
					.GetComponentSettings(idRisorsa);

				if (componentSettings == null) 
				{
					return new MessageResponse("Not found") { Status = HttpStatusCode.NotFound };
				}

				return new JsonResponse(componentSettings.SerializedData);
			});
		}

        public IResponse DeleteActionResponseById(IRequest request)
        {
            return this.Handle(request, () =>
            {
                int idRisorsa;
                if (!Int32.TryParse(request.TakeParam("idrisorsa"), out idRisorsa))
                {
                    string msg = "DeleteActionResponseById: parametro isrisorsa non presente o non di tipo intero.";
                    if (Logger.IsErrorEnabled())
                    {
                        Logger.Error(msg);
                    }

                    return new ErrorResponse(msg);
                }

                // Deletion needs the fuller provider interface. If the registered provider does
                // not implement it, the cast throws and Handle returns an ExceptionResponse.
                var result = ((IFullDescriptorProvider)FrameworkServices.DescriptorProvider).DeleteComponentSettings(idRisorsa);
                if (result)
                {
                    return new MessageResponse("Deleted") { Status = HttpStatusCode.OK };
                }

                // A false result from the provider is reported as 404, not as an error.
                return new MessageResponse("Not deleted") { Status = HttpStatusCode.NotFound };
            });
        }
	}
}
