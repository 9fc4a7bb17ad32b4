// Stand-in for the VB6 COM server of the commercial configurator, CMBO_CONFCOMM.CLSCM_CONFCOMM, found by
// its ProgId (the session's COM bridge creates it and hands it ActiveInterface and ConnectionADO).
// Written from its callers in 078 (ArticoloService.RecuperaRstOpzioni and ValidateVariantePart, through
// the CLSCM_CONFCOMM interface): the options of an article's variant are read through the ADO connection
// it is handed, from the tables that 094 names: MG5E_OPZIONI (MG5E_DITTA_CG18, MG5E_CODICEVAR_MG5F,
// MG5E_OPZIONE, MG5E_DESCR), the options of each variant, and MG66_ANAGRART (MG66_DITTA_CG18,
// MG66_CODART, MG66_FLGVARART), whose flag says whether the article uses variant options. The rules
// that the configurator applies across the parts of a variant already composed (groups, intervals)
// are not rebuilt: the variant composed so far is taken and not used.
using System;
using System.Runtime.InteropServices;

namespace CMBO_CONFCOMM
{
    [ProgId("CMBO_CONFCOMM.CLSCM_CONFCOMM")]
    public class CLSCM_CONFCOMM
    {
        private const string Opzioni =
            "SELECT MG5E_OPZIONE, MG5E_DESCR FROM MG5E_OPZIONI " +
            "INNER JOIN MG66_ANAGRART ON MG66_DITTA_CG18 = MG5E_DITTA_CG18 AND MG66_CODART = ? AND MG66_FLGVARART = 1 " +
            "WHERE MG5E_DITTA_CG18 = ? AND MG5E_CODICEVAR_MG5F = ?";

        /// <summary>The session's active interface, assigned by the COM bridge.</summary>
        public object ActiveInterface { get; set; }

        /// <summary>The session's ADO connection, assigned by the COM bridge.</summary>
        public object ConnectionADO { get; set; }

        public int CodiceDitta { get; set; }

        /// <summary>
        /// The options of the variant (option code, description) that the article can take, in
        /// order of code: none when the article does not use variant options.
        /// </summary>
        public ADODB.Recordset Recupera_Rst_Opzioni(string articolo, string codiceVariante, string variante)
        {
            return Esegui(Opzioni + " ORDER BY MG5E_OPZIONE", articolo, CodiceDitta, codiceVariante);
        }

        /// <summary>
        /// True when the option is one of the variant's options that the article can take.
        /// </summary>
        public bool Opzione_IsValid(string articolo, string codiceVariante, string opzione, string variante)
        {
            return !Esegui(Opzioni + " AND MG5E_OPZIONE = ?", articolo, CodiceDitta, codiceVariante, opzione).EOF;
        }

        /// <summary>
        /// Runs the query with its values as parameters on the connection handed over; a connection
        /// that is not open is opened for the query and closed again.
        /// </summary>
        private ADODB.Recordset Esegui(string sql, params object[] valori)
        {
            var connection = ConnectionADO as ADODB.Connection;
            if (connection == null)
            {
                throw new COMException("Connessione al database non assegnata");
            }
            var apri = connection.State != (int)ADODB.ObjectStateEnum.adStateOpen;
            if (apri)
            {
                connection.Open();
            }
            try
            {
                var command = new ADODB.Command { ActiveConnection = connection, CommandText = sql };
                foreach (var valore in valori)
                {
                    command.Parameters.Append(command.CreateParameter("", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 0, valore));
                }
                return command.Execute();
            }
            finally
            {
                if (apri)
                {
                    connection.Close();
                }
            }
        }
    }
}
