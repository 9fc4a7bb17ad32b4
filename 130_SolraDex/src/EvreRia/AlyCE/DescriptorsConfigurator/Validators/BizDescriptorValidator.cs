/*
 * Validates a business descriptor and returns the first problem found as an Italian message, or an
 * empty string when everything passes. Check runs its steps in a fixed order: the descriptor's
 * names, the required parts of the entity root, the root's properties and relations, the
 * properties and relations of each entity reached by a root internal relation, and finally
 * relation-name uniqueness through the strict UniqueRelationName. On success, Check also fills in
 * missing BizNames on those dependent entities, so it changes its argument. The public
 * CheckUniqueRelationName runs the lenient variant instead, which skips relations without a name
 * rather than reporting them.
 */
using SolraDex.AlyCE.MetaData.Descriptors;

namespace EvreRia.AlyCE.DescriptorsConfigurator.Validators
{
  public static class BizDescriptorValidator
  {
    /// <summary>
    /// Returns at the first failed check, so a descriptor with several problems reports them one
    /// call at a time. A null bizDescriptor is not tested, and the first property access throws.
    /// </summary>
    public static string Check(IBizDescriptor bizDescriptor)
    {
      // BizName non definito
      if (string.IsNullOrEmpty(bizDescriptor.BizName))
      {
        return "Il nome della business descriptor non è stato definito.";
      }
      // ComponentName non definito
      if (string.IsNullOrEmpty(bizDescriptor.ComponentName))
      {
        return "Il nome del componente del business descriptor non è stato definito.";
      }
      // EntityRoot non correttamente definito
      if (!(bizDescriptor.EntityRoot != null && bizDescriptor.EntityRoot.Descriptions != null && bizDescriptor.EntityRoot.BizNames != null && bizDescriptor.EntityRoot.Properties != null && bizDescriptor.EntityRoot.InternalRelations != null && bizDescriptor.EntityRoot.ExternalRelations != null))
      {
        return "I campi obbligatori per l'entity root non sono stati definiti correttamente.";
      }

      // Check EntityRoot Properties
      string message = CheckProperties(bizDescriptor.EntityRoot);
      if (!string.IsNullOrEmpty(message))
      {
        return message;
      }

      // Check EntityRoot Relations
      message = CheckRelations(bizDescriptor.EntityRoot);

      if (!string.IsNullOrEmpty(message))
      {
        return message;
      }

      // By this point, CheckRelations on the root has rejected any internal relation with a null
      // DependentEntityDescriptor, so the dependent can be dereferenced here. Only one level is
      // visited: a dependent's own relations are checked for required fields, but the entities
      // they point to are not.
      foreach (RelationDescriptor internalRelation in bizDescriptor.EntityRoot.InternalRelations)
      {
        // Check Dependent Entity Properties
        message = CheckProperties(internalRelation.DependentEntityDescriptor);
        if (!string.IsNullOrEmpty(message))
        {
          return message;
        }

        // Check Dependent Entity Relations
        message = CheckRelations(internalRelation.DependentEntityDescriptor);

        if (!string.IsNullOrEmpty(message))
        {
          return message;
        }
      }

      // Overload resolution picks the private IBizDescriptor overload, because the argument's
      // static type matches it exactly. That overload reports null relation names, unlike the
      // public one.
      message = CheckUniqueRelationName(bizDescriptor);

      if (!string.IsNullOrEmpty(message))
      {
        return message;
      }

      if (bizDescriptor.EntityRoot.BizNames == null)
      {
        bizDescriptor.EntityRoot.BizNames = new BizNameCollection { bizDescriptor.BizName };
      }
      // Reached only when every check has passed. Any dependent without BizNames gets a new
      // collection holding the descriptor's BizName, so a valid descriptor is also normalised in
      // place.
      foreach (RelationDescriptor internalRelation in bizDescriptor.EntityRoot.InternalRelations)
      {
        if (internalRelation.DependentEntityDescriptor.BizNames == null)
        {
          internalRelation.DependentEntityDescriptor.BizNames = new BizNameCollection { bizDescriptor.BizName };
        }
      }
      return string.Empty;
    }

    /// <summary>
    /// Public entry point for a single entity, where a relation with a null name is ignored rather
    /// than reported. Both relation lists of the entity must be non-null, since their Count is read
    /// without a test.
    /// </summary>
    public static string CheckUniqueRelationName(IEntityDescriptor entity)
    {
      return UniversalUniqueRelationName(entity);
    }

