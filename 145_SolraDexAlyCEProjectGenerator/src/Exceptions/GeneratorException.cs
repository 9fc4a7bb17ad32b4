using System;
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.ProjectGenerator.Exceptions
{
    /// <summary>
    /// Base of the generator's own errors: a workflow reports these as application errors, any
    /// other exception as unexpected.
    /// </summary>
    [Serializable]
    public class GeneratorException : Exception
    {
        public GeneratorException() { }
        public GeneratorException(string message) : base(message) { }
        public GeneratorException(string message, Exception inner) : base(message, inner) { }
        protected GeneratorException(SerializationInfo info, StreamingContext context) : base(info, context) { }
    }

    /// <summary>The metadata describe something the generator cannot build.</summary>
    [Serializable]
    public class MetadataException : GeneratorException
    {
        public MetadataException(string message) : base(message) { }
        public MetadataException(string message, Exception inner) : base(message, inner) { }
        protected MetadataException(SerializationInfo info, StreamingContext context) : base(info, context) { }
    }

    /// <summary>The code model was given an impossible combination.</summary>
    [Serializable]
    public class ModelException : GeneratorException
    {
        public ModelException(string message) : base(message) { }
        protected ModelException(SerializationInfo info, StreamingContext context) : base(info, context) { }
    }

    /// <summary>A local path has no mapping on the source control server.</summary>
    [Serializable]
    public class MappingException : GeneratorException
    {
        public MappingException(string message) : base(message) { }
        public MappingException(string message, Exception inner) : base(message, inner) { }
        protected MappingException(SerializationInfo info, StreamingContext context) : base(info, context) { }
    }

    /// <summary>Projects or components that depend on each other in a circle.</summary>
    [Serializable]
    public class CircularReferenceException : GeneratorException
    {
        public CircularReferenceException(string message) : base(message) { }
        protected CircularReferenceException(SerializationInfo info, StreamingContext context) : base(info, context) { }
    }

    /// <summary>The configuration is missing or wrong.</summary>
    [Serializable]
    public class InvalidConfigurationException : GeneratorException
    {
        public InvalidConfigurationException(string message) : base(message) { }
        protected InvalidConfigurationException(SerializationInfo info, StreamingContext context) : base(info, context) { }
    }

    /// <summary>A source control operation failed.</summary>
    [Serializable]
    public class TfsException : GeneratorException
    {
        public TfsException(string message) : base(message) { }
        public TfsException(string message, Exception inner) : base(message, inner) { }
        protected TfsException(SerializationInfo info, StreamingContext context) : base(info, context) { }
    }
}

namespace SolraDex.AlyCE.ProjectGenerator.Services.Exceptions
{
    using SolraDex.AlyCE.ProjectGenerator.Exceptions;

    /// <summary>Files can't be checked in while conflicts are open.</summary>
    [Serializable]
    public class TfsConflictException : TfsException
    {
        public TfsConflictException(string message) : base(message) { }
        protected TfsConflictException(SerializationInfo info, StreamingContext context) : base(info, context) { }
    }
}
