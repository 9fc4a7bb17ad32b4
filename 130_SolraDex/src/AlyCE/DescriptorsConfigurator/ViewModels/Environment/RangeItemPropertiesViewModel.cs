using System;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Tools.Controls.ViewModels;

namespace SolraDex.AlyCE.DescriptorsConfigurator.ViewModels.Environment
{
    /// <summary>
    /// Classe che contiene le proprietà di un rangeItem
    /// </summary>
    class RangeItemPropertiesViewModel : BaseViewModel
    {
        private RangeValueCollectionDescriptor _rangeItem = null;
        private bool _canModify = true;

        /// <summary>
        /// Inizializza la viewmodel per il rangeItem
        /// </summary>
        /// <param name="rangeItem"></param>
        /// <param name="canModify"></param>
        public RangeItemPropertiesViewModel(RangeValueCollectionDescriptor rangeItem, bool canModify)
        {
            RangeItem = rangeItem;
            CanModify = canModify;
        }

        /// <summary>
        /// Proprietà che rappresenta in tipo Metadata.Descriptors.RangeValueCollectionDescriptor in uso
        /// </summary>
        public RangeValueCollectionDescriptor RangeItem
        {
            get { return _rangeItem; }
            // The setter is private, so the range item is fixed at construction; a null item makes
            // RangeName read as empty and ignore writes.
            private set { _rangeItem = value; OnPropertyChanged("RangeItem"); }
        }

        /// <summary>
        /// Proprietà che rappresenta la RangeName del RangeItem
        /// </summary>
        public string RangeName
        {
            get { return RangeItem != null ? RangeItem.RangeName : string.Empty; }
            set 
            {
                if (RangeItem != null)
                {
                    // The name is written straight into the shared descriptor, so the change is
                    // visible to anyone else holding the same instance.
                    RangeItem.RangeName = value;
                    OnPropertyChanged("RangeName");
                }
            }
        }

        /// <summary>
        /// Proprietà che indica se il RangeItem è modificabile
        /// </summary>
        public bool CanModify
        {
            get { return _canModify; }
            // Set only by the constructor; the view model itself never checks it before writing
            // RangeName.
            private set { _canModify = value; OnPropertyChanged("CanModify"); }
        }
    }
}
