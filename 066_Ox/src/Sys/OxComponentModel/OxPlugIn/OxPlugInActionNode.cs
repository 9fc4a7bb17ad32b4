/*
 * Represents one action of a plugin inside the command tree and runs it on request. It keeps the
 * plugin node it belongs to and reaches the loader that supplies plugin instances through the tree
 * held as Root. Processing reuses an already loaded plugin instance or asks the loader to create
 * one, then hands this action's info to that plugin's processor.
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
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Contracts.PlugIn.CommandId;
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.Sys.OxComponentModel.OxPlugIn
{
  [ReflectionPermission(System.Security.Permissions.SecurityAction.Assert, Flags=System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
  internal sealed class OxPlugInActionNode : OxCommandIdNode, IOxPlugInActionNode
  {
    private IOxPlugInNode _PlugInNode;


    [ReflectionPermission(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
    public OxPlugInActionNode(IOxPlugInNode plugInNode, IOxPlugInActionInfo commandIdInfo, IOxTreeCommandId root)
      : base(commandIdInfo, root)
    {
      if (plugInNode == null)
        throw new OxArgumentNullException("plugInNode");
      _PlugInNode = plugInNode;
    }
  
    #region IOxPlugInActionNode Members

    public IOxPlugInActionInfo ActionInfo
    {
      // The cast holds because the constructor accepts only an IOxPlugInActionInfo, which the base
      // stores as Id.
      get { return (IOxPlugInActionInfo)this.Id; }
    }

    public IOxPlugInNode PlugInNode
    {
      get { return _PlugInNode; }
    }

    public IResult Processing()
     {
        if (Enabled)
        {
           IOxPlugIn plugin;
           // Unlike OxPlugInNode.Processing, nothing here checks the plugin node's active action
           // list, so an ignored action node still runs through its own Processing.
           if (Root.Loader.PlugInIsLoad(_PlugInNode.PlugInInfo))
               plugin = Root.Loader.GetInstance(_PlugInNode.PlugInInfo);
           else
               plugin = Root.Loader.CreateInstancePlugInOf(Root.Loader.IdentityContext, _PlugInNode.PlugInInfo);

            return plugin.Processor.Processing(ActionInfo); 
        }
        else
            throw new OxLoaderPlugInNotDefinedException(Id.CommandId.Id + " : " + Id.Text);
     }


     /// <summary>
     /// True only when the containing tree has a loader. Trees built from services and plugin infos
     /// have none, so Processing throws for their nodes.
     /// </summary>
     public Boolean Enabled
     {
        get { return Root.Loader != null; }
     }

    #endregion

  }


}