    /// <summary>
    /// Internal relations are scanned before external ones, and the first missing item wins. A null
    /// relation list counts as empty.
    /// </summary>
    private static string CheckRelations(IEntityDescriptor entity)
    {
      // Relazioni interne
      if (entity.InternalRelations != null)
      {
        foreach (RelationDescriptor rel in entity.InternalRelations)
        {
          // A null DependentEntityDescriptor is left to the next check, which reports it.
          if (!(!string.IsNullOrEmpty(rel.PrincipalNavigationPropertyName) && !string.IsNullOrEmpty(rel.PrincipalMultiplicity) && !string.IsNullOrEmpty(rel.DependentMultiplicity) && (rel.DependentEntityDescriptor == null || !string.IsNullOrEmpty(rel.DependentEntityDescriptor.EntityName))))
          {
            // The relation is named by its PrincipalNavigationPropertyName, which may itself be
            // the missing field. In that case string.Format prints empty quotes in the message.
            return string.Format("Non tutti i campi obbligatori relativi alla relazione interna '{0}' dell'entità '{1}' sono stati definiti correttamente.", rel.PrincipalNavigationPropertyName, entity.EntityName);
          }
          if (!(rel.DependentEntityDescriptor != null && !string.IsNullOrEmpty(rel.DependentEntityDescriptor.EntityName) && rel.DependentEntityDescriptor.Descriptions != null && !string.IsNullOrEmpty(rel.DependentEntityDescriptor.Descriptions.Description) && !string.IsNullOrEmpty(rel.DependentEntityDescriptor.Descriptions.InfoLine) && !string.IsNullOrEmpty(rel.DependentEntityDescriptor.Descriptions.ShortDescription)))
          {
            return string.Format("Non tutti i campi obbligatori relativi all'entità dipendente della relazione interna '{0}' sono stati definiti correttamente.", rel.PrincipalNavigationPropertyName);
          }
          if (string.IsNullOrEmpty(rel.DependentNavigationPropertyName))
          {
            return string.Format("Il nome delle proprietà di navigazione dell'entità dipendente della relazione interna '{0}' dell'entità '{1}' non è stato definito.", rel.PrincipalNavigationPropertyName, entity.EntityName);
          }
          // A list that exists but holds zero items is rejected the same way as a null one. The
          // principal and dependent lists are never compared for length.
          if (rel.PrincipalAssociationProperties == null || rel.PrincipalAssociationProperties.Count == 0)
          {
            return string.Format("Le proprietà dell'entità principale della relazione interna '{0}' dell'entità '{1}' non sono state definite.", rel.PrincipalNavigationPropertyName, entity.EntityName);
          }
          if (rel.DependentAssociationProperties == null || rel.DependentAssociationProperties.Count == 0)
          {
            return string.Format("Le proprietà dell'entità dipendente della relazione interna '{0}' dell'entità '{1}' non sono state definite.", rel.PrincipalNavigationPropertyName, entity.EntityName);
          }
        }
      }
      // Relazioni esterne
      if (entity.ExternalRelations != null)
      {
        foreach (RelationDescriptor rel in entity.ExternalRelations)
        {
          // External relations need fewer fields than internal ones: the dependent entity only
          // needs a name, and DependentMultiplicity, DependentNavigationPropertyName and the
          // dependent's descriptions are not checked.
          if (!(!string.IsNullOrEmpty(rel.PrincipalNavigationPropertyName) && !string.IsNullOrEmpty(rel.PrincipalMultiplicity) && rel.DependentEntityDescriptor != null && !string.IsNullOrEmpty(rel.DependentEntityDescriptor.EntityName)))
          {
            return string.Format("Non tutti i campi obbligatori relativi alla relazione esterna '{0}' dell'entità '{1}' sono stati definiti correttamente.", rel.PrincipalNavigationPropertyName, entity.EntityName);
          }
          if (rel.PrincipalAssociationProperties == null || rel.PrincipalAssociationProperties.Count == 0)
          {
            return string.Format("Le proprietà dell'entità principale della relazione esterna '{0}' dell'entità '{1}' non sono state definite.", rel.PrincipalNavigationPropertyName, entity.EntityName);
          }
          if (rel.DependentAssociationProperties == null || rel.DependentAssociationProperties.Count == 0)
          {
            return string.Format("Le proprietà dell'entità dipendente della relazione esterna '{0}' dell'entità '{1}' non sono state definite.", rel.PrincipalNavigationPropertyName, entity.EntityName);
          }
        }
      }
      return string.Empty;
    }

