/*
 * Word variant of the generic wrapper that creates and owns a CLSFW_APPLICATION_WORD and adds no
 * members.
 */
namespace SolraDex.AlyCE.IO.Application
{
    using FWBO_RESOURCE;

    internal class FrameworkApplicationWord : BaseFrameworkApplication<CLSFW_APPLICATION_WORD>,Application.IFrameworkApplicationWord
    {

        public FrameworkApplicationWord()
            : base(new CLSFW_APPLICATION_WORD())
        { }
    }
}
