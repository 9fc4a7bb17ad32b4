/*
 * Base for the auth DTOs. It supplies the id, equality based on id, and ToString.
 */
namespace FenriVia.Configurator.Repositories.DTOs
{
    using Newtonsoft.Json;

    public abstract class BaseAuthDTO : IAuthDTO
    {
        [JsonProperty(PropertyName = "id")]
        public int id { get; set; }

        protected bool Equals(BaseAuthDTO other)
        {
            return this.id == other.id;
        }

        public override bool Equals(object obj)
        {
            if (ReferenceEquals(null, obj))
                return false;
            if (ReferenceEquals(this, obj))
                return true;
            // Objects of different subclasses are never equal, even when their ids match.
            if (obj.GetType() != this.GetType())
                return false;
            return this.Equals((BaseAuthDTO)obj);
        }

        public override int GetHashCode()
        {
            // Uses id directly, so equal objects have equal hash codes.
            return this.id;
        }

        public override string ToString()
        {
            return string.Format("Id: {0}", this.id);
        }
    }
}
