/*
 * Represents a plugin in the command tree and dispatches its actions. The constructor makes one
 * action node for each declared action, pointing back to this node and to the same tree, and sorts
 * them into active and ignored lists by each action's Ignore flag. Both Processing overloads need
 * a loader on the tree and accept only actions from the active list. They then share
 * InnerProcessing, which reuses a loaded plugin instance or has the loader create one under its
 * identity context, and hands the action info to the plugin's processor.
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
using Ox.Framework.Sys.PRISATROReflection;
using Ox.Framework.Sys.PRISATROCollection.PRISATROGeneric;
using Ox.Sys.OxComponentModel.OxResources;

using Ox.Framework.Sys.ComposantModel;
using Ox.Sys.ModelException;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Contracts;


namespace Ox.Sys.OxComponentModel.OxPlugIn
{
  [ReflectionPermission(System.Security.Permissions.SecurityAction.Assert, Flags=System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
  internal sealed class OxPlugInNode : OxCommandIdNode, IOxPlugInNode
  {
    private PRISATROList<IOxPlugInActionNode> _ActionNode;
    private PRISATROList<IOxPlugInActionNode> _IgnoredNodes;

    [ReflectionPermission(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
    private IResult InnerProcessing(IOxPlugInActionInfo actioninfo)
    {
        IOxPlugIn plugin;
        if (Root.Loader.PlugInIsLoad(PlugInInfo))
            plugin = Root.Loader.GetInstance(PlugInInfo);
        else
            plugin = Root.Loader.CreateInstancePlugInOf(Root.Loader.IdentityContext, PlugInInfo);

        return plugin.Processor.Processing(actioninfo);
    }


    /// <summary>
    /// SetInitTree also copies these action nodes into the tree's FlatHierarchical and IgnoredNodes
    /// lists, and the tree frees the contents of those lists when it is disposed. The base dispose
    /// runs in the finally block even if this part throws.
    /// </summary>
    [ReflectionPermission(System.Security.Permissions.SecurityAction.Assert, Flags=System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
    protected override void ExpliciteDispose()
    {
      try
      {
        _ActionNode.Clear(false);
        ClassUtils.FreeAndNull<PRISATROList<IOxPlugInActionNode>>(ref _ActionNode);
        _IgnoredNodes.Clear(false);
        ClassUtils.FreeAndNull<PRISATROList<IOxPlugInActionNode>>(ref _IgnoredNodes);
      }
      finally
      { base.ExpliciteDispose(); }
    }

    [ReflectionPermission(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
    public OxPlugInNode(IOxPlugInInfo plugInInfo, IOxTreeCommandId root)
      : base(plugInInfo, root)
    {
      // Both lists are sized to the full action count because either one may receive every action.
      // plugInInfo and its Actions must not be null.
      this._ActionNode = new PRISATROList<IOxPlugInActionNode>(plugInInfo.Actions.Length);
      this._IgnoredNodes = new PRISATROList<IOxPlugInActionNode>(plugInInfo.Actions.Length);
      foreach (IOxPlugInActionInfo item in plugInInfo.Actions)
      {
        OxPlugInActionNode newnode = new OxPlugInActionNode(this, item,root);
        if (item.Ignore)
          _IgnoredNodes.Add(newnode);
        else
          _ActionNode.Add(newnode);
      }
    }

    #region IOxPlugInNode Members

    public IOxPlugInInfo PlugInInfo
    {
      get { return (IOxPlugInInfo)this.Id; }
    }

    public IOxPlugInActionNode[] ActionNode
    {
      get { return _ActionNode.ToArray(); }
    }

    public Boolean Enabled
    {
      get { return Root.Loader != null; }
    }

    public IResult Processing(IOxPlugInActionInfo action)
    {
      // Enabled is checked before membership, so with no loader OxLoaderPlugInNotDefinedException
      // is thrown even for an action this plugin does not declare.
      if (Enabled)
      {
        if (_ActionNode.Contains(action))
          return InnerProcessing(action);
        else
          throw new OxPlugInActionNodeNotDefinedException(Id.CommandId.Id + " : " + PlugInInfo.PlugInType.FullName); 
      }
      else
        throw new OxLoaderPlugInNotDefinedException(Id.CommandId.Id + " : " + PlugInInfo.PlugInType.FullName);
    }

    public IResult Processing(IOxPlugInActionNode action)
    {
      if (Enabled)
      {
        // Ignored action nodes are kept only in _IgnoredNodes, so passing one fails this check and
        // throws with the command id and the plugin type's full name joined by " : ".
        if (_ActionNode.Contains(action))
          return InnerProcessing(action.ActionInfo);
        else
          throw new OxPlugInActionNodeNotDefinedException(Id.CommandId.Id + " : " + PlugInInfo.PlugInType.FullName); 
      }
      else
        throw new OxLoaderPlugInNotDefinedException(Id.CommandId.Id + " : " + PlugInInfo.PlugInType.FullName);
    }

    #endregion

    public IOxCommandIdNode[] IgnoredNodes
    {
      get { return _IgnoredNodes.ToArray(); }
    }

  }
}
