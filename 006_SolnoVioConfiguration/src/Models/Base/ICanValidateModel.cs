namespace FenriVia.Configurator.Models.Base
{
    /// <summary>
    /// ICanValidateModel
    /// </summary>
    public interface ICanValidateModel
    {
        /// <summary>
        /// IsValidScope
        /// </summary>
        /// <param name="id"></param>
        /// <param name="scope"></param>
        /// <returns></returns>
        bool IsValidScope(int id, string scope);
    }
}