    /// <summary>
    /// Controlla che le relazioni esterne e interne di una entità non abbiano un nome uguale.
    /// </summary>
    /// <param name="entity">Entità su cui effetturare il controllo</param>
    /// <returns>Messaggio di errore</returns>
    private static string UniqueRelationName(IEntityDescriptor entity)
    {
      // Controllo relazioni interne
      for (int i = 0; i < entity.InternalRelations.Count; i++)
      {
        // Comparison is ordinal and case-sensitive.
        string name = entity.InternalRelations[i].RelationName;
        // Stops at the first relation without a name. A null name on the compared side never
        // matches, because Equals on a non-null string returns false for null; it is reported only
        // when the outer loop reaches it.
        if (name == null)
        {
          return string.Format("Il nome della relazione interna '{0}' dell'entità '{1}' non è stato definito.", entity.InternalRelations[i].PrincipalNavigationPropertyName, entity.EntityName);
        }

        // Starting at i + 1 compares each pair of internal relations once. Example: internal names
        // A, B, A make i = 0 match j = 2, and the message reports 'A'.
        for (int j = i + 1; j < entity.InternalRelations.Count; j++)
        {
          if (name.Equals(entity.InternalRelations[j].RelationName))
          {
            return string.Format("Il nome della relazione '{0}' dell'entità '{1}' è gia in uso. Cambiare il nome in modo da renderlo univoco.", name, entity.EntityName);

          }
        }

        // Internal names are also compared against every external relation, so a name may not
        // appear on both sides. With internal A and external A, 'A' is reported here, before the
        // external loop runs.
        for (int j = 0; j < entity.ExternalRelations.Count; j++)
        {
          if (name.Equals(entity.ExternalRelations[j].RelationName))
          {
            return string.Format("Il nome della relazione '{0}' dell'entità '{1}' è gia in uso. Cambiare il nome in modo da renderlo univoco.", name, entity.EntityName);
          }
        }
      }

      // Controllo relazioni esterne
      for (int i = 0; i < entity.ExternalRelations.Count; i++)
      {
        string name = entity.ExternalRelations[i].RelationName;
        // External names get the same null test, but the message uses the external-relation
        // wording.
        if (name == null)
        {
          return string.Format("Il nome della relazione esterna '{0}' dell'entità '{1}' non è stato definito.", entity.ExternalRelations[i].PrincipalNavigationPropertyName, entity.EntityName);
        }

        for (int j = i + 1; j < entity.ExternalRelations.Count; j++)
        {
          if (name.Equals(entity.ExternalRelations[j].RelationName))
          {
            return string.Format("Il nome della relazione '{0}' dell'entità '{1}' è gia in uso. Cambiare il nome in modo da renderlo univoco.", name, entity.EntityName);
          }
        }

        for (int j = 0; j < entity.InternalRelations.Count; j++)
        {
          if (name.Equals(entity.InternalRelations[j].RelationName))
          {
            return string.Format("Il nome della relazione '{0}' dell'entità '{1}' è gia in uso. Cambiare il nome in modo da renderlo univoco.", name, entity.EntityName);
          }
        }
      }

      return string.Empty;
    }

