// Stand-in for the VB6 COM expression evaluator FWBO_ESPRESSIONE, found by its ProgId
// FWBO_ESPRESSIONE.CEspressione. Written from its caller in 074 (AttivazioneEventoGestionaleService,
// through IComWrapper.CreateComObject and the CEspressione interface): the expression is evaluated by
// the expression engine of System.Data (DataColumn.Expression: comparisons, AND/OR/NOT, arithmetic,
// 'strings', IIF, LEN, ...) over the variables added with AddVariabile, each a column of one row.
// Members: those the caller uses.
using System;
using System.Collections.Generic;
using System.Data;
using System.Runtime.InteropServices;

namespace FWBO_ESPRESSIONE
{
    [ProgId("FWBO_ESPRESSIONE.CEspressione")]
    public class CEspressione : IDisposable
    {
        /// <summary>Error codes (the VB6 server's expErrorCode).</summary>
        public const int expOK = 0;
        public const int expSyntaxError = 1;
        public const int expUnknownFunction = 2;
        public const int expInvalidInputforFunction = 5;

        private readonly Dictionary<string, object> _variables = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
        private string _expression;
        private object _value;

        /// <summary>The session's active interface, assigned by the COM bridge.</summary>
        public object ActiveInterface { get; set; }

        /// <summary>The value of an expression that gives no value (null).</summary>
        public object DefaultValue { get; set; }

        public int ErrorCode { get; private set; }

        public string ErrorDescription { get; private set; }

        public void AddVariabile(string Codice, object Valore)
        {
            _variables[Codice] = Valore;
        }

        /// <summary>
        /// Setting the expression evaluates it over the variables added so far; ErrorCode and
        /// ErrorDescription tell whether it can be evaluated.
        /// </summary>
        public string Expression
        {
            get { return _expression; }
            set
            {
                _expression = value;
                Evaluate();
            }
        }

        public object Value()
        {
            return _value;
        }

        private void Evaluate()
        {
            _value = null;
            ErrorCode = expOK;
            ErrorDescription = string.Empty;
            try
            {
                using (var table = new DataTable())
                {
                    foreach (var variable in _variables)
                    {
                        var value = variable.Value ?? DBNull.Value;
                        table.Columns.Add(variable.Key, value is DBNull ? typeof(string) : value.GetType());
                    }
                    var row = table.NewRow();
                    foreach (var variable in _variables)
                    {
                        row[variable.Key] = variable.Value ?? DBNull.Value;
                    }
                    table.Rows.Add(row);
                    table.Columns.Add("__Espressione", typeof(object), _expression ?? string.Empty);
                    var result = row["__Espressione"];
                    _value = result is DBNull || result == null ? DefaultValue : result;
                }
            }
            catch (SyntaxErrorException ex)
            {
                ErrorCode = ex.Message.IndexOf("function", StringComparison.OrdinalIgnoreCase) >= 0 ? expUnknownFunction : expSyntaxError;
                ErrorDescription = ex.Message;
            }
            catch (Exception ex) when (ex is EvaluateException || ex is InvalidCastException || ex is FormatException || ex is ArgumentException)
            {
                ErrorCode = expInvalidInputforFunction;
                ErrorDescription = ex.Message;
            }
        }

        public void Dispose()
        {
            _variables.Clear();
            ActiveInterface = null;
        }
    }
}
