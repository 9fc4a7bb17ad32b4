/*
 * Lets COM clients turn a JSON operations list into an OperationsList, by way of a DTO, and turn
 * an OperationMaster back into JSON.
 */
using System;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Runtime.InteropServices;
using Newtonsoft.Json;
using PELTEVIK.Models.ComInteropDTO;

namespace PELTEVIK
{
	class Logger
	{
		public static NLog.Logger Log = NLog.LogManager.GetLogger("Jalvotro.WMS_BO_WMSWS");
	}

	[ComVisible(true)]
	[ClassInterface(ClassInterfaceType.None)]
	public class CUtils : ICUtils
	{
		public OperationsList DeserializeOpListDTO(string serializedList)
		{
			OperationsList resOpList = null;
			OperationsListDTO resOpListDTO = null;

			try
			{
				resOpListDTO = JsonConvert.DeserializeObject<OperationsListDTO>(serializedList);
				resOpList = resOpListDTO.ToOperationsList();
			}
			catch (Exception e)
			{
				Console.WriteLine(e.Message);
			}

			// Stays null when the JSON can't be parsed or converted; the error message is only
			// written to the console.
			return resOpList;
		}

		public string SerializeOperation(OperationMaster operation)
		{
			return JsonConvert.SerializeObject(operation);
		}

	}
}
