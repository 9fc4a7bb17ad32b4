namespace SolraDex.AlyCE.UI.Common.Descriptors.Base {
	using System;
	using Binders.Configs;
	using Bindings;
	using Components;

	/// <summary>
	/// Classe base per i descrittori di controlli di visualizzazione.
	/// </summary>
	public abstract class CommandControlDescriptor : ControlDescriptor {
		/// <summary>
		/// Flag per l'individuazione del valore impostato.
		/// </summary>
		public bool? IsOperation { get; set; }

		/// <summary>
		/// Crea una nuova CommandControl identificata dalla proprietà specificata.
		/// </summary>
		/// <param name="name">Nome identificativo del controllo.<para>Solitamente corrisponde al nome completo della proprietà sul modello dati nella forma: "[NomeEntità].[NomeProprietà]".</para></param>
		protected CommandControlDescriptor(string name) : base(name) { }

		/// <summary>
		/// Definisce il comando da invocare quando viene attivato il controllo.
		/// </summary>
		public string ExecuteCommand { get; set; }
		/// <summary>
		/// Definisce la logica per l'abilitazione del comando, associato al controllo in questione come sua sorgente di invocazione.
		/// </summary>
		public string CanExecuteCommand { get; set; }

		/// <summary>
		/// 
		/// </summary>
		/// <param name="binding"></param>
		/// <returns></returns>
		public override BaseBindingConfig CreateBindingConfig(BasePropertyBindingConfigDescriptor binding) {
			// Only the execute and can-execute names go into the config; BindingMode and
			// NoBindingValue are dropped for commands.
			if (binding is CommandPropertyBindingConfigDescriptor) {
				var desc = (CommandPropertyBindingConfigDescriptor)binding;
				return new CommandPropertyBindingConfig(desc.BindingProperty, desc.CanExecute);
			}

			return base.CreateBindingConfig(binding);
		}

		/// <summary>
		/// 
		/// </summary>
		/// <param name="control"></param>
		/// <param name="binding"></param>
		public override void CreateDefaultValue(BaseControl control, BasePropertyBindingConfigDescriptor binding) {
			// Unlike the other overrides this one checks for null up front, so a null control or
			// binding throws here instead of further down.
			if (control == null) {
				throw new ArgumentNullException("control");
			}

			if (binding == null) {
				throw new ArgumentNullException("binding");
			}

			// Enabled defaults are skipped on command controls with only a warning, likely because
			// command can-execute governs enablement; every other binding goes to the base.
			if (binding is EnabledPropertyBindingConfigDescriptor) {
				Logger.Warn("ignorato 'EnabledPropertyBindingConfigDescriptor' definito per il controllo {0}", Name);
			} else {
				base.CreateDefaultValue(control, binding);
			}
		}
	}
}
