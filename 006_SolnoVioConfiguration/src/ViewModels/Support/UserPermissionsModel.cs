/*
 * Combines one user's claim rows for a single environment with that user's all-environment rows
 * (EnvId 0) and the claim catalogue. It exposes the authorization flag, the role, IdCompany and
 * IdUser as bindable properties. Getters and setters delegate to methods called on the
 * per-environment collection and pass the all-environment rows along. Each setter then raises
 * notifications for the flags that depend on it. CanSave combines the changed state with a
 * production-only rule: IdUser and IdCompany must be filled in when access is allowed.
 */
using SolnoVio.Configuration.Models;
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;


namespace SolnoVio.Configuration.ViewModels.Support
{
  public class UserPermissionsModel : BaseModel
  {
    readonly AuthUserModel _user;
    readonly UserClaimsModelForEnv _claimsForEnv;
    readonly IList<AuthClaimModel> _claims;
    readonly ObservableCollection<AuthClaimsEnvsModel> _allEnvsClaims;
    string _role;


    /// <summary>
    /// role defaults to "user" and is the value passed to AddAuthorization whenever Allowed is set
    /// to true or RefreshAuthorization runs.
    /// </summary>
    public UserPermissionsModel(AuthUserModel user, UserClaimsModelForEnv claimsForEnv, IList<AuthClaimModel> claims, ObservableCollection<AuthClaimsEnvsModel> allEnvsClaims, string role = "user")
    {
      if (user == null) throw new ArgumentNullException(nameof(user));
      if (claimsForEnv == null) throw new ArgumentNullException(nameof(claimsForEnv));
      if (claims == null) throw new ArgumentNullException(nameof(claims));
      if (allEnvsClaims == null) throw new ArgumentNullException(nameof(allEnvsClaims));

      this._user = user;
      this._claimsForEnv = claimsForEnv;
      this._claims = claims;
      this._allEnvsClaims = allEnvsClaims;

      // Rows added after the collection was built are not checked by its own constructor, so the
      // EnvId rule is enforced again here; the error names the parameter "coll".
      if (this._claimsForEnv.Any(x => x.EnvId != this._claimsForEnv.EnvId))
        throw new ArgumentException(string.Format("Expected all items with EnvId '{0}'", this._claimsForEnv.EnvId), "coll");

      // All-environment rows must carry the sentinel Id 0 taken from
      // UserClaimsModelForEnv.AllEnvModel.
      if (this._allEnvsClaims.Any(x => x.EnvId != UserClaimsModelForEnv.AllEnvModel.Id))
        throw new ArgumentException(string.Format("Expected all items with EnvId '{0}'", UserClaimsModelForEnv.AllEnvModel.Id), "coll");

      this._role = role;
    }


    public AuthUserModel User
    {
      get { return this._user; }
    }

    public bool Allowed
    {
      // Reads with isAuthorizationInheritedValue true, whereas removal in the setter and in
      // RefreshAuthorization passes false.
      get { return this._claimsForEnv.IsAllowedForEnv(isAuthorizationInheritedValue: true, allEnvsClaims: _allEnvsClaims); }
      set
      {
        if (value == false)
          this._claimsForEnv.RemoveAuthorization(isAuthorizationInheritedValue: false, allEnvsClaims: _allEnvsClaims);
        else
          this._claimsForEnv.AddAuthorization(Role);

        // The inherited flag and both not-specified checks depend on Allowed, so bindings to them
        // are notified as well.
        OnPropertyChanged(nameof(Allowed), true);
        OnPropertyChanged(nameof(IsAuthorizationInherited), true);
        OnPropertyChanged(nameof(IsIdCompanyNotSpecified), true);
        OnPropertyChanged(nameof(IsIdUserNotSpecified), true);
      }
    }

    /// <summary>
    /// Removes the authorization and adds it back with the current Role; the Role setter only
    /// stores the value, so this call is what carries a new role into the claim rows.
    /// </summary>
    public void RefreshAuthorization()
    {
      this._claimsForEnv.RemoveAuthorization(isAuthorizationInheritedValue: false, allEnvsClaims: _allEnvsClaims);
      this._claimsForEnv.AddAuthorization(Role);
    }


