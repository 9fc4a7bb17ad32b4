using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Linq;
using System.ComponentModel;
using System.Collections.ObjectModel;
using System.Collections;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.DomainModel.ComponentModel.ValidationState;
using SolraDex.AlyCE.Shared.Collections.Communication;

namespace SolraDex.AlyCE.DomainModel
{
  /// <summary>
  /// Represents a collection of domain entities.
  /// </summary>
  /// <typeparam name="TEntity">The type of the domain entity.</typeparam>
  [DataContract]
  public class EntityCollection<TEntity> : ITypedEntityCollection<TEntity>
    where TEntity : class, IEntity
  {
    #region Attach/Detach

    bool _isAttaching;

    /// <summary>
    /// Entities in RemovedItems are not told to begin attaching, because they are not enumerated
    /// until _isAttaching is set.
    /// </summary>
    void IAttachAwareCollection.BeginAttach()
    {
      _isAttaching = true;
      foreach (var item in this.Cast<BaseEntity>())
      {
        item.BeginAttach();
      }
    }

    bool IAttachAwareCollection.IsAttaching
    {
      get
      {
        return _isAttaching;
      }
    }

    /// <summary>
    /// Runs while _isAttaching is still true, so removed entities also get EndAttach.
    /// </summary>
    void IAttachAwareCollection.EndAttach()
    {
      foreach (var item in this.Cast<BaseEntity>())
      {
        item.EndAttach();
      }
      _isAttaching = false;
    }

    void OnCollectionChangedForState(NotifyCollectionChangedEventArgs e)
    {
    }

    #endregion

    #region Constructors

    /// <summary>
    /// Initializes a new instance of the <see cref="EntityCollection{TEntity}"/> class.
    /// </summary>
    public EntityCollection()
    {
      CollectionItems = new ObservableCollection<TEntity>();
      Init();
    }

    /// <summary>
    /// Initializes a new instance of the <see cref="EntityCollection{TEntity}"/> class that contains elements copied from the specified collection.
    /// </summary>
    /// <param name="collection">The collection such that its elements are copied to the new list.</param>
    /// <exception cref="ArgumentException">collection is null.</exception>
    public EntityCollection(IEnumerable<TEntity> collection)
    {
      CollectionItems = new ObservableCollection<TEntity>(collection);
      Init();
    }

    /// <summary>
    /// Initializes a new instance of the <see cref="EntityCollection{TEntity}"/> class that contains elements copied from the specified list.
    /// </summary>
    /// <param name="list">The collection whose elements are copied to the new list.</param>
    /// <exception cref="ArgumentException">list is null.</exception>
    public EntityCollection(List<TEntity> list)
    {
      CollectionItems = new ObservableCollection<TEntity>(list);
      Init();
    }

    /// <summary>
    /// Initializes a new instance of the <see cref="EntityCollection{TEntity}"/> class that contains elements copied from the specified collection.
    /// </summary>
    /// <param name="collection">The collection whose elements are copied to the new list.</param>
    /// <exception cref="ArgumentException">collection is null.</exception>
    public EntityCollection(IList<TEntity> collection)
    {
      CollectionItems = new ObservableCollection<TEntity>(collection);
      Init();
    }

    /// <summary>
    /// Initializes a new instance of the <see cref="EntityCollection{TEntity}"/> class.
    /// </summary>
    /// <param name="entity">The domain entity to which the collection belongs.</param>
    public EntityCollection(IEntity entity)
    {
      CollectionItems = new ObservableCollection<TEntity>();
      Init();
      ((IEntityCollection)this).ParentEntity = entity;
    }

    /// <summary>
    /// Initializes a new instance of the <see cref="EntityCollection{TEntity}"/> class.
    /// </summary>
    /// <param name="items">The collection of items to be contained in the collection.</param>
    public EntityCollection(IEntityCollection items)
    {
      CollectionItems = new ObservableCollection<TEntity>();
      Init();
      foreach (var i in items)
      {
        var typedItem = i as TEntity;
        if (typedItem != null)
        {
          Add(typedItem);
        }
      }
      foreach (var i in items.RemovedItems)
      {
        var typedItem = i as TEntity;
        if (typedItem != null)
        {
          RemovedItems.Add(typedItem);
        }
      }
    }

    /// <summary>
    /// Use to handle the OnDeserializedHandler.
    /// </summary>
    [OnDeserialized]
    void OnDeserializedHandler(StreamingContext c)
    {
      // Event handlers are not serialized, so they must be attached again after deserialization.
      SubscribeEvents();
    }

    /// <summary>
    /// This method is called during serialization.
    /// </summary>
    /// <param name="context">The streaming context.</param>
    [OnSerializing]
    internal void OnSerialization(StreamingContext context)
    {
    }

    /// <summary>
    /// Initialize a EntityCollection.
    /// </summary>
    void Init()
    {
      RemovedItems = new ObservableCollection<TEntity>();
      SubscribeEvents();
    }

    private void SubscribeEvents()
    {
      ((INotifyPropertyChanged)CollectionItems).PropertyChanged += CoreEntityCollection_PropertyChanged;
      CollectionItems.CollectionChanged += CollectionItems_CollectionChanged;
    }
    #endregion

    #region IList Items

    #region Add/Remove/Move policies

    /// <summary>
    /// Contains the collection of available entities.
    /// </summary>
    [DataMember]
    internal ObservableCollection<TEntity> CollectionItems { get; set; }

    /// <summary>
    /// Contains the collection of removed entities.
    /// </summary>
    [DataMember]
    public ObservableCollection<TEntity> RemovedItems { get; protected internal set; }

    /// <summary>
    /// While the parent is being mapped, only entities already in the Delete state are recorded.
    /// Otherwise every entity except newly added ones is marked Delete and kept for deletion; Added
    /// entities are just dropped. Either path moves an Unchanged parent to Modified.
    /// </summary>
    void RemoveItemHandler(TEntity item)
    {
      var lp = ((IEntityCollection)this);
      var mm = lp.ParentEntity as IEntityWithMappingCapabilities;
      if (mm != null && mm.IsInMapping)
      {
        if ((item).State == State.Delete && !RemovedItems.Contains(item))
        {
          RemovedItems.Add(item);
          if (lp.ParentEntity != null && lp.ParentEntity.State == State.Unchanged)
          {
            lp.ParentEntity.State = State.Modified;
          }
        }
        return;
      }
      if ((item).State != State.Added && !RemovedItems.Contains(item))
      {
        (item).State = State.Delete;
        RemovedItems.Add(item);
        if (lp.ParentEntity != null && lp.ParentEntity.State == State.Unchanged)
        {
          lp.ParentEntity.State = State.Modified;
        }
      }
    }

    /// <summary>
    /// An item is adopted only if it has no parent or already belongs to this parent; either way an
    /// Unchanged parent becomes Modified.
    /// </summary>
    void InsertItemHandler(TEntity item)
    {
      var lp = ((IEntityCollection)this);
      var mm = lp.ParentEntity as IEntityWithMappingCapabilities;
      if (mm != null && mm.IsInMapping)
        return;
      IEntity entity = lp.ParentEntity;
      if (entity != null)
      {
        if (item.ParentEntity == null || item.ParentEntity == entity)
        {
          item.ParentCollection = this;
          AttachEntity(item);
        }
        if (entity.State == State.Unchanged)
        {
          entity.State = State.Modified;
        }
      }
    }

    /// <summary>
    /// Attaches entity.
    /// </summary>
    /// <param name="item">The entity to attach.</param>
    protected virtual void AttachEntity(TEntity item)
    {
    }

    #endregion

    #region IList members

    /// <summary>
    /// Moves the item at the specified index to a new location in the collection.
    /// </summary>
    /// <param name="oldIndex">The zero-based index specifying the location of the item to be moved.</param>
    /// <param name="newIndex">The zero-based index specifying the new location of the item.</param>
    public void Move(int oldIndex, int newIndex)
    {
      CollectionItems.Move(oldIndex, newIndex);
    }

    /// <summary>
    /// Determines the index of a specific item in the <see cref="IList{TEntity}"/>.
    /// </summary>
    /// <param name="item">The object to locate in the <see cref="IList{TEntity}"/>.</param>
    /// <returns>The index of item if found in the list; otherwise, -1.</returns>
    public int IndexOf(TEntity item)
    {
      return CollectionItems.IndexOf(item);
    }

    #endregion

    #endregion

    #region ICollection Items

    #region Add/Remove/Move policies
    #endregion

    #region ICollection Members (of type TEntity)

    /// <summary>
    /// Gets a value indicating whether this collection has a fixed size. Always returns false.
    /// </summary>
    public bool IsFixedSize
    {
      get { return ((IList)CollectionItems).IsFixedSize; }
    }
    /// <summary>
    /// Gets a value indicating whether access to this collection is synchronized (thread safe).
    /// </summary>
    public bool IsSynchronized
    {
      get { return ((ICollection)CollectionItems).IsSynchronized; }
    }
    /// <summary>
    /// Gets an object that can be used to synchronize access to this collection.
    /// </summary>
    public object SyncRoot
    {
      get { return ((ICollection)CollectionItems).SyncRoot; }
    }

    /// <summary>
    /// Removes the entity at the specified index.
    /// </summary>
    /// <param name="index">The zero-based index of the entity to remove.</param>
    public virtual void RemoveAt(int index)
    {
      // An index at or past the end is ignored instead of throwing.
      if (CollectionItems.Count > index)
      {
        var item = CollectionItems[index];
        RemoveItemHandler(item);
        // Row numbers are shifted before the removal, while indexes still line up with the old
        // order.
        DecrementRowNumber(index);
        CollectionItems.RemoveAt(index);
      }
    }

    /// <summary>
    /// Removes the first occurrence of the specified entity from this collection.
    /// </summary>
    /// <param name="item">The entity to remove.</param>
    /// <returns>
    /// True if item was successfully removed from the collection; otherwise, false. This method also returns false if item is not found in the collection.
    /// </returns>
    public virtual bool Remove(TEntity item)
    {
      // Row numbers are shifted from the removed item onward, before it leaves the list.
      var index = CollectionItems.IndexOf(item);
      if (index >= 0)
        DecrementRowNumber(index);
      var ret = CollectionItems.Remove(item);
      if (!RemovedItems.Contains(item))
      {
        RemoveItemHandler(item);
      }
      return ret;
    }

    /// <summary>
    /// Gets or sets the entity at the specified index.
    /// </summary>
    public TEntity this[int index]
    {
      get { return CollectionItems[index]; }
      set { CollectionItems[index] = value; }
    }

    /// <summary>
    /// Adds a domain entity to the end of the collection.
    /// </summary>
    /// <param name="item">The entity to add to the end of the collection.</param>
    public virtual void Add(TEntity item)
    {
      // While mapping, an entity in the Delete state is recorded as removed instead of added.
      var lp = ((IEntityCollection)this);
      var mm = lp.ParentEntity as IEntityWithMappingCapabilities;
      if (mm != null && mm.IsInMapping)
        if (item.State == State.Delete)
        {
          if (!RemovedItems.Contains(item))
            RemovedItems.Add(item);
          return;
        }
      if (!string.IsNullOrEmpty(_rowNumberPropertyName))
      {
        // Row numbers are one-based: the fourth item added gets 4.
        item.SetPropertyValue(_rowNumberPropertyName, CollectionItems.Count + 1);
      }
      CollectionItems.Add(item);
      InsertItemHandler(item);
    }

    /// <summary>
    /// Adds a new domain entity to the end of the collection.
    /// </summary>
    /// <returns>newly added entity.</returns>
    public TEntity AddNewEntity()
    {
      var entity = CreateNewEntity();
      this.Add(entity);
      return entity;
    }

    /// <summary>
    /// Inserts the entity to the collection at the specified index.
    /// </summary>
    /// <param name="index">The zero-based index at which item should be inserted.</param>
    /// <param name="item">The domain entity to insert into the collection.</param>
    public virtual void Insert(int index, TEntity item)
    {
      // The new item gets index+1; IncrementRowNumber then shifts the items already at index and
      // after, before the insert, so inserting at 1 into [1,2,3] gives [1,2,3,4].
      if (!string.IsNullOrEmpty(_rowNumberPropertyName))
      {
        item.SetPropertyValue(_rowNumberPropertyName, index + 1);
      }
      IncrementRowNumber(index);
      CollectionItems.Insert(index, item);
      InsertItemHandler(item);
    }

    /// <summary>
    /// Clears the collection.
    /// </summary>
    public void Clear()
    {
      // Every item goes through the delete rules before the list is emptied; row numbers are left
      // unchanged.
      foreach (var item in CollectionItems)
      {
        RemoveItemHandler(item);
      }
      CollectionItems.Clear();
    }

    /// <summary>
    /// Determines whether an entity is in the collection.
    /// </summary>
    /// <param name="item">The entity to locate in the collection.</param>
    /// <returns>True if the entity is found in the collection; otherwise, false.</returns>
    public bool Contains(TEntity item)
    {
      return CollectionItems.Contains(item);
    }

    void CopyToImplementation(Array array, int index)
    {
      ((ICollection)CollectionItems).CopyTo(array, index);
    }

    /// <summary>
    /// Copies the entire collection to a compatible one-dimensional Array, starting at the specified index of the target array.
    /// </summary>
    /// <param name="array">The one-dimensional Array that is the destination of the elements copied from collection. The Array must have zero-based indexing.</param>
    /// <param name="arrayIndex">The zero-based index in array at which copying begins.</param>
    public void CopyTo(TEntity[] array, int arrayIndex)
    {
      CopyToImplementation(array, arrayIndex);
    }

    /// <summary>
    /// Gets the number of elements actually contained in the collection.
    /// </summary>
    public int Count
    {
      get { return CollectionItems.Count; }
    }

    /// <summary>
    /// Gets a value indicating whether this collection is read-only. Always returns false.
    /// </summary>
    public bool IsReadOnly
    {
      get { return ((IList)CollectionItems).IsReadOnly; }
    }

    /// <summary>
    /// Returns an enumerator that iterates through all collection items.
    /// </summary>
    /// <returns>An enumerator that iterates through all collection items.</returns>
    public IEnumerator<TEntity> GetEnumerator()
    {
      // While attaching, enumeration also yields entities marked for deletion.
      if (((IAttachAwareCollection)this).IsAttaching)
        return CollectionItems.Concat(RemovedItems).GetEnumerator();
      return CollectionItems.GetEnumerator();
    }
    IEnumerator<TEntity> IEnumerable<TEntity>.GetEnumerator()
    {
      return GetEnumerator();
    }
    IEnumerator IEnumerable.GetEnumerator()
    {
      return GetEnumerator();
    }

    /// <summary>
    /// A value that is not a TEntity arrives as null.
    /// </summary>
    int IList.Add(object value)
    {
      Add(value as TEntity);
      return IndexOf(value as TEntity);
    }

    bool IList.Contains(object value)
    {
      return Contains(value as TEntity);
    }

    int IList.IndexOf(object value)
    {
      return IndexOf(value as TEntity);
    }

    void IList.Insert(int index, object value)
    {
      Insert(index, value as TEntity);
    }

    bool IList.IsFixedSize
    {
      get { return IsFixedSize; }
    }

    void IList.Remove(object value)
    {
      Remove(value as TEntity);
    }

    object IList.this[int index]
    {
      get { return this[index]; }
      set { this[index] = value as TEntity; }
    }

    void ICollection.CopyTo(Array array, int index)
    {
      CopyToImplementation(array, index);
    }

    bool ICollection.IsSynchronized
    {
      get { return IsSynchronized; }
    }

    object ICollection.SyncRoot
    {
      get { return SyncRoot; }
    }

    #endregion

    #endregion

    #region INotifyCollectionChanged Members


    #endregion

    #region IEntityCollection Members

    /// <summary>
    /// Returns the System.Type of the collection item(s).
    /// </summary>
    Type IEntityCollection.EntityType
    {
      get { return typeof(TEntity); }
    }

    IEntity _parentEntity;

    IEntity IEntityCollection.ParentEntity
    {
      get { return _parentEntity; }
      set { _parentEntity = value; }
    }


    IList IEntityCollection.RemovedItems
    {
      get { return RemovedItems; }
    }

    bool IEntityCollection.CanCreateNewEntity
    {
      // Abstract entity types cannot be created.
      get { return !((IEntityCollection)this).EntityType.IsAbstract; }
    }

    IEntity IEntityCollection.CreateNewEntity()
    {
      return CreateNewEntity();
    }

    #endregion

    #region INotifyCollectionChanged Members

    /// <summary>
    /// Occurs when the collection of bound items changes.
    /// </summary>
    public event NotifyCollectionChangedEventHandler CollectionChanged;
    /// <summary>
    /// Raises the collection changed event (<see cref="EntityCollection{TEntity}.CollectionChanged"/>)
    /// </summary>
    /// <param name="e">The event data.</param>
    protected virtual void OnCollectionChanged(NotifyCollectionChangedEventArgs e)
    {
      if (CollectionChanged != null)
        CollectionChanged(this, e);
    }

    #endregion

    #region INotifyPropertyChanged Members

    /// <summary>
    /// Property changed event.
    /// </summary>
    public event PropertyChangedEventHandler PropertyChanged;
    /// <summary>
    /// Raises the <see cref="EntityCollection{TEntity}.PropertyChanged"/> event.
    /// </summary>
    /// <param name="e">The event data.</param>
    protected virtual void OnPropertyChanged(PropertyChangedEventArgs e)
    {
      if (PropertyChanged != null)
        PropertyChanged(this, e);
    }
    void CoreEntityCollection_PropertyChanged(object sender, PropertyChangedEventArgs e)
    {
      OnPropertyChanged(e);
    }

    void CollectionItems_CollectionChanged(object sender, NotifyCollectionChangedEventArgs e)
    {
      OnCollectionChanged(e);
      OnCollectionChangedForState(e);
    }

    #endregion

    #region New Entity Factory

    /// <summary>
    /// Creates a new domain entity and initializes it with default values.
    /// </summary>
    /// <returns>The newly created domain entity.</returns>
    public TEntity CreateNewEntity()
    {
      if (!((IEntityCollection)this).CanCreateNewEntity)
      {
        throw new InvalidOperationException(string.Format("Entity '{0}' cannot be created", typeof(TEntity).Name));
      }
      var newEntity = (TEntity)Common.FactoryBase.CreateInstance(typeof(TEntity));
      InitializeParent(newEntity);
      return newEntity;
    }

    /// <summary>
    /// Creates a new instance of the generic entity and returns it.
    /// </summary>
    public TDerivedEntity CreateNewEntity<TDerivedEntity>()
      where TDerivedEntity : TEntity, new()
    {
      var newEntity = new TDerivedEntity();
      InitializeParent(newEntity);
      return newEntity;
    }

    /// <summary>
    /// The parent must be set before defaults run, so the initialization can see the parent.
    /// </summary>
    void InitializeParent(TEntity entity)
    {
      entity.ParentCollection = this;
      entity.ParentEntity = entity.ParentCollection.ParentEntity;
      AttachEntity(entity);
      entity.InitializeWithDefaults();
      entity.InitializeRequiredInternalRelations();
    }

    #endregion
    #region Row number mgmt
    [DataMember]
    private string _rowNumberPropertyName;

    /// <summary>
    /// Sets the name of the property that holds the row number.
    /// </summary>
    public void SetRowNumberPropertyName(string propertyName)
    {
      _rowNumberPropertyName = propertyName;
    }

    /// <summary>
    /// Expects the row-number property to hold a boxed int; any other type fails the cast.
    /// </summary>
    void IncrementRowNumber(int index)
    {
      if (!string.IsNullOrEmpty(_rowNumberPropertyName))
      {
        for (var i = index; i < Count; i++)
        {
          this[i].SetPropertyValue(_rowNumberPropertyName, (int)this[i].GetPropertyValue(_rowNumberPropertyName) + 1);
        }
      }
    }

    void DecrementRowNumber(int index)
    {
      if (!string.IsNullOrEmpty(_rowNumberPropertyName))
      {
        for (var i = index; i < Count; i++)
        {
          this[i].SetPropertyValue(_rowNumberPropertyName, (int)this[i].GetPropertyValue(_rowNumberPropertyName) - 1);
        }
      }
    }
    #endregion
  }

  [Serializable]
  class XEntityCollection<TEntity> where TEntity : class, IEntity, new()
  {
  }
}
