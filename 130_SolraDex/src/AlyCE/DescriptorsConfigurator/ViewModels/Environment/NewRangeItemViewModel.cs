/*
 * Holds the name entered for a new range item and allows confirmation only once that name is
 * non-empty.
 */
using System;
using SolraDex.AlyCE.MetaData;
using SolraDex.AlyCE.Tools.Controls.ViewModels;

namespace SolraDex.AlyCE.DescriptorsConfigurator.ViewModels.Environment
{
    public class NewRangeItemViewModel : SimpleSelectorViewModel
    {
        private string _name;

        public NewRangeItemViewModel()
        {
        }

        public String Name
        {
            get { return _name; }
            set 
            {
                _name = value;
                this.OnPropertyChanged("Name");
            }
        }




        /// <summary>
        /// Returns false for a null or empty Name; a name of only spaces still counts as present,
        /// so "  " confirms.
        /// </summary>
        public override bool CanConfirm()
        {
            if (String.IsNullOrEmpty(Name)) return false;
            else return true;
        }
    }
}
