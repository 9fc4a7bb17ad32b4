/*
 * Edits the scheduling settings of a GMESetting object that is passed in. The constructor copies
 * every value into local fields and the environment list into an observable collection. The
 * properties change only these copies. Save writes all of them back to the GMESetting, persists it
 * through EventServiceUtility.SaveServiceSettings, and clears Changed only when that call
 * succeeds. Adding, removing or replacing list entries also sets Changed.
 */
namespace FenriVia.Configurator.Models
{
    using System;
    using System.Collections.ObjectModel;
    using System.Collections.Specialized;

    using SolraDex.AlyCE.EventServices.Base;

    public class GMEConfigModel : BaseModel
    {
        /// <summary>
        /// The object that Save writes back to and persists; the constructor rejects null.
        /// </summary>
        private readonly GMESetting _gmeSetting;
        private readonly ObservableCollection<EnvironmentConfiguration> _environmentConfigurations;

        private int _everyDayHour1;
        private int _everyDayHour2;
        private int _everyDayMinute1;
        private int _everyDayMinute2;
        private double _intervalMinute1;
        private double _intervalMinute2;
        private int _intervalSecond1;
        private DateTime _lastExecutionDate1;
        private DateTime _lastExecutionDate2;
        private TimingType _notifyType1;
        private TimingType _notifyType2;

        public GMEConfigModel(GMESetting gmeSetting)
        {
            if (gmeSetting == null)
                throw new ArgumentNullException("gmeSetting");

            _gmeSetting = gmeSetting;

            // The collection is a copy of the setting's list. Changes to it reach the GMESetting
            // only when Save calls SetEnvironmentConfigurations.
            _environmentConfigurations = new ObservableCollection<EnvironmentConfiguration>(gmeSetting.EnvironmentsConfiguration);
            // Only changes to the list itself, such as adding, removing or replacing entries, set
            // Changed. Editing a property inside an existing entry does not raise
            // CollectionChanged.
            _environmentConfigurations.CollectionChanged += OnNotifyCollectionChangedEventHandler;

            _everyDayHour1 = _gmeSetting.EveryDayHour1;
            _everyDayHour2 = _gmeSetting.EveryDayHour2;
            _everyDayMinute1 = _gmeSetting.EveryDayMinute1;
            _everyDayMinute2 = _gmeSetting.EveryDayMinute2;
            _intervalMinute1 = _gmeSetting.IntervalMinute1;
            _intervalMinute2 = _gmeSetting.IntervalMinute2;
            _intervalSecond1 = _gmeSetting.IntervalSecond1;
            _lastExecutionDate1 = _gmeSetting.LastExecutionDate1;
            _lastExecutionDate2 = _gmeSetting.LastExecutionDate2;
            // The setting stores these as numbers. They are cast to TimingType here and cast back
            // to short in Save.
            _notifyType1 = (TimingType)_gmeSetting.NotifyType1;
            _notifyType2 = (TimingType)_gmeSetting.NotifyType2;
        }

        /// <summary>
        /// Any change to the collection marks the whole model as changed, whatever kind of change
        /// it was.
        /// </summary>
        public void OnNotifyCollectionChangedEventHandler(object sender, NotifyCollectionChangedEventArgs e)
        {
            Changed = true;
        }

        public ObservableCollection<EnvironmentConfiguration> EnvironmentConfigurations
        {
            get { return _environmentConfigurations; }
        }

        /// <summary>
        /// These setters have no equality check, so assigning the same value still raises a
        /// notification.
        /// </summary>
        public int EveryDayHour1
        {
            get { return _everyDayHour1; }
            set
            {
                _everyDayHour1 = value;
                OnPropertyChanged("EveryDayHour1", true);
            }
        }

        public int EveryDayHour2
        {
            get { return _everyDayHour2; }
            set
            {
                _everyDayHour2 = value;
                OnPropertyChanged("EveryDayHour2", true);
            }
        }

        public int EveryDayMinute1
        {
            get { return _everyDayMinute1; }
            set
            {
                _everyDayMinute1 = value;
                OnPropertyChanged("EveryDayMinute1", true);
            }
        }

        public int EveryDayMinute2
        {
            get { return _everyDayMinute2; }
            set
            {
                _everyDayMinute2 = value;
                OnPropertyChanged("EveryDayMinute2", true);
            }
        }

        public double IntervalMinute1
        {
            get { return _intervalMinute1; }
            set
            {
                _intervalMinute1 = value;
                OnPropertyChanged("IntervalMinute1", true);
            }
        }

        public double IntervalMinute2
        {
            get { return _intervalMinute2; }
            set
            {
                _intervalMinute2 = value;
                OnPropertyChanged("IntervalMinute2", true);
            }
        }

        public int IntervalSecond1
        {
            get { return _intervalSecond1; }
            set
            {
                _intervalSecond1 = value;
                OnPropertyChanged("IntervalSecond1", true);
            }
        }

        public DateTime LastExecutionDate1
        {
            get { return _lastExecutionDate1; }
            set
            {
                _lastExecutionDate1 = value;
                OnPropertyChanged("LastExecutionDate1", true);
            }
        }

        public DateTime LastExecutionDate2
        {
            get { return _lastExecutionDate2; }
            set
            {
                _lastExecutionDate2 = value;
                OnPropertyChanged("LastExecutionDate2", true);
            }
        }

        public TimingType NotifyType1
        {
            get { return _notifyType1; }
            set
            {
                _notifyType1 = value;
                OnPropertyChanged("NotifyType1", true);
            }
        }

        public TimingType NotifyType2
        {
            get { return _notifyType2; }
            set
            {
                _notifyType2 = value;
                OnPropertyChanged("NotifyType2", true);
            }
        }

        /// <summary>
        /// Every value is copied into the GMESetting before it is persisted. If SaveServiceSettings
        /// returns false, the setting already holds the edited values, and Changed stays as it was.
        /// </summary>
        public bool Save()
        {
            _gmeSetting.SetEnvironmentConfigurations(EnvironmentConfigurations);
            _gmeSetting.EveryDayHour1 = EveryDayHour1;
            _gmeSetting.EveryDayHour2 = EveryDayHour2;
            _gmeSetting.EveryDayMinute1 = EveryDayMinute1;
            _gmeSetting.EveryDayMinute2 = EveryDayMinute2;
            _gmeSetting.IntervalMinute1 = IntervalMinute1;
            _gmeSetting.IntervalMinute2 = IntervalMinute2;
            _gmeSetting.IntervalSecond1 = IntervalSecond1;
            _gmeSetting.LastExecutionDate1 = LastExecutionDate1;
            _gmeSetting.LastExecutionDate2 = LastExecutionDate2;
            // Casts the enum back to the short form that the constructor read.
            _gmeSetting.NotifyType1 = (short)NotifyType1;
            _gmeSetting.NotifyType2 = (short)NotifyType2;

            // Called with null as the second argument. Its result is what Save returns.
            bool res = EventServiceUtility.SaveServiceSettings(_gmeSetting, null);
            if (!res)
                return res;

            Changed = false;
            return res;
        }
    }
}