    public bool IsAuthorizationInherited
    {
      // True only when the all-environment rows hold exactly two rows with ClaimId 9 or 10. One
      // row of each gives a count of 2 and true; a lone ClaimId 10 gives 1 and false; three such
      // rows also give false.
      get { return this._allEnvsClaims.Count(x => x.ClaimId == 10 || x.ClaimId == 9) == 2; }
    }

    public string IsAuthorizationInheritedText
    {
      // Returns null rather than an empty string when not inherited.
      get { return (IsAuthorizationInherited == true) ? "Utente abilitato di default per tutti gli ambienti" : null; }
    }


    public string EnvironmentDescription
    {
      get { return this._claimsForEnv.EnvDesc; }
    }

    public string EnvironmentTooltipDescription
    {
      get { return this._claimsForEnv.EnvServerDatabase; }
    }

    public string Role
    {
      get { return this._role; }
      set
      {
        this._role = value;
        OnPropertyChanged(nameof(Role), true);
      }
    }


    public string IdCompany
    {
      // Resolved from the claim catalogue together with both row sets.
      get { return this._claimsForEnv.GetIdCompany(this._claims, this._allEnvsClaims); }
      set
      {
        this._claimsForEnv.SetIdCompany(this._claims, value, this._allEnvsClaims);

        // Setting IdCompany can change both its inherited state and the production check, so both
        // are notified.
        OnPropertyChanged(nameof(IdCompany), true);
        OnPropertyChanged(nameof(IsIdCompanyInherited), true);
        OnPropertyChanged(nameof(IsIdCompanyNotSpecified), true);
      }
    }

    public bool IsIdCompanyInherited
    {
      get { return this._claimsForEnv.IsIdCompanyInherited(this._claims, this._allEnvsClaims); }
    }

    public string IsIdCompanyInheritedText
    {
      get { return this._claimsForEnv.GetIdCompanyInheritedText(this._claims, this._allEnvsClaims); }
    }

    public bool IsIdCompanyNotSpecified
    {
      // Flags a missing company id only for an allowed user in a production environment. For
      // example, an empty IdCompany with Allowed true but a non-production environment gives
      // false, so CanSave is not blocked.
      get { return (string.IsNullOrEmpty(IdCompany) && Allowed && this._claimsForEnv.IsProduction); }
    }


    public void PropagatePropertyChanged(string propertyName)
    {
      // Empty names throw ArgumentNullException as well as null ones.
      if (string.IsNullOrEmpty(propertyName)) throw new ArgumentNullException(nameof(propertyName));

      OnPropertyChanged(propertyName, true);
    }


    public string IdUser
    {
      get { return this._claimsForEnv.GetIdUser(this._claims, this._allEnvsClaims); }
      set
      {
        this._claimsForEnv.SetIdUser(this._claims, value, this._allEnvsClaims);

        // Same pattern as IdCompany: the value, its inherited flag and the production check are
        // all notified.
        OnPropertyChanged(nameof(IdUser), true);
        OnPropertyChanged(nameof(IsIdUserInherited), true);
        OnPropertyChanged(nameof(IsIdUserNotSpecified), true);
      }
    }

    public bool IsIdUserInherited
    {
      get { return this._claimsForEnv.IsIdUserInherited(this._claims, this._allEnvsClaims); }
    }

    public string IsIdUserInheritedText
    {
      get { return this._claimsForEnv.GetIdUserInheritedText(this._claims, this._allEnvsClaims); }
    }

    public bool IsIdUserNotSpecified
    {
      // Same rule as IsIdCompanyNotSpecified, applied to the user id.
      get { return (string.IsNullOrEmpty(IdUser) && Allowed && this._claimsForEnv.IsProduction); }
    }


    public bool CanSave
    {
      get
      {
        // The changes counted are this model's own Changed flag and the Changed flag of any
        // all-environment row; rows in the per-environment collection are not inspected here.
        return (Changed || this._allEnvsClaims.Any(x => x.Changed))
          && (IsIdUserNotSpecified == false)
          && (IsIdCompanyNotSpecified == false)
          ;
      }
    }


    /// <summary>
    /// Returns the live per-environment collection, not a copy, so edits through it reach the same
    /// rows this model reads.
    /// </summary>
    public IList<AuthClaimsEnvsModel> ActualClaims
    {
      get { return this._claimsForEnv; }
    }
  }
}
