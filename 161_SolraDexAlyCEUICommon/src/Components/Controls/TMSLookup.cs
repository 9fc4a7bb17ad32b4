using System;
using System.Linq;
using SolraDex.AlyCE.UI.Common.Components.Controls.Menu;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Models;

namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
    /// <summary>
    /// A field with a search button: Exec starts the lookup program named by the DTO (the lookup
    /// form by default) with the lookup's name, the fields to return (ValueExtractor) and the
    /// filters in force, and the chosen record's values become the control's Value (one value, or
    /// an array of texts when several fields are returned). Its context menu starts empty.
    /// </summary>
    public class TMSLookup : BaseValueControl, IWithContextMenu, IMenuItem
    {
        public TMSLookup(string lookupName)
        {
            LookupName = lookupName;
            ValueExtractor = new string[0];
            ItemVisible = true;
            ContextMenu = new TMSContextMenu();
        }

        #region as a menu item

        /// <summary>
        /// A lookup can also stand in a context menu: the entry starts the lookup.
        /// </summary>
        public bool ItemVisible { get; set; }

        public bool ItemEnabled
        {
            get { return Enabled && !ReadOnly; }
        }

        System.Windows.Input.ICommand IMenuItem.Command
        {
            get { return null; }
        }

        #endregion

        /// <summary>
        /// The name of the lookup (its query) the lookup program opens.
        /// </summary>
        public string LookupName { get; private set; }

        /// <summary>
        /// The fields of the chosen record the lookup hands back, in order.
        /// </summary>
        public string[] ValueExtractor { get; set; }

        public TMSContextMenu ContextMenu { get; private set; }

        #region filters

        /// <summary>
        /// The filters the lookup opens with: those of <see cref="Info"/> or
        /// <see cref="InfoProvider"/>, or none.
        /// </summary>
        protected internal virtual FilterInfo GetLookupInfo()
        {
            return this.TryExtractFilterInfo();
        }

        #endregion

        #region lookup

        protected internal virtual string GetLookupName()
        {
            return LookupName;
        }

        protected internal virtual string[] GetValueExtractor()
        {
            return ValueExtractor;
        }

        protected virtual LookupInfoDTO GetDTO()
        {
            return new LookupInfoDTO();
        }

        /// <summary>
        /// A lookup starts only from an active, enabled, editable control.
        /// </summary>
        protected virtual bool CanStartLookup(object parameters)
        {
            return IsActive && Enabled && !ReadOnly;
        }

        /// <summary>
        /// Last check on the request before the program starts; false cancels it.
        /// </summary>
        protected virtual bool BeforeStartLookup(LookupInfoDTO dto)
        {
            return true;
        }

        /// <summary>
        /// Starts the program of the DTO as a modal, with the DTO as JSON in the "json" parameter.
        /// </summary>
        protected virtual StartProgramInfo CreateStartProgramInfo(LookupInfoDTO dto)
        {
            var info = new StartProgramInfo(dto.IdVoceTS, true);
            info.AddParam("json", Utils.ToJSON(dto));
            return info;
        }

        /// <summary>
        /// The values the chosen record gave, as they become the control's value.
        /// </summary>
        protected internal virtual object[] GetActualData(object[] data)
        {
            return data;
        }

        public virtual void Exec()
        {
            if (!CanStartLookup(null))
            {
                if (Logger.IsDebugEnabled()) Logger.Debug("lookup '{0}' not started", LookupName);
                return;
            }

            var dto = GetDTO();
            dto.LookupName = GetLookupName();
            dto.ValueExtractor = GetValueExtractor();
            dto.OverrideFiltersStatus(GetLookupInfo());

            if (!BeforeStartLookup(dto))
            {
                return;
            }

            var form = TryGetForm(true);
            if (form == null)
            {
                throw new InvalidOperationException(string.Format("lookup '{0}' outside an active form", LookupName));
            }

            form.StartProgram(CreateStartProgramInfo(dto), OnLookupResponse);
        }

        /// <summary>
        /// The lookup returns a JSON array of the extracted values; nothing (no record chosen) or
        /// an error leaves the value as it is.
        /// </summary>
        protected virtual void OnLookupResponse(ProgramInfoResponse response)
        {
            if (response == null || response.LastError.Number != 0 || string.IsNullOrEmpty(response.RetVal))
            {
                return;
            }

            object[] data;
            try
            {
                data = Utils.FromJSON<object[]>(response.RetVal);
            }
            catch (Exception ex)
            {
                if (Logger.IsWarnEnabled()) Logger.Warn("lookup '{0}': no values in the reply '{1}' ({2})", LookupName, response.RetVal, ex.Message);
                return;
            }

            if (data == null || data.Length == 0)
            {
                return;
            }

            data = GetActualData(data);
            Value = data.Length == 1
                ? data[0]
                : data.Select(d => d == null ? null : Convert.ToString(d)).ToArray();
        }

        #endregion
    }
}
