/*
 * Builds the command tree from plugin infos and menu group infos and answers queries on it.
 * Construction fills an owned list of active nodes and another of ignored ones through SetInitTree
 * and AddNodes. Linking then places each active node either at the top level or in the child tree
 * of the node whose command id matches its menu group. The same class also serves as a node's
 * child tree; there it owns no nodes and only receives children through AddNode. Nodes added later
 * through AddCommandIdInfo are reported through Events.
 */
using System;
using System.Collections.Generic;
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
using System.ComponentModel;


namespace Ox.Sys.OxComponentModel.OxPlugIn
{
  #region class OxTreeCommandId
  
  /// <summary>
  /// Holds one level of the command tree. Every non-ignored node lives in flatHierarchicalNodes,
  /// and the top-level nodes are worked out lazily by Linked() the first time Nodes, Count or
  /// IsEmpty is read or nodes are added.
  /// </summary>
  [ReflectionPermission(System.Security.Permissions.SecurityAction.Assert, Flags=System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
  internal sealed class OxTreeCommandId : AbstractIdentifInstance<IOxCommandIdInfo, IOxTreeCommandId>, IOxTreeCommandId
  {
    /// <summary>
    /// Owns every active node, including plugin action nodes. nodes and notLinked hold references
    /// to these same objects, or, in a child tree, to nodes owned by the tree that built them.
    /// </summary>
    private PRISATROList<IOxCommandIdNode> flatHierarchicalNodes;
    private PRISATROList<IOxCommandIdNode> nodes;
    private PRISATROList<IOxCommandIdNode> notLinked;
    private PRISATROList<IOxCommandIdNode> ignorednodes;
    /// <summary>
    /// The node whose child tree this is; it stays null in a tree that is not a child tree.
    /// </summary>
    private IOxCommandIdNode _OwnerItem;
    private Boolean isLinked;
    private IOxPlugInLoader loader;
    private IOxPlugInServices service;
    /// <summary>
    /// When true, the tree made its own empty id and frees it on dispose; otherwise it only
    /// releases the id's remoting reference.
    /// </summary>
    private Boolean isDefaultCommandId = false;
    private _EventTreeCommandId _Events;


    #region class MenuGroupPredicate

    /// <summary>
    /// Matches a candidate whose command id equals the menu group of the node given through
    /// SetValue. LinkNodes reuses one instance and resets the value for each item it looks up.
    /// </summary>
    [ReflectionPermission(System.Security.Permissions.SecurityAction.Assert, Flags=System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
    private sealed class MenuGroupPredicate : PRISATROAbstractPredicate<IOxCommandIdNode, IOxCommandIdNode>
    {

      public IOxCommandIdNode SetValue
      {
        set { this.Value = value; }
      }

      protected override bool LockValue
      {
        get { return false; }
      }

      [ReflectionPermission(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
      public MenuGroupPredicate(IEnumerable<IOxCommandIdNode> values) : base(values) { }

      protected override Boolean FctPredicate(IOxCommandIdNode val)
      {
        return this.Value.Info.CommandId.MenuGroup == val.Info.CommandId.Id;
      }

    }



    #endregion

    #region Statics Methods


  /// <summary>
  /// Creates nodes for the given infos and returns only the active nodes it added, still unlinked,
  /// or null when IsElementArray rejects the array. An info that flatHierarchicalNodes already
  /// contains either throws OxDuplicateMenuGroupException or is skipped, as throwErrorIfExist
  /// decides. An ignored info always gets a new node in ignorednodes, with no duplicate check.
  /// </summary>
  private static IOxCommandIdNode[] AddNodes(OxTreeCommandId _This, IOxCommandIdInfo[] commands, Boolean throwErrorIfExist)
    {
      if ( CollectionUtils.IsElementArray(commands) )
      {
        PRISATROList<IOxCommandIdNode> nodes2Added = new PRISATROList<IOxCommandIdNode>(commands.Length);
        OxCommandIdNode node;
        try
        {
          foreach (IOxCommandIdInfo item in commands)
          {
            if (item.Ignore == false)
            {
              if (_This.flatHierarchicalNodes.Contains(item))
              {
                if (throwErrorIfExist == true)
                  throw new OxDuplicateMenuGroupException(item.Id.ToString() + " : " + item.Text);
              }
              else
              { 
                node = NewOxCommandIdNode(_This, item);
                _This.flatHierarchicalNodes.Add(node);
                nodes2Added.Add(node);
              }
            }
            else
            {
              node = NewOxCommandIdNode(_This, item);
              _This.ignorednodes.Add(node);
            }
          }
          return nodes2Added.Extract();
        }
        finally
        { ClassUtils.FreeAndNull<PRISATROList<IOxCommandIdNode>>(ref nodes2Added); }
      }
      else
        return null;
    }

    /// <summary>
    /// Action infos are tested first and rejected; in this code, action nodes come only from the
    /// OxPlugInNode constructor. A plugin node built here has no action nodes added to
    /// flatHierarchicalNodes, unlike in SetInitTree.
    /// </summary>
    private static OxCommandIdNode NewOxCommandIdNode(OxTreeCommandId _This, IOxCommandIdInfo command)
    {
      if (command is IOxPlugInActionInfo)
        throw new OxNotImplementedException("IOxPlugInActionInfo");
      else if (command is IOxPlugInInfo)
        return new OxPlugInNode((IOxPlugInInfo)command, _This);
      else
        return new OxCommandIdNode(command, _This);
    }


    /// <summary>
    /// A node whose menu group is empty or equals this tree's own command id goes to the top level.
    /// Otherwise the whole flat list is searched for a node whose command id equals that menu
    /// group, so a parent may sit later in the list. A match adds the node to that parent's child
    /// tree, which sets its Parent. With no match, the node is recorded in notLinked and still
    /// appears in Nodes.
    /// </summary>
    private static void LinkNodes(OxTreeCommandId _This, IEnumerable<IOxCommandIdNode> nodesNotLinled)
    {

      using (MenuGroupPredicate pred = new MenuGroupPredicate(nodesNotLinled))
        foreach (IOxCommandIdNode item in nodesNotLinled)
          if ((item.Id.CommandId.MenuGroup == _This.Root.CommandId.Id) || (item.Id.CommandId.MenuGroup == Guid.Empty))
            _This.nodes.Add(item);
          else
          {
            pred.SetValue = item;
            IOxCommandIdNode parent = _This.flatHierarchicalNodes.Find(pred);
            if (parent != null)
              parent.Childs.AddNode(item);
            else
            {
              _This.notLinked.Add(item);
              _This.nodes.Add(item);
            }
          }
    }
    #endregion

    /// <summary>
    /// Active and ignored nodes are owned here and freed. nodes and notLinked are only cleared,
    /// since their objects belong to a flat list. The base dispose runs in the finally block even
    /// if a step throws.
    /// </summary>
    [ReflectionPermission(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
    protected override void DoExpliciteDispose(ref IOxCommandIdInfo id)
    {
      try
      {
        if (isDefaultCommandId)
          ClassUtils.FreeAndNull<IOxCommandIdInfo>(ref id);
        else
        {
          PRISATRORemotingServicesHelper.FreeObjRefForProxy(id);
          id = null;
        }
        PRISATRORemotingServicesHelper.FreeAll(flatHierarchicalNodes.Extract());
        ClassUtils.FreeAndNull<PRISATROList<IOxCommandIdNode>>(ref flatHierarchicalNodes);
        PRISATRORemotingServicesHelper.FreeAll(this.ignorednodes.Extract());
        ClassUtils.FreeAndNull<PRISATROList<IOxCommandIdNode>>(ref this.ignorednodes);

        nodes.Clear(false);
        ClassUtils.FreeAndNull<PRISATROList<IOxCommandIdNode>>(ref nodes);
        notLinked.Clear(false);
        ClassUtils.FreeAndNull<PRISATROList<IOxCommandIdNode>>(ref notLinked);

        ClassUtils.FreeAndNull<_EventTreeCommandId>(ref _Events);

      }
      finally
      { base.DoExpliciteDispose(ref id); }
    }

    [ReflectionPermission(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
    private void SetInitTree(IOxPlugInInfo[] plugins, IOxCommandIdInfo[] menuGroup, params IOxCommandIdInfo[] additionnalMenu)
    {
      foreach (IOxPlugInInfo item in plugins)
      {
        OxPlugInNode node = new OxPlugInNode(item, this);
        if (item.Ignore == false)
          flatHierarchicalNodes.Add(node);
        else
          ignorednodes.Add(node);
        flatHierarchicalNodes.AddRange(node.ActionNode);
        ignorednodes.AddRange(node.IgnoredNodes);
      }
      AddNodes(this, menuGroup, true);
      AddNodes(this, additionnalMenu, false);
    }

    #region Constructors

    [ReflectionPermission(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
    private OxTreeCommandId(IOxPlugInServices service, IOxCommandIdInfo commandIdInfo, Boolean isDefaultCommandId)
    {
      this.nodes = new PRISATROList<IOxCommandIdNode>();
      this.notLinked = new PRISATROList<IOxCommandIdNode>();
      this.flatHierarchicalNodes = new PRISATROList<IOxCommandIdNode>();
      this.ignorednodes = new PRISATROList<IOxCommandIdNode>();
      if (service == null)
        throw new OxArgumentNullException("service");
      this.service = service;
      this.isDefaultCommandId = isDefaultCommandId;
      if (isDefaultCommandId)
        SetId(this.service.FactoryCommandIdInfo.NewEmptyCommandIdInfo(this.service));
      else
        SetId(commandIdInfo);
      _Events = new _EventTreeCommandId(this);
    }

    /// <summary>
    /// Builds a root tree from the loader's plugins and declared menu groups, and keeps the loader
    /// so its nodes can run actions. The loader must not be null, because its Service is read in
    /// the chained constructor before the check below.
    /// </summary>
    [ReflectionPermission(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
    public OxTreeCommandId(IOxCommandIdInfo commandIdInfo, IOxPlugInLoader loader)
      : this(loader.Service, commandIdInfo, false)
    {
      if (loader == null)
        throw new OxArgumentNullException("loader");
      this.loader = loader;
      SetInitTree(loader.Plugins, loader.DeclaredMenuGroup);
    }

    [ReflectionPermission(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
    public OxTreeCommandId(IOxCommandIdInfo commandIdInfo, IOxPlugInLoader loader, IOxCommandIdInfo[] menuGroup)
      : this(loader.Service, commandIdInfo, false)
    {
      if (loader == null)
        throw new OxArgumentNullException("loader");
      this.loader = loader;
      SetInitTree(loader.Plugins, loader.DeclaredMenuGroup, menuGroup);
    }

    [ReflectionPermission(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
    public OxTreeCommandId(IOxPlugInLoader loader)
      : this((IOxCommandIdInfo)null, loader)
    {
    }

    /// <summary>
    /// The tree gets its own empty id and no loader, so its nodes report Enabled as false and their
    /// Processing throws.
    /// </summary>
    [ReflectionPermission(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
    public OxTreeCommandId(IOxPlugInServices service, IOxPlugInInfo[] plugins, IOxCommandIdInfo[] menuGroup)
      : this(service, (IOxCommandIdInfo)null, true)
    {
      _OwnerItem = null;
      SetInitTree(plugins, menuGroup);
    }

    [ReflectionPermission(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
    public OxTreeCommandId(IOxCommandIdNode ownerItem)
      : this(ownerItem.Root.Service, ownerItem.Id, false)
    {
      _OwnerItem = ownerItem;
      loader = _OwnerItem.Root.Loader;
    }

    #endregion

    /// <summary>
    /// Links the flat list only once; nodes added later are linked by AddCommandIdInfo itself.
    /// </summary>
    private void Linked()
    {
      if (isLinked)
        return;
      LinkNodes(this, flatHierarchicalNodes);
      isLinked = true;
    }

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

    #region IOxTreeCommandId Members

    [TypeConverter(typeof(PRISATROPolymorphArrayConverter))]
    [PRISATRODisplayValueExpandableObjectConverter("AllNode")]
    public IOxCommandIdNode[] FlatHierarchical
    {
      get { return flatHierarchicalNodes.ToArray(); }
    }

    [TypeConverter(typeof(PRISATROPolymorphArrayConverter))]
    [PRISATRODisplayValueExpandableObjectConverter("NotLinked")]
    public IOxCommandIdNode[] NotLinked
    {
      get { return notLinked.ToArray(); }
    }

    [TypeConverter(typeof(PRISATROPolymorphArrayConverter))]
    [PRISATRODisplayValueExpandableObjectConverter("Nodes")]
    public IOxCommandIdNode[] Nodes
    {
      get
      {
        Linked();
        return nodes.ToArray();
      }
    }

    public IOxCommandIdNode OwnerItem
    {
      get { return _OwnerItem; }
    }

    [ReflectionPermission(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
    public void AddNode(IOxCommandIdNode node)
    {
      // Throws OxReadOnlyPropertyException when the node already has a non-null Parent, so a node
      // can join only one child tree.
      node.Parent = _OwnerItem;
      nodes.Add(node);
    }

    public IOxPlugInLoader Loader
    {
      get { return loader; }
    }

    [TypeConverter(typeof(PRISATROPolymorphArrayConverter))]
    [PRISATRODisplayValueExpandableObjectConverter("IgnoredNodes")]
    public IOxCommandIdNode[] IgnoredNodes
    {
      get { return ignorednodes.ToArray(); }
    }

    public IOxCommandIdInfo Root
    {
      get { return this.Id; }
    }

    [Browsable(false)]
    public IOxPlugInServices Service
    {
      get { return service; }
    }

    public void AddCommandIdInfo(IOxCommandIdInfo[] commands)
    {
      if (CollectionUtils.IsElementArray(commands))
      {
        // Linked must run first. Otherwise the new nodes, already placed in flatHierarchicalNodes,
        // would be linked by LinkNodes below and again by a later Linked, and would appear twice.
        // A duplicate info throws, and only the active nodes actually added are linked and passed
        // to the events object.
        Linked();
        IOxCommandIdNode[] added = AddNodes(this, commands, true);
        LinkNodes(this, added);
        _Events.DoNodeAdded(added);
      }
      else
        throw new OxArgumentException("commands is empty");
    }

    public void AddCommandIdInfo(IOxCommandIdInfo commandIdInfo)
    {
      if (commandIdInfo == null)
        throw new OxArgumentNullException("commandIdInfo");
      AddCommandIdInfo(CollectionUtils.NewArray<IOxCommandIdInfo>(commandIdInfo));
    }

    public Boolean EnabledEvents
    {
      get { return true; }
    }

    public IOxEventTreeCommandId Events
    {
      get { return _Events; }
    }

    public Boolean IsEmpty
    {
      // Calls Linked() first, so the top-level nodes are worked out before they are counted.
      get { Linked(); return nodes.Count <= 0; }
    }

    public Int32 Count
    {
      get { Linked(); return nodes.Count; }
    }

    public Int32 TotalNode
    {
      // Counts every active node, linked or not, without triggering linking.
      get { return flatHierarchicalNodes.Count; }
    }

    public Int32 TotalIgnoredNode
    {
      get { return ignorednodes.Count; }
    }

    public Int32 TotalNotLinked
    {
      // Does not call Linked, so it reads 0 until Nodes, Count, IsEmpty or AddCommandIdInfo has
      // run.
      get { return notLinked.Count; }
    }

    #endregion

  }

  #endregion
}
