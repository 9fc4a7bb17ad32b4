/*
 * Declares the COM contract of a web-service client: callers set credentials and endpoint strings
 * as properties, then call operations that take and fill request and response objects, plus
 * helpers for hashing and base64 data.
 */
using Newtonsoft.Json;
using RestSharp;
using System.Security.Cryptography;

namespace RALRAREN
{
	/// <summary>
	/// IDispatch-only exposure means COM clients bind late, by member name at run time, so renaming
	/// members breaks existing callers.
	/// </summary>
	[System.Runtime.InteropServices.ComVisible(true)]
	[System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]

	public interface _ICLS_BILANCIWS
	{
        string ConfigXML { get; set; }
        string Password { get; set; }
		string Username { get; set; }
		string Endpoint_login { get; set; }
		string Endpoint_regV3 { get; set; }
		string Endpoint_info { get; set; }
		string Endpoint_upload { get; set; }
		string Endpoint_delete { get; set; }
		string Endpoint_upload_cashflow { get; set; }
		string Endpoint_delete_cashflow { get; set; }
		string Endpoint_analyses { get; set; }
		string Endpoint_SitCont_1 { get; set; }
		string Endpoint_SitCont_2 { get; set; }
		/// <summary>
		/// Results come back through ref parameters, and the error string is passed by ref.
		/// </summary>
		void Login(ref LoginRequestDTO ReqObj, ref LoginResponseDTO RespObj, ref string error);
		void Info(ref InfoResponseDTO RespObj, ref string error);
		void FinStatementInsert(ref FinStatInsRequestDTO ReqObj, ref FinStatInsResponseDTO RespObj, ref string error);
		void FinStatementDelete(ref FinStatDelRequestDTO ReqObj, ref string error);
		void TreasuryDataInsert(ref TreasuryDataInsRequestDTO ReqObj, ref TreasuryDataInsResponseDTO RespObj, ref string error);
		void TreasuryDataDelete(ref TreasuryDataDelRequestDTO ReqObj, ref string error);
		/// <summary>
		/// Unlike the other operations, this one returns its response object instead of filling a
		/// ref parameter.
		/// </summary>
		_AnalysesResponseDTO Analyses(ref AnalysesRequestDTO ReqObj, ref string error);
		void SitCont_1(ref SitCont1RequestDTO ReqObj, ref SitCont1ResponseDTO RespObj, ref string error);
		void SitCont_2(ref SitCont2RequestDTO ReqObj, ref SitCont2ResponseDTO RespObj, ref string error);
		void SitCont_Full(ref SitContFullRequestDTO ReqObj, ref SitContFullResponseDTO RespObj, ref string error);
		/// <summary>
		/// Helpers callers can reach over COM without the service calls.
		/// </summary>
		string getHashSha256(string text);		
		byte[] base64Bynary(byte[] file);
		object Base64ToPDF(string base64Content);		
	}
}
