/*
 * Holds a sender and a parameter, and guards parameter changes with a cancelable changing step
 * followed by a change notification. Both fields are excluded from serialization.
 */
using System;
using System.ComponentModel;

using Ox.Framework.Sys.Utils;

namespace Ox.Framework.Sys.RegisterClasse.Classes
{
	public class PRISATROParamClassRef : PRISATROObject, IITCParamRef
	{
		[NonSerialized]
		object FSender;
		[NonSerialized]
		object FParam;

		#region OnChangeParam
		public DataEventHandler OnChangeParam;

		private void _DoOnChangeParam(object _Param)
		{
			DataEvent e = new DataEvent(_Param);
			DoOnChangeParam(e);
			if (OnChangeParam != null)
				OnChangeParam(this, e);
		}

		protected virtual void DoOnChangeParam(DataEvent e)
		{ }
		#endregion
		#region OnChangingParam

		public DataChangingEventHandler OnChangingParam;

		/// <summary>
		/// The derived hook sees the event first; subscribers run only if it did not cancel, and
		/// any of them can still cancel.
		/// </summary>
		private bool _DoOnChangingParam(object _Param, object _NewParam)
		{
			DataChangingEvent e = new DataChangingEvent(this.Param, _NewParam);
			DoOnChangingParam(e);
			if (!e.Cancel)
				if (OnChangingParam != null)
					OnChangingParam(this, e);
			return !e.Cancel;
		}

		protected virtual void DoOnChangingParam(DataChangingEvent e)
		{ }
		#endregion

		[Browsable(false)]
		public object Sender
		{
            get { return this.FSender; }
		}

		[Browsable(false)]
		public object Param
		{
			get
			{
				return this.FParam;
			}
			set
			{
				// Equal values skip both events; a canceled change leaves FParam unchanged and
				// raises no change event.
				if (!FParam.Equal(value) && _DoOnChangingParam(FParam, value))
				{
					FParam = value;
					_DoOnChangeParam(FParam);
				}
			}
		}

		public PRISATROParamClassRef(object _Sender, object _Param)
		{
			this.FSender = _Sender;
			this.FParam = _Param;
		}

		public PRISATROParamClassRef(object _Sender)
			: this(_Sender, null)
		{
		}
	}
}
