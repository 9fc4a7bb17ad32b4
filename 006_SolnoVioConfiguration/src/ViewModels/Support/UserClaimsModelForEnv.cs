/*
 * Observable collection of one environment's claim rows, used as a binding source. The constructor
 * rejects rows whose EnvId differs from the environment's Id. The class exposes that environment's
 * fields read-only and offers commands that delete the selected row or all rows. Any change to the
 * collection after construction sets a changed flag.
 */
using SolnoVio.Configuration.Models;
using SolnoVio.Configuration.ViewModels.Base;
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Linq;
using System.Windows;
using System.Windows.Input;


namespace SolnoVio.Configuration.ViewModels.Support
{
  public class UserClaimsModelForEnv : ObservableCollection<AuthClaimsEnvsModel>
  {
    readonly AuthEnvModel _env;
    bool _isCollectionChanged;

    readonly DelegateCommand _deleteRowCommand;
    AuthClaimsEnvsModel _selectedRow;

    readonly DelegateCommand _deleteAllCommand;

    /// <summary>
    /// Sentinel environment with Id 0 that stands for all environments; UserPermissionsModel
    /// requires its all-environment claim rows to carry this Id.
    /// </summary>
    internal static readonly AuthEnvModel AllEnvModel = new AuthEnvModel()
    {
      Id = 0,
      Description = "Tutti gli ambienti"
    };


    public UserClaimsModelForEnv(AuthEnvModel env, IList<AuthClaimsEnvsModel> coll)
      : base(coll)
    {
      if (env == null)
        throw new ArgumentNullException(nameof(env));

      if (coll == null)
        throw new ArgumentNullException(nameof(coll));

      this._env = env;
      // Every row must belong to this environment; for example, env Id 3 with a row whose EnvId is
      // 0 throws.
      if (coll.Any(i => i.EnvId != this._env.Id))
        throw new ArgumentException(string.Format("Expected all items with EnvId '{0}'", this._env.Id), nameof(coll));

      this._deleteRowCommand = new DelegateCommand(DeleteRowCommandExecute, DeleteRowCommandCanExecute);
      this._deleteAllCommand = new DelegateCommand(DeleteAllCommandExecute, DeleteAllCommandCanExecute);

      // The handler is attached only after the base constructor has loaded the initial rows, so
      // that loading does not mark the collection as changed.
      this._isCollectionChanged = false;
      base.CollectionChanged += UserClaimsModelForEnv_CollectionChanged;
    }

    private void UserClaimsModelForEnv_CollectionChanged(object sender, NotifyCollectionChangedEventArgs e)
    {
      this._isCollectionChanged = true;
    }


    public bool IsCollectionChanged
    {
      get { return this._isCollectionChanged; }
      private set { this._isCollectionChanged = value; }
    }


    public int EnvId
    {
      get { return this._env.Id; }
    }

    public string EnvDesc
    {
      get { return this._env.Description; }
    }

    public bool EnvIsProduction
    {
      get { return this._env.IsProduction; }
    }
    
    public string EnvServerDatabase
    {
      get { return this._env.ServerDatabase; }
    }

    public bool IsProduction
    {
      get { return this._env.IsProduction; }
    }

    #region DeleteRowCommand

    public ICommand DeleteRowCommand
    {
      get { return this._deleteRowCommand; }
    }

    private void DeleteRowCommandExecute(object obj)
    {
      // CanExecute returns false when nothing is selected, but Execute can still be invoked
      // directly, so it checks again.
      if (this.SelectedRow == null)
        return;

      // Remove raises CollectionChanged, which sets the changed flag.
      this.Remove(this.SelectedRow);
    }

    private bool DeleteRowCommandCanExecute(object obj)
    {
      return (this.SelectedRow != null);
    }

    #endregion

    public AuthClaimsEnvsModel SelectedRow
    {
      get { return this._selectedRow; }
      set
      {
        this._selectedRow = value;
        // Goes through the protected OnPropertyChanged inherited from ObservableCollection, which
        // already implements INotifyPropertyChanged.
        base.OnPropertyChanged(new PropertyChangedEventArgs(nameof(SelectedRow)));
      }
    }

    #region DeleteAllCommand

    public ICommand DeleteAllCommand
    {
      get { return this._deleteAllCommand; }
    }

    private void DeleteAllCommandExecute(object obj)
    {
      // Clear raises a Reset notification, which also sets the changed flag.
      this.Clear();
    }

    private bool DeleteAllCommandCanExecute(object obj)
    {
      // Delete-all is enabled only while at least one row exists.
      return (this.Any());
    }

    #endregion
  }
}
