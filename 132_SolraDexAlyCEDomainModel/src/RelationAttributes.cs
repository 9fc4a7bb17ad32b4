using System;

namespace SolraDex.AlyCE.DomainModel
{
    /// <summary>
    /// Settato su una property, indica che il metadato rappresenta una relazione
    /// verso un'altro modello al di fuori del domino
    /// </summary>
    [AttributeUsage(AttributeTargets.Property, AllowMultiple = false, Inherited = false)]
    public sealed class ExternalRelationAttribute : Attribute
    {
    }

    /// <summary>
    /// Settato su una property, indica che il metadato rappresenta una relazione
    /// verso un'altro modello interno al dominio (relazione OneToOne)
    /// </summary>
    [AttributeUsage(AttributeTargets.Property, AllowMultiple = false, Inherited = false)]
    public sealed class InternalSingleRelationAttribute : Attribute
    {
    }

    /// <summary>
    /// Settato su una property, indica che il metadato rappresenta una relazione
    /// verso un'altro modello interno al dominio
    /// </summary>
    [AttributeUsage(AttributeTargets.Property, AllowMultiple = false, Inherited = false)]
    public sealed class InternalMultipleRelationAttribute : Attribute
    {
    }
}
