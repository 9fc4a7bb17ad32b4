/*
 * Holds what identifies a form. The form name, component name and view model type are fixed at
 * construction, any caller can set EntityName, and IdVoceTs can only be set from inside this
 * assembly.
 */
using SolraDex.AlyCE.Shared.Enums;

namespace SolraDex.AlyCE.UI.Common.Descriptors
{
    public class FormDescriptorInfo
    {
        public FormDescriptorInfo(string formName, string componentName, ViewModelEnum viewModelType)
        {
            FormName = formName;
            ComponentName = componentName;
            ViewModelType = viewModelType;
        }

        public string FormName { get; private set; }
        public string ComponentName { get; private set; }
        public ViewModelEnum ViewModelType { get; private set; }
        public string EntityName { get; set; }
        public long? IdVoceTs { get; internal set; }
    }
}