    /// <summary>
    /// Controlla che le relazioni esterne e interne di una entità non abbiano un nome uguale.
    /// </summary>
    /// <param name="entity">Entità su cui effetturare il controllo</param>
    /// <returns>Messaggio di errore</returns>
    private static string UniversalUniqueRelationName(IEntityDescriptor entity)
    {
      // Controllo relazioni interne
      for (int i = 0; i < entity.InternalRelations.Count; i++)
      {
        string name = entity.InternalRelations[i].RelationName;
        // A null name is skipped instead of reported, so two relations that both lack a name never
        // count as duplicates. Apart from that, the search works the same way as in
        // UniqueRelationName.
        if (name != null)
        {
          for (int j = i + 1; j < entity.InternalRelations.Count; j++)
          {
            if (name.Equals(entity.InternalRelations[j].RelationName))
            {
              return string.Format("Il nome della relazione '{0}' dell'entità '{1}' è già in uso. Cambiare il nome in modo da renderlo univoco.", name, entity.EntityName);
            }
          }

          for (int j = 0; j < entity.ExternalRelations.Count; j++)
          {
            if (name.Equals(entity.ExternalRelations[j].RelationName))
            {
              return string.Format("Il nome della relazione '{0}' dell'entità '{1}' è già in uso. Cambiare il nome in modo da renderlo univoco.", name, entity.EntityName);
            }
          }
        }
      }

      // Controllo relazioni esterne
      for (int i = 0; i < entity.ExternalRelations.Count; i++)
      {
        string name = entity.ExternalRelations[i].RelationName;
        if (name != null)
        {
          for (int j = i + 1; j < entity.ExternalRelations.Count; j++)
          {
            if (name.Equals(entity.ExternalRelations[j].RelationName))
            {
              return string.Format("Il nome della relazione '{0}' dell'entità '{1}' è già in uso. Cambiare il nome in modo da renderlo univoco.", name, entity.EntityName);
            }
          }

          for (int j = 0; j < entity.InternalRelations.Count; j++)
          {
            if (name.Equals(entity.InternalRelations[j].RelationName))
            {
              return string.Format("Il nome della relazione '{0}' dell'entità '{1}' è già in uso. Cambiare il nome in modo da renderlo univoco.", name, entity.EntityName);
            }
          }
        }
      }

      return string.Empty;
    }

    /// <summary>
    /// Uses the strict UniqueRelationName, so a null relation name is reported here. It assumes
    /// EntityRoot and its relation lists are non-null, which Check has already ensured for the
    /// root. It also assumes each dependent's relation lists are non-null, which Check does not
    /// ensure.
    /// </summary>
    private static string CheckUniqueRelationName(IBizDescriptor bizDescriptor)
    {
      // Controllo sull'entity root 
      string message = UniqueRelationName(bizDescriptor.EntityRoot);
      if (!string.IsNullOrEmpty(message))
      {
        return message;
      }

      // Names need to be unique only within one entity. The root and each dependent are checked
      // separately, so the same relation name on two different entities passes.
      foreach (IRelationDescriptor internalRelation in bizDescriptor.EntityRoot.InternalRelations)
      {
        message = UniqueRelationName(internalRelation.DependentEntityDescriptor);
        if (!string.IsNullOrEmpty(message))
        {
          return message;
        }
      }
      return string.Empty;
    }

    /// <summary>
    /// Controlla che le proprietà definite siano correttamente valorizzate
    /// </summary>
    /// <param name="entity">Entità su cui effetturare il controllo</param>
    /// <returns>Messaggio di errore</returns>
    private static string CheckProperties(IEntityDescriptor entity)
    {
      // A null Properties list passes as if it were empty. Check rejects that case for the root,
      // but not for dependent entities.
      if (entity.Properties != null)
      {
        foreach (PropertyDescriptor propertyDescriptor in entity.Properties)
        {
          // The first failing property ends the scan. An empty PropertyName is reported by entity
          // name only, since there is no property name to show.
          if (string.IsNullOrEmpty(propertyDescriptor.PropertyName))
          {
            return string.Format("Il nome della proprietà dell'entità '{0}' non è stato definito.", entity.EntityName);
          }
          if (!(propertyDescriptor.Descriptions != null && !string.IsNullOrEmpty(propertyDescriptor.Descriptions.Description) && !string.IsNullOrEmpty(propertyDescriptor.Descriptions.ShortDescription) && !string.IsNullOrEmpty(propertyDescriptor.Descriptions.InfoLine)))
          {
            return string.Format("Le descrizioni della proprietà '{0}' dell'entità '{1}' non sono state correttamente definite.", propertyDescriptor.PropertyName, entity.EntityName);
          }
          // PropertyDomainInfo only has to exist, while the database mapping needs non-empty
          // table, field and type names. For example, a property with TableName set but FieldName
          // empty fails here.
          if (!(propertyDescriptor.PropertyDomainInfo != null && propertyDescriptor.PropertyDBMapDescriptor != null && !string.IsNullOrEmpty(propertyDescriptor.PropertyDBMapDescriptor.TableName) && !string.IsNullOrEmpty(propertyDescriptor.PropertyDBMapDescriptor.FieldName) && !string.IsNullOrEmpty(propertyDescriptor.PropertyDBMapDescriptor.DbTypeName)))
          {
            return string.Format("Non tutti i campi obbligatori della proprietà '{0}' dell'entità '{1}' sono stati correttamente definiti.", propertyDescriptor.PropertyName, entity.EntityName);
          }
        }
      }
      return string.Empty;
    }
  }
}
