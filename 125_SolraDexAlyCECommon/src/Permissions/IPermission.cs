/*
 * Permission actions, where aliases like Read equal Enable, and a permission saying whether its
 * action may run.
 */
namespace SolraDex.AlyCE.Common.Permissions
{
    public enum ActionWithPermissionEnum {
        Enable,
        Add,
        Update,
        Delete,
        Create = Add,
        Modify = Update,
        Remove = Delete,
        Read = Enable
    }

    public interface IPermission {
        ActionWithPermissionEnum Action { get; }
        bool CanExecute { get; }
    }
}
