/*
 * Represents one entry of the command tree: a node wraps a command id info, which serves as its
 * identity, and owns a child tree of the nodes grouped under it. The tree that built the node is
 * kept as Root and supplies the loader and services. The child tree is created with this node as
 * its owner, so it reads this node's Root and Id while it is being built. Hash, text, equality and
 * ordering all delegate to the wrapped info.
 */
using System;

using Ox.Framework.Sys.Interfaces;

using System.Security.Permissions;

using Ox.Framework.Sys.Utils;
using Ox.Framework.Sys.Utils.Iteration;
using Ox.Framework.Sys.PRISATROAppDomain;
using Ox.Framework.Sys.PRISATROAttribute;
using Ox.Framework.Sys.PRISATRORemoting;
using Ox.Framework.Sys.PRISATROPolymorphic;
using Ox.Framework.Sys.PRISATROCollection.PRISATROGeneric;
using Ox.Sys.OxComponentModel.OxResources;
using Ox.Framework.Sys.PRISATROReflection;

using Ox.Sys.ModelException;
using Ox.Framework.Sys.ComposantModel;

namespace Ox.Sys.OxComponentModel.OxPlugIn
{
  #region class OxCommandIdNode



  [ReflectionPermission(System.Security.Permissions.SecurityAction.Assert, Flags=System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
  internal class OxCommandIdNode : AbstractIdentifInstance<IOxCommandIdInfo, IOxCommandIdNode>, IOxCommandIdNode
  {
    private IOxTreeCommandId root;
    private IOxTreeCommandId childs;
    private IOxCommandIdNode parent;


    /// <summary>
    /// Frees only the owned child tree; root is the containing tree and is not released here. The
    /// finally block makes the base dispose run even if freeing the child tree throws.
    /// </summary>
    protected override void ExpliciteDispose()
    {
      try
      {
        ClassUtils.FreeAndNull<IOxTreeCommandId>(ref childs);
      }
      finally
      {
        base.ExpliciteDispose();
      }
    }
    
    [ReflectionPermission(System.Security.Permissions.SecurityAction.Assert, Flags=System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
    public OxCommandIdNode(IOxCommandIdInfo commandIdInfo, IOxTreeCommandId root)
      : base(commandIdInfo)
    {
      this.root = root;
      // Must come after root is assigned, because the child tree constructor reads this node's
      // Root.Service and Root.Loader.
      this.childs = new OxTreeCommandId(this);
    }

    #region IOxCommandIdNode Members

    public IOxTreeCommandId Root
    {
      get { return root; }
    }

    public IOxCommandIdNode Parent
    {
      get { return parent; }

      [ReflectionPermission(System.Security.Permissions.SecurityAction.Assert, Flags=System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
      set
      {
        // Parent can be given a non-null value only once; while it is still null, any assignment,
        // including null, is accepted.
        if (parent != null)
          throw new OxReadOnlyPropertyException("Parent");
        parent = value;
      }
    }

    public IOxCommandIdNode[] Nodes
    {
      get { return childs.Nodes; }
    }

    public IOxCommandIdInfo Info
    {
      get { return this.Id; }
    }

    public IOxTreeCommandId Childs
    {
      get { return this.childs; }
    }

    #endregion

    protected override Int32 DoGetHashCode()
    {
      return this.Id.GetHashCode();
    }

    protected override String DoToString()
    {
      return this.Id.ToString();
    }

    protected override bool DoEquals(IOxCommandIdInfo other)
    {
      return this.Id.Equals(other);
    }

    protected override Int32 DoCompareTo(IOxCommandIdInfo other)
    {
      return this.Id.CompareTo(other);
    }

  }

  #endregion
}
